Imports System.Drawing
Imports System.Reflection
Imports FamiliaBuilder

''' <summary>
''' The file records of the main window: adding one or many files, the date, the picture tools,
''' marks in clips, editing, deleting, finding, browsing, categories and the export; and the rules
''' they rest on. Each job runs in the main window on a family file with three imported people.
''' </summary>
Public Class FileRecordTests
    Inherits FormsTest

    ''' <summary>
    ''' The folder of the current family file, set by Album; InDir builds every path from it.
    ''' </summary>
    Private strDir As String
    ''' <summary>What failed in an answered dialog; the test fails with it when it ends.</summary>
    Private exInDialog As Exception

#Region "Helpers"
    ''' <summary>The main window on a new family file with three people, and files beside it.</summary>
    Private Function Album(strName As String) As frmAlbum
        ' Each test gets its own family file, and its folder also takes the GEDCOM, picture and
        ' other files the test adds.
        Dim strFile As String = NewFamilyFile(strName)
        strDir = IO.Path.GetDirectoryName(strFile)
        ' Three people with no families; the count of three is checked after the import below.
        IO.File.WriteAllText(InDir("fam.ged"), String.Join(vbCrLf, {"0 HEAD", "1 CHAR ASCII", "0 @I1@ INDI", "1 NAME John /Smith/",
            "1 BIRT", "2 DATE 1 JAN 1900", "0 @I2@ INDI", "1 NAME Mary /Jones/", "0 @I3@ INDI", "1 NAME Peter /Smith/", "0 TRLR", ""}))
        ' A 200 by 150 gradient rather than a blank image, so the picture is landscape and its
        ' rotation and thumbnail sizes can be checked.
        Using bmp As New Bitmap(200, 150), g As Graphics = Graphics.FromImage(bmp),
                brFill As New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, 150), Color.Red, Color.Blue)
            g.FillRectangle(brFill, 0, 0, 200, 150)
            bmp.Save(InDir("photo.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        IO.File.WriteAllText(InDir("notes.txt"), "notes")
        IO.File.WriteAllText(InDir("doc.pdf"), "%PDF-1.4")
        ' The start-up opens the family file its command line names: here the test runner's, so the
        ' file takes the name the start-up makes of it (and the start-up reads no settings).
        modGlobs.cnnFamily.Close()
        ' The arguments after the program path are joined with spaces, as they stood on the
        ' command line.
        IO.File.Move(strFile, InDir(String.Join(" ", Environment.GetCommandLineArgs().Skip(1))))
        ' The path keeps a trailing slash after the folder.
        modGlobs.strFamFilePathName = strDir & "/"
        Dim frm As New frmAlbum
        ' Set before Show, so code that reaches the main window through this global finds this
        ' instance.
        modGlobs.frmAlbumInst = frm
        frm.Show()
        ' The answerer's first answer is the GEDCOM path for the import's file dialog; the last
        ' message reports the individuals read.
        Using ans As New DialogAnswerer(InDir("fam.ged"))
            frm.mnuImportGEDCOM.PerformClick()
            Assert.Contains("3 individuals", ans.Messages.Last())
        End Using
        Return frm
    End Function

    Private Function InDir(strFile As String) As String
        Return IO.Path.Combine(strDir, strFile)
    End Function

    Private Shared Function Rec(ctl As Control) As ctrFileRecord
        ' The first file record control directly on a form or control; it throws if there is none.
        Return ctl.Controls.OfType(Of ctrFileRecord)().First()
    End Function

    ''' <summary>
    ''' Answers a form of type T by doing act from the form's own message loop, so that the dialogs
    ''' act opens are answered too; other forms go to the handler set before.
    ''' </summary>
    Private Sub OnForm(Of T As Form)(ans As DialogAnswerer, act As Action(Of T))
        ' The handler set before is kept and called for forms of other types, so several OnForm
        ' and AnswerInputs calls chain.
        Dim onOther As Func(Of Form, Boolean) = ans.OnForm
        ans.OnForm = Function(f)
                         If Not TypeOf f Is T Then Return onOther IsNot Nothing AndAlso onOther(f)
                         ' A form that opened a dialog of its own while it loads waits for it.
                         Dim frmOpen As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
                         ' The form is declined while a visible modal form opened after it is
                         ' still showing; only when it is the topmost dialog does act run.
                         If frmOpen.Skip(frmOpen.IndexOf(f) + 1).Any(Function(o) o.Visible And o.Modal) Then Return False
                         ' BeginInvoke posts act to the form's own message loop, so ShowDialog is
                         ' running when act starts and the dialogs act opens are pumped and
                         ' answered.
                         f.BeginInvoke(New MethodInvoker(Sub()
                                                             Try
                                                                 act(CType(f, T))
                                                             Catch ex As Exception
                                                                 ' Only the first failure is kept; disposing the form
                                                                 ' ends its ShowDialog so the test can go on, and
                                                                 ' Dispose rethrows the failure.
                                                                 exInDialog = If(exInDialog, ex)
                                                                 f.Dispose()
                                                             End Try
                                                         End Sub))
                         Return True
                     End Function
    End Sub

    ''' <summary>Adds a file through Add File; fill fills in its record before Apply.</summary>
    Private Sub AddFile(frm As frmAlbum, strFile As String, fill As Action(Of ctrFileRecord), ans As DialogAnswerer)
        ' The path answers the file dialog that Add File opens before the new-file form.
        ans.Answers.Enqueue(strFile)
        OnForm(Of frmNewFile)(ans, Sub(f)
                                       fill(Rec(f))
                                       Rec(f).cmdApply.PerformClick()
                                   End Sub)
        ' The call returns after the new-file form has closed, by then with its record applied.
        frm.mnuAddPicRec.PerformClick()
    End Sub

    ''' <summary>Picks a person through the Index button of a record's Individuals tab.</summary>
    Private Sub PickPerson(r As ctrFileRecord, ans As DialogAnswerer, strName As String)
        OnForm(Of frmPeople)(ans, Sub(f)
                                      ' The name must match FullName exactly, with the two spaces
                                      ' after the comma that the index holds, as in "Smith,
                                      ' John"; with no match, Select gives no rows and indexing it
                                      ' throws.
                                      f.BindingContext(modGlobs.dtIndex).Position = modGlobs.dtIndex.Rows.IndexOf(modGlobs.dtIndex.Select("FullName = '" & strName & "'")(0))
                                      f.cmdOK.PerformClick()
                                  End Sub)
        ' cmdShowIndex acts on the Individuals tab, so that tab is shown first.
        r.tabPicRec.SelectedTab = r._tabPicRec_TabPage1
        r.cmdShowIndex.PerformClick()
    End Sub

    ''' <summary>Types a name in a record's Individuals tab, without linking it to a person.</summary>
    Private Shared Sub TypeName(r As ctrFileRecord, strName As String)
        r.tabPicRec.SelectedTab = r._tabPicRec_TabPage1
        ' The focus goes to the box before the text changes, so the record reacts as it does to a
        ' name the user typed.
        r.txtName.Focus()
        r.txtName.Text = strName
    End Sub

    ''' <summary>Types text as the keyboard does, each key into the box that has the focus.</summary>
    Private Shared Sub TypeKeys(ctl As Control, strText As String)
        For Each chrKey As Char In strText
            ' The focused box is looked up again for each key, so typing follows the focus when
            ' the form moves it.
            Dim txtFocused As TextBoxBase = TryCast(FocusedIn(ctl), TextBoxBase)
            ' Setting SelectedText replaces the selection and leaves the caret after the key, as a
            ' keystroke does; read-only boxes take no keys.
            If txtFocused IsNot Nothing AndAlso Not txtFocused.ReadOnly Then txtFocused.SelectedText = chrKey
        Next
    End Sub

    Private Shared Function FocusedIn(ctl As Control) As Control
        If ctl.Focused Then Return ctl
        ' Searches the control tree depth first and gives Nothing when no control in it has the
        ' focus.
        Return ctl.Controls.Cast(Of Control)().Select(AddressOf FocusedIn).FirstOrDefault(Function(c) c IsNot Nothing)
    End Function

    ''' <summary>Answers the next input boxes with the given texts.</summary>
    Private Sub AnswerInputs(ans As DialogAnswerer, ParamArray strTexts As String())
        Dim quTexts As New Queue(Of String)(strTexts)
        Dim onOther As Func(Of Form, Boolean) = ans.OnForm
        ans.OnForm = Function(f)
                         ' Only TextBox controls directly on the form count, as on an input box.
                         Dim txtInput As TextBox = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                         ' Once the texts are used up, or on a form with no text box, the form
                         ' goes to the handler set before.
                         If txtInput Is Nothing OrElse quTexts.Count = 0 Then Return onOther IsNot Nothing AndAlso onOther(f)
                         txtInput.Text = quTexts.Dequeue()
                         ' Accepts the input box through its accept button, as Enter does.
                         f.AcceptButton.PerformClick()
                         Return True
                     End Function
    End Sub

    ''' <summary>Clicks the header of a column of the main window's list.</summary>
    Private Shared Sub ClickHeader(frm As frmAlbum, intColumn As Integer)
        ' Row 0's cell bounds give the column's x, and 5 pixels above the row's top lies inside
        ' the column header.
        Dim recCell As Rectangle = frm.dtgTOC.GetCellBounds(0, intColumn)
        ' OnMouseUp is protected, so it is called through reflection with a left click at that
        ' point.
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.dtgTOC,
            {New MouseEventArgs(MouseButtons.Left, 1, recCell.Left + 5, recCell.Top - 5, 0)})
    End Sub

    Private Shared Function Column(strSQL As String) As String()
        ' The first field of each row as trimmed text, in the order the query gives.
        Return Query(strSQL).Rows.Cast(Of DataRow)().Select(Function(dr) dr(0).ToString.Trim).ToArray()
    End Function

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' The base cleanup runs first, then a failure saved from a dialog is rethrown with its own
        ' stack trace.
        If exInDialog IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exInDialog).Throw()
    End Sub
