' Creates a new setup, either as a copy of the setup picked in the list or as a fresh one, after
' checking that the typed name is present, uses only allowed characters and is not already taken.
' The copy path adds a WebSiteInfo row, reads its new AutoNumber id, then copies the source
' setup's HiddenIndis, SelectedItems and TreeHeads rows under the new id or name. Both paths then
' reload WebSiteInfo, select the new setup here and in frmSetupsInst, and open frmSiteWizard
' modally. All data goes through module-level tables, views, adapters and the cnnFamily connection
' shared with other forms.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

Friend Class frmNewSetup
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Closing with Cancel as the result lets the caller tell that no setup was made.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
	
    ''' <summary>
    ''' The source list can only be used while cloning, so its enabled state follows the checkbox.
    ''' </summary>
    Private Sub chkClone_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkClone.CheckStateChanged

        If chkClone.CheckState = CheckState.Checked Then
            lbxSetups.Enabled = True
        Else
            lbxSetups.Enabled = False
        End If

    End Sub
	
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim strSelect As String
        Dim frmSiteWizardNew As frmSiteWizard
        Dim thisSetupId As Integer
        Dim dvTest As DataView
        Dim cbuHiddenIndis As Data.OleDb.OleDbCommandBuilder
        Dim cbuSelectedItems As Data.OleDb.OleDbCommandBuilder
        Dim cmdGetLastId As Data.OleDb.OleDbCommand
        Dim cmdHiddenIndisInsert As Data.OleDb.OleDbCommand
        Dim cmdSelectedItemsSelect As Data.OleDb.OleDbCommand
        Dim cmdTreeHeadsSelect As Data.OleDb.OleDbCommand
        Dim drNewRow As DataRow
        Dim drOldRow As DataRow
        Dim vntPrevWebPageFolder As Object
        Dim drHiddenIndis As DataRow
        Dim drSelectedItems As DataRow
        Dim drNewSelectedItemsRow As DataRow
        Dim vntSelectedItemsData() As Object
        Dim cmdTreeHeadsInsert As Data.OleDb.OleDbCommand
        Dim drTreeHeads As DataRow

        Try

            'Check user text input and set up the database tables accordingly

            If txtSetupName.Text = vbNullString Then

                'User did not type anything => Inform and return to NewSetup form
                MsgBox("Please provide a name for the new setup", MsgBoxStyle.Critical, "No Setup Name")
                Return
            End If

            ' The pattern matches any character that is neither whitespace nor a word character
            ' (letter, digit or underscore), so "My Tree 2" passes and "My-Tree" or "O'Neil" is
            ' rejected.
            If System.Text.RegularExpressions.Regex.Match(txtSetupName.Text, "[^\s\w]").Success Then
                ' Contains some non-allowed characters => Inform and return to NewSetup form
                MsgBox("A setup name shall contain only letters, numerals, ""_"" (underscore) and spaces", MsgBoxStyle.Critical, "No Setup Name")
                Return
            End If

            If (dvWebSiteInfo.Count > 0) Then

                'Check if there is already a setup with this name in the WebSiteInfo
                dvTest = New DataView
                dvTest.Table = dvWebSiteInfo.Table
                ' The name goes straight into the filter text; the character check above has
                ' already rejected apostrophes, so the name cannot break out of the quoted
                ' literal.
                dvTest.RowFilter = "SetupName = '" & txtSetupName.Text & "'"
                If (dvTest.Count > 0) Then

                    MsgBox(("You have already a setup named """ & txtSetupName.Text & """." &  vbCrLf & vbCrLf & _
                            "Please select another name."), MsgBoxStyle.Critical, "Duplicate setup name")

                    Return

                End If
            End If

            Cursor = Cursors.WaitCursor

            If chkClone.CheckState = CheckState.Checked Then

                'Add a new record to WebSiteInfo as clone of the current setup. The new setup name is the specified by the user

                drNewRow = dtWebSiteInfo.NewRow
                ' The source row is taken from the table at the index of the view's current
                ' binding position, that is, the setup selected in the list.
                drOldRow = dtWebSiteInfo.Rows(Me.BindingContext(dvWebSiteInfo).Position)
                drNewRow.ItemArray = drOldRow.ItemArray
                drNewRow.Item("SetupName") = txtSetupName.Text
                vntPrevWebPageFolder = Trim(drOldRow.Item("WebPageFolder"))

                ' If the old folder is "C:\web\fampages", the new one becomes
                ' "C:\web\fampages\NewName"; if it is "C:\web\fampages\Old", its parent is used,
                ' giving "C:\web\fampages\NewName".
                If (fsoFileSys.GetBaseName(vntPrevWebPageFolder) = "fampages") Then
                    drNewRow.Item("WebPageFolder") = vntPrevWebPageFolder & "\" & txtSetupName.Text
                Else
                    drNewRow.Item("WebPageFolder") = (fsoFileSys.GetParentFolderName(vntPrevWebPageFolder) & _
                                                      "\" & txtSetupName.Text)
                End If

                dtWebSiteInfo.Rows.Add(drNewRow)
                ' The command builder has to exist before Update so the adapter can generate the
                ' INSERT for the new row.
                cbuHiddenIndis = New Data.OleDb.OleDbCommandBuilder(daWebSiteInfo)
                daWebSiteInfo.Update(dtWebSiteInfo)

                ' @@IDENTITY gives the last AutoNumber made on this connection, so it must run
                ' right after the Update above on the same cnnFamily connection.
                cmdGetLastId = New Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                thisSetupId = cmdGetLastId.ExecuteScalar

                'Copy the data from HiddenIndis to the corresponding fields of the new record

                strSelect = "SELECT IndiId, WithOffspring FROM HiddenIndis WHERE SetupId = @SetupId"
                cmdSelectedItemsSelect = New Data.OleDb.OleDbCommand(strSelect, cnnFamily)
                ' HiddenIndis rows belong to a setup by SetupId, while SelectedItems and TreeHeads
                ' below are matched by SetupName.
                cmdSelectedItemsSelect.Parameters.Add("@SetupId", drOldRow.Item("SetupId"))
                daHiddenIndis = New Data.OleDb.OleDbDataAdapter
                daHiddenIndis.SelectCommand = cmdSelectedItemsSelect
                dsHiddenIndis = New DataSet
                daHiddenIndis.Fill(dsHiddenIndis, "hiddenindis")
                dtHiddenIndis = dsHiddenIndis.Tables("hiddenindis")

                'Prepare the command for inserting...
                strSelect = "INSERT INTO HiddenIndis " & _
                            "(PrimInd, SetupId, IndiId, WithOffspring) " & _
                            "VALUES (@PrimInd, @SetupId, @IndiId, @WithOffspring)"
                cmdHiddenIndisInsert = New Data.OleDb.OleDbCommand(strSelect, cnnFamily)
                ' OleDb parameters are matched by position, not by name, so they must be added in
                ' the same order as the placeholders in the VALUES list.
                cmdHiddenIndisInsert.Parameters.Add("@PrimInd", Data.OleDb.OleDbType.VarWChar, 255)
                cmdHiddenIndisInsert.Parameters.Add("@SetupId", Data.OleDb.OleDbType.Integer)
                cmdHiddenIndisInsert.Parameters.Add("@IndiId", Data.OleDb.OleDbType.Integer)
                cmdHiddenIndisInsert.Parameters.Add("@WithOffspring", Data.OleDb.OleDbType.Boolean)
                cmdHiddenIndisInsert.Prepare()

                'Clone the data...
                cmdHiddenIndisInsert.Parameters("@SetupId").Value = thisSetupId
                For Each drHiddenIndis In dtHiddenIndis.Rows
                    ' The key joins person id and setup id, so IndiId 57 in setup 12 gives "57_12"
                    ' and the copy gets keys different from the source.
                    cmdHiddenIndisInsert.Parameters("@PrimInd").Value = drHiddenIndis.Item("IndiId") & "_" & thisSetupId
                    cmdHiddenIndisInsert.Parameters("@IndiId").Value = drHiddenIndis.Item("IndiId")
                    cmdHiddenIndisInsert.Parameters("@WithOffspring").Value = drHiddenIndis.Item("WithOffspring")
                    cmdHiddenIndisInsert.ExecuteNonQuery()
                Next

                'Copy the data from Fact,Label of SelectedItems to the corresponding fields of the new record

                strSelect = "SELECT SetupName, Fact, Label, Type, ShowInChart, BeforeItem, BeforePlace, AfterItem, Private , ItemsTable " & _
                            "FROM SelectedItems " & _
                            "WHERE SetupName = @SetupName"
                cmdSelectedItemsSelect = New Data.OleDb.OleDbCommand(strSelect, cnnFamily)
                cmdSelectedItemsSelect.Parameters.Add("@SetupName", Data.OleDb.OleDbType.VarWChar, 255)
                cmdSelectedItemsSelect.Parameters.Item("@SetupName").Value = drOldRow.Item("SetupName")
                daSelectedItems = New Data.OleDb.OleDbDataAdapter
                daSelectedItems.SelectCommand = cmdSelectedItemsSelect
                dsSelectedItems = New DataSet
                daSelectedItems.Fill(dsSelectedItems, "selecteditems")
                dtSelectedItems = dsSelectedItems.Tables("selecteditems")

                ' The builder gives daSelectedItems the INSERT command that the Update further
                ' down needs.
                cbuSelectedItems = New Data.OleDb.OleDbCommandBuilder(daSelectedItems)

                ' Select returns a fixed array of the rows just loaded (state Unchanged), so rows
                ' added inside the loop are not visited again; index 0 is SetupName because of the
                ' column order in the SELECT.
                For Each drSelectedItems In dtSelectedItems.Select(Nothing, Nothing, DataViewRowState.Unchanged)
                    vntSelectedItemsData = drSelectedItems.ItemArray
                    vntSelectedItemsData(0) = txtSetupName.Text
                    drNewSelectedItemsRow = dtSelectedItems.NewRow
                    drNewSelectedItemsRow.ItemArray = vntSelectedItemsData
                    dtSelectedItems.Rows.Add(drNewSelectedItemsRow)
                Next

                ' Only the new rows are in the Added state, so Update inserts the copies and
                ' leaves the source rows alone.
                daSelectedItems.Update(dtSelectedItems)

                strSelect = "SELECT * FROM TreeHeads " & _
                            "WHERE SetupName = @SetupName"
                cmdTreeHeadsSelect = New Data.OleDb.OleDbCommand(strSelect, cnnFamily)
                ' TreeHeads are read for the source setup's name; the copies get the new name
                ' through the insert command below.
                cmdTreeHeadsSelect.Parameters.Add("@SetupName", drOldRow.Item("SetupName"))
                daTreeHeads = New Data.OleDb.OleDbDataAdapter
                daTreeHeads.SelectCommand = cmdTreeHeadsSelect
                dsTreeHeads = New DataSet
                daTreeHeads.Fill(dsTreeHeads, "treeheads")
                dtTreeHeads = dsTreeHeads.Tables("treeheads")

                strSelect = "INSERT INTO TreeHeads " & _
                            "(SetupName, TreeHeadId, TreeHeadName, GenDisplayType, IconNo) " & _
                            "VALUES (@SetupName, @TreeHeadId, @TreeHeadName, @GenDisplayType, @IconNo)"
                cmdTreeHeadsInsert = New Data.OleDb.OleDbCommand(strSelect, cnnFamily)
                cmdTreeHeadsInsert.Parameters.Add("@SetupName", Data.OleDb.OleDbType.VarWChar, 255)
                cmdTreeHeadsInsert.Parameters.Add("@TreeHeadId", Data.OleDb.OleDbType.Integer)
                cmdTreeHeadsInsert.Parameters.Add("@TreeHeadName", Data.OleDb.OleDbType.VarWChar, 255)
                cmdTreeHeadsInsert.Parameters.Add("@GenDisplayType", Data.OleDb.OleDbType.VarWChar, 255)
                cmdTreeHeadsInsert.Parameters.Add("@IconNo", Data.OleDb.OleDbType.Integer)
                cmdTreeHeadsInsert.Prepare()

                'Clone the data...
                cmdTreeHeadsInsert.Parameters("@SetupName").Value = txtSetupName.Text
                For Each drTreeHeads In dtTreeHeads.Rows
                    cmdTreeHeadsInsert.Parameters("@TreeHeadId").Value = drTreeHeads.Item("TreeHeadId")
                    cmdTreeHeadsInsert.Parameters("@TreeHeadName").Value = drTreeHeads.Item("TreeHeadName")
                    cmdTreeHeadsInsert.Parameters("@GenDisplayType").Value = drTreeHeads.Item("GenDisplayType")
                    cmdTreeHeadsInsert.Parameters("@IconNo").Value = drTreeHeads.Item("IconNo")
                    cmdTreeHeadsInsert.ExecuteNonQuery()
                Next


            Else
                Call InitWebSiteInfo(txtSetupName.Text)

                'Get the ID of the Access AutoNumber column just added
                'This is the way to get this value in Access & VB != SQLServer (Scope_Identity)

                cmdGetLastId = New Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                ' Read on the same connection straight after InitWebSiteInfo so that it returns
                ' the id of the row just added.
                thisSetupId = cmdGetLastId.ExecuteScalar

                'Initiate SelectedItems & TreeHeads tables for the new setup
                Call InitSelectedItemsTable(txtSetupName.Text)
                Call InitTreeHeads(txtSetupName.Text)
            End If

            ' Reloading fills dvWebSiteInfo again with the new setup, so both list boxes must be
            ' bound to it anew.
            Call ReadWebSiteInfoTable()

            lbxSetups.DataSource = dvWebSiteInfo
            lbxSetups.DisplayMember = "SetupName"
            lbxSetups.ValueMember = "SetupId"
            ' Choosing by SetupId (ValueMember) moves the list, and the binding position with it,
            ' to the new setup.
            lbxSetups.SelectedValue = thisSetupId

            ' Reads the row at the position just moved to by SelectedValue, so drvWebSiteInfo
            ' points at the new setup.
            drvWebSiteInfo = dvWebSiteInfo.Item(Me.BindingContext(dvWebSiteInfo).Position)

            'Rebind the "Setups" listbox in "SetupsInst"...
            With frmSetupsInst
                .lbxSetups.DataSource = dvWebSiteInfo
                .lbxSetups.DisplayMember = "SetupName"
                .lbxSetups.ValueMember = "SetupId"
                .lbxSetups.SelectedValue = thisSetupId
            End With

            ' The module-level caller flag is set before the wizard is made and shown modally on
            ' top of this dialog.
            strWizardCaller = "New"
            frmSiteWizardNew = New frmSiteWizard
            frmSiteWizardNew.ShowDialog(Me)

        Catch ex As Exception

            ' An error at any step, whether in the database or in the file-path functions, ends up
            ' here as a message box, and the dialog then closes as on success.
            MessageBox.Show(ex.Message)

        End Try

        ' Reached after success or error; the earlier validation returns skip it and leave the
        ' dialog open so the name can be corrected.
        Cursor = Cursors.Default
        Me.Close()

    End Sub
	
    ''' <summary>
    ''' The list shows every existing setup by name with SetupId as value; cloning is offered only
    ''' when at least one setup exists, and the list stays disabled until the clone box is checked.
    ''' </summary>
    Private Sub frmNewSetup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        lbxSetups.DataSource = dvWebSiteInfo
        lbxSetups.DisplayMember = "SetupName"
        lbxSetups.ValueMember = "SetupId"

        If dvWebSiteInfo.Count > 0 Then
            chkClone.Enabled = True
            lbxSetups.Enabled = False
        End If
    End Sub
End Class
