' Adds a named entry to the shared query view dvPicListQuery, either as a copy of an existing
' query or with fixed defaults, and then opens frmQueryDef on it. Load binds the list box to the
' view, and ticking the clone box enables the list so a source can be picked. OK validates the
' name, appends the row, points both list boxes and drvPicListQuery at it, and returns
' frmQueryDef's outcome as this form's DialogResult. DefInstance keeps one lazily created default
' instance.
Option Strict Off
Option Explicit On
Friend Class frmNewQuery
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' The new instance becomes the default only while DefInstance is building it, or when this
        ' form type declares the program's entry point. The empty Catch ignores any failure of
        ' that lookup, such as an assembly with no entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmNewQuery
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmNewQuery
        Get
            ' A disposed form cannot be shown again, so a closed default instance is replaced by a
            ' new one. The flag tells the constructor to register itself.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmNewQuery()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmNewQuery)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region


    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub chkClone_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkClone.CheckStateChanged

        If chkClone.CheckState = CheckState.Checked Then
            lbxQueries.Enabled = True
        Else
            lbxQueries.Enabled = False
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        If txtQueryName.Text = vbNullString Then
            MsgBox("Please provide a name for the new query", CType(vbCritical + vbOKOnly, MsgBoxStyle), "No Query Name")
            Exit Sub
        Else
            If dvPicListQuery.Count > 0 Then
                Dim dvQuery As New DataView
                dvQuery.Table = dvPicListQuery.Table
                ' Stored names are trimmed before the comparison. Single quotes in the typed name
                ' are doubled so the filter expression stays valid, e.g. Bob's list becomes
                ' 'Bob''s list'.
                dvQuery.RowFilter = "Trim(QueryName) = '" & Replace(txtQueryName.Text, "'", "''") & "'"
                If dvQuery.Count > 0 Then
                    MsgBox("You have already a filter named """ & txtQueryName.Text & """." & vbNewLine & vbNewLine & _
                            "Please select another name.", CType(vbCritical + vbOKOnly, MsgBoxStyle), "Duplicate filter name")
                    Exit Sub
                End If
            End If
        End If

        Dim dr As DataRow

        dr = dvPicListQuery.Table.NewRow

        If chkClone.CheckState = CheckState.Checked Then
            Cursor = Cursors.WaitCursor
            ' The binding position follows the selection in lbxQueries, which is bound to the same
            ' view, so the clone source is the query picked there. ItemArray copies every column
            ' before the name is replaced.
            Dim drCurrent As DataRow = dvPicListQuery(Me.BindingContext(dvPicListQuery).Position).Row
            dr.ItemArray = drCurrent.ItemArray
            dr("QueryName") = txtQueryName.Text
        Else
            ' A new query shows the Id, type, picture date, place, title and file name columns
            ' with no filters. Only Id gets a nonzero sort value and sort order.
            dr("QueryName") = txtQueryName.Text
            dr("IdShow") = True
            dr("IdFilter") = False
            dr("IdSort") = 1
            dr("IdSortOrder") = 1
            dr("TypeShow") = True
            dr("TypeFilter") = False
            dr("TypeSort") = 0
            dr("PicDateShow") = True
            dr("PicDateFilter") = False
            dr("PicDateSort") = 0
            dr("PlaceShow") = True
            dr("PlaceFilter") = False
            dr("PlaceSort") = 0
            dr("TitleShow") = True
            dr("TitleFilter") = False
            dr("TitleSort") = 0
            dr("FilenameShow") = True
            dr("FilenameFilter") = False
            dr("FilenameSort") = 0
            dr("CategoryShow") = False
            dr("CategoryFilter") = False
            dr("ModifDateShow") = False
            dr("ModifDateFilter") = False
            dr("ModifDateSort") = 0
            dr("ModifDateFrom") = DateString
            dr("ModifDateTo") = DateString
            dr("NamesLeftShow") = False
            dr("NamesLeftFilter") = False
            dr("NamesLeft") = False
            dr("NamesLeftSort") = 0
            dr("RectangleShow") = False
            dr("RectangleFilter") = False
            dr("Rectangle") = False
            dr("RectangleSort") = 0
            dr("IndiFilter") = False
            dr("WithAncs") = False
            dr("WithDescs") = False
        End If
        dvPicListQuery.Table.Rows.Add(dr)

        ' These indexes assume the added row appears last in the view. Moving both list boxes and
        ' drvPicListQuery to it makes the new query current before frmQueryDef opens.
        lbxQueries.SelectedIndex = dvPicListQuery.Count - 1
        frmQueriesInst.lbxQueries.SelectedIndex = dvPicListQuery.Count - 1
        drvPicListQuery = dvPicListQuery.Item(dvPicListQuery.Count - 1)

        Dim frmNewQueryDef As New frmQueryDef

        ' Any result from frmQueryDef other than Cancel counts as OK for this dialog.
        If frmNewQueryDef.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

        frmNewQueryDef.Dispose()

        Me.Close()

    End Sub

    Private Sub frmNewQuery_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        lbxQueries.DataSource = dvPicListQuery
        lbxQueries.DisplayMember = "QueryName"
        lbxQueries.ValueMember = "DbId"

        ' chkClone is only enabled here, and only when at least one query exists to copy.
        If dvPicListQuery.Count > 0 Then
            chkClone.Enabled = True
        End If

    End Sub

End Class
