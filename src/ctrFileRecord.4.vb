' Shows one album record's file and edits its details, and the record comes from the drAlbum row.
' HideAllViewers clears the display area, and then either DisplayMediaPlayer starts one of two
' players or the PDF and file buttons open strLocalFilename in a browser window. cmdMark_Click
' records a person's location on a picture, or a time position in a clip. It writes these into the
' lvPersons columns, or into recPointer and sngFrame while a name is being added or edited. Files
' can also be queued in lvFiles by dragging them in or choosing them in a dialog, and each one
' gets an icon and a thumbnail. The category and place combos are filled from cnnFamily.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class ctrFileRecord
    Inherits System.Windows.Forms.UserControl

    'Variables needed for selecting/marking area on photo

    Private Const MAXTHUMBSIZE As Integer = 96

    Public Delegate Sub ApplyClickedEventHandler()
    Public Delegate Sub CancelClickedEventHandler()

    ''' <summary>
    ''' Layout for marshalling: ByValTStr stores both strings inline as fixed buffers of 260 and 80
    ''' characters rather than as pointers.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Returns True only when playback was started; other file types, and the case where qtPlayer
    ''' has no movie, fall through to the default False.
    ''' </summary>
    Public Function DisplayMediaPlayer() As Boolean
        'Fired when intFileType is video or audio

        tsoLogFile.WriteLine(Now & " In DisplayMediaPlayer: Just entered")
        ' Type 2 plays through wmPlayer, which accepts the local path directly as its URL.
        If intFileType = 2 Then
            Me.wmPlayer.Visible = True
            Me.wmPlayer.URL = strLocalFilename
            Me.wmPlayer.Ctlcontrols.play()
            DisplayMediaPlayer = True
        ElseIf intFileType = 3 Then
            tsoLogFile.WriteLine(Now & " In DisplayMediaPlayer: Before qtPlayer.Visible = True")
            Me.qtPlayer.Visible = True
            tsoLogFile.WriteLine(Now & " In DisplayMediaPlayer: Before qtPlayer.URL = strLocalFilename")
            Me.qtPlayer.URL = strLocalFilename
            tsoLogFile.WriteLine(Now & " In DisplayMediaPlayer: Before qtPlayer.Movie.Play()!")
            ' A Movie of Nothing after setting URL means the file could not be loaded, so the user
            ' is told a player must be installed.
            If qtPlayer.Movie Is Nothing Then
                ' The warning is skipped once a value exists under the NoQTPlayer /
                ' DontShowWarning setting, and frmMsgBoxWithChkBox is given that same section and
                ' key.
                If GetSetting(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name, _
                        "NoQTPlayer", "DontShowWarning", "") = Nothing Then

                    Dim msg As New frmMsgBoxWithChkBox( _
                        "This is a file of type " & drAlbum("PicType").ToString.Trim & _
                        ". To display it, you need to download and install Apple QuickTime Player, " & _
                        "available from http://www.apple.com/quicktime.", _
                        "Need QuickTime Player", "NoQTPlayer", "DontShowWarning")
                    msg.ShowDialog()
                    Return False
                End If
            Else
                Me.qtPlayer.Movie.Play()
                Return True
            End If


        End If

    End Function

    ''' <summary>
    ''' Hides every viewer so that the caller can make exactly one of them visible for the current
    ''' file type.
    ''' </summary>
    Public Sub HideAllViewers()
        Me.picPhoto.Visible = False
        Me.qtPlayer.Visible = False
        Me.wmPlayer.Visible = False
        Me.cmdPDF.Visible = False
        Me.cmdFile.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the local copy of the file in a modal browser form, and disposes the form after the
    ''' dialog closes.
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Dim frm As New frmWebBrowser()
        frm.webWindow.Navigate(Me.strLocalFilename)
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Returns a path that can be opened from disk. An existing PicFilename is used as is;
    ''' otherwise the stored Picture bytes are written to TEMP as
    ''' FamBuilderFile_&lt;PicId&gt;.&lt;PicType&gt;, and FileMode.Create overwrites any earlier
    ''' copy. For example, PicId 12 and PicType jpg give %TEMP%\FamBuilderFile_12.jpg. The parameter
    ''' hides the class's drAlbum field inside this function.
    ''' </summary>
    Private Function LocalFilename(ByVal drAlbum As DataRow) As String
        If File.Exists(drAlbum("PicFilename")) Then
            Return drAlbum("PicFilename")
        End If
        Dim fsSaveFamPix As New FileStream(Environ("TEMP") & "\FamBuilderFile_" & _
                                           drAlbum("PicId").ToString.Trim & "." & _
                                           drAlbum("PicType").ToString.Trim, FileMode.Create)
        Dim bytData As Byte()
        Dim brWriter As System.IO.BinaryWriter
        brWriter = New System.IO.BinaryWriter(fsSaveFamPix)
        bytData = CType(drAlbum("Picture"), Byte())
        Dim i As Integer
        For i = 0 To bytData.Length - 1
            brWriter.Write(bytData(i))
        Next
        ' Closing the writer flushes the bytes before the path is handed to a viewer.
        brWriter.Close()
        fsSaveFamPix.Close()
        Return Environ("TEMP") & "\FamBuilderFile_" & _
               drAlbum("PicId").ToString.Trim & "." & _
               drAlbum("PicType").ToString.Trim
    End Function

    ''' <summary>
    ''' The button text is the toggle state. "Mark" records a position and switches the text to
    ''' "UnMark", and the other branch clears the position. In lvPersons, column 2 holds the Yes/No
    ''' marked flag, columns 3 to 6 hold the rectangle, and column 7 holds the clip time.
    ''' </summary>
    Private Sub cmdMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMark.Click
        'Fired when  "Mark" button is clicked
        Dim lvp As ListViewItem
        If Me.cmdMark.Text = "Mark" Then
            blnWantPointer = True
            Select Case intFileType
                Case 1
                    ' While a name is being added or edited, the mark lives in recPointer instead
                    ' of a list row. It starts at the top-left corner with the default pointer
                    ' size, and the picture is repainted at once.
                    If Me.blnNewName Or Me.blnEditName Then
                        recPointer.X = 0
                        recPointer.Y = 0
                        recPointer.Width = intOrigPointerWidth
                        recPointer.Height = intOrigPointerHeight
                        Me.picPhoto.Invalidate()
                        Me.picPhoto.Update()
                    Else
                        lvp = lvPersons.SelectedItems(0)
                        ' An empty column 3 means the selected person has no location yet, so a
                        ' default rectangle at 0,0 is stored.
                        If lvp.SubItems(3).Text <= "" Then
                            lvp.SubItems(3).Text = 0
                            lvp.SubItems(4).Text = 0
                            ' The size is divided by sngImageStretchFactor before storing. For
                            ' example, a pointer width of 100 with a factor of 2 stores 50.
                            lvp.SubItems(5).Text = intOrigPointerWidth / sngImageStretchFactor
                            lvp.SubItems(6).Text = intOrigPointerHeight / sngImageStretchFactor
                            lvp.SubItems(2).Text = "Yes"
                        End If
                        ShowOrHidePointer()
                    End If

                Case 3
                    ' A Rate of 0 means the movie is not playing, and the frame is only captured
                    ' from running playback.
                    If Me.qtPlayer.Movie.Rate = 0 Then
                        MessageBox.Show("First, start the video (using player's controls), then click ""Mark""", _
                               "Start the video", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    Me.qtPlayer.Movie.Pause()
                    If Me.blnNewName = True Then
                        ' For a new name the time is kept in sngFrame; otherwise it goes into
                        ' column 7 of the selected person and the row is flagged as marked.
                        sngFrame = Me.qtPlayer.Movie.Time
                    Else
                        lvPersons.SelectedItems(0).SubItems(7).Text = Me.qtPlayer.Movie.Time
                        lvPersons.SelectedItems(0).SubItems(2).Text = "Yes"
                    End If

                Case 2
                    ' When nothing is playing, this branch only starts playback and exits. The
                    ' button keeps its "Mark" text, so the user must click again while the clip
                    ' runs to capture the position.
                    If Me.wmPlayer.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                        ' At position 0 there is nothing to resume, so the user only gets a
                        ' notice. At any other position they choose between resuming and
                        ' rewinding, and No sets the position back to 0 before play.
                        If Me.wmPlayer.Ctlcontrols.currentPosition = 0 Then
                            MessageBox.Show("To select a frame, you must first start the video/audio. " & _
                                   vbCrLf & vbCrLf & "Click OK to start it, then click Mark to select a frame.", _
                                   "Start the video", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ElseIf MessageBox.Show("To select a frame, you must first start the video/audio. " & _
                               vbCrLf & vbCrLf & "Do you want to start it from the current position or to rewind it?" & _
                               vbCrLf & vbCrLf & "Click Yes to start from the current or No to rewind, then click Mark to select a frame.", _
                               "Start the video", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Me.wmPlayer.Ctlcontrols.currentPosition = 0
                        End If
                        Me.wmPlayer.Ctlcontrols.play()
                        Exit Sub

                    Else
                        Me.wmPlayer.Ctlcontrols.pause()
                        If Me.blnNewName Or Me.blnEditName Then
                            sngFrame = Me.wmPlayer.Ctlcontrols.currentPosition
                            blnWantPointer = True
                        Else
                            lvPersons.SelectedItems(0).SubItems(7).Text = Me.wmPlayer.Ctlcontrols.currentPosition
                            lvPersons.SelectedItems(0).SubItems(2).Text = "Yes"
                        End If
                    End If
            End Select
            ' Reached for every case that recorded a mark; the early Exit Sub paths leave the text
            ' as "Mark".
            Me.cmdMark.Text = "UnMark"
        Else ' Want to "UnMark"
            blnWantPointer = False
            With lvPersons
                If blnNewName Or blnEditName Then
                    recPointer.X = 0
                    recPointer.Y = 0
                    recPointer.Width = intOrigPointerWidth
                    recPointer.Height = intOrigPointerHeight
                    ' A sngFrame of -1 means no time position is selected; column 7 uses "-1" the
                    ' same way in list rows.
                    Me.sngFrame = -1
                    Select Case intFileType
                        Case 1
                            Me.picPhoto.Invalidate()
                            Me.picPhoto.Update()
                    End Select
                Else
                    ' Clears the selected person's location and time and sets the flag to "No".
                    ' Columns 5 and 6 keep their values.
                    lvp = lvPersons.SelectedItems(0)
                    lvp.SubItems(3).Text = ""
                    lvp.SubItems(4).Text = ""
                    lvp.SubItems(7).Text = "-1"
                    lvp.SubItems(2).Text = "No"
                    Select Case intFileType
                        Case 1
                            ShowOrHidePointer()
                    End Select

                End If
            End With
            Me.cmdMark.Text = "Mark"
        End If
    End Sub

    ''' <summary>
    ''' Opens the picture tools. Because editing the picture invalidates stored locations, the user
    ''' is warned first if any person already has one.
    ''' </summary>
    Private Sub cmdPictureTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    cmdPictureTools.Click

        Dim blnWantPointerInfo As Boolean = False
        Dim frm As frmPicTools
        Dim dr As System.Windows.Forms.DialogResult
        Dim lvp As ListViewItem


        'Check for existing mark on picture
        For Each lvp In lvPersons.Items
            ' A non-empty column 3 counts as an existing mark; one is enough to show the warning.
            If lvp.SubItems(3).Text > "" Then
                blnWantPointerInfo = True
                Exit For
            End If
        Next

        If blnWantPointerInfo Then
            ' Cancel is the default button, so pressing Enter keeps the marks and the picture
            ' unchanged.
            dr = MessageBox.Show("You have already marked some individuals' locations in this picture. " & _
            "If you modify the piture, this information will be lost, and you will have to mark individuals' " & _
            "locations anew.", "Location information may be lost!", System.Windows.Forms.MessageBoxButtons.OKCancel, _
             MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        frm = New frmPicTools
        dr = frm.ShowDialog(Me)
        ' A Yes result from frmPicTools is taken as "picture changed". Every person's location
        ' columns are emptied and the image is reloaded through LoadProportImage.
        If dr = Windows.Forms.DialogResult.Yes Then
            'Empty marks information
            For Each lvp In Me.lvPersons.Items
                lvp.SubItems(2).Text = "No"
                lvp.SubItems(3).Text = ""
                lvp.SubItems(4).Text = ""
                lvp.SubItems(5).Text = ""
                lvp.SubItems(6).Text = ""
            Next

            Me.LoadProportImage(imgPicture, 0, 0, True)


        End If

    End Sub

    ''' <summary>
    ''' Keeps the buttons and qtPlayer centred by placing each one at half the spare space. For
    ''' example, a container 300 high and a button 24 high give Top = 138. The picture is then
    ''' reloaded at its own size to fit the new area.
    ''' </summary>
    Private Sub fraImgContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fraImgContainer.Resize
        'so that cmdPDF remains centered inside imgContainer
        Me.cmdPDF.Top = (Me.fraImgContainer.Height - Me.cmdPDF.Height) / 2
        Me.cmdPDF.Left = (Me.fraImgContainer.Width - Me.cmdPDF.Width) / 2
        Me.cmdFile.Top = (Me.fraImgContainer.Height - Me.cmdFile.Height) / 2
        Me.cmdFile.Left = (Me.fraImgContainer.Width - Me.cmdFile.Width) / 2
        Me.qtPlayer.Top = (Me.fraImgContainer.Height - Me.qtPlayer.Height) / 2
        Me.qtPlayer.Left = (Me.fraImgContainer.Width - Me.qtPlayer.Width) / 2
        ' imgPicture is Nothing until a picture has been loaded, and the reload is skipped in that
        ' case.
        If Not IsNothing(imgPicture) Then
            LoadProportImage(imgPicture, imgPicture.Width, imgPicture.Height, False)
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as cmdPDF_Click: any non-PDF file is opened in the browser form.
    ''' </summary>
    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        Dim frm As New frmWebBrowser()
        frm.webWindow.Navigate(Me.strLocalFilename)
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' The player can change size when a movie loads, so it is recentred in fraImgContainer here as
    ''' well as on container resize.
    ''' </summary>
    Private Sub qtPlayer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtPlayer.Resize
        'so that qtPlayer remains centered inside imgContainer
        Me.qtPlayer.Top = (Me.fraImgContainer.Height - Me.qtPlayer.Height) / 2
        Me.qtPlayer.Left = (Me.fraImgContainer.Width - Me.qtPlayer.Width) / 2

    End Sub

#Region "Code to add files to list"

    Private Sub lvFiles_DragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFiles.DragEnter
        ' Only file drops are accepted, shown as a copy, and anything else gets the no-drop
        ' cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lvFiles_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFiles.DragDrop
        ' The wait cursor is reset after the Try block, so it is restored even when a file fails
        ' to add.
        Me.Cursor = Cursors.WaitCursor
        'Handle FileDrop data.
        Try
            Dim intFnameCount As Integer
            Dim strFname As String
            ' FileDrop data is an array of full paths, and each one is added in drop order.
            For intFnameCount = 0 To e.Data.GetData(DataFormats.FileDrop).length - 1
                strFname = e.Data.GetData(DataFormats.FileDrop)(intFnameCount)
                AddFile2List(strFname)
            Next
        Catch ex As Exception
            'We don't really expect to be here, but we don't want our app to crash...
            MsgBox(ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "File types tooltip and display options"

    ''' <summary>
    ''' Each view handler sets the list view, unchecks all four menu items and checks its own, so
    ''' exactly one view option stays checked.
    ''' </summary>
    Private Sub miDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDetails.Click
        With Me.lvFiles
            .View = View.Details
        End With
        UncheckAllViewOptions()
        Me.miDetails.Checked = True
    End Sub

    Private Sub miList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miList.Click
        With Me.lvFiles
            .View = View.List
        End With
        UncheckAllViewOptions()
        Me.miList.Checked = True
    End Sub

    Private Sub miIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miIcons.Click
        ' Icons and Thumbs both use the LargeIcon view and differ only in which image list
        ' supplies the large images.
        With Me.lvFiles
            .LargeImageList = Me.ilLargeIcons
            .View = View.LargeIcon
        End With
        UncheckAllViewOptions()
        Me.miIcons.Checked = True
    End Sub

    Private Sub miThumbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miThumbs.Click
        With Me.lvFiles
            .LargeImageList = Me.ilThumbs
            .View = View.LargeIcon
        End With
        UncheckAllViewOptions()
        Me.miThumbs.Checked = True
    End Sub

    Public Sub UncheckAllViewOptions()
        Me.miDetails.Checked = False
        Me.miList.Checked = False
        Me.miIcons.Checked = False
        Me.miThumbs.Checked = False

    End Sub

#End Region

    ''' <summary>
    ''' Toolbar buttons are told apart by their Tag, and only "AddFiles" and "RemoveFiles" are
    ''' handled.
    ''' </summary>
    Private Sub tbAddMultiple_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbAddMultiple.ButtonClick
        Select Case e.Button.Tag
            Case "AddFiles"
                Dim ofd As New OpenFileDialog()
                'Clips extensions: "cda|aif|aifc|aiff|asf|asx|wax|wm|wma|wmd|wmp|wmv|wmx|
                'wpl|wvx|avi|wav|mpg|mpeg|m1v|mp2|mpa|mpe|mpv2|mid|midi|rmi|au|snd|mp3|m3u|
                'vob|swf|sdp|mov|qt|mqv|dv|dif|aiff|aif|aifc|cdda|sd2|gsm|aac|adts|caf|
                '3gp|3gpp|3g2|3gp2|mp4|amc|sdpx"
                'Pictures          "pntg|pnt|mac|pict|pic|pct|qtif|qti"

                ofd.Filter = "Still Pictures |*.jpg;*.jpeg;*.gif;*.png;*.bmp|" & _
                             "Multimedia (Audio/Video Clips) |" & _
                                    "*.cda;*.aif;*.aifc;*.aiff;*.asf;*.asx;*.wax;*.wm;" & _
                                    "*.wma;*.wmd;*.wmp;*.wmv;*.wmx;*.wpl;*.wvx;*.avi;*.wav;*.mpg;" & _
                                    "*.mpeg;*.m1v;*.mp2;*.mpa;*.mpe;*.mpv2;*.mid;*.midi;*.rmi;" & _
                                    "*.au;*.snd;*.mp3;*.m3u;*.vob;*.swf;*.sdp;*.mov;*.qt;" & _
                                    "*.mqv;*.dv;*.dif;*.aiff;*.aif;*.aifc;*.cdda;*.sd2;*.gsm;" & _
                                    "*.aac;*.adts;*.caf;*.3gp;*.3gpp;*.3g2;*.3gp2;*.amc;*.mp4;" & _
                                    "*.pntg;*.pnt;*.mac;*.pict;*.pic;*.pct;*.qtif;*.qti|" & _
                             "PDF Documents |*.pdf|" & _
                             "All files |*.*"
                ofd.Multiselect = True

                If ofd.ShowDialog() = DialogResult.OK Then
                    Dim strFname As String
                    ' Multiselect lets one dialog return several paths, and each one is added
                    ' separately.
                    For Each strFname In ofd.FileNames
                        AddFile2List(strFname)
                    Next

                End If

            Case "RemoveFiles"
                Dim lvi As ListViewItem
                ' Removes the selected rows from lvFiles.
                For Each lvi In Me.lvFiles.SelectedItems
                    Me.lvFiles.Items.Remove(lvi)
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Adds one row per file. An image is appended to each of the three image lists every time, so
    ''' index Count - 1 points to this file's entry in all of them. That lets one image index serve
    ''' the small icon, large icon and thumbnail views. The row's columns are size in KB, type and
    ''' last-write time.
    ''' </summary>
    Public Sub AddFile2List(ByVal strFileName As String)
        Dim fi As New FileInfo(strFileName)

        lvFiles.SmallImageList = ilSmallIcons

        Dim g As System.Drawing.Graphics
        Dim newIconLarge, newIcon As System.Drawing.Icon
        Dim imgThumb As System.Drawing.Image
        Dim li As ListViewItem

        ' The file's associated icon serves both lists; each list scales it to its own size.
        newIcon = System.Drawing.Icon.ExtractAssociatedIcon(strFileName)
        ilSmallIcons.Images.Add(newIcon)

        newIconLarge = newIcon
        ilLargeIcons.Images.Add(newIconLarge)

        ' A blank square canvas; the image is fitted inside it and a border is drawn around it.
        imgThumb = New Bitmap(MAXTHUMBSIZE, MAXTHUMBSIZE)
        g = Graphics.FromImage(imgThumb)

        Dim img As System.Drawing.Image
        Dim w, h As Integer
        Dim nFactor As Single
        Try
            img = System.Drawing.Image.FromFile(strFileName)
            ' The aspect ratio chooses which side fills the square. 640x480 gives 1.33, so w = 96
            ' and h = 72, drawn at (0, 12). 300x600 gives 0.5, so w = 48 and h = 96, drawn at (24,
            ' 0). A square image takes the Else branch and fills the whole square.
            nFactor = img.Width / img.Height
            If nFactor > 1 Then
                'Image width superior to height 
                w = MAXTHUMBSIZE
                h = MAXTHUMBSIZE / nFactor
            Else
                w = MAXTHUMBSIZE * nFactor
                h = MAXTHUMBSIZE
            End If
            g.DrawImage(img, New Rectangle((MAXTHUMBSIZE - w) / 2, (MAXTHUMBSIZE - h) / 2, w, h))
        Catch oEx As OutOfMemoryException
            g.DrawIcon(newIconLarge, 32, 32)
        End Try
        If img IsNot Nothing Then img.Dispose()
        Using penBorder As New Pen(Color.LightGray)
            ' The border is drawn one pixel inside the edge so that the right and bottom lines
            ' stay on the bitmap.
            g.DrawRectangle(penBorder, 0, 0, MAXTHUMBSIZE - 1, MAXTHUMBSIZE - 1)
        End Using
        g.Dispose()

        ilThumbs.Images.Add(imgThumb)

        li = lvFiles.Items.Add(strFileName, ilLargeIcons.Images.Count - 1)
        ' Size is rounded to whole KB with a minimum of 1, so a 300-byte file shows 1 and a
        ' 1536-byte file shows 2.
        li.SubItems.Add(Math.Max(CInt(fi.Length / 1024), 1))
        li.SubItems.Add(FileType4List(Path.GetExtension(strFileName)))
        li.SubItems.Add(fi.LastWriteTime.ToString)
    End Sub


    ''' <summary>
    ''' The Remove button is enabled only while at least one file is selected.
    ''' </summary>
    Private Sub lvFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvFiles.SelectedIndexChanged
        If Me.lvFiles.SelectedItems.Count = 0 Then
            tbbRemoveFiles.Enabled = False
        Else
            tbbRemoveFiles.Enabled = True
        End If
    End Sub

#Region "Enable/Disable changing of filename"

    ''' <summary>
    ''' While checked, the title follows the file name and cannot be edited. With several files the
    ''' title is left empty, because each file supplies its own name.
    ''' </summary>
    Private Sub chkUseFileNameAsTitle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseFileNameAsTitle.CheckedChanged
        If Me.chkUseFileNameAsTitle.Checked Then
            'If headline field text differs from filename, confirm 
            If Not IsDBNull(Me.txtTitle.Text) Then
                If Me.txtTitle.Text <> "" Then
                    ' Confirmation is needed only when the existing title would actually be lost:
                    ' with several files any title is lost, and with one file only a title that
                    ' differs from its name.
                    If Me.blnMultipleFiles _
                    OrElse Me.txtTitle.Text <> Path.GetFileNameWithoutExtension(drAlbum("PicFilename")) Then
                        'User is requesting to overwrite current title. Ask...
                        Dim dr As System.Windows.Forms.DialogResult = MessageBox.Show("This will overwrite the current title!", "Overwite current title?", System.Windows.Forms.MessageBoxButtons.OKCancel, _
                                                       MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                        If dr = Windows.Forms.DialogResult.Cancel Then
                            Me.txtTitle.ReadOnly = False
                            ' Setting Checked to False here raises this handler again, and that
                            ' pass runs the Else branch. That branch applies the same editable
                            ' state set on the surrounding lines.
                            Me.chkUseFileNameAsTitle.Checked = False
                            Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
                            Exit Sub
                        End If
                    End If
                End If
            End If
            'Empty Title/Headline field and disable it 
            If Me.blnMultipleFiles Then
                Me.txtTitle.Text = ""
            Else
                'Put current file's name in Title/Headline field
                Me.txtTitle.Text = Path.GetFileNameWithoutExtension(drAlbum("PicFilename"))
            End If
            ' The read-only look uses the Control colour, and the editable look goes back to the
            ' Window colour.
            Me.txtTitle.ReadOnly = True
            Me.txtTitle.BackColor = System.Drawing.SystemColors.Control
        Else
            'chkUseFileNameAsTitle is being unchecked. Enable the Title/Headline field
            Me.txtTitle.ReadOnly = False
            Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

#End Region

#Region "Categories related subs"

    ''' <summary>
    ''' The combo is bound to category ids but shows trimmed names. Setting SelectedValue after
    ''' DataSource makes it select the record's category.
    ''' </summary>
    Private Sub LoadCategories()
        Dim strSQL As String
        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim cmd As OleDb.OleDbCommand
        strSQL = "SELECT DbId, Category, Trim(Category) As TrimmedCategory " & _
                 "FROM Categories " & _
                 "ORDER BY Category"
        ds = New DataSet
        da = New OleDb.OleDbDataAdapter
        cmd = New OleDb.OleDbCommand(strSQL, cnnFamily)
        da.SelectCommand = cmd
        da.Fill(ds, "categories")
        With cboCategories
            .DataSource = ds.Tables("categories")
            .DisplayMember = "TrimmedCategory"
            .ValueMember = "DbId"
            .SelectedValue = drAlbum("CategoryId")
        End With
    End Sub
    ''' <summary>
    ''' The category list is reloaded after the management dialog closes, so added or renamed
    ''' categories appear at once.
    ''' </summary>
    Private Sub cmdManageCategories_Click _
    (ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdManageCategories.Click

        Me.Cursor = Cursors.WaitCursor
        frmCategoriesInst = New frmCategories
        frmCategoriesInst.ShowDialog(Me)
        LoadCategories()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' On entering the Categories tab, the selection is set back to the record's stored category,
    ''' and any choice the user made in the combo is replaced. This is skipped when no record is
    ''' loaded.
    ''' </summary>
    Private Sub tabPicRec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPicRec.SelectedIndexChanged
        'Category tab
        If Me.tabPicRec.SelectedTab Is tpCategories Then
            If Not drAlbum Is Nothing Then
                cboCategories.SelectedValue = drAlbum("CategoryId")
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The Place list holds every distinct non-null place already used in AlbumTOC. It is assigned
    ''' through Text, so the record's place is shown even if it is not in the list.
    ''' </summary>
    Private Sub LoadPlaces()
        Dim strSQL As String
        Dim ds As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim cmd As OleDb.OleDbCommand
        'Load Place combo.
        strSQL = "SELECT DISTINCT Place, Trim(Place) As TrimmedPlace " & _
                 "FROM AlbumTOC WHERE Not IsNull(Place) " & _
                 "ORDER BY Place"
        ds = New DataSet
        da = New OleDb.OleDbDataAdapter
        cmd = New OleDb.OleDbCommand(strSQL, cnnFamily)
        da.SelectCommand = cmd
        da.Fill(ds, "places")
        With Me.dcbPlace
            .DataSource = ds.Tables("places")
            .DisplayMember = "TrimmedPlace"
            .Text = drAlbum("Place").ToString.Trim

        End With

    End Sub
End Class
