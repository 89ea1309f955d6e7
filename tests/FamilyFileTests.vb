Imports FamiliaBuilder

''' <summary>The family file's jobs: New, Open, the start, Save As, Properties and Exit.</summary>
Public Class FamilyFileTests
    Inherits FormsTest

    ''' <summary>
    ''' Reads the remembered family file from the user's settings, giving an empty string when none
    ''' is stored.
    ''' </summary>
    Private Shared Function LastFamilyFile() As String
        Return GetSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", "")
    End Function

    <Fact>
    Public Sub NewFamilyFileCreatesTablesAndSeedRowsAndRefusesAnExistingName()
        ' Creates the file that the first New attempt will name, then closes it so the album can
        ' open it again.
        Dim strFile As String = NewFamilyFile("new")
        modGlobs.cnnFamily.Close()
        Dim strNew As String = IO.Path.Combine(IO.Path.GetDirectoryName(strFile), "family.fff")
        ' The answers go in order: an existing name, which New refuses with a message answered OK,
        ' then a free name, which is created and greeted by a message also answered OK.
        ShowAlbum(strFile, Sub(frm, ans)
                               For Each strAnswer As String In {strFile, "OK", strNew, "OK"}
                                   ans.Answers.Enqueue(strAnswer)
                               Next
                               ClickToolbar(frm, "New")
                               Assert.Equal("File " & strFile & " already exists. Please select another file name.", ans.Messages(0))
                               Assert.StartsWith("Congratulations!", ans.Messages(1))
                               ' sqlite_sequence is the table SQLite adds by itself for
                               ' AUTOINCREMENT keys, so leaving it out makes 27 count only the
                               ' tables New creates.
                               Assert.Equal(27L, CLng(Sql("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name <> 'sqlite_sequence'")))
                               Assert.Equal("Initial", Sql("SELECT Trim(QueryName) FROM PicListQueries"))
                               Assert.Equal("Default", Sql("SELECT Trim(SetupName) FROM WebSiteInfo"))
                               ' A new family file has no file records, so the album's view is
                               ' empty.
                               Assert.Equal(0, frm.dvAlbum.Count)
                           End Sub)
        ' Checked after the window has closed: creating a file makes it the remembered one.
        Assert.Equal(strNew, LastFamilyFile())
    End Sub

    <Fact>
    Public Sub OpenSaveAsAndPropertiesWorkOnTheOpenFile()
        Dim strOther As String = NewFamilyFile("other")
        modGlobs.cnnFamily.Close()
        Dim strFile As String = NewFamilyFile("open")
        ' Gives the file import data, so Properties and the copy made by Save As have something
        ' other than empty fields to show.
        Call Sql("UPDATE GenInfo SET GEDCOMFile = 'cats.ged', ImportDate = '12/14/2026 10:30:00 PM'")
        modGlobs.cnnFamily.Close()
        Dim strCopy As String = IO.Path.ChangeExtension(strFile, ".copy.fff")
        Dim lstShown As New List(Of String)
        ShowAlbum(strOther, Sub(frm, ans)
                                ans.Answers.Enqueue(strFile)
                                ClickToolbar(frm, "Open")
                                Assert.EndsWith("open.fff", frm.Text)
                                Assert.Equal(strFile, LastFamilyFile())

                                ans.Answers.Enqueue(strCopy)
                                frm.mnuSaveFamilyFileAs_Click(Nothing, Nothing)

                                ' Properties is answered inside the dialog: the five fields are
                                ' read before OK is clicked, then the result OK left on the dialog
                                ' is recorded.
                                ans.OnForm = Function(dlg)
                                                 For Each strName As String In {"txtFilename", "txtGEDCOMFilename", "txtDateImported", "txtIndiCount", "txtPicCount"}
                                                     lstShown.Add(dlg.Controls.Find(strName, True)(0).Text)
                                                 Next
                                                 CType(dlg.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                                 ' A dialog that OK leaves open is ended, so that the test goes on to fail.
                                                 lstShown.Add(dlg.DialogResult.ToString)
                                                 If dlg.DialogResult = DialogResult.None Then dlg.DialogResult = DialogResult.Cancel
                                                 Return True
                                             End Function
                                frm.mnuProperties_Click(Nothing, Nothing)
                            End Sub)
        ' The date is expected as CStr renders the stored date in the current culture, and both
        ' counts are 0 because nothing was imported.
        Assert.Equal({strFile, "cats.ged", CStr(#12/14/2026 10:30:00 PM#), "0", "0", "OK"}, lstShown)
        ' The copy written by Save As opens on its own and still holds the GenInfo data set
        ' before.
        Assert.True(modGlobs.OpenDB(strCopy))
        Assert.Equal("cats.ged", Sql("SELECT Trim(GEDCOMFile) FROM GenInfo"))
        modGlobs.cnnFamily.Close()
    End Sub

    <Fact>
    Public Sub WithoutARememberedFileTheStartOffersCreateOpenAndCancel()
        TestFolder("start")
        ' With no remembered file, no path and no open album, the start has nothing to open and
        ' offers its choices in frmOpenAlbumDialog.
        SaveSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", "")
        modGlobs.strFamFilePathName = ""
        modGlobs.blnAlbumOpen = False
        Dim strOffered As String = Nothing
        Using frm As New frmAlbum, ans As New DialogAnswerer()
            ans.OnForm = Function(dlg)
                             ' Forms other than the start dialog are declined here.
                             If Not TypeOf dlg Is frmOpenAlbumDialog Then Return False
                             ' The captions are sorted so the check does not depend on the order
                             ' of the buttons on the form.
                             strOffered = String.Join(",", dlg.Controls.OfType(Of Button)().Select(Function(b) b.Text).OrderBy(Function(s) s))
                             CType(dlg.Controls.Find("cmdCancel", True)(0), Button).PerformClick()
                             Return True
                         End Function
            frm.ShowDialog()
            Assert.False(modGlobs.blnAlbumOpen)
        End Using
        Assert.Equal("Cancel,Cats,Create,Open", strOffered)
    End Sub

    <Fact>
    Public Sub ExitAsksAboutAPendingEditAndCompactsTheFile()
        Dim strFile As String = NewFamilyFile("exit")
        modGlobs.cnnFamily.Close()
        Dim ansShown As DialogAnswerer = ShowAlbum(strFile, Sub(frm, ans)
                                                                ' An editable record stands for an edit in progress,
                                                                ' so Exit asks about it first.
                                                                frm.Controls.OfType(Of ctrFileRecord)().First().InputEnabled = True
                                                                ' Cancel answers that question: exit stops, and both
                                                                ' the window and the connection stay open.
                                                                ans.Answers.Enqueue("Cancel")
                                                                frm.mnuExit_Click(Nothing, Nothing)
                                                                Assert.True(frm.Visible)
                                                                Assert.Equal(ConnectionState.Open, modGlobs.cnnFamily.State)
                                                                ' No leaves without storing the edit, and the window
                                                                ' closes.
                                                                ans.Answers.Enqueue("No")
                                                                frm.mnuExit_Click(Nothing, Nothing)
                                                                Assert.False(frm.Visible)
                                                            End Sub)
        ' Exactly the two questions were asked, and nothing else was shown.
        Assert.Equal(2, ansShown.Messages.Count)
        Assert.Equal(ConnectionState.Closed, modGlobs.cnnFamily.State)
        ' After Exit the file still opens and keeps its seed row.
        Assert.True(modGlobs.OpenDB(strFile))
        Assert.Equal("Initial", Sql("SELECT Trim(QueryName) FROM PicListQueries"))
        modGlobs.cnnFamily.Close()
    End Sub

End Class
