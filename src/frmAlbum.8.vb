' Code-behind for the main album window. It switches the upper half (toolbar, picture grid,
' thumbnail gallery and record menus) off and back on around record editing. It stores and
' restores per-query grid column widths in application settings, and drives navigation, header
' sorting, tooltips and the thumbnail slice scrolling. Edits made in frCurrFile are written back
' to the database on Apply and discarded on Cancel, and both then call EnableUpperHalf. When the
' binding position changes, pending dtAlbum changes are rejected unless a record is being edited,
' added or removed.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports System.Data.OleDb

Partial Public Class frmAlbum
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Turns off every toolbar button, the grid, the gallery and the listed menus in one step;
	''' EnableUpperHalf turns them back on according to the album state.
	''' </summary>
	Public Sub DisableUpperHalf()
		Dim oTBButton As ToolBarButton
		For Each oTBButton In tlbActions.Buttons
			oTBButton.Enabled = False
		Next
		dtgTOC.Enabled = False

		picTGallery.Enabled = False

		mnuFileNew.Enabled = False
		mnuFileOpen.Enabled = False
		mnuExportTabletoText.Enabled = False
		mnuImportGEDCOM.Enabled = False
		mnuIndex.Enabled = False
		mnuAddPicRec.Enabled = False
		mnuEditPicRec.Enabled = False
		mnuDelPicRec.Enabled = False
		mnuPicListQueries.Enabled = False
		mnuFindPicRec.Enabled = False
		mnuPicListThumbView.Enabled = False

		mnuCreateWebPages.Enabled = False
		mnuViewMyWebPages.Enabled = False
	End Sub

	Public Sub EnableUpperHalf()

		' Toolbar buttons are not switched back on here; SetToolbar decides their state.
		SetToolbar()
		dtgTOC.Enabled = True
		' The count check keeps the indexer from throwing when the grid has fewer than two child
		' controls.
		If dtgTOC.Controls.Count > 1 Then dtgTOC.Controls(1).Enabled = True

		mnuFileNew.Enabled = True
		mnuFileOpen.Enabled = True
		' The menus follow a three-level rule. With no album open, all are off. With an album open
		' but no rows, only add, import, index, queries and web pages are on. With rows present,
		' the record menus are on too, and thumbnail view is on only when thumbnails are loaded.
		If blnAlbumOpen Then
			mnuImportGEDCOM.Enabled = True
			mnuIndex.Enabled = True
			mnuPicListQueries.Enabled = True

			mnuCreateWebPages.Enabled = True
			mnuViewMyWebPages.Enabled = True

			mnuAddPicRec.Enabled = True
			If dtAlbum.Rows.Count > 0 Then
				mnuExportTabletoText.Enabled = True
				mnuEditPicRec.Enabled = True
				mnuDelPicRec.Enabled = True
				mnuFindPicRec.Enabled = True
				If blnThumbsLoaded Then
					picTGallery.Enabled = True
					mnuPicListThumbView.Enabled = True
				Else
					picTGallery.Enabled = False
					mnuPicListThumbView.Enabled = False
				End If
			Else
				mnuExportTabletoText.Enabled = False
				mnuEditPicRec.Enabled = False
				mnuDelPicRec.Enabled = False
				mnuFindPicRec.Enabled = False
				picTGallery.Enabled = False
				mnuPicListThumbView.Enabled = False
			End If
		Else
			mnuImportGEDCOM.Enabled = False
			mnuIndex.Enabled = False
			mnuPicListQueries.Enabled = False
			mnuCreateWebPages.Enabled = False
			mnuViewMyWebPages.Enabled = False
			mnuAddPicRec.Enabled = False
			mnuExportTabletoText.Enabled = False
			mnuEditPicRec.Enabled = False
			mnuDelPicRec.Enabled = False
			mnuFindPicRec.Enabled = False
			picTGallery.Enabled = False
			mnuPicListThumbView.Enabled = False
		End If
	End Sub

	''' <summary>
	''' strQueryName is ByRef, so the trim also changes the caller's string. Only columns wider than
	''' zero are saved, and they are numbered consecutively in twips. For example, widths 100, 0 and
	''' 80 px give _ColWidth_0, _ColWidth_1 and _NumCols = 2.
	''' </summary>
	Public Sub SaveColumnWidths(ByRef strQueryName As String)
		strQueryName = strQueryName.Trim()
		Dim intCtr As Integer = 0
		Dim oTS As DataGridTableStyle
		Dim oColS As DataGridColumnStyle
		With dtgTOC
			oTS = .TableStyles("album")
			If Not oTS Is Nothing Then
				For Each oColS In oTS.GridColumnStyles
					If oColS.Width > 0 Then
						SaveSetting(Assembly.GetExecutingAssembly.GetName.Name, "PicListQueries", strQueryName & "_ColWidth_" & CStr(intCtr), PixelsToTwipsX(oColS.Width))
						intCtr = intCtr + 1
					End If
				Next
				SaveSetting(Assembly.GetExecutingAssembly.GetName.Name, "PicListQueries", strQueryName & "_NumCols", CStr(intCtr))
			End If
		End With
	End Sub

	''' <summary>
	''' Saved widths are restored by index only when the stored column count equals
	''' intNumItems2Display. Otherwise the grid width is split equally over intVisibleCols columns.
	''' At 15 twips per pixel, a 600 px grid with 3 columns gives 9000 / 3 = 3000 twips, or 200 px
	''' each.
	''' </summary>
	Public Sub SetColumnWidths(ByRef strQueryName As String, ByRef intVisibleCols As Short)
		Dim intCtr As Short
		Dim intColWidth As Short
		Dim intNumOfCols As Short
		Dim strNumOfCols As String
		With dtgTOC
			strNumOfCols = GetSetting(Assembly.GetExecutingAssembly.GetName.Name, "PicListQueries", strQueryName & "_NumCols", "")
			' If no count was ever saved, the count is 0, so the equal-split branch runs unless
			' intNumItems2Display is also 0.
			If strNumOfCols = "" Then
				intNumOfCols = 0
			Else
				intNumOfCols = CShort(strNumOfCols)
			End If

			If intNumItems2Display = intNumOfCols Then
				For intCtr = 0 To intNumOfCols - 1
					.TableStyles("album").GridColumnStyles(intCtr).Width = CInt(TwipsToPixelsX(CSng(GetSetting(Assembly.GetExecutingAssembly.GetName.Name, "PicListQueries", strQueryName & "_ColWidth_" & CStr(intCtr), ""))))
				Next
			Else
				intColWidth = PixelsToTwipsX(.Width) / intVisibleCols
				For intCtr = 0 To intVisibleCols - 1
					.TableStyles("album").GridColumnStyles(intCtr).Width = TwipsToPixelsX(intColWidth)
				Next
			End If
		End With
	End Sub


	''' <summary>
	''' Moving picSlice up by the scroll value makes picTGallery act as a viewport over the taller
	''' slice of thumbnails.
	''' </summary>
	Private Sub vsbSlice_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vsbSlice.Scroll
		picSlice.Top = -eventArgs.NewValue
	End Sub


	''' <summary>
	''' Unless a picture is being added or removed, uncommitted dtAlbum changes are discarded before
	''' the new row is shown, except while a record is being edited. The toolbar is refreshed in
	''' every case.
	''' </summary>
	Public Sub Album_BindingContext_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If Not blnAddingPicture And Not blnRemovingPicture Then
			If Not blnEditingFileRecord Then
				dtAlbum.RejectChanges()
			End If
			DisplayPicRec(CType(sender, BindingManagerBase).Position)
		End If
		SetToolbar()
	End Sub

	''' <summary>
	''' intPosition indexes dvAlbum, so rows follow the view's sort and filter. Position -1 means
	''' there is no current row: the viewers are hidden and the window falls back to grid view, with
	''' the menu check and toggle button reset to match.
	''' </summary>
	Public Sub DisplayPicRec(ByVal intPosition As Integer)
		Dim drvPos As DataRowView

		Me.Cursor = Cursors.WaitCursor
		If intPosition > -1 Then
			drvPos = dvAlbum.Item(intPosition)
			frCurrFile.AlbumRow = drvPos.Row

			LoadPersonList(drvPos.Item("PicId").ToString)
			SelectThumb(intPosition)
		Else
			frCurrFile.HideAllViewers()
			Me.picTGallery.Visible = False
			Me.dtgTOC.Visible = True
			Me.mnuPicListThumbView.Checked = False
			tbbToggleThumbs.Pushed = False
		End If
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub tlbActions_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbActions.ButtonClick
		' Dispatches on the button's Tag string; tags not listed here do nothing.
		Select Case e.Button.Tag
			Case "New"
				CreateNewFamilyFile()
			Case "Open"
				OpenAlbum()
			Case "ImportGedcom"
				InvokeGedcomImport()
			Case "Index"
				mnuIndex_Click(sender, CType(e, EventArgs))
			Case "FilterName"
				TOCLoad()
			Case "First"
				BindingContext(dvAlbum).Position = 0
			Case "Previous"
				' Stepping past either end is harmless because the binding manager clamps Position
				' to the valid range.
				BindingContext(dvAlbum).Position = BindingContext(dvAlbum).Position - 1
			Case "Next"
				BindingContext(dvAlbum).Position = BindingContext(dvAlbum).Position + 1
			Case "Last"
				BindingContext(dvAlbum).Position = dtAlbum.Rows.Count - 1
			Case "ToggleThumbs"
				' Pushed already reflects the state after the click, so it selects gallery or grid
				' view and the menu check follows it.
				If e.Button.Pushed Then
					mnuPicListThumbView.Checked = True
					Me.picTGallery.Visible = True
					Me.dtgTOC.Visible = False
				Else
					mnuPicListThumbView.Checked = False
					Me.picTGallery.Visible = False
					Me.dtgTOC.Visible = True
				End If
			Case "AddPicRec"
				AddPicRec()
			Case "AddMultiple"
				AddMultiple()
			Case "EditPicRec"
				EditPicRec()
			Case "DelPicRec"
				DelPicRec()
			Case "CreateWebPages"
				Me.Cursor = Cursors.WaitCursor
				frmSetupsInst = New frmSetups
				frmSetupsInst.ShowDialog(Me)
				Me.Cursor = Cursors.Default
			Case "ViewWebPages"
				Me.Cursor = Cursors.WaitCursor

				Dim frmSelectSetup4BrowserInst As Object
				frmSelectSetup4BrowserInst = New frmSelectSetup4Browser
				frmSelectSetup4BrowserInst.ShowDialog(Me)

				Me.Cursor = Cursors.Default
			Case "SmartUpload"
				Me.Cursor = Cursors.WaitCursor
				Dim frmUploadInst As frmUpload
				frmUploadInst = New frmUpload
				frmUploadInst.ShowDialog(Me)
				Me.Cursor = Cursors.Default
		End Select
	End Sub

	Private Sub vsbSlice_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsbSlice.ValueChanged
		picSlice.Top = -vsbSlice.Value
	End Sub

	Private Sub Album_OnRowUpdated(ByVal sender As System.Object, ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
		Dim intPicID As Integer = 0
		Dim cmdIdentity As New OleDbCommand("SELECT @@IDENTITY", cnnFamily)

		' If this is an insert, then need the identity (autoincrement) assigned to the rowid
		If args.StatementType = StatementType.Insert Then
			intPicID = CType(cmdIdentity.ExecuteScalar, Integer)
			args.Row.Item("PicId") = intPicID
		End If

	End Sub

	''' <summary>
	''' A header click toggles the sort on that column, using PicId as a second key. The current
	''' row's sort value and PicId are kept so Find can locate the same row after re-sorting.
	''' PictureDate sorts through EncodPicDate instead.
	''' </summary>
	Private Sub dtgTOC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtgTOC.MouseUp
		Dim hti As DataGrid.HitTestInfo
		Dim celectv As DataView = dvAlbum
		Dim intPicIDofCurRow As Integer
		Dim bind_mngr As BindingManagerBase

		hti = dtgTOC.HitTest(e.X, e.Y)

		If hti.Type = DataGrid.HitTestType.ColumnHeader Then
			'Retrieve current row's Picture Primary Key
			bind_mngr = BindingContext(celectv)
			If bind_mngr.Position < 0 Then Exit Sub
			intPicIDofCurRow = CInt(celectv(bind_mngr.Position).Item("PicId"))
			strActualSortColumn = dvAlbum.Table.Columns(hti.Column).ColumnName
			If strActualSortColumn = "PictureDate" Then
				strActualSortColumn = "EncodPicDate"
			End If

			Dim obj(1) As Object
			obj(0) = celectv(bind_mngr.Position).Item(strActualSortColumn)
			obj(1) = intPicIDofCurRow

			' A substring test decides the toggle. For example, "Title ASC, PicId" followed by a
			' click on Title becomes "Title DESC, PicId", and any other current sort becomes ASC.
			If InStr(celectv.Sort, strActualSortColumn) > 0 And InStr(celectv.Sort, "ASC") > 0 Then
				celectv.Sort = strActualSortColumn & " DESC" & ", PicId"
			Else
				celectv.Sort = strActualSortColumn & " ASC" & ", PicId"
			End If

			' The gallery is rebuilt before the position is restored, so the thumbnails follow the
			' new order.
			FillThumbGallery()
			bind_mngr.Position = celectv.Find(obj)

		End If
	End Sub

	''' <summary>
	''' Stores the click time and hit-test result that TextBoxMouseDownHandler and
	''' dtgTOC_DoubleClick read later.
	''' </summary>
	Private Sub dtgTOC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtgTOC.MouseDown
		dtMouseDownTime = Date.Now
		hitTOCTestInfo = dtgTOC.HitTest(e.X, e.Y)
	End Sub

	''' <summary>
	''' A second press within the system double-click interval after the grid's last MouseDown
	''' counts as a double-click.
	''' </summary>
	Private Sub TextBoxMouseDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		' Check if it's a double-click by checking the time elapsed since the original
		' MouseDown event. Continue with the original event if it's a normal click
		If Date.Now < dtMouseDownTime.AddMilliseconds(SystemInformation.DoubleClickTime) Then
			EditPicRec()
		End If
	End Sub

	Private Sub picTGallery_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTGallery.Resize
		Dim lLeft As Object
		Dim lWidth As Object
		Dim vsbGallery As VScrollBar

		vsbGallery = vsbSlice

		' IMax keeps both values at 0 or more. For example, a client width of 10 with a 17 px
		' scroll bar gives 0 instead of -7.
		lWidth = Me.picTGallery.ClientRectangle.Width - vsbGallery.Width
		lLeft = 0
		vsbGallery.Left = IMax(lWidth, lLeft)

		lWidth = Me.picTGallery.ClientRectangle.Width - vsbGallery.Width
		lLeft = 0
		Me.picSlice.Width = IMax(lWidth, lLeft)

		' FILL THE GALLERY WITH AVAILABLE PICTURES BASED ON THE GALLERY WIDTH
		FillThumbGallery()
	End Sub

	Private Sub dtgTOC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgTOC.DoubleClick
		' Uses the hit info saved on MouseDown, so only a double-click on a row header opens the
		' editor.
		If hitTOCTestInfo.Type = DataGrid.HitTestType.RowHeader Then
			EditPicRec()
		End If
	End Sub

	Private Sub dlgNewFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgNewFile.FileOk
		Dim finfoNewFamilyFile As New FileInfo(dlgNewFile.FileName)
		If finfoNewFamilyFile.Exists Then
			MessageBox.Show("File " & dlgNewFile.FileName & " already exists. Please select another file name.", "File exists", MessageBoxButtons.OK, MessageBoxIcon.Error)
			' Cancelling the event keeps the dialog open so another name can be chosen.
			e.Cancel = True
		End If
	End Sub

	Private Sub dtgTOC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtgTOC.MouseMove
		Dim dgCaller As DataGrid = CType(sender, DataGrid)
		Dim htiCurr As DataGrid.HitTestInfo = dgCaller.HitTest(New Point(e.X, e.Y))

		If htiCurr.Type = DataGrid.HitTestType.Cell Then
			tt4DataGrid.SetToolTip(dgCaller, DataGridItemsText4TT(dgCaller, htiCurr))
		Else
			' An empty string removes the tooltip when the pointer is not over a cell.
			tt4DataGrid.SetToolTip(dgCaller, "")
		End If

	End Sub

	''' <summary>
	''' Returns the cell text only when its measured width is wider than the column, meaning the
	''' grid shows it cut off. Otherwise it returns an empty string, and so does an out-of-range
	''' column. The Graphics object is disposed on every path.
	''' </summary>
	Private Function DataGridItemsText4TT(ByVal dg As DataGrid, ByVal hti As DataGrid.HitTestInfo) As String
		Dim gObj As Graphics
		Dim strCellContents As String
		Dim lngRowWidth As Integer
		Dim lngColumnWidth As Integer

		gObj = dg.CreateGraphics
		Try
			strCellContents = dg.Item(hti.Row, hti.Column).ToString.Trim
			lngRowWidth = gObj.MeasureString(strCellContents, dg.Font).Width

			lngColumnWidth = dg.TableStyles(0).GridColumnStyles(hti.Column).Width
			If lngRowWidth > lngColumnWidth Then
				Return strCellContents
			Else
				Return ""
			End If

		Catch ioobEx As IndexOutOfRangeException
			' Do nothing: apparently the mouse went over the plus/min column
			Return ""
		Finally
			gObj.Dispose()
		End Try


	End Function

	Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
		Dim frmOptionsInst As frmOptions
		frmOptionsInst = New frmOptions
		frmOptionsInst.ShowDialog()
	End Sub

	Private Sub frCurrFile_ApplyClicked() Handles frCurrFile.ApplyClicked
		Dim ocmdPicture As OleDbCommand
		Dim ocmdNamesInPicture As OleDbCommandBuilder
		Dim strSQL As String

		Try

			' OleDb binds parameters by position, not by name, so the Add calls below must stay in
			' the same order as the placeholders in this statement.
			strSQL = "UPDATE AlbumTOC" & _
					 " SET PictureDate = @PictureDate, Place = @Place, Title = @Title, ModificationDate = @ModificationDate," & _
					 " EncodPicDate = @EncodPicDate, PicDescr = @PicDescr, NamesLeft = @NamesLeft, Rectangle = @Rectangle," & _
					 " PicType = @PicType, PicFilename = @PicFilename, CategoryId = @CategoryId, Picture = @Picture, Thumb = @Thumb," & _
					 " PicWidth = @PicWidth, PicHeight = @PicHeight, FileSize = @FileSize" & _
					 " WHERE PicId = @PicId"

			ocmdPicture = New OleDbCommand(strSQL, cnnFamily)
			With ocmdPicture.Parameters
				' Each parameter takes the value frCurrFile.AlbumRow holds at this moment rather
				' than a column mapping.
				.Add("@PictureDate", frCurrFile.AlbumRow.Item("PictureDate"))
				.Add("@Place", frCurrFile.AlbumRow.Item("Place"))
				.Add("@Title", frCurrFile.AlbumRow.Item("Title"))
				.Add("@ModificationDate", frCurrFile.AlbumRow.Item("ModificationDate"))
				.Add("@EncodPicDate", frCurrFile.AlbumRow.Item("EncodPicDate"))
				.Add("@PicDescr", frCurrFile.AlbumRow.Item("PicDescr"))
				.Add("@NamesLeft", frCurrFile.AlbumRow.Item("NamesLeft"))
				.Add("@Rectangle", frCurrFile.AlbumRow.Item("Rectangle"))
				.Add("@PicType", frCurrFile.AlbumRow.Item("PicType"))
				.Add("@PicFilename", frCurrFile.AlbumRow.Item("PicFilename"))
				.Add("@CategoryId", frCurrFile.AlbumRow.Item("CategoryId"))
				.Add("@Picture", frCurrFile.AlbumRow.Item("Picture"))
				.Add("@Thumb", frCurrFile.AlbumRow.Item("Thumb"))
				.Add("@PicWidth", frCurrFile.AlbumRow.Item("PicWidth"))
				.Add("@PicHeight", frCurrFile.AlbumRow.Item("PicHeight"))
				.Add("@FileSize", frCurrFile.AlbumRow.Item("FileSize"))
				.Add("@PicId", frCurrFile.AlbumRow.Item("PicId"))
			End With

			daAlbumTOC.UpdateCommand = ocmdPicture
			daAlbumTOC.Update(dtAlbum)

			' Creating the builder attaches it to daNamesInPicture, which supplies the insert,
			' update and delete commands that Update needs.
			ocmdNamesInPicture = New OleDbCommandBuilder(daNamesInPicture)
			daNamesInPicture.Update(dtNamesInPicture)
			dtNamesInPicture.AcceptChanges()
			''Re-filter the DataView of persons
			LoadPersonList(dvAlbum.Item(BindingContext(dvAlbum).Position).Item("PicId").ToString)

			EnableUpperHalf()
			frCurrFile.InputEnabled = False
			blnEditingFileRecord = False
			Me.Cursor = Cursors.Default
		Catch ex As Exception
			' On failure, the error message is shown and the form stays in edit mode with the
			' upper half still disabled.
			MsgBox(ex.Message)
		End Try
	End Sub

	Private Sub frCurrFile_CancelClicked() Handles frCurrFile.CancelClicked
		' No is the default button, so pressing Enter keeps the edits.
		If MessageBox.Show("Discard all changes?", "Lose all changes?", _
		MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
			Exit Sub
		End If
		frCurrFile.InputEnabled = False
		blnEditingFileRecord = False
		' Reverts every pending change in dtAlbum, not just the current row, before redisplaying
		' the current position.
		dtAlbum.RejectChanges()
		EnableUpperHalf()
		DisplayPicRec(BindingContext(dvAlbum).Position)
	End Sub

	Private Sub mnuAddMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddMultiple.Click
		AddMultiple()
	End Sub

	Private Sub mnuCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCategories.Click
		' The wait cursor stays on while the modal categories dialog is open.
		Me.Cursor = Cursors.WaitCursor
		frmCategoriesInst = New frmCategories
		frmCategoriesInst.ShowDialog(Me)
		Me.Cursor = Cursors.Default
	End Sub
End Class
