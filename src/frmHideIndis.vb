' Lets the user choose people from the name index grid (dtIndex) and stage them in the hidden list
' (dtHiddenIndis), either alone or flagged to include spouses and offspring. Each hidden entry is
' keyed by PrimInd, the person's Id joined to the current SetupId, so the hide handlers first look
' for an existing entry and only toggle its WithOffspring flag when one exists. Edits stay pending
' in the DataTable until OK calls AcceptChanges. Closing with pending edits asks whether to
' discard them with RejectChanges or keep the form open.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Friend Class frmHideIndis
	Inherits System.Windows.Forms.Form
	
	#Region "click handlers"
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Takes the person under the dtIndex grid's current position, treating that position as a
	''' direct index into dtIndex.Rows.
	''' </summary>
	Private Sub cmdHide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHide.Click
		With BindingContext(dtIndex)
			Dim row As DataRow
			row = dtIndex.Rows(.Position)
			Dim hRow As DataRow
			' With Id 42 and SetupId 3 the key is "42_3", and the filter becomes PrimInd = '42_3'.
			Dim hText As String = row!Id & "_" & drvWebSiteInfo!SetupId
			Dim filter As String = "PrimInd = '" & hText & "'"
			Dim filtView As New DataView
			filtView.Table = dtHiddenIndis
			filtView.RowFilter = filter
			Dim ans As DialogResult
			If filtView.Count > 0 Then
				' An existing entry can only be downgraded here, and only after the user confirms.
				' The change marks that row Modified, so the close prompt sees it.
				If filtView(0).Item("WithOffspring") = "Yes" Then
					ans = MessageBox.Show("This individual is already hidden with her/his spouses and offspring. Click OK if you want to hide her/him alone, Cancel otherwise.", "Already Hidden", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
					If ans = DialogResult.OK Then
						filtView(0).Item("WithOffspring") = "No"
					End If
				Else
					MessageBox.Show("This individual is already hidden", "Already Hidden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				End If
			Else
				' New entries start as Added rows, so Cancel or a discard on close removes them
				' again.
				hRow = dtHiddenIndis.NewRow
				hRow!IndiId = row!Id
				hRow!FullName = row!FullName
				hRow!BIRT_Date = row!BIRT_Date
				hRow!DEAT_Date = row!DEAT_Date
				hRow!WithOffspring = "No"
				hRow!PrimInd = hText
				dtHiddenIndis.Rows.Add(hRow)
				row = Nothing
				cmdUnhide.Enabled = True
			End If
		End With
	End Sub
	
	''' <summary>
	''' Mirrors cmdHide_Click, but a new entry gets WithOffspring "Yes" and an existing "No" entry
	''' can be upgraded to "Yes".
	''' </summary>
	Private Sub cmdHideWithOffspring_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHideWithOffspring.Click
		With BindingContext(dtIndex)
			Dim row As DataRow = dtIndex.Rows(.Position)
			Dim hRow As DataRow
			Dim hText As String = row!Id & "_" & drvWebSiteInfo!SetupId
			Dim filter As String = "PrimInd = '" & hText & "'"
			Dim filtView As DataView = New DataView
			filtView.Table = dtHiddenIndis
			filtView.RowFilter = filter
			Dim ans As DialogResult
			If filtView.Count > 0 Then
				If filtView.Item(0).Item("WithOffspring") = "No" Then
					ans = MessageBox.Show("This individual is already hidden. Click OK if you want to hide also her/his spouses and offspring, Cancel otherwise.", "Already Hidden", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
					If ans = DialogResult.OK Then
						filtView(0).Item("WithOffspring") = "Yes"
					End If
				Else
					MessageBox.Show("This individual is already hidden", "Already Hidden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				End If
			Else
				hRow = dtHiddenIndis.NewRow
				hRow!IndiId = row!Id
				hRow!FullName = row!FullName
				hRow!BIRT_Date = row!BIRT_Date
				hRow!DEAT_Date = row!DEAT_Date
				hRow!WithOffspring = "Yes"
				hRow!PrimInd = hText
				dtHiddenIndis.Rows.Add(hRow)
				row = Nothing
				cmdUnhide.Enabled = True
			End If
		End With
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Committing before Close leaves every row Unchanged, so the Closing handler closes
		' without asking.
		dtHiddenIndis.AcceptChanges()
		Me.Close()
	End Sub
	
	Private Sub cmdUnhide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUnhide.Click
		' The position indexes the DefaultView shown in dtgSelected. Delete only marks a committed
		' row Deleted, which drops it from the view and lets RejectChanges restore it. A row added
		' in this session is removed outright.
		With BindingContext(dtHiddenIndis.DefaultView)
			dtHiddenIndis.DefaultView.Item(.Position).Delete()
			If dtHiddenIndis.DefaultView.Count = 0 Then
				cmdUnhide.Enabled = False
			End If
		End With
	End Sub
	#End Region
	
	#Region "Form event handlers"
	Private Sub frmHideIndis_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Cursor.Current = Cursors.WaitCursor
		' The index is built only when it is missing or empty. If building fails, the grids are
		' never configured.
		If dtIndex Is Nothing OrElse dtIndex.Rows.Count = 0 Then
			If Not BuildNameIndex() Then
				MsgBox("The index of names does not exist. It will be generated" & vbCrLf _
				   & "when you import a GEDCOM file.", MsgBoxStyle.Exclamation)
				Cursor = Cursors.Default
				Exit Sub
			End If
		End If

		' Data grid related code
		dtgFull.DataSource = dtIndex
		Dim Cs As DataGridTableStyle = New DataGridTableStyle
		Cs.MappingName = "index"
		Cs.RowHeadersVisible = False
		' Sorting is off so the grid's row order matches dtIndex.Rows, which the hide handlers
		' index by position.
		Cs.AllowSorting = False
		' Example: a 520-pixel grid gives 500, split into 50 for ID, 250 for Name and 100 for each
		' date.
		Dim designatedWidth As Integer = dtgFull.Width - 20

		Dim Ct As DataGridTextBoxColumn = New DataGridTextBoxColumn
		Ct.MappingName = "Id"
		Ct.HeaderText = "ID"
		Ct.Alignment = HorizontalAlignment.Right
		Ct.Width = designatedWidth * 0.1
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "FullName"
		Ct.HeaderText = "Name"
		Ct.Alignment = HorizontalAlignment.Left
		Ct.Width = designatedWidth * 0.5
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "BIRT_Date"
		Ct.HeaderText = "Birth Date"
		Ct.Alignment = HorizontalAlignment.Center
		Ct.Width = designatedWidth * 0.2
		Ct.NullText = ""
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "DEAT_Date"
		Ct.HeaderText = "Death Date"
		Ct.Alignment = HorizontalAlignment.Center
		Ct.Width = designatedWidth * 0.2
		Ct.NullText = ""
		Cs.GridColumnStyles.Add(Ct)

		With dtgFull.TableStyles
			' Replaces a previous style rather than adding a second one, so each grid keeps a
			' single style.
			If .Count = 1 Then .Remove(.Item(0))
			.Add(Cs)
		End With

		' Unhide stays available only while there are hidden entries.
		If dtHiddenIndis.Rows.Count = 0 Then
			cmdUnhide.Enabled = False
		Else
			cmdHide.Enabled = True
		End If

		dtgSelected.DataSource = dtHiddenIndis.DefaultView
		Cs = New DataGridTableStyle
		' A DataGrid applies a table style only when its MappingName matches the bound table's
		' name.
		Cs.MappingName = "selected"
		Cs.RowHeadersVisible = False
		Cs.AllowSorting = False

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "IndiId"
		Ct.HeaderText = "ID"
		Ct.Alignment = HorizontalAlignment.Right
		Ct.Width = designatedWidth * 0.1
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "FullName"
		Ct.HeaderText = "Name"
		Ct.Alignment = HorizontalAlignment.Left
		Ct.Width = designatedWidth * 0.5
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "BIRT_Date"
		Ct.HeaderText = "Birth Date"
		Ct.Alignment = HorizontalAlignment.Center
		Ct.Width = designatedWidth * 0.2
		Ct.NullText = ""
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "DEAT_Date"
		Ct.HeaderText = "Death Date"
		Ct.Alignment = HorizontalAlignment.Center
		Ct.Width = designatedWidth * 0.2
		Ct.NullText = ""
		Cs.GridColumnStyles.Add(Ct)

		Ct = New DataGridTextBoxColumn
		Ct.MappingName = "WithOffspring"
		Ct.HeaderText = "With Spouses and Offspring"
		Ct.Alignment = HorizontalAlignment.Center
		' The flag column gets the width left in dtgSelected after the columns sized from dtgFull.
		' Example: 620 − 500 − 5 = 115.
		Ct.Width = dtgSelected.Width - designatedWidth - 5
		Cs.GridColumnStyles.Add(Ct)

		With dtgSelected.TableStyles
			If .Count = 1 Then .Remove(.Item(0))
			.Add(Cs)
		End With

		Cursor.Current = Cursors.Default
	End Sub

	Private Sub frmHideIndis_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Dim hasChanged As Boolean = False
		' Rows includes rows marked Deleted, so an unhide counts as a change just like an add or a
		' flag edit.
		For Each hRow As DataRow In dtHiddenIndis.Rows
			If hRow.RowState <> DataRowState.Unchanged Then
				hasChanged = True
			End If
		Next
		If hasChanged Then
			Dim ans As DialogResult = MessageBox.Show("Discard all changes in the list of hidden persons? (To preserve the changes, click No and then click OK)", "Discard all changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
			If ans = DialogResult.Yes Then
				' User wants to reject the changes
				dtHiddenIndis.RejectChanges()
				e.Cancel = False
			Else
				' User does not want to reject the changes
				e.Cancel = True
			End If
		Else
			e.Cancel = False
		End If
	End Sub
	#End Region

End Class
