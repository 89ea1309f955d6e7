' Event handlers for a wizard form that sets up a generated family-tree web site. The handlers
' edit two data sources: the tree-definition rows behind dtgTreeHeads, and the current
' site-settings row, drvWebSiteInfo. Add and Edit record the grid position in
' intSavedTreeHeadBookmark, disable the grid and its buttons, and open the description fields.
' Cancel then uses blnAddingTree and that bookmark to undo the add or edit and re-enable the
' controls. Other handlers pick colours, a folder and an emblem picture for the site row, or open
' the name index, a style preview and other dialogs.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmSiteWizard
	Inherits System.Windows.Forms.Form
#Region "Form Designer Code"
	''' <summary>
	''' Returns one shared form, creating a new one when none exists or the last one was disposed.
	''' m_InitializingDefInstance is True only while that constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As frmSiteWizard
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSiteWizard
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
#End Region 
	
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		Dim dr As System.Data.DataRow
		blnAddingTree = True
		' Saved so that Cancel can return to the row that was current before the add.
		intSavedTreeHeadBookmark = BindingContext.Item(dvTreeHeads).Position
		'Create a new record
		dr = dtTreeHeads.NewRow
		' The new tree belongs to the site setup currently selected in the site-info binding.
		dr.Item("SetupName") = dvWebSiteInfo.Table.Rows(BindingContext.Item(dvWebSiteInfo).Position).Item("SetupName")
		dr.Item("GenDisplayType") = "Outline"
		dr.Item("IconNo") = 1
		dtTreeHeads.Rows.Add(dr)
		'Make new record current
		BindingContext.Item(dvTreeHeads).Position = dtTreeHeads.Rows.Count - 1
		EnableTreeDescr()
		' Locking the grid and the buttons keeps the user on the new row until Cancel re-enables
		' them.
		cmdAdd.Enabled = False
		cmdEdit.Enabled = False
		cmdDelete.Enabled = False
		dtgTreeHeads.Enabled = False
	End Sub
	
	Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
		ApplyTreeDefinition()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		DisableTreeDescr()
		cmdAdd.Enabled = True
		cmdEdit.Enabled = True
		cmdDelete.Enabled = True
		dtgTreeHeads.Enabled = True
		' RejectChanges drops the unsaved added row, CancelEdit undoes the edit in hand, so the
		' saved position is restored only afterwards.
		With dvTreeHeads.Item(BindingContext.Item(dvTreeHeads).Position)
			If blnAddingTree Then .Row.RejectChanges() Else .CancelEdit()
		End With
		BindingContext.Item(dvTreeHeads).Position = intSavedTreeHeadBookmark
		blnAddingTree = False
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		Dim DR As System.Data.DataRow
		Dim TreeNumberValue As Object
		Dim DeleteCmd As System.Data.OleDb.OleDbCommand
		Dim DeleteCmdText As String
		
		If dvTreeHeads.Count = 1 Then
			MsgBox("You cannot delete the last remaining family tree definition. To change it, click Edit.", MsgBoxStyle.Critical)
			Exit Sub
		End If
		' Button2 (No) is the default, so pressing Enter does not delete.
		If MessageBox.Show("Do you want to delete the selected tree definition permanently?" & vbNewLine & vbNewLine & "To delete, click Yes; otherwise click No.", "Deleting family tree", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
		
		DR = dvTreeHeads.Item(BindingContext.Item(dvTreeHeads).Position).Row
		' The key is read before Delete, because a deleted row's current values can no longer be
		' read.
		TreeNumberValue = DR.Item("TreeNumber")
		DR.Delete()
		'Use delete command rather than DataAdapter 1 because that doesn't
		'work for some reason
		DeleteCmdText = "DELETE * FROM TreeHeads WHERE TreeNumber = " & "@TreeNumber"
		DeleteCmd = New System.Data.OleDb.OleDbCommand(DeleteCmdText, cnnFamily)
		' OleDb binds parameters by position, so this value fills the single placeholder in the
		' SQL text.
		DeleteCmd.Parameters.Add("@TreeNumber", TreeNumberValue)
		daTreeHeads.DeleteCommand = DeleteCmd
		Try
			' Passing only the deleted rows means the update runs just DeleteCommand, so no other
			' pending change in the table is written here; those stay for Save.
			daTreeHeads.Update(dtTreeHeads.Select(Nothing, Nothing, DataViewRowState.Deleted))
		Catch UpdateEx As System.Exception
			MessageBox.Show("Delete Failed: " & UpdateEx.Message)
		End Try
	End Sub
	
	Private Sub cmdBgColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBgColor.Click
		Dim dlg As New System.Windows.Forms.ColorDialog
		dlg.Color = lblSample.BackColor
		If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
			lblSample.BackColor = dlg.Color
			' ToOle stores the colour as an OLE integer in BGR order; pure red, for example, is
			' saved as 255.
			drvWebSiteInfo.Item("CellBg") = ColorTranslator.ToOle(lblSample.BackColor)
		End If
	End Sub
	
	Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
		Dim dlg As New System.Windows.Forms.FolderBrowserDialog
		Dim strFolder As String
		
		dlg.SelectedPath = txtWebPageFolderLoc.Text
		If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			strFolder = dlg.SelectedPath
			' A UNC path such as \\server\share is refused; only drive-letter paths are accepted.
			If strFolder.StartsWith("\\") Then
				MessageBox.Show("Cannot use a network address, " & strFolder & ". (Hint: You may first try to map this address as a network drive.)", "Cannot use network drive", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				'Allow only the root of a drive to have a trailing blackslash
				If strFolder.EndsWith("\") AndAlso Not strFolder.EndsWith(":\") Then
					' For example, "D:\Web\" becomes "D:\Web", while a drive root such as "C:\"
					' keeps its backslash.
					strFolder = strFolder.Substring(0, strFolder.Length - 1)
				End If
				txtWebPageFolderLoc.Text = strFolder
			End If
		End If
	End Sub
	
	Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
		EnableTreeDescr()
		' The bookmark is taken before BeginEdit so that Cancel can call CancelEdit on this same
		' row and return to it.
		intSavedTreeHeadBookmark = BindingContext.Item(dvTreeHeads).Position
		cmdAdd.Enabled = False
		cmdEdit.Enabled = False
		cmdDelete.Enabled = False
		dtgTreeHeads.Enabled = False
		dvTreeHeads.Item(intSavedTreeHeadBookmark).BeginEdit()
	End Sub
	
	Private Sub cmdHideIndis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHideIndis.Click
		Dim dlg As New frmHideIndis
		dlg.ShowDialog()
		
	End Sub
	
	Private Sub cmdIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIndex.Click
		' An index that is already loaded is reused; otherwise BuildNameIndex is tried, and the
		' message appears only if that fails.
		If Not dtIndex Is Nothing AndAlso dtIndex.Rows.Count > 0 Then
			frmPeople.DefInstance.txtName.Text = ""
			frmPeople.DefInstance.blnNowTyping = False
			' Mode 1 shows the people form modally with this form as owner, so the selection check
			' below runs only after it closes.
			VB6.ShowForm(frmPeople.DefInstance, 1, Me)
		Else
			If BuildNameIndex() Then
				frmPeople.DefInstance.txtName.Text = ""
				frmPeople.DefInstance.blnNowTyping = False
				VB6.ShowForm(frmPeople.DefInstance, 1, Me)
			Else
				MsgBox("The index of names does not exist. It will be generated" & vbNewLine & "when you import a GEDCOM file.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		End If
		' A value of -1 means no person was chosen, and the name and id boxes keep their values.
		If intSelectedIndiId > -1 Then
			txtName.Text = strSelectedIndiName
			txtTreeHeadId.Text = intSelectedIndiId
		End If
		
	End Sub
	
	Private Sub cmdSample_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSample.Click
		Dim strStyleName As String
		Dim strSampleFile As String
		Dim dlgWeb As frmWebBrowser
		' Maps the combo position to the demo folder that holds that style's sample page.
		Select Case cboPageStyle.SelectedIndex
			Case 0
				strStyleName = "OldBook"
			Case 1
				strStyleName = "Memories"
			Case 2
				strStyleName = "LightMetal"
		End Select
		strSampleFile = "file:///" & strBgDemoDir & "/" & strStyleName & "/tree.html"
		dlgWeb = New frmWebBrowser
		dlgWeb.webWindow.Navigate(strSampleFile)
		dlgWeb.ShowDialog()
	End Sub
	
	Private Sub cmdSelectItems_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectItems.Click
		frmItems2IncludeInst = New frmItems2Include
		frmItems2IncludeInst.ShowDialog()
		
	End Sub
	
	Private Sub cmdSelectPic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectPic.Click
		Dim dlg As New System.Windows.Forms.OpenFileDialog
		Dim PictureData() As Byte
		dlg.Filter = "Pictures (*.gid;*.gif; *.jpg)|*.gid; *.gif; *.jpg"
		dlg.Title = "Select Picture"
		If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
			Cursor = Cursors.WaitCursor
			Try
				DisplayEmblem(Image.FromFile(dlg.FileName))
				Dim strm As New IO.MemoryStream
				' The displayed image is re-encoded as JPEG whatever format was picked, which is
				' why the file type is stored as "jpg".
				picEmblem.Image.Save(strm, System.Drawing.Imaging.ImageFormat.Jpeg)
				PictureData = strm.ToArray()
				'Set the database fields for this record
				drvWebSiteInfo.Item("EmblemPicture") = PictureData
				drvWebSiteInfo.Item("EmblemFiletype") = "jpg"
			Catch PicEx As System.Exception
				' A file that cannot be loaded or saved leaves the record fields unchanged.
				MessageBox.Show("Cannot use this picture: " & PicEx.Message)
			Finally
				' Runs on failure as well, so the wait cursor never remains.
				Cursor = Cursors.Default
			End Try
		End If
	End Sub
	
	Private Sub cmdTextColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTextColor.Click
		Dim dlg As New System.Windows.Forms.ColorDialog
		dlg.Color = lblSample.ForeColor
		If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
			lblSample.ForeColor = dlg.Color
			drvWebSiteInfo.Item("CellFg") = ColorTranslator.ToOle(lblSample.ForeColor)
		End If
	End Sub
	
	Private Sub dtgTreeHeads_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtgTreeHeads.DoubleClick
		' Double-clicking a row starts editing exactly as the Edit button does.
		cmdEdit.PerformClick()
	End Sub
End Class
