Option Explicit On 

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class ctrFileRecord
   Inherits System.Windows.Forms.UserControl


   Private Sub cmdOKName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOKName.Click

      Dim recTmpPoint As Rectangle
      recTmpPoint = GetPointerCoords()

      Dim NewItem, tmpItem, itmItem As ListViewItem
      Dim i, l, w, h As Integer

      ' This deals with the case in which we are simply renaming/editing
      ' a name.
      If blnEditName And lvPersons.SelectedItems.Count > 0 Then
         ' Sub-item layout of every row in lvPersons: 0 name, 1 PersId (-1 for a typed name with
         ' no linked person), 2 "Yes"/"No" for a pointer, 3 X, 4 Y, 5 Width, 6 Height, 7 frame (-1
         ' means no frame). cmdApply_Click reads the columns back by these positions.
         tmpItem = lvPersons.SelectedItems(0)
         tmpItem.Text = Me.txtName.Text
         If blnWantPointer Then
            tmpItem.SubItems(2).Text = "Yes"
            tmpItem.SubItems(3).Text = CStr(recTmpPoint.X)
            tmpItem.SubItems(4).Text = CStr(recTmpPoint.Y)
            tmpItem.SubItems(5).Text = CStr(recTmpPoint.Width)
            tmpItem.SubItems(6).Text = CStr(recTmpPoint.Height)
            tmpItem.SubItems(7).Text = CStr(sngFrame)
         Else
            tmpItem.SubItems(2).Text = "No"
            tmpItem.SubItems(3).Text = ""
            tmpItem.SubItems(4).Text = ""
            tmpItem.SubItems(5).Text = ""
            tmpItem.SubItems(6).Text = ""
            tmpItem.SubItems(7).Text = CStr(-1)     ' no frame whatsoever
         End If
         tmpItem = Nothing

      Else
         ' So no, instead we are adding a new name in this block.
         If intSelectedIndiId > -1 Then
            For Each itmItem In lvPersons.Items
               ' Only linked persons are checked for duplicates; typed names with id -1 may appear
               ' more than once. Every row's sub-item 1 must hold numeric text for CLng.
               If CLng(itmItem.SubItems(1).Text) = intSelectedIndiId Then
                  MsgBox("This individual is already in the picture.", MsgBoxStyle.Exclamation, "Person already in picture")
                  Exit Sub
               End If
            Next
            ' A linked person's name comes from the record, so editing is switched off for it and
            ' on for a typed name.
            Me.cmdEditName.Enabled = False
         Else
            Me.cmdEditName.Enabled = True
         End If

         NewItem = New ListViewItem(Me.txtName.Text)
         With NewItem
            .SubItems.Add(intSelectedIndiId)
            If blnWantPointer Then
               .SubItems.Add("Yes")
               .SubItems.Add(recTmpPoint.Left)
               .SubItems.Add(recTmpPoint.Top)
               .SubItems.Add(recTmpPoint.Width)
               .SubItems.Add(recTmpPoint.Height)
               .SubItems.Add(sngFrame)
            Else
               .SubItems.Add("No")
               .SubItems.Add("")  ' when optRectangle is false
               .SubItems.Add("")  ' then you have an arrow rather
               .SubItems.Add("")  ' than a rectangle. Filled
               .SubItems.Add("")   ' with "" since the properties
               .SubItems.Add(-1)   ' are assigned to the picture
               Me.cmdMark.Text = "Mark"
            End If

            ' If the number >-1 then make it italics.
            If CInt(.SubItems(1).Text) > -1 Then
               .Font = New Font(.Font, .Font.Style Or FontStyle.Italic)
            End If
         End With

         lvPersons.Items.Add(NewItem)
         ' Selecting the new row is what makes SelectedIndices(0) at the end of this sub valid.
         lvPersons.Items(lvPersons.Items.Count - 1).Selected = True

      End If

      ' Housekeeping. Selections are made, names are added and now
      ' we're cleaning up.
      Me.txtName.Text = ""
      Me.txtName.ReadOnly = False
      Me.txtName.BackColor = SystemColors.Window
      Me.cmdApply.Enabled = True
      Me.cmdCancel.Enabled = True
      Me.lvPersons.Enabled = True
      blnEditName = False
      blnNewName = False

      ' Making those two buttons disappear.
      Me.lblNameHint.Text = strNewNameHint
      Me.cmdOKName.Visible = False
      Me.cmdCancelName.Visible = False

      ' Finally refresh the whole thing by setting
      ' a cell active and going into edit mode.
      Me.lvPersons.Focus()
      ' Both branches leave a selected row, the edited one or the one just added.
      EnterPersonRow(Me.lvPersons.SelectedIndices(0))

   End Sub


   Private Sub cmdCancelName_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles cmdCancelName.Click

      ' Cleaning up.
      Me.txtName.Text = ""
      Me.txtName.ReadOnly = False
      Me.txtName.BackColor = SystemColors.Window
      Me.cmdApply.Enabled = True
      Me.cmdCancel.Enabled = True
      Me.lvPersons.Enabled = True

      blnEditName = False
      blnNewName = False

      Me.cmdMark.Enabled = False
      ' Chance to select the last item again.
      If intNameListSavedIndex > -1 Then
         EnterPersonRow(intNameListSavedIndex)
      End If
      Me.lvPersons.Focus()

      Me.lblNameHint.Text = strNewNameHint
      Me.fraPicRec.Refresh()
      Me.cmdCancelName.Visible = False
      Me.cmdOKName.Visible = False
      EnDisableUpDownButtons()

   End Sub


   Private Sub txtName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles txtName.Enter

      ' A read-only box does not start a name edit, so the list and buttons stay as they are.
      If Me.txtName.ReadOnly Then
         Me.txtName.Refresh()
         Exit Sub
      End If

      If Me.lvPersons.SelectedItems.Count > 0 Then
         intNameListSavedIndex = Me.lvPersons.SelectedItems(0).Index
      Else
         intNameListSavedIndex = -1
      End If

      ' The list is locked while a name is typed, and the selected index is saved so
      ' cmdCancelName_Click can return to it.
      Me.lvPersons.Enabled = False
      ' A name typed here starts out unlinked; intSelectedIndiId is -1 until a person is picked.
      intSelectedIndiId = -1
      Me.cmdOKName.Visible = True
      Me.cmdCancelName.Visible = True
      Me.cmdApply.Enabled = False
      Me.cmdCancel.Enabled = False
      Me.cmdEditName.Enabled = False
      Me.cmdRemove.Enabled = False

      ' Either coming from adding a name or editing an existing one:
      If Me.txtName.Text = "" Then
         blnNewName = True
         blnWantPointer = False
         Me.cmdMark.Text = "Mark"
         sngFrame = 0
         ' Marking is only offered for the file types 1 to 3 that cmdApply_Click treats as photo,
         ' video and audio.
         If intFileType = 1 Or intFileType = 2 Or intFileType = 3 Then
            Me.cmdMark.Enabled = True
         Else
            Me.cmdMark.Enabled = False
         End If
      End If
      EnDisableUpDownButtons()

   End Sub


   Private Sub lvPersons_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPersons.Resize
      ' This is absolutely crucial, the first column must take
      ' up all space that is not needed by the other columns.
      With lvPersons
         If .Columns.Count > 0 Then
            ' Column 0 fills whatever column 2 leaves free. The list must have at least three
            ' columns as soon as it has any, and since only column 2 is subtracted, any other
            ' column given a visible width would make the rows wider than the client area.
            .Columns(0).Width = .ClientRectangle.Width - .Columns(2).Width
         End If
      End With
   End Sub


   Private Sub lvPersons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPersons.SelectedIndexChanged
      ' This is fired when:
      ' -a new person has been added to the picture
      ' -when the "Edit picture" button is clicked
      If sender.SelectedItems.Count = 0 Then
         ' When the selection moves from one row to another, this event fires once with nothing
         ' selected and once for the new row, so the old row is left before the new one is
         ' entered.
         LeavePersonRow(intPrevPersInPicListIndex)
      Else
         EnterPersonRow(sender.SelectedItems.Item(0).Index)
      End If

   End Sub

   Private Sub DisplayNamesInPicture()

      ' Gets all names for  current picture from dtNamesInPicture
      ' and puts them in the lvPersons listview.

      Dim row As DataRow
      Dim i As Integer
      Dim itmTmp As ListViewItem
      Dim strPointer As String

      With lvPersons
         .Items.Clear()
         If dtNamesInPicture.Rows.Count > 0 Then

            For i = 0 To dtNamesInPicture.Rows.Count - 1

               row = dtNamesInPicture.Rows(i)
               ' AndAlso keeps CDbl from running on an empty Frame. A row counts as pointed when
               ' it has an X value or a frame above 0; a frame of 0 or -1 with no X shows "No".
               If row.Item("X").ToString <> "" Or (row.Item("Frame").ToString <> "" AndAlso CDbl(row.Item("Frame").ToString) > 0) Then
                  ' if there are coordinates or an existing and non-zero frame, List "yes"
                  strPointer = "Yes"
               Else
                  strPointer = "No"
               End If

               itmTmp = New ListViewItem(row.Item("Name").ToString)
               With itmTmp
                  .SubItems.Add(row.Item("PersId").ToString)
                  .SubItems.Add(strPointer)
                  .SubItems.Add(row.Item("X").ToString)
                  .SubItems.Add(row.Item("Y").ToString)
                  .SubItems.Add(row.Item("Width").ToString)
                  .SubItems.Add(row.Item("Height").ToString)
                  .SubItems.Add(row.Item("Frame").ToString)
                  ' If the number >-1 then make it italics.
                  If CInt(.SubItems(1).Text) > -1 Then
                     .Font = New Font(.Font, .Font.Style Or FontStyle.Italic)
                  End If
               End With

               .Items.Add(itmTmp)
            Next

            ' Entering row 0 shows that row's pointer; with no names ShowOrHidePointer is called
            ' instead.
            EnterPersonRow(0)
         Else
            ShowOrHidePointer()
         End If

         .Select()

      End With

   End Sub

   Private Sub DisplayPicture(ByVal drAlbum As DataRow)

      ' Displays the picture stored in the given album row.

      Dim bytArray() As Byte
      Dim memstrArray As MemoryStream

      Try
         If Not IsDBNull(drAlbum("Picture")) Then
            ' In a record in the dalbum table, the Picture column contains
            ' the picture.
            bytArray = CType(drAlbum("Picture"), Byte())
            ' memstrArray is left open because an Image made by Image.FromStream needs its stream
            ' for as long as the image lives.
            memstrArray = New MemoryStream(bytArray)
            imgPicture = Image.FromStream(memstrArray)

            ' the on-screen picture is _almost_ exactly the size of the original, about
            ' the normal screen resolution (72 pixels per square inch)

            ' Notice also that you have to define the height and the width in pixels.
            LoadProportImage(imgPicture, imgPicture.Width, imgPicture.Height, False)

         Else
            Me.picPhoto.Image = Nothing
         End If

      Catch ex As Exception
         MsgBox(ex.ToString)
      End Try


   End Sub


   Private Sub LoadProportImage(ByRef imgPicture As Image, ByRef intPicWidth As Long, _
   ByRef intPicHeight As Long, Optional ByVal blnMakeThumb As Boolean = False)

      ' This sub makes sure an image is of a proper size(*), has the correct shape,
      ' ceteris paribus, stated in this manner constrained by the size of the
      ' destination panel fraImgContainer and the needs of the user.

      ' (*) of course the user can simply set the size in pixels in which case
      ' pixelgewijzer wordt uitgesmeerd, insofar in fact as that is possible

      Dim blnSizeFit As Boolean
      Dim sngShapeRatio As Single

      ' Remember:   intPicWidth, intPicHeight:
      ' PAY ATTENTION: VB represents the pictures with width as the
      ' first number - then height!

      Try
         ' if not specified, arbitrarily sets width
         If intPicWidth = 0 Then
            blnSizeFit = True
            intPicWidth = imgPicture.Width
            intPicHeight = imgPicture.Height
         Else
            blnSizeFit = False
         End If

         ' The ratio is height over width and is taken after a zero width has been filled in from
         ' the image. Example: an 800x600 image in a 400x300 container with picPhoto.Top 10 gives
         ' ratio 0.75, width Min((300 - 20) / 0.75, 400) = 373, height 280, Left 14 and a stretch
         ' factor of 280 / 600, about 0.467.
         sngShapeRatio = CSng(intPicHeight) / CSng(intPicWidth)

         ' The picture is only shrunk when it exceeds the container in either direction. It is
         ' fitted to the container height less a margin of Top above and below, then capped at the
         ' container width. IMax keeps the width from going negative when the container is shorter
         ' than twice Top.
         If intPicHeight > fraImgContainer.Height Or intPicWidth > fraImgContainer.Width Then
            picPhoto.Width = IMax(IMin((fraImgContainer.Height - (2 * picPhoto.Top)) / sngShapeRatio, _
            fraImgContainer.Width), 0)
            picPhoto.Height = CInt(CSng(picPhoto.Width * (sngShapeRatio)))
         Else
            picPhoto.Width = intPicWidth
            picPhoto.Height = intPicHeight
         End If

         ' Centering the image
         picPhoto.Left = (fraImgContainer.Width - picPhoto.Width) / 2

         ' on-screen size to electronic size. Should amount to almost the same as the
         ' electronic size of the image.  VB represents pictures sizes in pixels.
         ' This is the multiplicant that you will need the next time that you want to
         ' convert electronic size - which is the picture the user is confronted with
         ' on screen - into the physical size it will have in the albums.
         sngImageStretchFactor = CSng(picPhoto.Height) / CSng(intPicHeight)

         ' A 32-bit copy is shown: Mono's libgdiplus leaves a 24-bit picture (every stored JPEG)
         ' undrawn on screen when it is shown at its own size.
         picPhoto.Image = New Bitmap(imgPicture)
         picPhoto.Visible = True

         ShowOrHidePointer()
         imgThumb = MakeThumb(imgPicture)

      Catch ex As Exception
         MsgBox(ex.Message)
      End Try

   End Sub


   Private Sub picPhoto_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picPhoto.Paint
      If blnWantPointer Then
         If blnRectangleOn Then
            Dim bluPen As Pen
            bluPen = New Pen(Color.Blue, 2)
            bluPen.DashStyle = DashStyle.Dash
            e.Graphics.DrawRectangle(bluPen, recPointer)
            bluPen.Dispose()
         Else
            e.Graphics.DrawImage(imgPointer, recPointer)
         End If
      End If
   End Sub

   Private Sub picPhoto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhoto.MouseMove

      Dim intCursorDiffX, intCursorDiffY As Integer
      Dim deltaY, deltaH, deltaX, deltaW As Integer

      ' only show information if mouse is over image
      If e.X >= 0 And e.X <= picPhoto.Width And e.Y >= 0 And e.Y <= picPhoto.Height Then

         ' If the Mouse button is held down from a click and if the pointer has been clicked on
         If blnDragStarted Then
            ' intStretchDir names the part being dragged: 0 top-left corner, 1 top edge, 2
            ' top-right, 3 right, 4 bottom-right, 5 bottom, 6 bottom-left, 7 left, 8 the whole
            ' pointer moved. Every case works from recInitRect plus the offset from ptDragStart
            ' rather than from the previous move, so small steps never add up to drift, and the
            ' edges not grabbed stay put. Example: rectangle (50,40,100,80) grabbed at its
            ' top-left corner at (50,40) and dragged to (55,42) becomes X 55, Y 42, Width 95,
            ' Height 78, and the bottom-right corner stays at (150,120).
            Select Case intStretchDir
               Case 0 ' Grab upper left corner
                  deltaX = recInitRect.X + e.X - ptDragStart.X
                  deltaW = recInitRect.Width - e.X + ptDragStart.X
                  deltaY = recInitRect.Y + e.Y - ptDragStart.Y
                  deltaH = recInitRect.Height - e.Y + ptDragStart.Y
                  recPointer.X = deltaX
                  recPointer.Width = deltaW
                  recPointer.Y = deltaY
                  recPointer.Height = deltaH
               Case 1
                  deltaY = recInitRect.Y + e.Y - ptDragStart.Y
                  deltaH = recInitRect.Height - e.Y + ptDragStart.Y
                  recPointer.Y = deltaY
                  recPointer.Height = deltaH
               Case 2
                  deltaY = recInitRect.Y + e.Y - ptDragStart.Y
                  deltaW = recInitRect.Width + e.X - ptDragStart.X
                  deltaH = recInitRect.Height - e.Y + ptDragStart.Y
                  recPointer.Width = deltaW
                  recPointer.Y = deltaY
                  recPointer.Height = deltaH
               Case 3
                  deltaW = recInitRect.Width + e.X - ptDragStart.X
                  recPointer.Width = deltaW
               Case 4
                  deltaW = recInitRect.Width + e.X - ptDragStart.X
                  deltaH = recInitRect.Height + e.Y - ptDragStart.Y
                  recPointer.Width = deltaW
                  recPointer.Height = deltaH
               Case 5
                  deltaH = recInitRect.Height + e.Y - ptDragStart.Y
                  recPointer.Height = deltaH
               Case 6
                  deltaX = recInitRect.X + e.X - ptDragStart.X
                  deltaW = recInitRect.Width - e.X + ptDragStart.X
                  deltaH = recInitRect.Height + e.Y - ptDragStart.Y
                  recPointer.X = deltaX
                  recPointer.Width = deltaW
                  recPointer.Height = deltaH
               Case 7
                  deltaX = recInitRect.X + e.X - ptDragStart.X
                  deltaW = recInitRect.Width - e.X + ptDragStart.X
                  recPointer.X = deltaX
                  recPointer.Width = deltaW
               Case 8
                  deltaX = recInitRect.X + e.X - ptDragStart.X
                  deltaY = recInitRect.Y + e.Y - ptDragStart.Y
                  recPointer.X = deltaX
                  recPointer.Y = deltaY
            End Select

            Me.picPhoto.Invalidate()
            ' Update paints at once, so the pointer keeps up with the mouse instead of waiting for
            ' idle time.
            Me.picPhoto.Update()

         Else   ' i.e. Not blnDragStarted

            ' Position of the mouse relative to the pointer; near the edges of
            ' a rectangle the cursor shows in which direction it can be stretched.
            intCursorDiffX = e.X - recPointer.X
            intCursorDiffY = e.Y - recPointer.Y
            If intCursorDiffX >= 0 And intCursorDiffX <= recPointer.Width And _
            intCursorDiffY >= 0 And intCursorDiffY <= recPointer.Height Then
               If blnRectangleOn Then
                  ' The grab band is 3 pixels wide inside each edge, corners take precedence over
                  ' sides, and the inner area moves the whole rectangle. intStretchDir is only set
                  ' here, while no drag is running, so the direction picked on hover holds for the
                  ' whole drag.
                  If intCursorDiffX < 3 Then
                     If intCursorDiffY < 3 Then
                        picPhoto.Cursor = Cursors.SizeNWSE
                        intStretchDir = 0
                     ElseIf intCursorDiffY > recPointer.Height - 3 Then
                        picPhoto.Cursor = Cursors.SizeNESW
                        intStretchDir = 6
                     Else
                        picPhoto.Cursor = Cursors.SizeWE
                        intStretchDir = 7
                     End If
                  ElseIf intCursorDiffX > recPointer.Width - 3 Then
                     If intCursorDiffY < 3 Then
                        picPhoto.Cursor = Cursors.SizeNESW
                        intStretchDir = 2
                     ElseIf intCursorDiffY > recPointer.Height - 3 Then
                        picPhoto.Cursor = Cursors.SizeNWSE
                        intStretchDir = 4
                     Else
                        picPhoto.Cursor = Cursors.SizeWE
                        intStretchDir = 3
                     End If
                  ElseIf intCursorDiffY < 3 Then
                     picPhoto.Cursor = Cursors.SizeNS
                     intStretchDir = 1
                  ElseIf intCursorDiffY > recPointer.Height - 3 Then
                     picPhoto.Cursor = Cursors.SizeNS
                     intStretchDir = 5
                  Else
                     picPhoto.Cursor = Cursors.SizeAll
                     intStretchDir = 8
                  End If
               Else ' i.e. If arrow on
                  ' An arrow can only be moved, never stretched.
                  picPhoto.Cursor = Cursors.SizeAll
                  intStretchDir = 8
               End If
            Else
               picPhoto.Cursor = Cursors.Default
            End If
         End If

      Else
         picPhoto.Cursor = Cursors.Default
      End If

   End Sub

   Private Sub picPhoto_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhoto.MouseDown
      ' Only a press inside the current pointer starts a drag; a click elsewhere on the picture
      ' leaves the pointer where it is.
      If e.X >= recPointer.X And e.X <= (recPointer.X + recPointer.Width) And _
         e.Y >= recPointer.Y And e.Y <= (recPointer.Y + recPointer.Height) Then

         If e.Button = MouseButtons.Left Then
            ' A new drag episode starts: remembering where the mouse and the
            ' pointer were, so that dragging and stretching work from there.
            ptDragStart = New Point(e.X, e.Y)
            recInitRect = New Rectangle(recPointer.Location, recPointer.Size)
            blnDragStarted = True
         End If

      End If

   End Sub

   Private Sub picPhoto_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhoto.MouseUp
      If blnDragStarted Then
         blnDragStarted = False
         picPhoto.Cursor = Cursors.Default
         Me.picPhoto.Invalidate()
         Me.picPhoto.Update()
      End If

   End Sub

   Private Sub picPhoto_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPhoto.MouseLeave

      ' If the mouse is no longer on the picture drawing surface reset
      ' the cursor to Default and stop dragging.
      picPhoto.Cursor = Cursors.Default
      ' Ending the drag here means a button released off the picture does not leave a drag
      ' running.
      blnDragStarted = False

   End Sub


   Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click

      ' Sets and Fires the new & apply event
      ' I. Saves the picture information from the form to the album row.
      ' II. Saves the names to the names table (a Name row for each name)

      Dim intCurPicIndex As Integer
      Dim drAlbum As DataRow

      Dim intNamePicId, intNameId, i As Integer, drNames As DataRow
      Dim bytPicture(), bytThumb() As Byte
      Dim srtPicture, stsThumb As MemoryStream   'data stream
      Dim tmpItem As ListViewItem

      Me.Cursor = Cursors.WaitCursor

      drAlbum = Me.drAlbum
      With drAlbum

         .BeginEdit()
         If strEncodedDate <> "" Then
            .Item("EncodPicDate") = strEncodedDate
         Else
            ' Undated pictures still get a non-empty EncodPicDate.
            .Item("EncodPicDate") = "999999999"
         End If
         .Item("PictureDate") = Me.txtDateString.Text
         .Item("Title") = Me.txtTitle.Text
         .Item("PicDescr") = Me.txtDescription.Text
         .Item("Place") = Me.dcbPlace.Text
         ' With no category selected, the row keeps its previous category.
         If Not IsNothing(Me.cboCategories.SelectedValue) Then
            .Item("CategoryId") = Me.cboCategories.SelectedValue
            .Item("Category") = Me.cboCategories.Text
         End If
         .Item("NamesLeft") = Me.optNamesLeft.Checked
         .Item("Rectangle") = Me.optRectangle.Checked
         .Item("ModificationDate") = Today

         If Not blnMultipleFiles Then
            Select Case intFileType

               Case 1      ' i.e. if photo
                  ' The picture is now simply saved in its electronic form - nothing else
                  ' is done to it when it is loaded.
                  Dim stsEncodPict As New MemoryStream
                  ' A photo is always stored re-encoded as JPEG, so PicType is always "jpg" and
                  ' FileSize is the length of the encoded bytes rather than the size of the source
                  ' file.
                  imgPicture.Save(stsEncodPict, ImageFormat.Jpeg)
                  bytPicture = stsEncodPict.ToArray

                  .Item("Picture") = bytPicture
                  .Item("PicType") = "jpg"
                  .Item("PicWidth") = imgPicture.Width
                  .Item("PicHeight") = imgPicture.Height
                  .Item("FileSize") = bytPicture.Length

                  ' saving thumb
                  Dim memstrArray As New MemoryStream
                  imgThumb.Save(memstrArray, ImageFormat.Jpeg)
                  bytThumb = memstrArray.ToArray
                  .Item("Thumb") = bytThumb


               Case 2, 3        ' i.e. if video or audio

                  ' saving thumb
                  Dim fleStream As New FileInfo(strGraphicsDir & "\movie_thumb_transp.gif")
                  Dim fleReader As System.IO.FileStream = fleStream.OpenRead()
                  'reads the images into a bytearray so they can be stored in the database.
                  Dim bytArray(CInt(fleReader.Length - 1)) As Byte    ' dimension array
                  fleReader.Read(bytArray, 0, (CInt(fleReader.Length)))
                  fleReader.Close()

                  .Item("Thumb") = bytArray

               Case 4    ' i.e. document

                  ' display overall thumb icon for pdfs

                  Dim fleStream As New FileInfo(strGraphicsDir & "\pdficon_transp.gif")
                  Dim fleReader As System.IO.FileStream = fleStream.OpenRead()
                  'reads the images into a bytearray so they can be stored in the database.
                  Dim bytArray(CInt(fleReader.Length - 1)) As Byte
                  fleReader.Read(bytArray, 0, (CInt(fleReader.Length)))
                  fleReader.Close()

                  .Item("Thumb") = bytArray

               Case 100    ' i.e. any other files

                  ' display default thumb for any other format

                  Dim fleStream As New FileInfo(strGraphicsDir & "\fileiconthumb_transp.gif")
                  Dim fleReader As System.IO.FileStream = fleStream.OpenRead()
                  'reads the images into a bytearray so they can be stored in the database.
                  Dim bytArray(CInt(fleReader.Length - 1)) As Byte
                  fleReader.Read(bytArray, 0, (CInt(fleReader.Length)))
                  fleReader.Close()

                  .Item("Thumb") = bytArray

            End Select
         Else
            ' When in the case the list of media files to be attached
            ' to the family record is stored in the strFileList() string
            ' array
            If lvFiles.Items.Count = 0 Then
               MessageBox.Show("No files are selected. Please use Add Files to select files.", _
               "No files selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
               Me.Cursor = Cursors.Default
               Exit Sub
            End If
            ReDim strFileList(lvFiles.Items.Count - 1)
            For i = 0 To lvFiles.Items.Count - 1
               strFileList(i) = lvFiles.Items(i).Text
            Next
         End If

         .EndEdit()
      End With

      ' To deal with the rows in the names table, you have to deal with name according 
      ' to the order in which they appear in lvPersons. lvPersons is where they are displayed
      ' to the user and impose an order on them.

      ' if in the pictures screen...
      If lvPersons.SelectedIndices.Count > 0 Then
         intCurPicIndex = lvPersons.SelectedIndices(0)
         ' The selected row is left before the names are copied, so whatever LeavePersonRow does
         ' to it is done before the copy below.
         LeavePersonRow(intCurPicIndex)
      Else
         intCurPicIndex = -1
      End If

      ' I'm deleting all the rows in the names db which correspond to the current picture to be on the safe side.
      ' Anything could have been changed to the names - name removed or added - or not - just pointers changed.
      If Not blnMultipleFiles Then
         ' All name rows of the picture are deleted and rebuilt from lvPersons, so removed, added
         ' and re-pointed names are handled the same way.
         For Each drNames In dtNamesInPicture.Rows
            drNames.Delete()
         Next
         ' I'm quickly adding all the rows corresponding to pic and persons in the picture
         ' This won't make any difference whether the information is the same or different from
         ' this point of view. It's just adding the information, rather than updating it.
         For Each tmpItem In lvPersons.Items
            drNames = dtNamesInPicture.NewRow
            drNames.Item("PicId") = drAlbum.Item("PicId")
            drNames.Item("Name") = tmpItem.Text
            drNames.Item("PersId") = tmpItem.SubItems(1).Text
            drNames.Item("X") = tmpItem.SubItems(3).Text
            drNames.Item("Y") = tmpItem.SubItems(4).Text
            drNames.Item("Width") = tmpItem.SubItems(5).Text
            drNames.Item("Height") = tmpItem.SubItems(6).Text

            ' NameNo is the position in lvPersons, so the saved order is the order the user sees.
            drNames.Item("NameNo") = lvPersons.Items.IndexOf(tmpItem)
            ' A frame that is not numeric, such as an empty sub-item, is stored as -1.
            drNames.Item("Frame") = IIf(IsNumeric(tmpItem.SubItems(7).Text), tmpItem.SubItems(7).Text, -1)
            dtNamesInPicture.Rows.Add(drNames)
         Next

      Else
         ' When adding names to a list of picture names to be added
         ' after the media files are saved

         For intNamePicId = 0 To lvFiles.Items.Count - 1

            For Each tmpItem In lvPersons.Items
               drNames = dtNamesInPicture.NewRow
               ' PicId here is the file's index in lvFiles and strFileList, not a stored picture
               ' id. No pointer is saved because one position cannot fit every file.
               drNames.Item("PicId") = intNamePicId
               drNames.Item("Name") = tmpItem.Text
               drNames.Item("PersId") = tmpItem.SubItems(1).Text
               drNames.Item("NameNo") = lvPersons.Items.IndexOf(tmpItem)
               drNames.Item("Frame") = -1
               dtNamesInPicture.Rows.Add(drNames)
            Next
         Next

      End If

      drAlbum = Nothing
      Me.Cursor = Cursors.Default

      ' Fire event in crtFileAlbum where it will be relayed to frmFamMain
      ' where MoveRecord() moves 
      ' a.  the NEW drAlbum row to the dtAlbumPictures & dtNamesInPicture tables
      ' b.  the EDITed drAlbum row to the dtAlbumPictures & dtNamesInPicture tables
      RaiseEvent ApplyClicked()

      ' Update Places combo
      LoadPlaces()

      ' Switching back to the row that was picked at the beginning.
      If intCurPicIndex > -1 Then
         lvPersons.Items(intCurPicIndex).Selected = True
      End If

   End Sub

   Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

      ' Fire event in crtFileAlbum where it will be relayed to frmFamMain
      ' which will pass it to CancelFileEdit() which puts the record fields back
      ' in the original detail form
      RaiseEvent CancelClicked()

   End Sub

   Private Sub optArrow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optArrow.CheckedChanged

      ' If this action is deliberate, i.e. if the NEW value from the radio button is "true",
      ' then set the arrow via the RectangleOnOff sub and
      ' redraw the whole image to set the lasting effect also on the screen 
      If sender.Checked Then
         ' Setting the corresponding image property value
         RectangleOnOff(False)

         ' Resetting the picture
         picPhoto.Invalidate()
         picPhoto.Update()

      End If

   End Sub

   Private Sub optRectangle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRectangle.CheckedChanged

      ' If this action is deliberate, i.e. if the NEW value from the radio button is "true",
      ' then set the rectangle via the RectangleOnOff sub and
      ' redraw the whole image to set the lasting effect also on the screen 
      If sender.Checked Then
         ' Setting the corresponding image property value
         RectangleOnOff(True)

         ' Resetting the picture
         picPhoto.Invalidate()
         picPhoto.Update()
      End If

   End Sub

   Private Sub RectangleOnOff(ByVal blnRectangle As Boolean)
      blnRectangleOn = blnRectangle
   End Sub

End Class
