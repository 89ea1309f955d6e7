' Manages the picture album's main window: it highlights the chosen thumbnail in the gallery, sets
' the toolbar to match the album's state, and adds and deletes picture records over the OleDb
' connection cnnFamily. When a record is added, the file is read into bytes and a frmNewFile
' dialog completes the AlbumTOC row and a table of names shown in the picture. The row is then
' inserted, its new PicId is read back with @@IDENTITY, and that PicId is stamped on the name rows
' before they are saved to Pic2Person. The code shares form-level state: dtAlbum and its view
' dvAlbum, the BindingContext position, strQuery2Run, intLastThumbIndex and the blnAddingPicture
' and blnRemovingPicture flags, which are set while a record is added or removed. After a change,
' the code rebuilds the thumbnail gallery and shows the current record again.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ADODB
Imports System.Data.OleDb.OleDbType
Imports System.IO


Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each thumbnail occupies a 90-pixel square cell, laid out intThumbsInRow cells per row. The
    ''' frame is drawn 2 pixels inside the cell and is 86 pixels wide. For example, with 4 cells per
    ''' row, index 6 gives column (6 Mod 4)*90 = 180 and row Int(6/4)*90 = 90, so the frame goes at
    ''' (182, 92).
    ''' </summary>
    Private Sub SelectThumb(ByVal intThumbIndex As Integer)
        Dim grSlice As System.Drawing.Graphics
        Dim bmpImage As Image
        ' Drawing is done on a copy, or on a blank bitmap the size of the picture box if none is
        ' shown yet, so the displayed image can be swapped and the old one disposed.
        If IsNothing(picSlice.Image) Then
            bmpImage = New System.Drawing.Bitmap(picSlice.Width, picSlice.Height)
        Else
            bmpImage = CType(picSlice.Image.Clone, Image)
        End If
        grSlice = System.Drawing.Graphics.FromImage(bmpImage)
        ' The previous frame is painted over in the background colour, which erases it; when the
        ' index has not changed, the same cell is framed again below.
        If intLastThumbIndex <> intThumbIndex Then
            Dim intLastThumbCol, intLastThumbRow As Integer
            intLastThumbCol = (intLastThumbIndex Mod intThumbsInRow) * 90
            ' VB's / operator divides as floating point, so Int is needed to floor the result to a
            ' whole row number.
            intLastThumbRow = Int(intLastThumbIndex / intThumbsInRow) * 90
            Dim objBackPen
            objBackPen = New Pen(picSlice.BackColor, 2)
            grSlice.DrawRectangle(objBackPen, intLastThumbCol + 2, intLastThumbRow + 2, 86, 86)
            objBackPen.Dispose()
        End If
        Dim intThumbCol, intThumbRow As Integer
        intThumbCol = (intThumbIndex Mod intThumbsInRow) * 90
        intThumbRow = Int(intThumbIndex / intThumbsInRow) * 90
        Dim objFPen
        objFPen = New Pen(Color.Lime, 2)
        grSlice.DrawRectangle(objFPen, intThumbCol + 2, intThumbRow + 2, 86, 86)
        objFPen.Dispose()
        grSlice.Dispose()
        ' The new bitmap is swapped in before the old image is disposed, so the picture box never
        ' holds a disposed image.
        Dim imgOld As Image = picSlice.Image
        picSlice.Image = bmpImage
        If Not IsNothing(imgOld) Then imgOld.Dispose()
        ' The index is stored so the next call knows which frame to erase.
        intLastThumbIndex = intThumbIndex
        'the thumbnail is on top of the visible area
        If ((picSlice.Top + Int(intThumbIndex / intThumbsInRow) * 90) < 0) Then
            ' The scrollbar is set to the row's pixel offset, so the row becomes the first visible
            ' one.
            vsbSlice.Value = CInt(Int(intThumbIndex / intThumbsInRow) * 90)
        End If
        'the thumbnail is below the visible area
        If ((picSlice.Top + Int(intThumbIndex / intThumbsInRow) * 90) >= picTGallery.ClientRectangle.Height - 90) Then
            ' The scrollbar value puts the row in the last visible 90 pixels, capped at Maximum -
            ' LargeChange + 1, the highest value scrolling can reach. For example, with a
            ' 400-pixel client height and a row at 540, the value is 540 - 310 = 230.
            vsbSlice.Value = IMin(Int(intThumbIndex / intThumbsInRow) * 90 - (picTGallery.ClientRectangle.Height - 90), vsbSlice.Maximum - vsbSlice.LargeChange + 1)
        End If

    End Sub

    ''' <summary>
    ''' Sets each button's Enabled state and image, and each disabled button gets its own greyed
    ''' image index (for example, Edit uses 8 when enabled and 18 when disabled). It covers three
    ''' states: no album or no query, an album with an empty list, and an album with records. In the
    ''' last state, the navigation buttons follow the current binding position.
    ''' </summary>
    Public Sub SetToolbar()
        Try
            With tbbNew
                .Enabled = True
                .ImageIndex = 0
            End With
            With tbbOpen
                .Enabled = True
                .ImageIndex = 1
            End With
            With tbbImportGedcom
                .Enabled = True
            End With
            With tbbIndex
                .Enabled = True
            End With
            With tbbSmartUpload
                .Enabled = True
            End With
            With tbbCreateWebPages
                .Enabled = True
            End With
            With tbbViewWebPages
                .Enabled = True
            End With
            ' Both an open album and a query name are needed; otherwise the Else branch leaves
            ' only the Add buttons and the Open and New buttons usable.
            If blnAlbumOpen And strQuery2Run <> "" Then
                With tbbAddPicRec
                    .Enabled = True
                    .ImageIndex = 7
                End With
                With tbbAddMultiple
                    .Enabled = True
                    .ImageIndex = 26
                End With

                With tbbFilterName
                    .Enabled = True
                    .Text = "Filter: " + strQuery2Run
                    ' The drop-down menu is rebuilt on every call. It holds one item per saved
                    ' query, each wired to QuerySelected, followed by a separator and a copy of
                    ' mnuPicListQueries.
                    Dim filterMenu As New ContextMenu
                    Dim dr As DataRow
                    Dim i As Integer
                    For i = 0 To dvPicListQuery.Count - 1
                        dr = dvPicListQuery.Table.Rows(i)
                        Dim itmQueryItem As New MenuItem(Trim(CType(dr.Item("QueryName"), String)), AddressOf QuerySelected)
                        filterMenu.MenuItems.Add(itmQueryItem)
                    Next
                    Dim itmSeparator As New MenuItem("-")
                    filterMenu.MenuItems.Add(itmSeparator)
                    ' A copy is added so that mnuPicListQueries stays in its own menu.
                    Dim itmClonedMenu As MenuItem = mnuPicListQueries.CloneMenu
                    filterMenu.MenuItems.Add(itmClonedMenu)
                    .DropDownMenu = filterMenu
                End With

                ' With no records, there is no current row to edit, delete, or move from, so all
                ' of those buttons are disabled.
                If dvAlbum.Count = 0 Then
                    'we've opened a Pictures database
                    'and we browse through the pics
                    'but we don't enable editing or deleting
                    With tbbEditPicRec
                        .Enabled = False
                        .ImageIndex = 18
                    End With
                    With tbbDelPicRec
                        .Enabled = False
                        .ImageIndex = 19
                    End With
                    With tbbToggleThumbs
                        .Enabled = False
                        .ImageIndex = 16
                    End With
                    With tbbFirst
                        .Enabled = False
                        .ImageIndex = 12
                    End With
                    With tbbPrevious
                        .Enabled = False
                        .ImageIndex = 13
                    End With
                    With tbbNext
                        .Enabled = False
                        .ImageIndex = 14
                    End With
                    With tbbLast
                        .Enabled = False
                        .ImageIndex = 15
                    End With
                Else
                    If blnThumbsLoaded Then
                        With tbbToggleThumbs
                            .Enabled = True
                            .ImageIndex = 6
                        End With
                    Else
                        With tbbToggleThumbs
                            .Enabled = False
                            .ImageIndex = 16
                        End With
                    End If
                    With tbbEditPicRec
                        .Enabled = True
                        .ImageIndex = 8
                    End With
                    With tbbDelPicRec
                        .Enabled = True
                        .ImageIndex = 25
                    End With

                    ' At position 0, First and Previous are disabled; at Count - 1, Next and Last
                    ' are disabled. With a single record, both pairs are disabled.
                    If BindingContext.Item(dvAlbum).Position = 0 Then
                        With tbbPrevious
                            .Enabled = False
                            .ImageIndex = 13
                        End With
                        With tbbFirst
                            .Enabled = False
                            .ImageIndex = 12
                        End With
                    Else
                        With tbbPrevious
                            .Enabled = True
                            .ImageIndex = 3
                        End With
                        With tbbFirst
                            .Enabled = True
                            .ImageIndex = 2
                        End With
                    End If
                    If BindingContext.Item(dvAlbum).Position = dvAlbum.Count - 1 Then
                        With tbbNext
                            .Enabled = False
                            .ImageIndex = 14
                        End With
                        With tbbLast
                            .Enabled = False
                            .ImageIndex = 15
                        End With
                    Else
                        With tbbNext
                            .Enabled = True
                            .ImageIndex = 4
                        End With
                        With tbbLast
                            .Enabled = True
                            .ImageIndex = 5
                        End With
                    End If
                End If
            Else
                With tbbAddPicRec
                    .Enabled = True
                    .ImageIndex = 7
                End With
                With tbbAddMultiple
                    .Enabled = True
                    .ImageIndex = 26
                End With
                With tbbEditPicRec
                    .Enabled = False
                    .ImageIndex = 18
                End With
                With tbbDelPicRec
                    .Enabled = False
                    .ImageIndex = 19
                End With
                With tbbToggleThumbs
                    .Enabled = False
                    .ImageIndex = 16
                End With
                With tbbFirst
                    .Enabled = False
                    .ImageIndex = 12
                End With
                With tbbPrevious
                    .Enabled = False
                    .ImageIndex = 13
                End With
                With tbbNext
                    .Enabled = False
                    .ImageIndex = 14
                End With
                With tbbLast
                    .Enabled = False
                    .ImageIndex = 15
                End With
                tbbFilterName.Enabled = False
            End If

        Catch ex As Exception
            ' Any error while building the toolbar is shown to the user and is not passed on to
            ' the caller.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The clicked item's text, the trimmed QueryName, becomes the active query, and the album list
    ''' is reloaded with it. The column widths of the query left are saved first.
    ''' </summary>
    Public Sub QuerySelected(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itmCurrent As MenuItem = CType(sender, MenuItem)
        SaveColumnWidths(strQuery2Run)
        strQuery2Run = itmCurrent.Text
        tbbFilterName.Text = "Filter: " + strQuery2Run
        Me.TOCLoad()
    End Sub

    ''' <summary>
    ''' Adds one file as a new record. The file's bytes go into a new dtAlbum row, and frmNewFile
    ''' fills in the remaining fields and the names. On OK, the row is inserted into AlbumTOC, the
    ''' name rows are saved under the new PicId, and the new record is shown.
    ''' </summary>
    Public Sub AddPicRec()
        ' Playback is paused before the file dialog opens.
        frCurrFile.PausePlayers()
        ' The dialog offers four choices: still pictures, audio and video clips, PDF files, and
        ' all files.
        dlgImageOpen.Filter = "Still Pictures |*.jpg;*.jpeg;*.gif;*.png;*.bmp|Multimedia (Audio/Video Clips) |*.cda;*.aif;*.aifc;*.aiff;*.asf;*.asx;*.wax;*.wm;*.wma;*.wmd;*.wmp;*.wmv;*.wmx;*.wpl;*.wvx;*.avi;*.wav;*.mpg;*.mpeg;*.m1v;*.mp2;*.mpa;*.mpe;*.mpv2;*.mid;*.midi;*.rmi;*.au;*.snd;*.mp3;*.m3u;*.vob;*.swf;*.sdp;*.mov;*.qt;*.mqv;*.dv;*.dif;*.aiff;*.aif;*.aifc;*.cdda;*.sd2;*.gsm;*.aac;*.adts;*.caf;*.3gp;*.3gpp;*.3g2;*.3gp2;*.amc;*.mp4;*.pntg;*.pnt;*.mac;*.pict;*.pic;*.pct;*.qtif;*.qti|PDF Documents |*.pdf|All files |*.*"
        Try
            Dim intAnswer As Integer
            intAnswer = dlgImageOpen.ShowDialog()
            If intAnswer = DialogResult.OK Then
                Dim blnFirstOne As Boolean
                blnAddingPicture = True
                'When we create the first record with an OleDbDataAdapter
                'I've noticed that it takes a long time...We may need
                'a progress bar here to warn the user
                'Yes, I am just creating this one - at this time - with
                'and OleDbDataAdapter; will keep that time expense as long
                'as we can afford it - no need to get a Progress indicator yet
                blnFirstOne = IIf(dtAlbum.Rows.Count = 0, True, False)
                Dim sPathName As String = dlgImageOpen.FileName
                Dim fiImage As New FileInfo(sPathName)
                Dim fsImage As System.IO.FileStream = fiImage.OpenRead

                ' A file of N bytes gives an array with indices 0 to N - 1, and the whole file is
                ' read into it with one Read call.
                Dim img(fsImage.Length - 1) As Byte
                fsImage.Read(img, 0, fsImage.Length)       ' Read binary data from the foto
                fsImage.Close()

                Dim dr As DataRow
                dr = dtAlbum.NewRow
                dr("PicFilename") = sPathName
                ' The extension is stored without its dot, so "C:\p\beach.JPG" gives "JPG". A name
                ' without an extension makes Substring throw, and the Catch block shows that
                ' message.
                dr("PicType") = Path.GetExtension(sPathName).Substring(1)
                dr("Picture") = img
                dr("FileSize") = img.Length
                dr("FileType") = FileType4List(Path.GetExtension(sPathName))

                Dim frmNew As New frmNewFile
                ' DataRow is a reference type, so whatever the dialog writes into NewAlbumRow is
                ' written into dr itself.
                frmNew.NewAlbumRow = dr

                Dim strSelect2 As String
                ' The query returns Pic2Person's columns for PicId -1. This gives the dialog a
                ' table to add the picture's names to, and those rows receive the real PicId once
                ' it is known.
                strSelect2 = "SELECT Trim(Name) AS Name, PersId, PicId, Trim(X) AS X, Trim(Y) AS Y, Trim(Width) AS Width, Trim(Height) AS Height, RecId, NameNo, Frame" _
                            + " " + "FROM Pic2Person" _
                            + " " + "WHERE PicId = -1" _
                            + " " + "ORDER BY NameNo"
                Dim WrongCommand2 As OleDbCommand
                WrongCommand2 = New OleDbCommand(strSelect2, cnnFamily)
                Dim WrongNameSet2 As New DataSet
                Dim WrongNameAdapter2 As New OleDbDataAdapter
                WrongNameAdapter2.SelectCommand = WrongCommand2
                WrongNameAdapter2.Fill(WrongNameSet2, "namesinpic")
                Dim dtWrongNames As DataTable
                dtWrongNames = WrongNameSet2.Tables("namesinpic")
                frmNew.NamesInNewPicture = dtWrongNames
                If frmNew.ShowDialog = DialogResult.OK Then
                    ' The row has to be in dtAlbum before Update, so that the adapter sees it as
                    ' Added and runs the InsertCommand.
                    dtAlbum.Rows.Add(dr)
                    Dim sInsertCommand As String = _
                              "INSERT INTO AlbumTOC " _
                           + "(PictureDate, Place, Title, ModificationDate, EncodPicDate, PicDescr, NamesLeft, Rectangle, PicType, PicFilename, Picture, Thumb, PicWidth, PicHeight, FileSize, CategoryId) " _
                           + "VALUES (@PictureDate, @Place, @Title, @ModificationDate, @EncodPicDate, @PicDescr, @NamesLeft, @Rectangle, @PicType, @PicFilename, @Picture, @Thumb, @PicWidth, @PicHeight, @FileSize, @CategoryId)"
                    Dim objInsertCmd As OleDbCommand
                    objInsertCmd = New OleDbCommand(sInsertCommand, cnnFamily)
                    ' OleDb binds parameters by position, not by name, so these Add calls must
                    ' follow the order of the VALUES list. The values are copied from dr now
                    ' rather than bound to source columns, so this command fits only this one row.
                    objInsertCmd.Parameters.Add("@PictureDate", dr("PictureDate"))
                    objInsertCmd.Parameters.Add("@Place", dr("Place"))
                    objInsertCmd.Parameters.Add("@Title", dr("Title"))
                    objInsertCmd.Parameters.Add("@ModificationDate", dr("ModificationDate"))
                    objInsertCmd.Parameters.Add("@EncodPicDate", dr("EncodPicDate"))
                    objInsertCmd.Parameters.Add("@PicDescr", dr("PicDescr"))
                    objInsertCmd.Parameters.Add("@NamesLeft", dr("NamesLeft"))
                    objInsertCmd.Parameters.Add("@Rectangle", dr("Rectangle"))
                    objInsertCmd.Parameters.Add("@PicType", dr("PicType"))
                    objInsertCmd.Parameters.Add("@PicFilename", dr("PicFilename"))
                    objInsertCmd.Parameters.Add("@Picture", dr("Picture"))
                    objInsertCmd.Parameters.Add("@Thumb", dr("Thumb"))
                    objInsertCmd.Parameters.Add("@PicWidth", dr("PicWidth"))
                    objInsertCmd.Parameters.Add("@PicHeight", dr("PicHeight"))
                    objInsertCmd.Parameters.Add("@FileSize", dr("FileSize"))
                    objInsertCmd.Parameters.Add("@CategoryId", dr("CategoryId"))
                    daAlbumTOC.InsertCommand = objInsertCmd

                    daAlbumTOC.Update(dtAlbum)
                    Dim occPicId As OleDbCommand
                    occPicId = New OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                    ' On the same connection, @@IDENTITY returns the autonumber just generated by
                    ' the insert, which becomes the new record's PicId.
                    dr("PicId") = CType(occPicId.ExecuteScalar(), Integer)

                    ' DataView.Find takes one value per sort key, in order, so this pair matches a
                    ' view sorted by strActualSortColumn and then PicId.
                    Dim ValArray(1)
                    ValArray(0) = dr.Item(strActualSortColumn)
                    ValArray(1) = dr.Item("PicId")

                    Dim drWrongName As DataRow
                    ' Each name row is linked to the new picture by receiving its PicId.
                    For Each drWrongName In dtWrongNames.Rows
                        drWrongName("PicId") = dr("PicId")
                    Next

                    Dim daPIP_Command As OleDbCommandBuilder
                    ' The command builder gives WrongNameAdapter2 an insert command generated from
                    ' its SelectCommand, which Update below needs; the variable is otherwise
                    ' unused.
                    daPIP_Command = New OleDbCommandBuilder(WrongNameAdapter2)

                    WrongNameAdapter2.Update(dtWrongNames)
                    ' After the save, the rows are marked Unchanged, so they are not written
                    ' again.
                    dtWrongNames.AcceptChanges()
                    ' Setting PicId after Update left the row marked Modified, and accepting the
                    ' changes stops a later Update from sending it again.
                    dtAlbum.AcceptChanges()
                    If blnFirstOne Then
                        DisplayPicRec(0)
                    Else
                        ' The grid may already stand on the new row, so the record is shown here.
                        BindingContext.Item(dvAlbum).Position = dvAlbum.Find(ValArray)
                        DisplayPicRec(BindingContext.Item(dvAlbum).Position)
                    End If
                    blnAddingPicture = False

                    FillThumbGallery()
                Else
                    ' On Cancel, the row is discarded without being added to dtAlbum, and nothing
                    ' is written to the database.
                    dr.Delete()
                End If

                frmNew.Dispose()
                GC.Collect()
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds several files in one pass. A single template row, drRow, holds the fields shared by all
    ''' files, and a row is inserted into AlbumTOC for each path in frmNew.FileList. Afterwards the
    ''' names are saved, the list is reloaded with TOCLoad, and the first new record becomes
    ''' current.
    ''' </summary>
    Public Sub AddMultiple()
        'Creates several records
        Try
            frCurrFile.PausePlayers()
            Dim drRow As DataRow, frmNew As frmNewFile, strSelect As String, dsUpload As DataSet
            Dim cmdUpload As OleDbCommand, adUpload As OleDbDataAdapter, dtUpload As DataTable, strInsertCommand As String, cmdInsertUpload As OleDbCommand
            drRow = dtAlbum.NewRow
            frmNew = New frmNewFile
            frmNew.MultipleFiles = True
            frmNew.NewAlbumRow = drRow
            frmNew.Text = "Adding New Files"
            strSelect = "SELECT Trim(Name) AS Name, PersId, PicId, Trim(X) AS X, Trim(Y) AS Y, Trim(Width) AS Width, Trim(Height) AS Height, RecId, NameNo, Frame" _
                           + " " + "FROM Pic2Person" _
                           + " " + "WHERE PicId = -1" _
                           + " " + "ORDER BY NameNo"
            dsUpload = New DataSet
            cmdUpload = New OleDbCommand(strSelect, cnnFamily)
            adUpload = New OleDbDataAdapter
            adUpload.SelectCommand = cmdUpload
            adUpload.Fill(dsUpload, "namesinpic")
            ' The builder gives adUpload the insert command used by Update after the loop.
            Dim daPIP_Command As New OleDbCommandBuilder(adUpload)
            dtUpload = dsUpload.Tables("namesinpic")
            frmNew.NamesInNewPicture = dtUpload

            If frmNew.ShowDialog = DialogResult.OK Then
                strInsertCommand = "INSERT INTO AlbumTOC " _
                               + "(PictureDate, Place, ModificationDate, EncodPicDate, PicDescr, NamesLeft, Rectangle, CategoryId, Title, PicType, PicFilename, Picture, Thumb, PicWidth, PicHeight, FileSize) " _
                               + "VALUES (@PictureDate, @Place, @ModificationDate, @EncodPicDate, @PicDescr, @NamesLeft, @Rectangle, @CategoryId, @Title, @PicType, @PicFilename, @Picture, @Thumb, @PicWidth, @PicHeight, @FileSize)"
                cmdInsertUpload = New OleDbCommand(strInsertCommand, cnnFamily)
                ' The shared fields are bound once, before the loop, because they are the same for
                ' every file. The per-file parameters that follow declare only a type, and their
                ' values are set on each pass; their position must still match the VALUES list.
                cmdInsertUpload.Parameters.Add("@PictureDate", drRow("PictureDate"))
                cmdInsertUpload.Parameters.Add("@Place", drRow("Place"))
                cmdInsertUpload.Parameters.Add("@ModificationDate", drRow("ModificationDate"))
                cmdInsertUpload.Parameters.Add("@EncodPicDate", drRow("EncodPicDate"))
                cmdInsertUpload.Parameters.Add("@PicDescr", drRow("PicDescr"))
                cmdInsertUpload.Parameters.Add("@NamesLeft", drRow("NamesLeft"))
                cmdInsertUpload.Parameters.Add("@Rectangle", drRow("Rectangle"))
                cmdInsertUpload.Parameters.Add("@CategoryId", drRow("CategoryId"))
                cmdInsertUpload.Parameters.Add("@Title", OleDbType.VarChar)
                cmdInsertUpload.Parameters.Add("@PicType", OleDbType.VarChar)
                cmdInsertUpload.Parameters.Add("@PicFilename", OleDbType.VarChar)
                cmdInsertUpload.Parameters.Add("@Picture", OleDbType.LongVarBinary)
                cmdInsertUpload.Parameters.Add("@Thumb", OleDbType.LongVarBinary)
                cmdInsertUpload.Parameters.Add("@PicWidth", OleDbType.Integer)
                cmdInsertUpload.Parameters.Add("@PicHeight", OleDbType.Integer)
                cmdInsertUpload.Parameters.Add("@FileSize", OleDbType.Integer)
                cmdInsertUpload.CommandType = CommandType.Text
                ' Element i will hold the PicId generated for file i.
                Dim intArray(frmNew.FileList.Length - 1) As Integer
                Dim FileNum As Integer
                Dim ValArray(1)
                For FileNum = 0 To frmNew.FileList.Length - 1
                    Dim strPathName As String = frmNew.FileList(FileNum)
                    Dim fiImage As New FileInfo(strPathName)
                    Dim fsImage As System.IO.FileStream = fiImage.OpenRead

                    Dim img(fsImage.Length - 1) As Byte
                    fsImage.Read(img, 0, fsImage.Length)       ' Read binary data from the foto
                    fsImage.Close()

                    If frmNew.UseFileNameAsTitle Then
                        ' The title becomes the file name without its path or extension, so
                        ' "C:\p\beach.jpg" gives "beach".
                        cmdInsertUpload.Parameters("@Title").Value = Path.GetFileNameWithoutExtension(strPathName)
                    Else
                        cmdInsertUpload.Parameters("@Title").Value = drRow("Title")
                    End If
                    cmdInsertUpload.Parameters("@PicType").Value = Path.GetExtension(strPathName).Substring(1)
                    cmdInsertUpload.Parameters("@PicFilename").Value = strPathName
                    cmdInsertUpload.Parameters("@Picture").Value = img
                    ' The template's width and height serve as defaults; for pictures, FType 1,
                    ' they are replaced by the real pixel size below.
                    cmdInsertUpload.Parameters("@PicWidth").Value = drRow("PicWidth")
                    cmdInsertUpload.Parameters("@PicHeight").Value = drRow("PicHeight")
                    cmdInsertUpload.Parameters("@FileSize").Value = img.Length
                    ' FileType maps the extension to a category: 1 for pictures, 2 or 3 for clips,
                    ' 4 for PDF, and 100 for others. Each category chooses how the thumbnail is
                    ' produced.
                    Dim FType As Integer = FileType(CType(cmdInsertUpload.Parameters("@PicType").Value, String))
                    If FType = 1 Then
                        ' Pictures are loaded to read their size and are reduced by MakeThumb, and
                        ' the thumbnail is stored as JPEG bytes.
                        Dim bmpPic As Image = Image.FromFile(strPathName)
                        cmdInsertUpload.Parameters("@PicWidth").Value = bmpPic.Width()
                        cmdInsertUpload.Parameters("@PicHeight").Value = bmpPic.Height()
                        Dim bmpThumb As Image = MakeThumb(bmpPic)
                        Dim ms As New System.IO.MemoryStream
                        bmpThumb.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                        Dim thumb() As Byte = ms.ToArray()
                        cmdInsertUpload.Parameters("@Thumb").Value = thumb
                        bmpThumb.Dispose()
                        bmpPic.Dispose()
                    ElseIf FType = 2 OrElse FType = 3 Then
                        'Video
                        Dim fiMovieThumb As New FileInfo(strGraphicsDir + "\movie_thumb_transp.gif")
                        ' Every clip receives the same thumbnail bytes, read from strGraphicsDir.
                        Dim fsMovieThumb As System.IO.FileStream = fiMovieThumb.OpenRead
                        Dim imgThumb(fsMovieThumb.Length - 1) As Byte
                        fsMovieThumb.Read(imgThumb, 0, fsMovieThumb.Length)
                        fsMovieThumb.Close()
                        cmdInsertUpload.Parameters("@Thumb").Value = imgThumb
                    ElseIf FType = 4 Then
                        'PDF Document
                        Dim fiDocumentThumb As New FileInfo(strGraphicsDir + "\pdficon_transp.gif")
                        Dim fsDocumentThumb As System.IO.FileStream = fiDocumentThumb.OpenRead
                        Dim imgThumb(fsDocumentThumb.Length - 1) As Byte
                        fsDocumentThumb.Read(imgThumb, 0, fsDocumentThumb.Length)
                        fsDocumentThumb.Close()
                        cmdInsertUpload.Parameters("@Thumb").Value = imgThumb
                    ElseIf FType = 100 Then
                        'strange file type...do as if it were a PDF document
                        Dim fiDocumentThumb As New FileInfo(strGraphicsDir + "\fileiconthumb_transp.gif")
                        Dim fsDocumentThumb As System.IO.FileStream = fiDocumentThumb.OpenRead
                        Dim imgThumb(fsDocumentThumb.Length - 1) As Byte
                        fsDocumentThumb.Read(imgThumb, 0, fsDocumentThumb.Length)
                        fsDocumentThumb.Close()
                        cmdInsertUpload.Parameters("@Thumb").Value = imgThumb
                    End If
                    ' The insert runs directly, without the adapter, so dtAlbum is not changed
                    ' here; TOCLoad later reloads it from the database.
                    cmdInsertUpload.ExecuteNonQuery()

                    Dim occPicId As OleDbCommand
                    occPicId = New OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                    ' @@IDENTITY is read right after each insert, before the next one replaces it.
                    intArray(FileNum) = CType(occPicId.ExecuteScalar(), Integer)

                    ' These values are copied into drRow before the FileNum = 0 check. So if the
                    ' sort column is one of them, ValArray takes the first file's value.
                    drRow("PicId") = intArray(FileNum)
                    drRow("PicType") = cmdInsertUpload.Parameters("@PicType").Value
                    drRow("PicFilename") = cmdInsertUpload.Parameters("@PicFilename").Value
                    drRow("FileSize") = cmdInsertUpload.Parameters("@FileSize").Value

                    ' Only the first file is remembered, so that it becomes the current record
                    ' after the reload.
                    If FileNum = 0 Then
                        ValArray(0) = drRow.Item(strActualSortColumn)
                        ValArray(1) = intArray(0)
                    End If
                Next FileNum

                Dim drWrongName As DataRow
                For Each drWrongName In dtUpload.Rows
                    ' Here the dialog's name rows hold a file index in PicId, which is replaced by
                    ' the id of that file's insert. For example, a name row with PicId 2 gets the
                    ' PicId generated for the third file.
                    drWrongName("PicId") = intArray(CType(drWrongName("PicId"), Integer))
                Next
                adUpload.Update(dtUpload)
                dtUpload.AcceptChanges()

                frmNew.Dispose()
                GC.Collect()
                Dim objOldSort As Object
                ' TOCLoad rebuilds the view, and the previous Sort string is restored so that Find
                ' below uses the same keys as ValArray.
                objOldSort = dvAlbum.Sort
                TOCLoad()
                dvAlbum.Sort = CType(objOldSort, String)

                blnAddingPicture = False

                BindingContext.Item(dvAlbum).Position = dvAlbum.Find(ValArray)
                FillThumbGallery()

                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the current record for editing. It sets the editing flag, allows input in frCurrFile,
    ''' and disables the upper half of the window.
    ''' </summary>
    Public Sub EditPicRec()

        blnEditingFileRecord = True
        frCurrFile.InputEnabled = True
        DisableUpperHalf()
    End Sub

    ''' <summary>
    ''' Deletes the current record after confirmation. Its Pic2Person rows are deleted directly, and
    ''' the AlbumTOC row is deleted through daAlbumTOC, both matched by PicId. Afterwards the
    ''' gallery is rebuilt, and the record now at the binding position is shown.
    ''' </summary>
    Private Sub DelPicRec()
        'removes record and also all associations with people - Pic2Person
        Dim intDelRow As Integer, objPicId As Object
        Dim daCommand As OleDbCommand, strDeleteCommand As String
        intDelRow = BindingContext.Item(dvAlbum).Position
        ' The PicId is read before the row is deleted, while its current values can still be read.
        objPicId = dvAlbum.Item(intDelRow)("PicId")
        Dim intAnswer As DialogResult
        ' Button2 is the default, so pressing Enter answers No.
        intAnswer = MessageBox.Show("Delete the selected record? " + vbCrLf + vbCrLf + _
                                    "Note: all information in that record will be destroyed," + vbCrLf + _
                                    "and you won't be able to recover it.", "Confirm Record Delete", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If intAnswer = DialogResult.Yes Then
            blnRemovingPicture = True
            strDeleteCommand = "DELETE * FROM Pic2Person" _
                               + " " + "WHERE PicId = @PicId"
            daCommand = New OleDbCommand(strDeleteCommand, cnnFamily)
            daCommand.Parameters.Add("@PicId", objPicId)
            ' The name associations are removed first, before the AlbumTOC row they refer to.
            daCommand.ExecuteNonQuery()
            'Put the deletion command in motion:
            dvAlbum.Item(intDelRow).Delete()

            'now deleting data in AlbumTOC
            strDeleteCommand = "DELETE * FROM AlbumToc" _
                               + " " + "WHERE PicId = @PicId"
            daCommand = New OleDbCommand(strDeleteCommand, cnnFamily)
            daCommand.Parameters.Add("@PicId", objPicId)
            daAlbumTOC.DeleteCommand = daCommand
            ' Only rows marked Deleted are passed, so Update runs only the DeleteCommand. That
            ' command's parameter holds the fixed objPicId, so it matches just this one row.
            daAlbumTOC.Update(dtAlbum.Select(Nothing, Nothing, DataViewRowState.Deleted))
            ' AcceptChanges removes the deleted row from dtAlbum for good.
            dtAlbum.AcceptChanges()
            blnRemovingPicture = False
            FillThumbGallery()
            ' After the row is removed, the binding position points to a neighbouring row, and
            ' that row is shown.
            DisplayPicRec(BindingContext.Item(dvAlbum).Position)

        End If
    End Sub

End Class
