' Edits one saved picture-list query row, drvPicListQuery, in a dialog. Its controls are
' data-bound to the shared view dvPicListQuery, and their change handlers also write into that
' row. Load matches the owner's position in the view, binds each control, runs each Filter handler
' so dependent controls start enabled or disabled, and fills the place and category lists from
' cnnFamily. Column changes on dtPicListQuery then reach DataChanged, which enables Save. Save and
' OK write the table through SaveChanges, and blnLoadingClosing is shared by the handlers to
' ignore place edits while loading or closing.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmQueryDef
    Inherits System.Windows.Forms.Form
    '            Purpose:  Edit a Picture List Query Definition
    '            Created:  2003 May 07

    Public Shared Property DefInstance() As frmQueryDef
        Get
            ' The instance is rebuilt when none is cached or the cached one was disposed, so a
            ' closed dialog can be reopened through this property; m_InitializingDefInstance is
            ' True only while the constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmQueryDef()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmQueryDef)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Under Option Strict Off the If tests CheckState as a number (Unchecked 0, Checked 1,
    ''' Indeterminate 2), so any state but Unchecked enables the filename label and box.
    ''' </summary>
    Private Sub chkFilenameFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFilenameFilter.CheckStateChanged
        If chkFilenameFilter.CheckState Then
            lblFilenameContains.Enabled = True
            txtFilenameContains.Enabled = True
        Else
            lblFilenameContains.Enabled = False
            txtFilenameContains.Enabled = False
        End If
        ' After Load has attached DataChanged, this write raises ColumnChanged and so enables
        ' Save.
        drvPicListQuery.Item("FilenameFilter") = chkFilenameFilter.CheckState
    End Sub

    Private Sub chkCategoryFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCategoryFilter.CheckStateChanged
        ' The category label and combo are only usable while the filter is on; the chosen category
        ' itself is stored through the combo's SelectedValue binding.
        If chkCategoryFilter.CheckState Then
            lblCategoryIs.Enabled = True
            cboCategory.Enabled = True
        Else
            lblCategoryIs.Enabled = False
            cboCategory.Enabled = False
        End If
        drvPicListQuery.Item("CategoryFilter") = chkCategoryFilter.CheckState
    End Sub

    Private Sub chkFilenameShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFilenameShow.CheckStateChanged
        ' Display boxes only store their state and gate no other controls.
        drvPicListQuery.Item("FilenameShow") = chkFilenameShow.CheckState
    End Sub

    'Handles chkIdFilter.CheckStateChanged
    Private Sub chkIdFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIdFilter.CheckStateChanged
        ' Both ends of the ID range are enabled or disabled together, so a range is never half
        ' editable.
        If chkIdFilter.CheckState Then
            lblIdFrom.Enabled = True
            txtIdFrom.Enabled = True
            lblIdTo.Enabled = True
            txtIdTo.Enabled = True
        Else
            lblIdFrom.Enabled = False
            txtIdFrom.Enabled = False
            lblIdTo.Enabled = False
            txtIdTo.Enabled = False
        End If
        drvPicListQuery.Item("IdFilter") = chkIdFilter.CheckState
    End Sub

    'Handles chkIdShow.CheckStateChanged
    Private Sub chkIdShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIdShow.CheckStateChanged
        drvPicListQuery.Item("IdShow") = chkIdShow.CheckState
    End Sub

    'Handles chkModifDateFilter.CheckStateChanged
    Private Sub chkModifDateFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkModifDateFilter.CheckStateChanged
        ' Both date pickers and their labels follow the filter box together.
        If chkModifDateFilter.CheckState Then
            lblModifDateFrom.Enabled = True
            dtpModifDateFrom.Enabled = True
            lblModifDateTo.Enabled = True
            dtpModifDateTo.Enabled = True
        Else
            lblModifDateFrom.Enabled = False
            dtpModifDateFrom.Enabled = False
            lblModifDateTo.Enabled = False
            dtpModifDateTo.Enabled = False
        End If
        drvPicListQuery.Item("ModifDateFilter") = chkModifDateFilter.CheckState
    End Sub

    'Handles chkModifDateShow.CheckStateChanged
    Private Sub chkModifDateShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkModifDateShow.CheckStateChanged
        drvPicListQuery.Item("ModifDateShow") = chkModifDateShow.CheckState
    End Sub

    'Handles chkNamesLeftFilter.CheckStateChanged
    Private Sub chkNamesLeftFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNamesLeftFilter.CheckStateChanged
        ' The filter box only gates chkNamesLeft; the value that is compared is the NamesLeft
        ' column bound to chkNamesLeft.
        If chkNamesLeftFilter.CheckState Then
            chkNamesLeft.Enabled = True
        Else
            chkNamesLeft.Enabled = False
        End If
        drvPicListQuery.Item("NamesLeftFilter") = chkNamesLeftFilter.CheckState
    End Sub

    'Handles chkNamesLeftShow.CheckStateChanged
    Private Sub chkNamesLeftShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNamesLeftShow.CheckStateChanged
        drvPicListQuery.Item("NamesLeftShow") = chkNamesLeftShow.CheckState
    End Sub

    'Handles chkPicDateFilter.CheckStateChanged
    Private Sub chkPicDateFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPicDateFilter.CheckStateChanged
        ' Picture dates are picked through a separate date form, so the buttons and their display
        ' labels are toggled, not editable fields.
        If chkPicDateFilter.CheckState Then
            lblPicDateFrom.Enabled = True
            lblSelPicDateFrom.Enabled = True
            cmdSelPicDateFrom.Enabled = True
            lblPicDateTo.Enabled = True
            lblSelPicDateTo.Enabled = True
            cmdSelPicDateTo.Enabled = True
        Else
            lblPicDateFrom.Enabled = False
            lblSelPicDateFrom.Enabled = False
            cmdSelPicDateFrom.Enabled = False
            lblPicDateTo.Enabled = False
            lblSelPicDateTo.Enabled = False
            cmdSelPicDateTo.Enabled = False
        End If
        drvPicListQuery.Item("PicDateFilter") = chkPicDateFilter.CheckState
    End Sub

    'Handles chkPicDateShow.CheckStateChanged
    Private Sub chkPicDateShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPicDateShow.CheckStateChanged
        drvPicListQuery.Item("PicDateShow") = chkPicDateShow.CheckState
    End Sub

    'Handles chkPlaceFilter.CheckStateChanged
    Private Sub chkPlaceFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPlaceFilter.CheckStateChanged
        If chkPlaceFilter.CheckState Then
            lblPlaceContains.Enabled = True
            dcbPlace.Enabled = True
        Else
            lblPlaceContains.Enabled = False
            dcbPlace.Enabled = False
        End If
        drvPicListQuery.Item("PlaceFilter") = chkPlaceFilter.CheckState
    End Sub

    'Handles chkPlaceShow.CheckStateChanged
    Private Sub chkPlaceShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPlaceShow.CheckStateChanged
        drvPicListQuery.Item("PlaceShow") = chkPlaceShow.CheckState
    End Sub

    'Handles chkRectangleFilter.CheckStateChanged
    Private Sub chkRectangleFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRectangleFilter.CheckStateChanged
        ' As with the names filter, this box only gates chkRectangle, whose own binding holds the
        ' Rectangle value.
        If chkRectangleFilter.CheckState Then
            chkRectangle.Enabled = True
        Else
            chkRectangle.Enabled = False
        End If
        drvPicListQuery.Item("RectangleFilter") = chkRectangleFilter.CheckState
    End Sub

    'Handles chkRectangleShow.CheckStateChanged
    Private Sub chkRectangleShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRectangleShow.CheckStateChanged
        drvPicListQuery.Item("RectangleShow") = chkRectangleShow.CheckState
    End Sub

    'Handles chkTitleFilter.CheckStateChanged
    Private Sub chkTitleFilter_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTitleFilter.CheckStateChanged
        If chkTitleFilter.CheckState Then
            lblTitleContains.Enabled = True
            txtTitleContains.Enabled = True
        Else
            lblTitleContains.Enabled = False
            txtTitleContains.Enabled = False
        End If
        drvPicListQuery.Item("TitleFilter") = chkTitleFilter.CheckState
    End Sub

    'Handles chkTitleShow.CheckStateChanged
    Private Sub chkTitleShow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTitleShow.CheckStateChanged
        drvPicListQuery.Item("TitleShow") = chkTitleShow.CheckState
    End Sub

    'Handles cmdCancel.Click
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' cmdSave.Enabled serves as the unsaved-changes flag: DataChanged turns it on and a
        ' successful Save turns it off. Cancel therefore asks only when edits are pending, and
        ' answering No leaves the dialog open.
        If cmdSave.Enabled Then
            Dim lngReturn As DialogResult
            lngReturn = MessageBox.Show("Exit and discard the changes?", "Lose changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If lngReturn = DialogResult.Yes Then
                ' Raised before closing so dcbPlace_TextChanged writes nothing while the controls
                ' are torn down.
                blnLoadingClosing = True
                ' Each exit through Cancel clears the query name, so no query is handed to
                ' frmAlbumInst.
                frmAlbumInst.strQuery2Run = ""
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Else
            frmAlbumInst.strQuery2Run = ""
            Me.Close()
        End If
    End Sub

    'Handles cmdIndex.Click
    Private Sub cmdIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIndex.Click
        ' The name index is built on demand; when BuildNameIndex returns False the person picker
        ' is not opened.
        If dtIndex Is Nothing OrElse dtIndex.Rows.Count <= 0 Then
            If BuildNameIndex() = False Then
                MsgBox("The index of names does not exist. It will be generated when you import a GEDCOM file.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        ' frmPeople is shown modally and reports the chosen person through strSelectedIndiName and
        ' intSelectedIndiId, read after it closes; an empty name leaves the stored IndiId and
        ' label unchanged.
        Dim frmName As New frmPeople()
        frmName.txtName.Text = ""
        frmName.blnNowTyping = False ' tells frmPeople to list all names
        frmName.ShowDialog()
        frmName.Dispose()
        If strSelectedIndiName <> "" Then
            lblSelPersName.Text = strSelectedIndiName
            drvPicListQuery.Item("IndiId") = intSelectedIndiId
        End If
    End Sub

    'Handles cmdOK.Click
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Raised before saving so place text writes are ignored; it is lowered again only when the
        ' save fails and the dialog stays open for correction.
        blnLoadingClosing = True
        SaveChanges()
        ' A successful update accepts every row, so GetChanges returns Nothing; anything else
        ' means SaveChanges caught and showed an error.
        If dtPicListQuery.GetChanges() IsNot Nothing Then
            blnLoadingClosing = False
            Exit Sub
        End If
        ' The saved query's name is passed to frmAlbumInst so it knows which query to run.
        frmAlbumInst.strQuery2Run = drvPicListQuery.Item("QueryName")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    'Handles cmdSave.Click
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        SaveChanges()
        ' Stops when the update failed, leaving the edits in place for another try.
        If dtPicListQuery.GetChanges() IsNot Nothing Then Exit Sub
        ' The reload replaces the view, so the ColumnChanged handler is attached to dtPicListQuery
        ' as it stands after the reload, and the edited row is found again by name.
        ReadPicListQueryTable()
        AddHandler dtPicListQuery.ColumnChanged, AddressOf DataChanged
        ' Sorting by QueryName lets Find look the row up by name. Find returns its index in the
        ' sorted view, e.g. 2 when the saved query is third alphabetically, and that index becomes
        ' both the binding position and the new drvPicListQuery.
        dvPicListQuery.Sort = "QueryName"
        Dim intRowNumberDuplicate As Object
        Dim params(0) As Object
        params(0) = drvPicListQuery.Item("QueryName")
        intRowNumberDuplicate = dvPicListQuery.Find(params)
        BindingContext(dvPicListQuery).Position = intRowNumberDuplicate
        drvPicListQuery = dvPicListQuery(intRowNumberDuplicate)
        ' The controls are still bound to the view that the reload replaced, so they are bound to
        ' the new one, or their later edits would not reach the row that OK saves.
        RebindControls(Me)
        ' Marks the form as clean, so Cancel now closes without asking.
        cmdSave.Enabled = False
    End Sub

    'Handles cmdSelPicDateFrom.Click
    Private Sub cmdSelPicDateFrom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPicDateFrom.Click
        With drvPicListQuery
            ' When no date is stored, the date form is started from a fixed placeholder string
            ' instead of a stored value.
            If IsDBNull(.Item("PicDateFrom")) Then
                InitDateForm("999999999")
            Else
                InitDateForm(.Item("PicDateFrom"))
            End If
            ' frmDate is shown modally (style 1) with this form as owner. After it closes, its
            ' display text goes to the label and its encoded string goes to the row; Load turns
            ' that string back into text with DecodeDate2String.
            VB6.ShowForm(frmDate.DefInstance, 1, Me)
            lblSelPicDateFrom.Text = frmDate.DefInstance.strDate4Display
            .Item("PicDateFrom") = frmDate.DefInstance.strEncodedDate
        End With
    End Sub

    'Handles cmdSelPicDateTo.Click
    Private Sub cmdSelPicDateTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPicDateTo.Click
        With drvPicListQuery
            ' Same flow as the From button, for the PicDateTo column and label.
            If IsDBNull(.Item("PicDateTo")) Then
                InitDateForm("999999999")
            Else
                InitDateForm(.Item("PicDateTo"))
            End If
            VB6.ShowForm(frmDate.DefInstance, 1, Me)
            lblSelPicDateTo.Text = frmDate.DefInstance.strDate4Display
            .Item("PicDateTo") = frmDate.DefInstance.strEncodedDate
        End With
    End Sub

    Private Sub dcbPlace_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        drvPicListQuery.Item("Place") = dcbPlace.Text
    End Sub

    Private Sub dtpModifDateFrom_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtpModifDateFrom.ValueChanged
        ' Writes the picked value into the row at once, in addition to the picker's Value binding
        ' added in Load.
        drvPicListQuery.Item("ModifDateFrom") = dtpModifDateFrom.Value
    End Sub

    Private Sub dtpModifDateTo_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtpModifDateTo.ValueChanged
        drvPicListQuery.Item("ModifDateTo") = dtpModifDateTo.Value
    End Sub

    'Handles frmQueryDef.Load
    Private Sub frmQueryDef_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lblPopFieldsTitle.Text = "Use 'Display' column to select what items will be shown in the list. Use 'Filter' and 'Selection Criteria' to show only some of your file records."
        lblOtherFieldsTitle.Text = lblPopFieldsTitle.Text
        lblSelectByIndi.Text = "Check 'Filter' to enable file selection by person present in the file. Click 'Index' to select that person. You can also include that person's ancestors descendants."

        blnLoadingClosing = True
        ' This form's binding manager is separate from the owner's, so it is moved to the owner's
        ' position to show the same query row; Owner must be set before the form loads.
        BindingContext(dvPicListQuery).Position = Owner.BindingContext(dvPicListQuery).Position
        ' Bind data and set form controls
        tabPicListQuery.SelectedIndex = 0
        chkIdShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "IdShow"))
        chkTypeShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "TypeShow"))
        chkPicDateShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "PicDateShow"))
        chkPlaceShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "PlaceShow"))
        chkTitleShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "TitleShow"))
        chkFilenameShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "FilenameShow"))
        chkIdFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "IdFilter"))
        ' Each Filter handler is also called directly after its binding. Binding raises
        ' CheckStateChanged only when the value differs from the box's default, so the call makes
        ' the dependent controls match the stored value in every case.
        chkIdFilter_CheckStateChanged(chkIdFilter, New System.EventArgs())
        chkTypeFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "TypeFilter"))
        chkTypeFilter_CheckedChanged(chkTypeFilter, New System.EventArgs())
        chkPicDateFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "PicDateFilter"))
        chkPicDateFilter_CheckStateChanged(chkPicDateFilter, New System.EventArgs())
        chkPlaceFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "PlaceFilter"))
        chkPlaceFilter_CheckStateChanged(chkPlaceFilter, New System.EventArgs())
        chkTitleFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "TitleFilter"))
        chkTitleFilter_CheckStateChanged(chkTitleFilter, New System.EventArgs())
        chkFilenameFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "FilenameFilter"))
        chkFilenameFilter_CheckStateChanged(chkFilenameFilter, New System.EventArgs())
        txtIdFrom.DataBindings.Add(New Binding("Text", dvPicListQuery, "IdFrom"))

        txtIdTo.DataBindings.Add(New Binding("Text", dvPicListQuery, "IdTo"))

        cboType.DataBindings.Add(New Binding("Text", dvPicListQuery, "Type"))

        ' Picture dates are stored encoded and are not bound, so the labels are filled by hand; a
        ' DBNull date shows as blank.
        If IsDBNull(drvPicListQuery.Item("PicDateFrom")) Then
            lblSelPicDateFrom.Text = ""
        Else
            lblSelPicDateFrom.Text = DecodeDate2String(drvPicListQuery.Item("PicDateFrom"))
        End If
        If IsDBNull(drvPicListQuery.Item("PicDateTo")) Then
            lblSelPicDateTo.Text = ""
        Else
            lblSelPicDateTo.Text = DecodeDate2String(drvPicListQuery.Item("PicDateTo"))
        End If

        'Initialize the list of places
        Dim strSql As String
        ' The place list offers every distinct place already used in AlbumTOC. dcbPlace is not
        ' bound: its text is set from the row here and written back by dcbPlace_TextChanged.
        strSql = "SELECT DISTINCT Place FROM AlbumTOC ORDER BY Place"

        Dim myData As New DataSet
        Dim myAdapter As New OleDb.OleDbDataAdapter
        Dim myCommand As New OleDb.OleDbCommand(strSql, cnnFamily)
        myAdapter.SelectCommand = myCommand
        myAdapter.Fill(myData, "places")
        With dcbPlace
            .DataSource = myData.Tables("places")
            .DisplayMember = "Place"
            ' Set while blnLoadingClosing is True, so the TextChanged handler does not copy it
            ' back into the row.
            .Text = IIf(IsDBNull(drvPicListQuery.Item("Place")), "", drvPicListQuery.Item("Place"))
        End With

        txtTitleContains.DataBindings.Add(New Binding("Text", dvPicListQuery, "TitleContains"))

        txtFilenameContains.DataBindings.Add(New Binding("Text", dvPicListQuery, "FilenameContains"))

        tabPicListQuery.SelectedIndex = 1
        chkModifDateShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "ModifDateShow"))
        chkModifDateFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "ModifDateFilter"))
        chkModifDateFilter_CheckStateChanged(chkModifDateFilter, New System.EventArgs())
        dtpModifDateFrom.DataBindings.Add(New Binding("Value", dvPicListQuery, "ModifDateFrom"))
        dtpModifDateTo.DataBindings.Add(New Binding("Value", dvPicListQuery, "ModifDateTo"))
        chkNamesLeftShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "NamesLeftShow"))
        chkNamesLeftFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "NamesLeftFilter"))
        chkNamesLeftFilter_CheckStateChanged(chkNamesLeftFilter, New System.EventArgs())
        chkNamesLeft.DataBindings.Add(New Binding("Checked", dvPicListQuery, "NamesLeft"))
        chkRectangleShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "RectangleShow"))
        chkRectangle.DataBindings.Add(New Binding("Checked", dvPicListQuery, "Rectangle"))
        chkRectangleFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "RectangleFilter"))
        chkRectangleFilter_CheckStateChanged(chkRectangleFilter, New System.EventArgs())
        chkCategoryShow.DataBindings.Add(New Binding("Checked", dvPicListQuery, "CategoryShow"))
        chkCategoryFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "CategoryFilter"))
        chkCategoryFilter_CheckStateChanged(chkCategoryFilter, New System.EventArgs())

        'Initialize the list of categories
        strSql = "SELECT DbId, Category, Trim(Category) As TrimmedCategory FROM Categories ORDER BY Category"
        Dim categoryData As New DataSet
        Dim categoryAdapter As New OleDb.OleDbDataAdapter
        Dim categoryCommand As New OleDb.OleDbCommand(strSql, cnnFamily)
        categoryAdapter.SelectCommand = categoryCommand
        categoryAdapter.Fill(categoryData, "categories")
        With cboCategory
            .DataSource = categoryData.Tables("categories")
            ' The list shows trimmed category names, while SelectedValue binds the category's DbId
            ' to CategoryId, so the row stores the id, not the text.
            .DisplayMember = "TrimmedCategory"
            .ValueMember = "DbId"
            .DataBindings.Add(New Binding("SelectedValue", dvPicListQuery, "CategoryId"))
        End With

        tabPicListQuery.SelectedIndex = 2
        chkIndiFilter.DataBindings.Add(New Binding("Checked", dvPicListQuery, "IndiFilter"))
        chkIndiFilter_CheckedChanged(chkIndiFilter, New System.EventArgs())

        ' A stored IndiId is looked up in the name index, which is built first if empty. The
        ' filter is built by concatenation, e.g. IndiId 42 gives "Id = 42". An id that is not
        ' found is cleared to DBNull and the label left blank.
        If Not IsDBNull(drvPicListQuery.Item("IndiId")) Then
            If dtIndex Is Nothing OrElse dtIndex.Rows.Count <= 0 Then
                BuildNameIndex()
            End If
            Dim myDv As DataView
            myDv = New DataView(dtIndex)
            myDv.RowFilter = "Id = " & drvPicListQuery.Item("IndiId")
            If myDv.Count = 0 Then
                ' Id not in index
                drvPicListQuery.Item("IndiId") = System.DBNull.Value
                lblSelPersName.Text = ""
            Else
                Dim myDvRow As DataRowView = myDv.Item(0)
                lblSelPersName.Text = myDvRow.Item("FullName")
            End If
        End If

        chkWithAncs.DataBindings.Add(New Binding("Checked", dvPicListQuery, "WithAncs"))

        chkWithDescs.DataBindings.Add(New Binding("Checked", dvPicListQuery, "WithDescs"))

        tabPicListQuery.SelectedIndex = 0

        ' A new query starts with Save enabled so it can be stored without edits; an existing one
        ' waits for DataChanged.
        If frmQueriesInst.blnNewQuery Then
            Me.cmdSave.Enabled = True
        Else
            Me.cmdSave.Enabled = False
        End If

        Text = "Picture List Filter Editor - " & drvPicListQuery.Item("QueryName")

        ' Attached last, so values written by bindings and handlers during Load do not enable
        ' Save.
        AddHandler dtPicListQuery.ColumnChanged, AddressOf DataChanged
        blnLoadingClosing = False
    End Sub

    ''' <summary>
    ''' Runs for every column change on dtPicListQuery, whether from bindings, handlers or code.
    ''' Ending the edit at once commits the proposed value to the row, so GetChanges and the update
    ''' see it, and enabling Save also arms Cancel's discard prompt.
    ''' </summary>
    Public Sub DataChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        e.Row.EndEdit()
        cmdSave.Enabled = True
    End Sub

    Private Sub txtFilenameContains_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFilenameContains.TextChanged
        ' Copies each keystroke into the row rather than waiting for the binding to push the value
        ' on validation.
        drvPicListQuery.Item("FilenameContains") = txtFilenameContains.Text
    End Sub

    ' Handles txtIdFrom.TextChanged
    Private Sub txtIdFrom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIdFrom.TextChanged
        drvPicListQuery.Item("IdFrom") = txtIdFrom.Text
    End Sub

    ' Handles txtIdTo.TextChanged
    Private Sub txtIdTo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIdTo.TextChanged
        drvPicListQuery.Item("IdTo") = txtIdTo.Text
    End Sub

    ' Handles txtTitleContains.TextChanged
    Private Sub txtTitleContains_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTitleContains.TextChanged
        drvPicListQuery.Item("TitleContains") = txtTitleContains.Text
    End Sub

    ' Handles chkIndiFilter.CheckedChanged
    Private Sub chkIndiFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIndiFilter.CheckedChanged
        ' Unlike the other Filter boxes, this one tests Checked and stores a Boolean. It gates the
        ' person label, the Index button and the ancestor and descendant boxes.
        If chkIndiFilter.Checked Then
            lblPersName.Enabled = True
            cmdIndex.Enabled = True
            lblSelPersName.Enabled = True
            chkWithAncs.Enabled = True
            chkWithDescs.Enabled = True
        Else
            lblPersName.Enabled = False
            cmdIndex.Enabled = False
            lblSelPersName.Enabled = False
            chkWithAncs.Enabled = False
            chkWithDescs.Enabled = False
        End If
        drvPicListQuery.Item("IndiFilter") = chkIndiFilter.Checked
    End Sub

    ' Handles dcbPlace.TextChanged
    Private Sub dcbPlace_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcbPlace.TextChanged
        ' Only typing in the focused box while the form is neither loading nor closing changes the
        ' row, so setting Text in Load or rebinding the list cannot overwrite the stored place.
        If dcbPlace.Focused AndAlso Not blnLoadingClosing Then
            drvPicListQuery.Item("Place") = dcbPlace.Text
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first from ctlParent and replaces each binding with one that
    ''' keeps the same property and field but points at the current dvPicListQuery.
    ''' </summary>
    Private Sub RebindControls(ByVal ctlParent As Control)
        Dim bndOld As Binding
        For Each ctl As Control In ctlParent.Controls
            ' The bindings are copied into an ArrayList first, because the loop removes items from
            ' ctl.DataBindings while iterating.
            For Each bndOld In New ArrayList(ctl.DataBindings)
                ' Mono leaves a removed binding on the control's events; with its manager suspended
                ' it no longer writes the replaced row back into the controls.
                bndOld.BindingManagerBase.SuspendBinding()
                ctl.DataBindings.Remove(bndOld)
                ctl.DataBindings.Add(New Binding(bndOld.PropertyName, dvPicListQuery, bndOld.BindingMemberInfo.BindingField))
            Next
            RebindControls(ctl)
        Next
    End Sub

    Private Sub SaveChanges()
        Try
            ' Ends the row edit so pending values are part of the row, then sends every changed
            ' row of dtPicListQuery through daPicListQuery.
            drvPicListQuery.EndEdit()
            daPicListQuery.Update(dtPicListQuery)
        Catch ex As Exception
            ' Errors are shown and not rethrown; cmdOK_Click and cmdSave_Click stop when a failed
            ' update leaves pending changes in the table.
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
End Class
