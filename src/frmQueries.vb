''' <summary>
''' Lists the saved file-list filters from the shared view dvPicListQuery and lets the user run,
''' edit, create, rename or delete one. The binding context's PositionChanged event keeps
''' drvPicListQuery on the selected row. Running a filter passes its trimmed name to
''' frmAlbumInst.strQuery2Run and closes the form, while Close clears that name. Rename and delete
''' write through daPicListQuery, reload the table and rebind the list, re-adding the position
''' handler each time. DefInstance creates the form on first use and again after it has been
''' disposed.
''' </summary>
Friend Class frmQueries
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As frmQueries
	''' <summary>
	''' True only while DefInstance is constructing a new form.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Set True before the new-filter dialog opens, and False before the edit dialog or after a
	''' cancelled new filter, so other forms can read which mode is active.
	''' </summary>
	Public blnNewQuery As Boolean

	Public Shared Property DefInstance() As frmQueries
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmQueries()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmQueries)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		' An empty name means closing without running leaves no filter for the album form to pick
		' up.
		frmAlbumInst.strQuery2Run = ""
		Me.Close()
	End Sub

	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		Dim answer As Integer
		Dim bCurrentFilter As Boolean
		
		answer = MsgBox("You are about to delete filter """ & Trim(drvPicListQuery.Item("QueryName")) & """." & vbNewLine & vbNewLine & "If you click Yes, you won't be able to undo this Delete operation." & vbNewLine & vbNewLine & "Are you sure you want to delete this filter?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Confirm Filter Delete")
		' Compares by trimmed display text, the same form cmdRun stores, so it tells whether the
		' selected filter is the one currently applied.
		bCurrentFilter = CBool(IIf(frmAlbumInst.strQuery2Run = lbxQueries.Text.Trim, True, False))
		If answer = MsgBoxResult.Yes Then
			' The list box index matches the view's row order because the view is its DataSource.
			dvPicListQuery.Delete(lbxQueries.SelectedIndex)
			drvPicListQuery.EndEdit()
			daPicListQuery.Update(dsPicListQuery, "piclistqueries")
			' if we are deleting the filter currently set, rerun the querying with the new filter
			If bCurrentFilter Then
				cmdRun.PerformClick()
			End If
			
			' After reloading, the selection resets to the first row and the list is rebound.
			Call ReadPicListQueryTable()
			drvPicListQuery = dvPicListQuery(0)
			lbxQueries.DataSource = dvPicListQuery
			lbxQueries.DisplayMember = "QueryName"
			lbxQueries.ValueMember = "DbId"
			AddHandler Me.BindingContext(dvPicListQuery).PositionChanged, AddressOf Position_Changed
			' The last remaining filter can't be deleted: with two filters, deleting one leaves
			' Count 1 and disables the button.
			If dvPicListQuery.Count = 1 Then
				cmdDelete.Enabled = False
			End If
		End If
	End Sub

	
	Private Sub cmdRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRename.Click
		Dim strCurrName As String
		Dim strReply As String
		
		' make sure the selected entry is exploded in the temp dataview drvPicListQuery
		drvPicListQuery = dvPicListQuery.Item(lbxQueries.SelectedIndex)
		
		' store the current name:  drvPicListQuery.Item("QueryName")
		strCurrName = Trim(drvPicListQuery.Item("QueryName"))
		' InputBox returns an empty string on Cancel, so an empty reply leaves the name unchanged.
		strReply = InputBox("Type the new name of the filter", "Renaming Filter", Trim(strCurrName))
		If strReply = "" Then
			Exit Sub
		End If
		' update the temp dataset and the dbase
		If strReply.ToLower <> strCurrName.ToLower Then
			' check for duplicate name
			Dim dvNamesCheck As New System.Data.DataView
			dvNamesCheck.Table = dvPicListQuery.Table
			' Single quotes are doubled for RowFilter syntax, so O'Neil becomes 'O''Neil'.
			dvNamesCheck.RowFilter = "QueryName = '" & strReply.Replace("'", "''") & "'"
			If dvNamesCheck.Count > 0 Then
				Call MsgBox("You have already a filter named """ & strReply & """." & vbNewLine & vbNewLine & "Please select another name.", MsgBoxStyle.Critical, "Duplicate filter name")
				Exit Sub
			End If
		End If
		
		drvPicListQuery.Item("QueryName") = strReply
		' post the changes to the temp ds
		drvPicListQuery.EndEdit()
		daPicListQuery.Update(dsPicListQuery, "piclistqueries")
		Call ReadPicListQueryTable()
		lbxQueries.DataSource = dvPicListQuery
		lbxQueries.DisplayMember = "QueryName"
		lbxQueries.ValueMember = "DbId"
		' Reselects the renamed row by DbId, because the reload can change its position in the
		' list.
		lbxQueries.SelectedValue = drvPicListQuery.Item("DbId")
		AddHandler Me.BindingContext(dvPicListQuery).PositionChanged, AddressOf Position_Changed
	End Sub

	
	Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
		Me.Cursor = System.Windows.Forms.Cursors.Default
		blnNewQuery = False
		Dim frm As New frmQueryDef()
		Dim ret As System.Windows.Forms.DialogResult
		' Modal; an OK result from the editor closes this form as well.
		ret = frm.ShowDialog(Me)
		frm.Dispose()
		If ret = Windows.Forms.DialogResult.OK Then
			Me.Close()
		End If
	End Sub

	Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		frmAlbumInst.Cursor = System.Windows.Forms.Cursors.WaitCursor
		frmAlbumInst.strQuery2Run = lbxQueries.Text.Trim
		Me.Close()
	End Sub

	
	Private Sub frmQueries_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		cmdEdit.Enabled = false
		lblTip.Text = "A file list filter allows you to control the contents and the appearance of the file list."  & vbNewLine & vbNewLine & "You can decide what columns to show in the list, and you can " _
		 & " display only files satisfying some criteria. For example, you can list only still pictures," _
		 & " which were taken before a given date and show a given person."
		lbxQueries.DataSource = dvPicListQuery
		lbxQueries.DisplayMember = "QueryName"
		lbxQueries.ValueMember = "DbId"
		' Starts on the row drvPicListQuery already points to.
		lbxQueries.SelectedValue = drvPicListQuery.Item("DbId")
		AddHandler Me.BindingContext(dvPicListQuery).PositionChanged, AddressOf Position_Changed
		cmdEdit.Enabled = true
		cmdRename.Enabled = true
		' Delete is offered only when more than one filter exists.
		If dvPicListQuery.Count > 1 Then
			cmdDelete.Enabled = true
		Else
			cmdDelete.Enabled = False
		End If
	End Sub

	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		Dim selListID As Integer
		Dim theForm As frmNewQuery
		
		blnNewQuery = True
		selListID = lbxQueries.SelectedIndex
		theForm = New frmNewQuery
		Dim ret As System.Windows.Forms.DialogResult
		ret = theForm.ShowDialog(Me)
		If ret = Windows.Forms.DialogResult.Cancel Then
			theForm.Dispose()
			' Discards uncommitted changes in the shared dataset, such as a row the dialog may
			' have added.
			dsPicListQuery.RejectChanges()
			blnNewQuery = False
			' reposition to the previously selected list member
			If dvPicListQuery.Count > 1 Then
				' Restores the selection recorded before the dialog opened.
				lbxQueries.SelectedIndex = selListID
				cmdDelete.Enabled = True
			End If
		Else
			theForm.Dispose()
			Me.Close()
		End If
	End Sub

	Private Sub lbxQueries_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxQueries.DoubleClick
        Call cmdRun.PerformClick()
	End Sub
	Private Sub Position_Changed(ByVal sender As Object, ByVal e As EventArgs)
		' The sender is the binding manager of dvPicListQuery, so its Position indexes that view
		' directly.
		drvPicListQuery = dvPicListQuery(CType(sender, System.Windows.Forms.BindingManagerBase).Position)
	End Sub
End Class