#End Region

#Region "Jobs"
    <Fact>
    Public Sub AddFileStoresTheRecordItsThumbnailAndItsPeople()
        Using frm As frmAlbum = Album("AddFile"), ans As New DialogAnswerer()
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  r.txtTitle.Text = "Beach"
                                                  r.txtDescription.Text = "At the beach"
                                                  r.dcbPlace.Text = "Brighton"
                                                  ' This person gets an arrow mark, the one Refresh
                                                  ' draws, and the typed name below gets none.
                                                  PickPerson(r, ans, "Smith,  John")
                                                  r.optArrow.Checked = True
                                                  r.cmdMark.PerformClick()
                                                  r.picPhoto.Refresh()
                                                  r.cmdOKName.PerformClick()
                                                  TypeName(r, "Aunt Clara")
                                                  r.cmdOKName.PerformClick()
                                              End Sub, ans)
            Dim drFile As DataRow = Query("SELECT * FROM AlbumTOC").Rows(0)
            ' Rectangle is False because the arrow option was chosen before marking.
            Assert.Equal({"Beach", "At the beach", "Brighton", "jpg", False}, {drFile("Title"), drFile("PicDescr"), drFile("Place"), drFile("PicType"), drFile("Rectangle")})
            ' The 200 by 150 photo gives a thumbnail 80 pixels wide.
            Assert.Equal(80, Image.FromStream(New IO.MemoryStream(CType(drFile("Thumb"), Byte()))).Width)
            ' Fields are joined by "|": John keeps his index id 1 and his mark's X of 0, while the
            ' typed name gets id -1 and a blank X.
            Assert.Equal({"Smith,  John|1|0", "Aunt Clara|-1|"}, Column("SELECT Name & '|' & PersId & '|' & Trim(X) FROM Pic2Person ORDER BY NameNo"))
            Assert.Equal("Beach", Rec(frm).txtTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddFileAsksBeforeCancelOrTheCloseBoxLoseTheChanges()
        Using frm As frmAlbum = Album("AddFileCancel"), ans As New DialogAnswerer()
            ' The answers go in order: the file to add, No to the question after Cancel, and Yes
            ' to the question after the close box.
            ans.Answers.Enqueue(InDir("photo.jpg"))
            ans.Answers.Enqueue("No")
            ans.Answers.Enqueue("Yes")
            OnForm(Of frmNewFile)(ans, Sub(f)
                                           Rec(f).cmdCancel.PerformClick()
                                           ' After No the form stays open, unchanged.
                                           Assert.True(f.Visible)
                                           f.Close()
                                       End Sub)
            frm.mnuAddPicRec.PerformClick()
            Assert.Equal(2, ans.Messages.Count)
            Assert.All(ans.Messages, Sub(s) Assert.Equal("Close this form and lose all changes?", s))
            ' The form closed after Yes, and no record was stored.
            Assert.Empty(Query("SELECT * FROM AlbumTOC").Rows)
        End Using
    End Sub

    <Fact>
    Public Sub TheDateDialogGivesTheRecordItsDate()
        Using frm As frmAlbum = Album("Date"), ans As New DialogAnswerer()
            OnForm(Of frmDate)(ans, Sub(f)
                                        ' Index 1 is "Abt.", index 3 is Mar and index 5 is day 5,
                                        ' as the stored date shows.
                                        f.cboPrecision.SelectedIndex = 1
                                        f.txtYear.Text = "1950"
                                        f.cboMonth.SelectedIndex = 3
                                        f.cboDay.SelectedIndex = 5
                                        f.cmdOK.PerformClick()
                                    End Sub)
            AddFile(frm, InDir("photo.jpg"), Sub(r) r.cmdSelectDate.PerformClick(), ans)
            ' The encoded date is year, month, day and a precision digit: 1950, 03, 05 and 2 for
            ' "Abt.".
            Assert.Equal({"Abt. 5 Mar 1950", "195003052"}, Query("SELECT PictureDate, EncodPicDate FROM AlbumTOC").Rows(0).ItemArray)
        End Using
    End Sub

    <Fact>
    Public Sub PictureToolsChangeThePictureAndClearItsMarks()
        Using frm As frmAlbum = Album("PicTools"), ans As New DialogAnswerer()
            OnForm(Of frmPicTools)(ans, Sub(f)
                                            ' The Rotate panel is shown first, so its button can
                                            ' be clicked.
                                            f.tlbTools.View(f.tlbTools.PanelByTitle("Rotate"))
                                            f.cmdRotateRight.PerformClick()
                                            f.cmdOK.PerformClick()
                                        End Sub)
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  PickPerson(r, ans, "Jones,  Mary")
                                                  r.cmdMark.PerformClick()
                                                  r.cmdOKName.PerformClick()
                                                  ' Answers the warning that the picture is already
                                                  ' marked, which picture tools show before they open.
                                                  ans.Answers.Enqueue("OK")
                                                  r.cmdPictureTools.PerformClick()
                                              End Sub, ans)
            Assert.Contains("already marked", ans.Messages(0))
            ' Rotating right swaps the sides: 200 by 150 becomes 150 by 200.
            Assert.Equal({150, 200}, Query("SELECT PicWidth, PicHeight FROM AlbumTOC").Rows(0).ItemArray)
            ' The mark's X is blanked, since it no longer fits the rotated picture.
            Assert.Equal({""}, Column("SELECT X FROM Pic2Person"))
        End Using
    End Sub

    <Fact>
    Public Sub MarkingATimeInAClipKeepsThePlayersPosition()
        Using frm As frmAlbum = Album("Clip"), ans As New DialogAnswerer()
            ' A clip of 100 zero bytes; the player only has to run, not play sound.
            IO.File.WriteAllBytes(InDir("clip.wav"), New Byte(99) {})
            AddFile(frm, InDir("clip.wav"), Sub(r)
                                                 ' Mark starts the clip that stands still, and marks the time it has reached.
                                                 TypeName(r, "Grandpa")
                                                 r.cmdMark.PerformClick()
                                                 ' The clip runs for about 200 ms before its time is
                                                 ' marked.
                                                 Threading.Thread.Sleep(200)
                                                 r.cmdMark.PerformClick()
                                                 Assert.Equal("UnMark", r.cmdMark.Text)
                                                 r.cmdOKName.PerformClick()
                                                 ' It stands at Grandpa's mark now: Mark starts it, marks, then unmarks.
                                                 TypeName(r, "Grandma")
                                                 r.cmdMark.PerformClick()
                                                 r.cmdMark.PerformClick()
                                                 r.cmdMark.PerformClick()
                                                 Assert.Equal("Mark", r.cmdMark.Text)
                                                 r.cmdOKName.PerformClick()
                                             End Sub, ans)
            ' One message per name, from the first Mark on a clip that stands still.
            Assert.Equal(2, ans.Messages.Count)
            Assert.All(ans.Messages, Sub(s) Assert.StartsWith("To select a frame, you must first start the video/audio", s))
            Dim strFrames As String() = Column("SELECT Frame FROM Pic2Person ORDER BY NameNo")
            ' Grandpa's time is at least the 0.2 s slept, and the upper bound leaves room for a
            ' slow run.
            Assert.InRange(CDbl(strFrames(0)), 0.2, 5)
            ' -1 is the frame of Grandma's mark after it was removed.
            Assert.Equal("-1", strFrames(1))
        End Using
    End Sub

    <Fact>
    Public Sub QuickTimeWarnsOfAMovieItCannotOpenAndMarksATimeInOneItCan()
        Using frm As frmAlbum = Album("QuickTime"), ans As New DialogAnswerer()
            ' Clearing the "don't show" setting makes the missing-player warning appear.
            SaveSetting("FamiliaBuilder", "NoQTPlayer", "DontShowWarning", "")      'the warning shows while this is empty
            IO.File.WriteAllBytes(InDir("broken.mov"), New Byte(99) {})
            ' A file that starts with an ftyp box of brand "qt  " can be opened as a QuickTime
            ' movie; broken.mov is 100 zero bytes and cannot.
            IO.File.WriteAllBytes(InDir("movie.mov"), New Byte() {0, 0, 0, 8}.Concat(System.Text.Encoding.ASCII.GetBytes("ftypqt  ")).ToArray())
            Dim strWarning As String = Nothing
            OnForm(Of frmMsgBoxWithChkBox)(ans, Sub(f)
                                                    strWarning = f.lblMessage.Text
                                                    f.cmdOK.PerformClick()
                                                End Sub)
            ' With the movie unopened, the record shows its file button instead of a player.
            AddFile(frm, InDir("broken.mov"), Sub(r) Assert.True(r.cmdFile.Visible), ans)
            Assert.StartsWith("This is a file of type mov. To display it, you need to download and install Apple QuickTime Player", strWarning)
            AddFile(frm, InDir("movie.mov"), Sub(r)
                                                  TypeName(r, "Uncle Bob")
                                                  Threading.Thread.Sleep(200)
                                                  r.cmdMark.PerformClick()
                                                  r.cmdOKName.PerformClick()
                                              End Sub, ans)
            ' QuickTime counts 600 a second.
            Assert.InRange(CDbl(Column("SELECT Frame FROM Pic2Person")(0)), 100, 3000)
        End Using
    End Sub

    <Fact>
    Public Sub AddMultipleFilesMakesOneRecordAFile()
        Using frm As frmAlbum = Album("AddMultiple"), ans As New DialogAnswerer()
            ans.Answers.Enqueue(InDir("photo.jpg"))
            OnForm(Of frmNewFile)(ans, Sub(f)
                                           Dim r As ctrFileRecord = Rec(f)
                                           ' Adds the photo through the file dialog, answered by
                                           ' the path queued above.
                                           PressToolbar(r.tbAddMultiple, r.tbbAddFiles)
                                           ' The drop handler is private, so it is called through
                                           ' reflection with the two files as a drop.
                                           GetType(ctrFileRecord).GetMethod("lvFiles_DragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r,
                                               {r.lvFiles, New DragEventArgs(New DataObject(DataFormats.FileDrop, {InDir("notes.txt"), InDir("doc.pdf")}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
                                           ' Item 2 is doc.pdf, which is removed again.
                                           r.lvFiles.Items(2).Selected = True
                                           PressToolbar(r.tbAddMultiple, r.tbbRemoveFiles)
                                           ' Removing leaves the three images in each image list;
                                           ' only the list items go.
                                           Assert.Equal({2, 3, 3, 3}, {r.lvFiles.Items.Count, r.ilSmallIcons.Images.Count, r.ilLargeIcons.Images.Count, r.ilThumbs.Images.Count})
                                           ' The Thumbnails view uses the thumbnail image list as
                                           ' its large images, and Details then switches the view
                                           ' back.
                                           r.miThumbs.PerformClick()
                                           Assert.Same(r.ilThumbs, r.lvFiles.LargeImageList)
                                           r.miDetails.PerformClick()
                                           ' Each record takes its file name without extension as
                                           ' its title, and Peter is linked to every record made.
                                           r.chkUseFileNameAsTitle.Checked = True
                                           PickPerson(r, ans, "Smith,  Peter")
                                           r.cmdOKName.PerformClick()
                                           r.cmdApply.PerformClick()
                                       End Sub)
            frm.mnuAddMultiple.PerformClick()
            ' Only records with a thumbnail are listed, in the order the files were added.
            Assert.Equal({"photo", "notes"}, Column("SELECT Title FROM AlbumTOC WHERE NOT IsNull(Thumb) ORDER BY PicId"))
            Assert.Equal({"3", "3"}, Column("SELECT PersId FROM Pic2Person ORDER BY PicId"))
            Assert.Equal(2, frm.dvAlbum.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditingARecordAppliesOrCancelsItsChanges()
        Using frm As frmAlbum = Album("Edit"), ans As New DialogAnswerer()
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  r.txtTitle.Text = "Beach"
                                                  PickPerson(r, ans, "Smith,  John")
                                                  r.cmdOKName.PerformClick()
                                              End Sub, ans)
            Dim rCur As ctrFileRecord = Rec(frm)
            ' Editing happens in place in the main window's own record control, not in a new form.
            frm.mnuEditPicRec.PerformClick()
            rCur.txtTitle.Text = "Picnic"
            TypeName(rCur, "Aunt Clara")
            rCur.cmdOKName.PerformClick()
            rCur.cmdApply.PerformClick()
            frm.mnuEditPicRec.PerformClick()
            rCur.txtTitle.Text = "Nothing"
            ans.Answers.Enqueue("Yes")
            ' Yes to "Discard all changes?" brings back the applied title, Picnic.
            rCur.cmdCancel.PerformClick()
            Assert.Equal({"Discard all changes?"}, ans.Messages)
            Assert.Equal({"Picnic", "Picnic"}, {rCur.txtTitle.Text, Column("SELECT Title FROM AlbumTOC")(0)})
            Assert.Equal({"Smith,  John", "Aunt Clara"}, Column("SELECT Name FROM Pic2Person ORDER BY NameNo"))
            ' After Apply and Cancel the record is read-only again.
            Assert.False(rCur.InputEnabled)
            ' Exit with an edit in hand: Yes stores it.
            frm.mnuEditPicRec.PerformClick()
            rCur.txtTitle.Text = "Sunset"
            ans.Answers.Enqueue("Yes")
            frm.mnuExit.PerformClick()
            ' The file is opened again to show that Exit stored the edit.
            Assert.True(modGlobs.OpenDB(modGlobs.strFamFilePathName))
            Assert.Equal({"Sunset"}, Column("SELECT Title FROM AlbumTOC"))
            modGlobs.cnnFamily.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DeletingARecordAsksFirst()
        Using frm As frmAlbum = Album("Delete"), ans As New DialogAnswerer()
            AddFile(frm, InDir("photo.jpg"), Sub(r) r.txtTitle.Text = "Cat", ans)
            ' The record added is the one shown, and the one deleted.
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  r.txtTitle.Text = "Bird"
                                                  PickPerson(r, ans, "Smith,  John")
                                                  r.cmdOKName.PerformClick()
                                              End Sub, ans)
            ' The record just added is shown, so Delete acts on Bird.
            Assert.Equal("Bird", Rec(frm).txtTitle.Text)
            ' No refuses the first delete, and Yes confirms the second.
            ans.Answers.Enqueue("No")
            ans.Answers.Enqueue("Yes")
            frm.mnuDelPicRec.PerformClick()
            Assert.Equal(2, Query("SELECT * FROM AlbumTOC").Rows.Count)
            frm.mnuDelPicRec.PerformClick()
            Assert.Equal({"Cat"}, Column("SELECT Title FROM AlbumTOC"))
            ' Deleting Bird also removed its link to John, the only person linked.
            Assert.Empty(Query("SELECT * FROM Pic2Person").Rows)
            Assert.Equal(1, frm.dvAlbum.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FindFileByIdAlsoAfterASortByAnotherColumn()
        Using frm As frmAlbum = Album("Find"), ans As New DialogAnswerer()
            For Each strTitle As String In {"Cat", "Apple", "Bird"}
                AddFile(frm, InDir("photo.jpg"), Sub(r) r.txtTitle.Text = strTitle, ans)
            Next
            ' Column 4 is the title; PicId is added to the sort to break ties.
            ClickHeader(frm, 4)
            Assert.Equal("Title ASC, PicId", frm.dvAlbum.Sort)
            ' The two answers are the ids typed for the two Find commands.
            AnswerInputs(ans, "1", "3")
            For Each intId As Integer In {1, 3}
                frm.mnuFindPicRec.PerformClick()
                ' The view is sorted by title, so the position must be found by PicId rather than
                ' taken as id minus one.
                Assert.Equal(intId, frm.dvAlbum(frm.BindingContext(frm.dvAlbum).Position)("PicId"))
                Assert.Equal(CStr(intId), Rec(frm).lblPicId.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingMovesThroughTheListTheGalleryAndTheSortedColumns()
        Using frm As frmAlbum = Album("Browse"), ans As New DialogAnswerer()
            For Each strTitle As String In {"Cat", "Apple", "Bird"}
                AddFile(frm, InDir("photo.jpg"), Sub(r) r.txtTitle.Text = strTitle, ans)
            Next
            Dim lblId As Label = Rec(frm).lblPicId
            ' Before any sort the list is in PicId order, so Next from the first record and
            ' Previous from the last both reach id 2.
            ClickToolbar(frm, "First")
            ClickToolbar(frm, "Next")
            Assert.Equal("2", lblId.Text)
            ClickToolbar(frm, "Last")
            ClickToolbar(frm, "Previous")
            Assert.Equal("2", lblId.Text)
            ' A second click on the same header reverses the sort, so the titles run Cat, Bird,
            ' Apple and First shows Cat.
            ClickHeader(frm, 4)
            ClickHeader(frm, 4)
            ClickToolbar(frm, "First")
            Assert.Equal("Cat", Rec(frm).txtTitle.Text)
            frm.mnuPicListThumbView.PerformClick()
            Assert.True(frm.picTGallery.Visible And Not frm.dtgTOC.Visible)
            ' The point is the middle of the third cell of a grid of 90-pixel cells, which in this
            ' order holds Apple.
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.picSlice,
                {New MouseEventArgs(MouseButtons.Left, 1, 45 + 90 * 2, 45, 0)})
            Assert.Equal("Apple", Rec(frm).txtTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CategoriesAreMadeRenamedAndDeletedOnlyWhenUnused()
        Using frm As frmAlbum = Album("Categories"), ans As New DialogAnswerer()
            ' The input box answers go in order: three new names, of which "portraits" repeats
            ' one, then a rename and one more new name.
            AnswerInputs(ans, "Portraits", "portraits", "Weddings", "Holidays", "Trips")
            ' OK answers the repeated name's message, and Yes confirms deleting Trips.
            ans.Answers.Enqueue("OK")
            ans.Answers.Enqueue("Yes")
            ' A new category can be renamed or deleted at once.
            OnForm(Of frmCategories)(ans, Sub(f)
                                              f.cmdNew.PerformClick()
                                              f.cmdNew.PerformClick()
                                              f.cmdNew.PerformClick()
                                              ' The rename acts on Weddings, the category just
                                              ' made, which becomes Holidays.
                                              f.cmdRename.PerformClick()
                                              f.cmdNew.PerformClick()
                                              f.cmdDelete.PerformClick()
                                              f.Close()
                                          End Sub)
            frm.mnuCategories.PerformClick()
            Assert.Equal({"Holidays", "Portraits"}, Column("SELECT Category FROM Categories ORDER BY Category"))
            ' The record takes a category from the drop-down list.
            AddFile(frm, InDir("photo.jpg"), Sub(r) r.cboCategories.SelectedIndex = 1, ans)
            ans.Answers.Enqueue("OK")
            ans.Answers.Enqueue("Yes")
            OnForm(Of frmCategories)(ans, Sub(f)
                                              ' Index 1 is Portraits, which the record uses, so it
                                              ' cannot be deleted; OK answers that, and Yes
                                              ' confirms deleting Holidays at index 0.
                                              f.lbxCategories.SelectedIndex = 1
                                              f.cmdDelete.PerformClick()
                                              f.lbxCategories.SelectedIndex = 0
                                              f.cmdDelete.PerformClick()
                                              f.Close()
                                          End Sub)
            frm.mnuCategories.PerformClick()
            ' Messages(0) comes from the first session; Messages(2) follows the delete
            ' confirmation at Messages(1).
            Assert.Equal("This category is already defined!", ans.Messages(0))
            Assert.Contains("You cannot delete this category", ans.Messages(2))
            Assert.Equal({"Portraits"}, Column("SELECT Category FROM Categories"))
            ' The record still points to Portraits after the other category was deleted.
            Assert.Equal({"Portraits"}, Column("SELECT Category FROM AlbumTOC INNER JOIN Categories ON AlbumTOC.CategoryId = Categories.DbId"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheVisibleColumnsWithTheDelimiterChosen()
        Using frm As frmAlbum = Album("Export"), ans As New DialogAnswerer()
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  r.txtTitle.Text = "Beach"
                                                  r.dcbPlace.Text = "Brighton"
                                              End Sub, ans)
            OnForm(Of frmExportTableAsText)(ans, Sub(f)
                                                     ' The out folder does not exist yet, so the export
                                                     ' has to create it.
                                                     f.txtOutputFilename.Text = InDir("out/list.txt")
                                                     ' Index 3 is the semicolon, as the expected lines
                                                     ' show.
                                                     f.cboDelimiter.SelectedIndex = 3
                                                     f.cmdOK.PerformClick()
                                                 End Sub)
            frm.mnuExportTabletoText.PerformClick()
            ' Only the columns shown in the list are written: a header line, then the record, with
            ' the empty date left empty between its delimiters.
            Assert.Equal({"PicId;FileType;PictureDate;Place;Title;PicFilename", "1;Still Image;;Brighton;Beach;" & InDir("photo.jpg")},
                         IO.File.ReadAllLines(InDir("out/list.txt")).Select(Function(s) s.Trim).ToArray())
        End Using
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub DatesEncodeInSortOrderAndDecodeForDisplay()
        ' The last digit holds the precision: Bef. 0, none 1, Abt. 2; Aft. with no month or day
        ' fills them with 9s, and a date with no year is all 9s.
        Dim strDates As String() = {EncodeDate("Bef.", 1950, 3, 0), EncodeDate("", 1950, 3, 5), EncodeDate("Abt.", 1950, 3, 5), EncodeDate("Aft.", 1950, 0, 0), EncodeDate("", 0, 0, 0)}
        ' A month or day of 0 is written as 00, so Bef. Mar 1950 sorts before every day of March
        ' 1950.
        Assert.Equal({"195003000", "195003051", "195003052", "195099999", "999999999"}, strDates)
        ' A date with no precision keeps a leading space for it, and the all-9s date shows as
        ' empty.
        Assert.Equal({"Bef. Mar 1950", " 5 Mar 1950", "Abt. 5 Mar 1950", "Aft. 1950", ""}, strDates.Select(Function(s) DecodeDate2String(s)).ToArray())
    End Sub

    <Fact>
    Public Sub TheDateDialogGivesBackTheDateItWasOpenedWithOnCancel()
        For Each blnOK As Boolean In {False, True}
            ' InitDateForm loads the encoded date into the dialog's fields and marks the date
            ' unchanged.
            InitDateForm("195003052")
            Assert.Equal({"Abt.", "1950", "Mar", "5"}, {frmDate.DefInstance.cboPrecision.Text, frmDate.DefInstance.txtYear.Text, frmDate.DefInstance.cboMonth.Text, frmDate.DefInstance.cboDay.Text})
            Assert.False(frmDate.DefInstance.blnDateChanged)
            Using ans As New DialogAnswerer()
                ans.OnForm = Function(f)
                                 CType(f, frmDate).txtYear.Text = "1960"
                                 If blnOK Then CType(f, frmDate).cmdOK.PerformClick() Else CType(f, frmDate).cmdCancel.PerformClick()
                                 Return True
                             End Function
                ' The year is changed on each pass; only OK keeps it.
                frmDate.DefInstance.ShowDialog()
            End Using
            Assert.Equal(blnOK, frmDate.DefInstance.blnDateChanged)
            ' Cancel gives back the date the dialog was opened with, 195003052, while OK stores
            ' the new year, 196003052.
            Assert.Equal(If(blnOK, "196003052", "195003052"), frmDate.DefInstance.strEncodedDate)
        Next
    End Sub

    <Fact>
    Public Sub ThumbnailsFitEightyPixelsAndKeepTheirShape()
        ' The longer side becomes 80 and the other keeps the ratio: 400 by 200 gives 80 by 40,
        ' while a picture already within 80 keeps its size.
        Assert.Equal(New Size(80, 40), MakeThumb(New Bitmap(400, 200)).Size)
        Assert.Equal(New Size(40, 80), MakeThumb(New Bitmap(200, 400)).Size)
        Assert.Equal(New Size(50, 40), MakeThumb(New Bitmap(50, 40)).Size)
    End Sub

    ''' <summary>A photo of nine million pixels, all black, becomes all white.</summary>
    <Fact>
    Public Sub EqualizingALargePhotoSpreadsItsValues()
        ' A new Bitmap starts with every pixel zero, so the input is all black.
        Using bmpIn As New Bitmap(3000, 3000), bmpOut As New Bitmap(3000, 3000)
            Call New clsImageProc(bmpIn, bmpOut).EqualizeHisto()
            ' The last pixel, at (2999, 2999), shows that the whole image was processed.
            Assert.Equal(Color.White.ToArgb(), bmpOut.GetPixel(2999, 2999).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub TypingInTheIndexesKeepsTheTextAndSelectsTheFirstMatch()
        Using frm As frmAlbum = Album("Typing"), ans As New DialogAnswerer()
            Dim strKept As String = Nothing
            OnForm(Of frmIndex4Addr)(ans, Sub(f)
                                              ' Each key goes to the focused box, so the name box
                                              ' is focused first.
                                              f.txtName.Focus()
                                              TypeKeys(f, "Smith, P")
                                              ' The box keeps what was typed, while the index
                                              ' moves to the first name that matches it, the one
                                              ' with two spaces.
                                              strKept = f.txtName.Text & "|" & dtIndex.Rows(f.BindingContext(dtIndex).Position)("FullName")
                                              f.Close()
                                          End Sub)
            frm.mnuIndex.PerformClick()
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  ' The same typing in the people list picks Peter,
                                                  ' and OK links him to the record.
                                                  OnForm(Of frmPeople)(ans, Sub(f)
                                                                                f.txtName.Focus()
                                                                                TypeKeys(f, "Smith, P")
                                                                                f.cmdOK.PerformClick()
                                                                            End Sub)
                                                  r.tabPicRec.SelectedTab = r._tabPicRec_TabPage1
                                                  r.cmdShowIndex.PerformClick()
                                                  r.cmdOKName.PerformClick()
                                              End Sub, ans)
            Assert.Equal("Smith, P|Smith,  Peter", strKept)
            Assert.Equal({"Smith,  Peter"}, Column("SELECT Name FROM Pic2Person"))
        End Using
    End Sub

    <Fact>
    Public Sub ThePeopleOfARecordAreNotRepeatedAndKeepTheOrderShown()
        Using frm As frmAlbum = Album("People"), ans As New DialogAnswerer()
            AddFile(frm, InDir("photo.jpg"), Sub(r)
                                                  ' The second John is refused with a message, and no
                                                  ' row is added for it.
                                                  For Each strName As String In {"Smith,  John", "Smith,  John", "Jones,  Mary"}
                                                      PickPerson(r, ans, strName)
                                                      r.cmdOKName.PerformClick()
                                                  Next
                                                  TypeName(r, "Nobody")
                                                  r.cmdOKName.PerformClick()
                                                  ' Remove takes out Nobody, the name just added, and
                                                  ' Up then moves Mary above John.
                                                  r.cmdRemove.PerformClick()
                                                  r.cmdUp.PerformClick()
                                              End Sub, ans)
            Assert.Equal({"This individual is already in the picture."}, ans.Messages)
            ' NameNo follows the order shown, counting from 0.
            Assert.Equal({"Jones,  Mary|0", "Smith,  John|1"}, Column("SELECT Name & '|' & NameNo FROM Pic2Person ORDER BY NameNo"))
        End Using
    End Sub
#End Region

End Class
