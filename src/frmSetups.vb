' Lists the website setups stored in the WebSiteInfo table and lets the user create, edit, rename
' or delete them. On load, a data adapter on the shared connection cnnFamily fills the data
' through ReadWebSiteInfoTable. A small in-memory language table is then added and related to the
' setups' Tongue column, and the list box is bound to dvWebSiteInfo. drvWebSiteInfo holds the
' current row view, and Position_Changed keeps it in step with the list's binding position. Rename
' and delete first change the rows in TreeHeads, SelectedItems and HiddenIndis that belong to a
' setup, then write WebSiteInfo back through daWebSiteInfo.
Partial Friend Class frmSetups
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        ' The first instance becomes the default instance only when DefInstance is building it or
        ' when this form's type is the application's entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any failure while reading the entry point is swallowed, which leaves no default
                ' instance recorded.
                Try
                    'For the start-up form, the first instance created is the default instance.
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
    'Upgrade support
    Private Shared m_vb6FormDefInstance As frmSetups
    ''' <summary>
    ''' True only while the DefInstance getter constructs a form, so the constructor knows to record
    ''' that instance as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmSetups
        Get
            ' A disposed instance, such as one the user has closed, is replaced by a new one
            ' instead of being returned.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmSetups
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmSetups)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim Msg As String
        Dim msgAns As Short
        Dim sCmd As String
        Dim cmd As System.Data.OleDb.OleDbCommand

        Msg = "You are about to delete setup """ & Trim(CType(drvWebSiteInfo.Item("SetupName"), String))
        Msg = Msg & """." & vbCrLf & vbCrLf
        Msg = Msg & "If you click Yes, you won't be able to undo this Delete operation." & vbCrLf & vbCrLf
        Msg = Msg & "Are you sure you want to delete this setup?"
        ' DefaultButton2 makes No the default button, so pressing Enter does not delete the setup.
        msgAns = MsgBox(Msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirm Setup Delete")
        If msgAns = MsgBoxResult.Yes Then
            ' Delete the website setup from HiddenIndis table
            sCmd = "DELETE FROM HiddenIndis WHERE SetupId = @SetupId"
            ' HiddenIndis rows are matched by SetupId, whereas the other tables below are matched
            ' by SetupName.
            cmd = New System.Data.OleDb.OleDbCommand(sCmd, cnnFamily)
            cmd.Parameters.Add("@SetupId", drvWebSiteInfo.Item("SetupId"))
            cmd.ExecuteNonQuery()
            ' Delete the website setup from SelectedItems table
            sCmd = "DELETE FROM SelectedItems WHERE SetupName = @SetupName"
            cmd = New System.Data.OleDb.OleDbCommand(sCmd, cnnFamily)
            cmd.Parameters.Add("@SetupName", drvWebSiteInfo.Item("SetupName"))
            cmd.ExecuteNonQuery()
            ' Delete the website setup from TreeHeads table
            sCmd = "DELETE FROM TreeHeads WHERE SetupName = @SetupName"
            cmd = New System.Data.OleDb.OleDbCommand(sCmd, cnnFamily)
            cmd.Parameters.Add("@SetupName", drvWebSiteInfo.Item("SetupName"))
            cmd.ExecuteNonQuery()
            ' Delete the website setup from the WebSiteInfo table
            dvWebSiteInfo.Delete(lbxSetups.SelectedIndex)
            drvWebSiteInfo.EndEdit()
            ' Writes the deletion through daWebSiteInfo, after the related rows have been removed
            ' by the commands above.
            daWebSiteInfo.Update(dsWebSiteInfo, "websiteinfo")
            ' Once a single setup is left, Delete is disabled, so the list never loses its last
            ' setup.
            If dvWebSiteInfo.Count = 1 Then cmdDelete.Enabled = False
            ' The deleted row view is gone, so the current row is read again from the
            ' position that is now current (the list may be left with no selection).
            drvWebSiteInfo = dvWebSiteInfo.Item(Me.BindingContext.Item(dvWebSiteInfo).Position)
        End If
    End Sub

    Private Sub cmdRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRename.Click
        Dim OrigSetupName As String
        Dim NewSetupName As String
        Dim TestDV As DataView
        Dim cmd As System.Data.OleDb.OleDbCommand
        OrigSetupName = Trim(CType(drvWebSiteInfo.Item("SetupName"), String))
        ' -----------------------------------------------------------
        NewSetupName = InputBox("Type the new name of the setup", "Renaming Setup", OrigSetupName)
        ' -----------------------------------------------------------
        If NewSetupName = "" Then Exit Sub
        ' A change in letter case only, such as "Smith" to "SMITH", skips the duplicate check,
        ' because the filter could otherwise find the setup's own row.
        If NewSetupName.ToLower <> OrigSetupName.ToLower Then
            TestDV = New DataView
            TestDV.Table = dvWebSiteInfo.Table
            ' Single quotes are doubled so the filter literal stays valid; for example, O'Brien
            ' becomes 'O''Brien'.
            TestDV.RowFilter = "SetupName = '" & NewSetupName.Replace("'", "''") & "'"
            If TestDV.Count > 0 Then
                MsgBox("You have already a setup named """ & NewSetupName & """." & vbCrLf & vbCrLf & "Please select another name.", MsgBoxStyle.Critical, "Duplicate setup name")
                Exit Sub
            End If
        End If
        ' The setup's trees and items to include are kept under its name as well.
        For Each strTable As String In New String() {"TreeHeads", "SelectedItems"}
            ' The table name is concatenated only from the fixed two-item array, while both names
            ' go in as parameters. OleDb binds parameters by position, so they are added in the
            ' same order as their placeholders.
            cmd = New System.Data.OleDb.OleDbCommand("UPDATE " & strTable & " SET SetupName = @NewName WHERE SetupName = @SetupName", cnnFamily)
            cmd.Parameters.Add("@NewName", NewSetupName)
            ' Still reads the old name, because the row is only changed after this loop.
            cmd.Parameters.Add("@SetupName", drvWebSiteInfo.Item("SetupName"))
            cmd.ExecuteNonQuery()
        Next
        drvWebSiteInfo.Item("SetupName") = NewSetupName
        ' Commits the edit on the row view before the adapter writes the change to the database.
        drvWebSiteInfo.EndEdit()
        daWebSiteInfo.Update(dsWebSiteInfo, "websiteinfo")
    End Sub
    Private Sub cmdEditRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditRun.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The shared strWizardCaller is set to "Edit" before the wizard opens, so the value is
        ' already in place while the dialog runs.
        strWizardCaller = "Edit"
        Dim frmWizard As New frmSiteWizard
        frmWizard.ShowDialog(Me)
        ' Attaches the handler to the binding manager of whatever view dvWebSiteInfo holds after
        ' the dialog closes.
        AddHandler Me.BindingContext.Item(dvWebSiteInfo).PositionChanged, AddressOf Position_Changed
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub frmSetups_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim strSelectWebsites As String
        Dim daWebSiteInfoCmd As OleDb.OleDbCommand
        Dim dtLC12ColumnLC2, dtLC22ColumnLC2 As DataColumn
        Dim drLC2 As DataRow
        Dim drl2cLC2 As DataRelation
        Dim dclIdSource, dclIdTarget As DataColumn

        ' ------------------------------------------------------------------------------
        ' Read the rows from WebSiteInfo
        ' ------------------------------------------------------------------------------
        Try
            ' Sorting by name places the alphabetically first setup at index 0, which is selected
            ' below.
            strSelectWebsites = "SELECT * FROM WebSiteInfo ORDER BY SetupName ASC"
            daWebSiteInfo = New System.Data.OleDb.OleDbDataAdapter()
            daWebSiteInfoCmd = New System.Data.OleDb.OleDbCommand(strSelectWebsites, cnnFamily)
            daWebSiteInfo.SelectCommand = daWebSiteInfoCmd
            ' The code below uses dsWebSiteInfo, dtWebSiteInfo and dvWebSiteInfo, so this call
            ' must fill them first.
            ReadWebSiteInfoTable()
            '
            ' Create the Language2Code table
            dtLanguage2Code = New DataTable("language2code")
            dtLC12ColumnLC2 = New DataColumn("Code")
            dtLC12ColumnLC2.DataType = System.Type.GetType("System.String")
            dtLanguage2Code.Columns.Add(dtLC12ColumnLC2)
            dtLC22ColumnLC2 = New DataColumn("LangName")
            dtLC22ColumnLC2.DataType = System.Type.GetType("System.String")
            dtLanguage2Code.Columns.Add(dtLC22ColumnLC2)
            ' Populate with the four languages: English (en), Spanish (es), Dutch (nl), Portuguese (pt)
            drLC2 = dtLanguage2Code.NewRow()
            drLC2.Item("Code") = "en"
            drLC2.Item("LangName") = "English"
            dtLanguage2Code.Rows.Add(drLC2)
            drLC2 = dtLanguage2Code.NewRow()
            drLC2.Item("Code") = "es"
            drLC2.Item("LangName") = "Español"
            dtLanguage2Code.Rows.Add(drLC2)
            drLC2 = dtLanguage2Code.NewRow()
            drLC2.Item("Code") = "nl"
            drLC2.Item("LangName") = "Nederlands"
            dtLanguage2Code.Rows.Add(drLC2)
            drLC2 = dtLanguage2Code.NewRow()
            drLC2.Item("Code") = "pt"
            drLC2.Item("LangName") = "Português"
            dtLanguage2Code.Rows.Add(drLC2)
            ' The table is added to the same dataset as WebSiteInfo so that a relation can link
            ' the two.
            dsWebSiteInfo.Tables.Add(dtLanguage2Code)
            '
            ' Add the Tongues relation between Language2Code and WebSiteInfo tables
            dclIdSource = dtWebSiteInfo.Columns.Item("Tongue")
            dclIdTarget = dtLC12ColumnLC2
            ' Tongue is the parent column and Code the child column. Passing False creates no
            ' constraints, so the Tongue values need not be unique and need not match a listed
            ' code.
            drl2cLC2 = New DataRelation("Tongues", dclIdSource, dclIdTarget, False)
            dsWebSiteInfo.Relations.Add(drl2cLC2)
            '
            lbxSetups.DataSource = dvWebSiteInfo
            lbxSetups.DisplayMember = "SetupName"
            lbxSetups.ValueMember = "SetupId"
            ' Index 0 here and dvWebSiteInfo.Item(0) below both assume the table holds at least
            ' one setup.
            Me.lbxSetups.SelectedIndex = 0
            AddHandler Me.BindingContext.Item(dvWebSiteInfo).PositionChanged, AddressOf Position_Changed
            drvWebSiteInfo = dvWebSiteInfo.Item(0)
            Me.BindingContext.Item(dvWebSiteInfo).Position = 0
            ' Delete is offered only when more than one setup exists.
            If dtWebSiteInfo.Rows.Count > 1 Then
                cmdDelete.Enabled = True
            Else
                cmdDelete.Enabled = False
            End If
        Catch dbEx As System.Data.OleDb.OleDbException
            ' When the error code equals this value, the user is told the file is locked and the
            ' form closes.
            If dbEx.ErrorCode = &H80004005 Then
                System.Windows.Forms.MessageBox.Show("Your family file is exclusively opened by another program. Please close that program and try again.", "Family file opened by another program", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Me.Close()
            Else
                ' Any other database error is shown in full, and the form stays open.
                MsgBox(dbEx.ToString)
            End If
        End Try


    End Sub

    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim frmNS As New frmNewSetup
        frmNS.ShowDialog()
        ' frmNewSetup reads the setups again and binds the list to the new view.
        AddHandler Me.BindingContext.Item(dvWebSiteInfo).PositionChanged, AddressOf Position_Changed
        ' Re-evaluated because the dialog may have added a setup, which would raise the count
        ' above one.
        cmdDelete.Enabled = dvWebSiteInfo.Count > 1
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub Position_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is the binding manager of the view, so its Position indexes straight into
        ' dvWebSiteInfo.
        drvWebSiteInfo = dvWebSiteInfo.Item(CType(sender, BindingManagerBase).Position)
    End Sub
End Class
