Imports FamiliaBuilder.modGlobs
Imports stdole
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class ctrFileRecord
    Inherits System.Windows.Forms.UserControl

    'Mid-line PRIVATE class-level variables

    Public Property MultipleFiles() As Boolean
        Get
            Return blnMultipleFiles
        End Get
        Set(ByVal Value As Boolean)
            blnMultipleFiles = Value
            ' While several files are shown, all viewers are hidden behind the add-multiple panel,
            ' and MarkUnmarkButton refuses marking.
            If blnMultipleFiles Then
                HideAllViewers()
                Me.fraAddMultiple.Visible = True
            Else
                Me.fraAddMultiple.Visible = False
            End If
        End Set
    End Property
    Public Property InputEnabled() As Boolean
        Get
            Return blnInputEnabled
        End Get
        Set(ByVal Value As Boolean)
            blnInputEnabled = Value
            If blnInputEnabled Then                 'Expose inputs

                'Enable the following after data checked
                Me.cmdApply.Enabled = True
                Me.cmdCancel.Enabled = True
                Me.lblNameHint.Text = strNewNameHint 'Allow new names not in index to be added  (not fully realized)
                Me.cmdShowIndex.Enabled = True
                If Me.intFileType = enumFileTypes.Image Then
                    Me.cmdPictureTools.Enabled = True
                End If
                If Not Me.lvPersons.SelectedItems Is Nothing Then
                    If Me.lvPersons.SelectedItems.Count > 0 Then
                        Me.cmdRemove.Enabled = True
                        ' Only names not linked to the index (column 1 equal to -1) may be edited.
                        ' The column must hold numeric text or CDbl throws.
                        If CDbl(Me.lvPersons.SelectedItems(0).SubItems(1).Text) = -1 Then Me.cmdEditName.Enabled = True
                    End If
                End If

                ' DropDown lets a place be typed. The read-only branch switches to DropDownList,
                ' which blocks typing.
                Me.dcbPlace.DropDownStyle = ComboBoxStyle.DropDown
                Me.dcbPlace.BackColor = SystemColors.Window
                Me.picPhoto.Enabled = True
                Me.cmdSelectDate.Enabled = True
                Me.txtName.ReadOnly = False
                Me.txtName.BackColor = SystemColors.Window
                Me.txtTitle.ReadOnly = False
                Me.txtTitle.BackColor = SystemColors.Window
                Me.txtDescription.ReadOnly = False
                Me.txtDescription.BackColor = SystemColors.Window
                Me.chkUseFileNameAsTitle.Enabled = True
                Me.cboCategories.Enabled = True
                Me.fraNamePlacement.Enabled = True
                Me.optNamesLeft.Enabled = True
                Me.optNamesAbove.Enabled = True
                If Me.intFileType = enumFileTypes.Image Then
                    ' The pointer style applies to photos only.
                    Me.fraPointer.Enabled = True
                    Me.optArrow.Enabled = True
                    Me.optRectangle.Enabled = True
                End If
                Me.blnInputEnabled = True
                EnDisableUpDownButtons()
                MarkUnmarkButton()
            Else                    'Make Input Disabled
                Me.cmdApply.Enabled = False
                Me.cmdCancel.Enabled = False
                ' The name OK and Cancel buttons are hidden, so a pending name edit cannot be
                ' confirmed while input is off.
                Me.cmdOKName.Visible = False
                Me.cmdCancelName.Visible = False
                Me.cmdShowIndex.Enabled = False
                Me.cmdEditName.Enabled = False
                Me.cmdRemove.Enabled = False
                Me.cmdPictureTools.Enabled = False
                Me.cmdMark.Enabled = False
                Me.lblNameHint.Text = ""

                Me.dcbPlace.BackColor = SystemColors.Control
                Me.dcbPlace.DropDownStyle = ComboBoxStyle.DropDownList
                Me.picPhoto.Enabled = False                 'Make sure not possible to display frame
                Me.cmdSelectDate.Enabled = False
                Me.txtName.ReadOnly = True
                Me.txtName.BackColor = SystemColors.Control
                Me.txtTitle.ReadOnly = True
                Me.txtTitle.BackColor = SystemColors.Control
                Me.txtDescription.ReadOnly = True
                Me.txtDescription.BackColor = SystemColors.Control
                Me.chkUseFileNameAsTitle.Enabled = False
                Me.cboCategories.Enabled = False
                Me.fraNamePlacement.Enabled = False
                Me.fraPointer.Enabled = False
                Me.blnInputEnabled = False
                EnDisableUpDownButtons()
            End If
        End Set
    End Property
    Public Property AlbumRow() As DataRow
        Get
            Return drAlbum
        End Get
        Set(ByVal Value As DataRow)
            ' Pausing first keeps the previous file from playing on under the new record.
            PausePlayers()                 'pause any media files playing
            Me.Cursor = Cursors.WaitCursor      'When formatting, it may take a while

            drAlbum = Value

            'Display Album data written in ctrFileRecord User Control
            Me.lblPicId.Text = drAlbum("PicId").ToString.Trim
            Me.txtTitle.Text = drAlbum("Title").ToString.Trim
            Me.txtDescription.Text = drAlbum("PicDescr").ToString.Trim
            Me.txtDateString.Text = drAlbum("PictureDate").ToString.Trim
            If Not IsDBNull(drAlbum("EncodPicDate")) Then
                Me.strEncodedDate = drAlbum("EncodPicDate").ToString.Trim
            Else
                ' Any 8-digit encoded date such as 19970600 is less than this value, so undated
                ' files sort last.
                Me.strEncodedDate = "999999999"         'set to latest date for sorting
            End If
            If Not IsDBNull(drAlbum("Rectangle")) Then
                Me.optRectangle.Checked = CBool(drAlbum("Rectangle"))
                ' Both options are set explicitly so exactly one is checked; a null column
                ' defaults to the rectangle.
                Me.optArrow.Checked = CBool(Not drAlbum("Rectangle"))
            Else
                Me.optRectangle.Checked = True
                Me.optArrow.Checked = False
            End If
            If Not IsDBNull(drAlbum("NamesLeft")) Then
                Me.optNamesLeft.Checked = CBool(drAlbum("NamesLeft"))
                Me.optNamesAbove.Checked = CBool(Not drAlbum("NamesLeft"))
            Else
                Me.optNamesLeft.Checked = True
                Me.optNamesAbove.Checked = False
            End If
            LoadPlaces() 'load the places combo & listbox with the places in PlaceIndex table
            Me.lblCatTip.Text = "Optionally, select a category for this file. " & _
                "Categories allow you to divide your pictures and other  files into groups. " & _
                "For example, family reunion pictures,  portraits,  documents, " & _
                " tombstones, etc. " & vbCrLf & vbCrLf & _
                "You can click ""Manage Categories"" button to define, rename or delete categories."
            LoadCategories()
            Me.txtPicFilename.Text = drAlbum("PicFilename").ToString.Trim

            'hide the appropriate controls, then display the correct viewing control based on file type
            HideAllViewers()
            ' The type is found after all viewers are hidden, so only the viewer chosen below is
            ' shown.
            Me.intFileType = FileType(drAlbum("PicType").ToString.Trim)      'whether it's a photo, sound, movie, PDF or other file
            If Me.intFileType = enumFileTypes.Image Then
                Me.picPhoto.Visible = True
                DisplayPicture(drAlbum)
            Else                                 'Get local copy of file into a temporary file in gstrDir
                strLocalFilename = LocalFilename(drAlbum)
                If Me.intFileType = enumFileTypes.Sound Then
                    DisplayMediaPlayer()
                ElseIf Me.intFileType = enumFileTypes.Movie Then
                    If DisplayMediaPlayer() Then
                        qtPlayer_Resize(Me.qtPlayer, New EventArgs)             'Fill the player
                    Else
                        ' A movie the player cannot open is downgraded to Other, so later marking
                        ' and pointer code never touches qtPlayer.Movie for it.
                        Me.intFileType = enumFileTypes.Other
                        Me.cmdFile.Visible = True
                    End If
                ElseIf Me.intFileType = enumFileTypes.PDFone Then
                    Me.cmdPDF.Visible = True
                Else
                    Me.cmdFile.Visible = True
                End If
            End If

            Me.Cursor = Cursors.Default
        End Set
    End Property

    Public Property NamesInPicture() As DataTable
        Get
            Return dtNamesInPicture
        End Get
        Set(ByVal Value As DataTable)
            dtNamesInPicture = Value
            ' Replacing the table redraws the names list at once.
            DisplayNamesInPicture()
        End Set
    End Property

    Public ReadOnly Property FileList() As String()
        Get
            Return strFileList
        End Get
    End Property
    Public ReadOnly Property UseFileNameAsTitle() As Boolean
        Get
            Return Me.chkUseFileNameAsTitle.Checked
        End Get
    End Property
    Public Sub PausePlayers()              'used before the object goes into hiding..just to be safe
        Me.wmPlayer.Ctlcontrols.pause()      ' should work for Windows Media Player
        ' Movie is Nothing until a movie is loaded, hence the check. The media player pause is
        ' called unconditionally.
        If Not Me.qtPlayer.Movie Is Nothing Then        'should work for Quick Time
            Me.qtPlayer.Movie.Pause()
        End If
    End Sub
    Private Sub EnterPersonRow(ByVal intRow As Integer)
        Dim objPersonRow As ListViewItem

        Me.intPrevPersInPicListIndex = intRow
        objPersonRow = Me.lvPersons.Items(intRow)
        If objPersonRow.Selected = False Then objPersonRow.Selected = True      'select the list entry
        ' The row must be selected before this call, because ShowOrHidePointer and
        ' MarkUnmarkButton read SelectedItems(0).
        ShowOrHidePointer()
        MarkUnmarkButton()
        If Me.blnInputEnabled Then
            Me.cmdRemove.Enabled = True
            If CDbl(objPersonRow.SubItems(1).Text) = -1 Then Me.cmdEditName.Enabled = True Else Me.cmdEditName.Enabled = False
        End If
        EnDisableUpDownButtons()
        ' Highlight colors are set by hand and LeavePersonRow restores the Menu colors, so a row
        ' entered without being left keeps its highlight.
        objPersonRow.BackColor = SystemColors.Highlight
        objPersonRow.ForeColor = SystemColors.HighlightText
        objPersonRow = Nothing
    End Sub
    Private Sub ShowOrHidePointer()        'simply mark the selected row
        'determine if pointer wanted and under what circumstances
        If Me.lvPersons.SelectedItems.Count > 0 AndAlso Me.lvPersons.SelectedItems(0).SubItems(2).Text = "Yes" Then
            Me.blnWantPointer = True
            Select Case Me.intFileType
                Case enumFileTypes.Image
                    ' Stored coordinates are in original-photo pixels. Scaling by the stretch
                    ' factor places them on the displayed photo, so X 200 at factor 0.5 draws at
                    ' 100. The product is rounded into the Integer field.
                    Me.recPointer.X = CDbl(Me.lvPersons.SelectedItems(0).SubItems(3).Text) * Me.sngImageStretchFactor
                    Me.recPointer.Y = CDbl(Me.lvPersons.SelectedItems(0).SubItems(4).Text) * Me.sngImageStretchFactor
                    ' Width and height are compared as text, so an empty column falls back to the
                    ' fixed-size arrow. The arrow size is never scaled.
                    If Me.blnRectangleOn And Me.lvPersons.SelectedItems(0).SubItems(5).Text > "0" And _
                            Me.lvPersons.SelectedItems(0).SubItems(6).Text > "0" Then
                        Me.recPointer.Width = CDbl(Me.lvPersons.SelectedItems(0).SubItems(5).Text) * Me.sngImageStretchFactor
                        Me.recPointer.Height = CDbl(Me.lvPersons.SelectedItems(0).SubItems(6).Text) * Me.sngImageStretchFactor
                    Else 'no rectangle drawn, draw an arrow
                        Me.recPointer.Width = intOrigPointerWidth
                        Me.recPointer.Height = intOrigPointerHeight
                    End If
                    Me.picPhoto.Invalidate()            'force redraw to draw pointer
                    Me.picPhoto.Update()
                Case enumFileTypes.Movie
                    ' Moves the movie to the marked time and stops there, so the marked frame
                    ' shows without playing.
                    Me.qtPlayer.Movie.Time = Max(Me.lvPersons.SelectedItems(0).SubItems(7).Text, 0)
                    Me.qtPlayer.Movie.Stop()
                Case enumFileTypes.Sound
                    Me.wmPlayer.Ctlcontrols.play()
                    modGlobs.Pause(0.1)
                    ' Playback starts, then seeks 0.1 s before the mark (never below 0) and
                    ' pauses, so the player rests just ahead of the marked spot. A mark of 5 seeks
                    ' to 4.9; a mark of 0.05 seeks to 0.
                    Me.wmPlayer.Ctlcontrols.currentPosition = Max(CDbl(Me.lvPersons.SelectedItems(0).SubItems(7).Text) - 0.1, 0)
                    modGlobs.Pause(0.1)
                    Me.wmPlayer.Ctlcontrols.pause()
            End Select
        Else
            Me.blnWantPointer = False
            Select Case Me.intFileType
                Case enumFileTypes.Image
                    Me.picPhoto.Invalidate()            'force redraw to remove pointer
                    Me.picPhoto.Update()
                Case enumFileTypes.Sound
                    Me.wmPlayer.Ctlcontrols.stop()
                Case enumFileTypes.Movie
                    Me.qtPlayer.Movie.Rewind()
            End Select
        End If
    End Sub
    Private Sub MarkUnmarkButton()       'enabled when entering a row in the lvPersons listview
        If (intFileType = enumFileTypes.Image Or intFileType = enumFileTypes.Sound _
                Or intFileType = enumFileTypes.Movie) And Not blnMultipleFiles And _
                    lvPersons.Items.Count > 0 Then
            Dim ListItem As ListViewItem
            Dim blnDoesFileHaveAMarker As Boolean

            ' With no row selected, row 0 is selected here, which changes the list selection as a
            ' side effect.
            If lvPersons.SelectedItems.Count = 0 Then lvPersons.Items(0).Selected = True
            If lvPersons.Items(0).Selected Then
                ListItem = lvPersons.Items(0)
            Else
                ListItem = lvPersons.SelectedItems(0)
            End If
            ' An image counts as marked when its X column is not empty. A sound or movie counts as
            ' marked when column 7 is above -1, so -1 there means no mark.
            blnDoesFileHaveAMarker = ((intFileType = enumFileTypes.Image And ListItem.SubItems(3).Text > "") _
                    Or ((intFileType = enumFileTypes.Sound Or intFileType = enumFileTypes.Movie) _
                        AndAlso ListItem.SubItems(7).Text > -1))
            'either a pointer or frame is marked in this file
            If blnDoesFileHaveAMarker Then
                Me.cmdMark.Text = "UnMark"
            Else
                Me.cmdMark.Text = "Mark"
            End If
            If Me.blnInputEnabled Then      'list view disabled during name editting
                Me.cmdMark.Enabled = True
            Else
                Me.cmdMark.Enabled = False
            End If
        Else        'Not allowing marking when displaying multiple files on the ctrFileRecord user control
            Me.cmdMark.Text = "Mark"
            Me.cmdMark.Enabled = False
        End If
    End Sub
    Public Sub EnDisableUpDownButtons()
        'Care must  be taken in reposition names in listview while changes are being made to Me listview
        If Me.blnInputEnabled AndAlso Not Me.blnEditName AndAlso Not Me.blnNewName AndAlso _
                lvPersons.Items.Count > 0 AndAlso Me.lvPersons.SelectedItems.Count > 0 Then         'if safe to modify listview
            If Me.lvPersons.SelectedItems(0).Index = 0 Then
                Me.cmdUp.Enabled = False
            Else
                Me.cmdUp.Enabled = True
            End If
            If Me.lvPersons.SelectedItems(0).Index = Me.lvPersons.Items.Count - 1 Then
                Me.cmdDown.Enabled = False
            Else
                Me.cmdDown.Enabled = True
            End If
        Else        'can't move rows safely now
            Me.cmdUp.Enabled = False
            Me.cmdDown.Enabled = False
        End If
    End Sub
    Private Sub cmdSelectDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDate.Click
        Dim strEncodedDate As String

        ' The local copy hides the field of the same name. The field changes only when the date
        ' form reports a change, so cancelling keeps the old date.
        strEncodedDate = Me.strEncodedDate
        InitDateForm(strEncodedDate)
        VB6.ShowForm(frmDate.DefInstance, VB6.FormShowConstants.Modal)
        If frmDate.DefInstance.blnDateChanged Then
            Me.txtDateString.Text = frmDate.DefInstance.strDate4Display
            Me.txtDateString.Focus()            'not sure why we focus on date string
            Me.strEncodedDate = frmDate.DefInstance.strEncodedDate
        End If
    End Sub
    Private Sub cmdShowIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowIndex.Click
        ' When the index is missing or empty, BuildNameIndex is tried before the picker opens. If
        ' that fails, a warning is shown and placement mode is never entered.
        If Not dtIndex Is Nothing Then
            If dtIndex.Rows.Count > 0 Then
                Dim frmPerson As New frmPeople
                frmPerson.blnNowTyping = False
                frmPerson.ShowDialog(Me)
            ElseIf BuildNameIndex() Then
                Dim frmPerson As New frmPeople
                frmPerson.blnNowTyping = False
                frmPerson.ShowDialog(Me)
            Else
                MsgBox("The index of names does not exist. It will be built when you " & _
                    " import a GEDCOM file.", 48)
                Exit Sub
            End If
        Else
            If BuildNameIndex() Then
                Dim frmPerson As New frmPeople
                frmPerson.blnNowTyping = False
                frmPerson.ShowDialog(Me)
            Else
                MsgBox("The index of names does not exist. It will be built when you " & _
                    " import a GEDCOM file.", 48)
                Exit Sub
            End If
        End If
        ' A non-empty name chosen from the index starts placement mode. The list, Apply, Cancel
        ' and Remove stay off until the name is confirmed or cancelled.
        If strSelectedIndiName <> "" Then        'enter placement mode
            blnNewName = True
            Me.txtName.Text = strSelectedIndiName
            Me.txtName.Font = VB6.FontChangeItalic(Me.txtName.Font, True)       'make name italic so user doesn't ignore name in a pic
            Me.cmdOKName.Visible = True
            Me.cmdCancelName.Visible = True
            ' Kept enabled so a different person can be chosen.
            Me.cmdShowIndex.Enabled = True
            If Me.lvPersons.SelectedItems.Count > 0 Then            'Handle deselecting a row in listview
                ' The selected row is saved (-1 when none) and deselected, so no old pointer shows
                ' while the new name is placed.
                intNameListSavedIndex = Me.lvPersons.SelectedItems(0).Index
                Me.lvPersons.SelectedItems(0).Selected = False
            Else
                intNameListSavedIndex = -1
            End If
            Me.lvPersons.Enabled = False                ' disable list during name editing to avoid confusion

            Me.cmdMark.Text = "Mark"                    'turning our marking button
            Me.sngFrame = 0
            Me.blnWantPointer = False
            Select Case Me.intFileType
                Case enumFileTypes.Image                  'handle image stuff
                    Me.picPhoto.Invalidate()    'force redraw to remove pointer 
                    Me.picPhoto.Update()
                    ' Marking is allowed only for a single image, sound or movie.
                    If Not Me.blnMultipleFiles Then Me.cmdMark.Enabled = True
                Case enumFileTypes.Movie, enumFileTypes.Sound                    'handle movie and sound files
                    If Not Me.blnMultipleFiles Then Me.cmdMark.Enabled = True Else Me.cmdMark.Enabled = False
                Case Else
                    Me.cmdMark.Enabled = False
            End Select
            Me.cmdApply.Enabled = False             ' disable these buttons during name placement to avoid confusion
            Me.cmdCancel.Enabled = False
            Me.cmdRemove.Enabled = False
            Me.txtName.ReadOnly = True
            Me.txtName.BackColor = SystemColors.Control
        End If
        EnDisableUpDownButtons()
    End Sub
    Private Sub cmdEditName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditName.Click
        Me.blnEditName = True
        ' Assumes a selected row. Edit is enabled only for a selected row whose column 1 is -1.
        Me.txtName.Text = Me.lvPersons.SelectedItems(0).Text
        Me.cmdOKName.Visible = True
        Me.cmdCancelName.Visible = True
        Me.lblNameHint.Text = strEditNameHint
        Me.cmdEditName.Enabled = False              'disable these buttons during name editing
        Me.cmdRemove.Enabled = False
        Me.lvPersons.Enabled = False                ' disable list during name editing to avoid confusion
        EnDisableUpDownButtons()
    End Sub
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim intIndex As Integer
        With Me.lvPersons
            ' With three rows, removing row 2 leaves two and selects the new last row, row 1.
            ' Removing row 0 selects the former row 1, now row 0. Only the list view changes here.
            intIndex = .SelectedItems(0).Index
            ' Unselected first, the row is left while it is still in the list; Mono raises
            ' SelectedIndexChanged when a selected row is removed, after it is gone.
            .SelectedItems(0).Selected = False
            .Items.RemoveAt(intIndex)
            If .Items.Count > 0 Then         'select the item that took the removed row's place
                If intIndex = .Items.Count Then             'if removed last row
                    EnterPersonRow(.Items.Count - 1)        'remember row count is 1 less now
                Else                                        'if not last row then let the next names row take its place
                    EnterPersonRow(intIndex)
                End If
            Else
                Me.cmdRemove.Enabled = False
                Me.cmdEditName.Enabled = False
            End If
        End With
        MarkUnmarkButton()
    End Sub
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' Swaps the contents of all eight columns between the selected row and the one above,
        ' rather than moving the items. The Up button is enabled only below the first row, so
        ' Index - 1 exists.
        Dim objPreviousRow As ListViewItem
        Dim strPicName As String, sngPlayerFrame As Single
        Dim strSeqNum As String, strPicId As String, strCoorY As String
        Dim strCoorW As String, strCoorH As String
        Dim objPersonRow As ListViewItem
        Dim strTag As String

        'Move the current row to the row above
        objPersonRow = Me.lvPersons.SelectedItems(0)                  'we start with current person row as the thing to move
        ' Leaving the row first writes any adjusted pointer back into its columns, so the new
        ' position moves with the name.
        LeavePersonRow(objPersonRow.Index)                  ' erase rectangle on his box

        'Save all data from current row into variables
        strPicName = objPersonRow.Text                          ' we insert all values in these variables into row above
        strPicId = objPersonRow.SubItems(1).Text
        strTag = objPersonRow.SubItems(3).Text
        strCoorY = objPersonRow.SubItems(4).Text
        strCoorW = objPersonRow.SubItems(5).Text
        strCoorH = objPersonRow.SubItems(6).Text
        ' Column 7 passes through a Single, so it must hold numeric text or the conversion throws,
        ' and its text may come back reformatted.
        sngPlayerFrame = objPersonRow.SubItems(7).Text
        strSeqNum = objPersonRow.SubItems(2).Text

        'store above row data in the current row
        objPreviousRow = Me.lvPersons.Items(objPersonRow.Index - 1)
        objPersonRow.Text = objPreviousRow.Text
        objPersonRow.SubItems(1).Text = objPreviousRow.SubItems(1).Text
        objPersonRow.SubItems(3).Text = objPreviousRow.SubItems(3).Text
        objPersonRow.SubItems(4).Text = objPreviousRow.SubItems(4).Text
        objPersonRow.SubItems(5).Text = objPreviousRow.SubItems(5).Text
        objPersonRow.SubItems(6).Text = objPreviousRow.SubItems(6).Text
        objPersonRow.SubItems(7).Text = objPreviousRow.SubItems(7).Text
        objPersonRow.SubItems(2).Text = objPreviousRow.SubItems(2).Text
        ' Italic marks a name linked to the index (column 1 above -1). The font belongs to the
        ' item, not to the data, so it is recomputed after every swap.
        If CInt(objPersonRow.SubItems(1).Text) > -1 Then     'then this is a person in index, mark it as such
            objPersonRow.Font = New System.Drawing.Font(objPersonRow.Font, FontStyle.Italic)
        Else        ' Make sure italic flag is turned off
            objPersonRow.Font = New System.Drawing.Font(objPersonRow.Font, FontStyle.Regular)
        End If
        objPersonRow = Nothing

        'Move the current row data to the above row
        With objPreviousRow
            .Text = strPicName
            .SubItems(1).Text = strPicId
            .SubItems(3).Text = strTag
            .SubItems(4).Text = strCoorY
            .SubItems(5).Text = strCoorW
            .SubItems(6).Text = strCoorH
            .SubItems(7).Text = sngPlayerFrame
            .SubItems(2).Text = strSeqNum
            If CInt(.SubItems(1).Text) > -1 Then         'then this is a person in index, mark it as such
                .Font = New System.Drawing.Font(.Font, FontStyle.Italic)
            Else        ' Make sure italic flag is turned off
                .Font = New System.Drawing.Font(.Font, FontStyle.Regular)
            End If
        End With
        objPreviousRow = Nothing

        ' The selection is still on the original item, which now holds the other row's data.
        ' Entering the row above makes the selection and pointer follow the moved name.
        EnterPersonRow(Me.lvPersons.SelectedItems(0).Index - 1)        ' bring the moved row's rectangle on photo
    End Sub
    ''' <summary>
    ''' Mirror of cmdUp_Click, swapping with the row below. The Down button is enabled only above
    ''' the last row, so Index + 1 exists, and column 7 likewise passes through a Single.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim objNextRow As ListViewItem
        Dim strPicName As String, sngPlayerFrame As Single
        Dim strSeqNum As String, strPicId As String, strCoorY As String
        Dim strCoorW As String, strCoorH As String
        Dim objPersonRow As ListViewItem
        Dim strTag As String

        'Do the move down flipping data between two rows 
        objPersonRow = Me.lvPersons.SelectedItems(0)        'we start with current person row as the thing to move
        LeavePersonRow(objPersonRow.Index)                  ' erase rectangle on his box

        'Save all data from current row into variables
        strPicName = objPersonRow.Text                          ' we insert all values in these variables into row below
        strPicId = objPersonRow.SubItems(1).Text
        strTag = objPersonRow.SubItems(3).Text
        strCoorY = objPersonRow.SubItems(4).Text
        strCoorW = objPersonRow.SubItems(5).Text
        strCoorH = objPersonRow.SubItems(6).Text
        sngPlayerFrame = objPersonRow.SubItems(7).Text
        strSeqNum = objPersonRow.SubItems(2).Text

        'store below row data in the current row
        objNextRow = Me.lvPersons.Items(objPersonRow.Index + 1)
        objPersonRow.Text = objNextRow.Text
        objPersonRow.SubItems(1).Text = objNextRow.SubItems(1).Text
        objPersonRow.SubItems(3).Text = objNextRow.SubItems(3).Text
        objPersonRow.SubItems(4).Text = objNextRow.SubItems(4).Text
        objPersonRow.SubItems(5).Text = objNextRow.SubItems(5).Text
        objPersonRow.SubItems(6).Text = objNextRow.SubItems(6).Text
        objPersonRow.SubItems(7).Text = objNextRow.SubItems(7).Text
        objPersonRow.SubItems(2).Text = objNextRow.SubItems(2).Text
        If CInt(objPersonRow.SubItems(1).Text) > -1 Then     'then this is a person in index, mark it as such
            objPersonRow.Font = New System.Drawing.Font(objPersonRow.Font, FontStyle.Italic)
        Else        ' Make sure italic flag is turned off
            objPersonRow.Font = New System.Drawing.Font(objPersonRow.Font, FontStyle.Regular)
        End If
        objPersonRow = Nothing

        'Move the current row data to the below row
        With objNextRow
            .Text = strPicName
            .SubItems(1).Text = strPicId
            .SubItems(3).Text = strTag
            .SubItems(4).Text = strCoorY
            .SubItems(5).Text = strCoorW
            .SubItems(6).Text = strCoorH
            .SubItems(7).Text = sngPlayerFrame
            .SubItems(2).Text = strSeqNum
            If CInt(.SubItems(1).Text) > -1 Then         'then this is a person in index, mark it as such
                .Font = New System.Drawing.Font(.Font, FontStyle.Italic)
            Else        ' Make sure italic flag is turned off
                .Font = New System.Drawing.Font(.Font, FontStyle.Regular)
            End If
        End With
        objNextRow = Nothing

        EnterPersonRow(Me.lvPersons.SelectedItems(0).Index + 1)        ' bring the moved row's rectangle on photo
    End Sub
    Private Sub LeavePersonRow(ByVal intRow As Integer)
        Dim recCoords As Rectangle
        Dim objPrevListViewItem As ListViewItem

        recCoords = GetPointerCoords()
        objPrevListViewItem = Me.lvPersons.Items(intRow)
        With objPrevListViewItem
            ' Coordinates are saved only while input is enabled and a pointer is shown, converted
            ' back to original-photo pixels. Otherwise the stored values stay.
            If Me.blnInputEnabled And Me.blnWantPointer Then                     'saves new pointer coordinates while it erases the pointer
                .SubItems(3).Text = recCoords.Left                  'columns X & Y relative to image or frame for movie or sound
                .SubItems(4).Text = recCoords.Top
                .SubItems(5).Text = recCoords.Width
                .SubItems(6).Text = recCoords.Height
                ' Remove stays off until another row is entered, which turns it back on.
                Me.cmdRemove.Enabled = False
            End If
            ' Restores the colors that EnterPersonRow replaced with highlight colors.
            .BackColor = SystemColors.Menu
            .ForeColor = SystemColors.MenuText
        End With
    End Sub
    Private Function GetPointerCoords() As Rectangle      'gets the coordinates of the pointer in the original photo
        ' Divides by the stretch factor to map display pixels back to the original photo; for
        ' example, Left 100 at factor 0.5 gives 200. The factor must not be zero, since the
        ' infinite quotient cannot convert to Integer. Each result is rounded to the nearest whole
        ' pixel, halves to even, so a round trip can shift a value by one pixel.
        Return New Rectangle(Me.recPointer.Left / Me.sngImageStretchFactor, _
                        Me.recPointer.Top / Me.sngImageStretchFactor, _
                        Me.recPointer.Width / Me.sngImageStretchFactor, _
                        Me.recPointer.Height / Me.sngImageStretchFactor)

    End Function

End Class
