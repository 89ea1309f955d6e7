Imports FamiliaBuilder
Imports FamiliaBuilder.modGlobs

''' <summary>
''' Individuals > Import GEDCOM and its progress form, Options' GEDCOM character set, the Index of
''' individuals with Contact Info, the "Cats" sample, and the reader's rules the import rests on.
''' </summary>
Public Class GedcomTests
    Inherits FormsTest

    ''' <summary>
    ''' The header's _SCHEMA names custom tag _FA1 "Favourite food" and does not name _FA2. John's
    ''' birth cites source S1 with a page. John and the family each carry an inline note, and Mary
    ''' points to note record N1. Source S1 names repository R1.
    ''' </summary>
    Private Shared ReadOnly strSmiths As String() = {
        "0 HEAD", "1 _SCHEMA", "2 INDI", "3 _FA1", "4 LABL Favourite food",
        "0 @I1@ INDI", "1 NAME John /Smith/", "1 BIRT", "2 DATE 1 JAN 1900", "2 SOUR @S1@", "3 PAGE p. 12",
        "1 _FA1 Fish", "2 PLAC Pond", "1 _FA2 Not in the schema", "2 PLAC Lake", "1 FAMS @F1@", "1 NOTE A sailor",
        "0 @I2@ INDI", "1 NAME Mary /Jones/", "1 FAMS @F1@", "1 NOTE @N1@",
        "0 @I3@ INDI", "1 NAME Paul /Smith/", "1 FAMC @F1@",
        "0 @F1@ FAM", "1 HUSB @I1@", "1 WIFE @I2@", "1 CHIL @I3@", "1 MARR", "2 DATE 5 MAY 1925", "1 NOTE Wed in spring",
        "0 @N1@ NOTE From Cork", "0 @S1@ SOUR", "1 TITL Parish register", "1 REPO @R1@",
        "0 @R1@ REPO", "1 NAME Town archive", "0 TRLR"}

#Region "Helpers"
    ''' <summary>A GEDCOM file in the test's folder, its lines ended as given.</summary>
    Private Shared Function GedFile(strName As String, strLines As String(), Optional strEnd As String = vbCrLf) As String
        ' The file is written to the TEMP folder.
        Dim strFile As String = IO.Path.Combine(Environment.GetEnvironmentVariable("TEMP"), strName)
        ' Text is written in code page 1252. The line end also follows the last line, so LF and
        ' CRLF files differ only in their line ends.
        IO.File.WriteAllText(strFile, String.Join(strEnd, strLines) & strEnd, Text.Encoding.GetEncoding(1252))
        Return strFile
    End Function

    ''' <summary>A new family file, open in the main window as the program starts.</summary>
    Private Shared Function NewAlbum(strName As String) As frmAlbum
        ' The dialogs reach the main window through frmAlbumInst, so it is set before the window
        ' is returned.
        frmAlbumInst = ShowAlbum(NewFamilyFile(strName))
        Return frmAlbumInst
    End Function

    ''' <summary>Individuals > Import GEDCOM file: the file dialog gets strFile, message boxes the answers.</summary>
    Private Shared Function Import(frm As frmAlbum, strFile As String, ParamArray strAnswers As String()) As List(Of String)
        ' The file name is the first answer, for the file dialog, and strAnswers answer the
        ' message boxes that follow. The messages shown are returned.
        Using ans As New DialogAnswerer(New String() {strFile}.Concat(strAnswers).ToArray())
            frm.mnuImportGEDCOM_Click(Nothing, EventArgs.Empty)
            Return ans.Messages
        End Using
    End Function

    ''' <summary>A toolbar button, clicked while the picture list has the focus as after the start.</summary>
    Private Shared Sub ClickToolbar(frm As frmAlbum, btn As ToolBarButton)
        ' Focus goes to the picture list first and then to the toolbar, in the same order as after
        ' the start.
        frm.ActiveControl = frm.dtgTOC
        frm.ActiveControl = frm.tlbActions
        PressToolbar(frm.tlbActions, btn)
    End Sub

    ''' <summary>The first column of each row, joined with "|", through the program's own engine.</summary>
    Private Shared Function Rows(strSQL As String) As String
        ' Each value passes through CStr, so every first column must be convertible to text.
        Return String.Join("|", Query(strSQL).Rows.Cast(Of DataRow)().Select(Function(dr) CStr(dr(0))))
    End Function
#End Region

#Region "Jobs"
    <Fact>
    Public Sub ImportFillsTheTablesAndShowsTheCounts()
        Using frm As frmAlbum = NewAlbum("import"), ans As New DialogAnswerer(GedFile("smiths.ged", strSmiths))
            ClickToolbar(frm, frm.tbbImportGedcom)
            ' The three notes are the two inline notes plus the N1 record.
            Assert.Contains("3 individuals, 1 families, 3 notes and 1 sources", ans.Messages.Single())
            ' FAMC is -1 for people with no parent family and 1 for Paul, the child of F1.
            Assert.Equal("Smith John -1|Jones Mary -1|Smith Paul 1", Rows("SELECT Surname & ' ' & Trim(GivenName) & ' ' & FAMC FROM Indi ORDER BY Id"))
            Assert.Equal("1 2", Rows("SELECT HusbandId & ' ' & WifeId FROM Fam"))
            Assert.Equal("1 3 1", Rows("SELECT FamId & ' ' & ChildId & ' ' & ChildNo FROM Fam2Child"))
            Assert.Equal("1 1|2 1", Rows("SELECT SpouseId & ' ' & FamId FROM Spouse2Fam ORDER BY SpouseId"))
            ' A custom tag becomes an event of the fact its HEAD _SCHEMA label names; one not named there is skipped.
            Assert.Equal("Birth 1 JAN 1900|Favourite food Pond", Rows("SELECT Trim(S.Label) & ' ' & E.EventDate & E.EventPlace FROM IndiEvents E, SchemaIndi S WHERE S.Num = E.Fact ORDER BY E.RecId"))
            Assert.Equal("Marriage 5 MAY 1925", Rows("SELECT Trim(S.Label) & ' ' & E.EventDate FROM FamEvents E, SchemaFam S WHERE S.Num = E.Fact"))
            ' Inline notes get references NGR1 and NGR2 in the order they are read, while the note
            ' record keeps its own reference, N1.
            Assert.Equal("NGR1 A sailor|NGR2 Wed in spring|N1 From Cork", Rows("SELECT NoteRef & ' ' & NoteText FROM Notes ORDER BY NoteId"))
            Assert.Equal("1 NGR1|2 N1", Rows("SELECT IndiId & ' ' & NoteRef FROM Indi2Note ORDER BY IndiId"))
            Assert.Equal("1 NGR2", Rows("SELECT FamId & ' ' & NoteRef FROM Fam2Note"))
            Assert.Equal("S1 Parish register R1", Rows("SELECT SourceRef & ' ' & Title & ' ' & RepoRef FROM Source"))
            ' The page under the birth's SOUR is stored in the citation, not in the source.
            Assert.Equal("IE1 S1 p. 12", Rows("SELECT Referer & ' ' & SourceRef & ' ' & Page FROM Sourcitation"))
            Assert.Equal("R1 Town archive", Rows("SELECT RepoRef & ' ' & Name FROM Repo"))
        End Using
    End Sub

    ''' <summary>Another file, with LF line ends and an inline citation carrying a NOTE, replaces the
    ''' first after a backup, and the index of names follows it.</summary>
    <Fact>
    Public Sub SecondImportBacksUpAndReplacesTheFirst()
        Using frm As frmAlbum = NewAlbum("second")
            Import(frm, GedFile("smiths.ged", strSmiths))
            Assert.True(BuildNameIndex())
            ' LF line ends, and an inline source with DATA and NOTE below it rather than a pointer
            ' to a source record.
            Dim strBerg As String = GedFile("berg.ged", {"0 HEAD", "0 @I1@ INDI", "1 NAME Anna /Berg/", "1 BIRT", "2 DATE 2 FEB 1880",
                "2 SOUR Family bible", "3 DATA", "4 DATE 1881", "3 NOTE Kept by the aunt", "0 TRLR"}, vbLf)
            ' Three message boxes are answered. The first names the .ffb backup and the last gives
            ' the counts.
            Dim lstMessages As List(Of String) = Import(frm, strBerg, "OK", "Yes", "OK")
            Assert.Contains(".ffb", lstMessages(0))
            Assert.True(IO.File.Exists(IO.Path.ChangeExtension(strFamFilePathName, ".ffb")))
            Assert.Contains("1 individuals, 0 families, 1 notes and 1 sources", lstMessages.Last())
            Assert.Equal("Berg", Rows("SELECT Surname FROM Indi"))
            Assert.Equal("NGR1 Kept by the aunt", Rows("SELECT NoteRef & ' ' & NoteText FROM Notes"))
            ' The inline citation's text becomes the source title, and its NOTE becomes note NGR1,
            ' referenced from the source.
            Assert.Equal("Family bible<BR> NGR1", Rows("SELECT Title & ' ' & NoteRef FROM Source"))
            ' The name index built earlier now holds only Anna, so the import rebuilds it.
            Assert.Equal("Berg,  Anna", CStr(dtIndex.Rows.Cast(Of DataRow).Single()("FullName")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelOnTheProgressFormStopsTheImport()
        Using frm As frmAlbum = NewAlbum("cancel")
            Dim lstLines As New List(Of String) From {"0 HEAD"}
            For i As Integer = 1 To 3000
                ' 3000 people make the import last long enough for the timer to cancel it part
                ' way.
                lstLines.AddRange({"0 @I" & i & "@ INDI", "1 NAME Cat" & i & " /Many/", "1 BIRT", "2 DATE " & (1000 + i)})
            Next
            lstLines.Add("0 TRLR")
            Using tmrCancel As New Timer With {.Interval = 20}
                ' The timer clicks Cancel once the bar reaches 20, so some of the people are
                ' already stored.
                AddHandler tmrCancel.Tick, Sub() If frmProgressInst IsNot Nothing AndAlso frmProgressInst.prbProgress.Value >= 20 Then frmProgressInst.cmdCancel.PerformClick()
                tmrCancel.Start()
                ' A cancelled import shows no message boxes.
                Assert.Empty(Import(frm, GedFile("many.ged", lstLines.ToArray())))
            End Using
            Assert.InRange(CInt(Rows("SELECT COUNT(*) FROM Indi")), 1, 2999)
            Assert.False(frmProgressInst.Visible)
            ' The next import starts afresh.
            Assert.Contains("3 individuals", Import(frm, GedFile("smiths.ged", strSmiths), "OK", "Yes").Last())
        End Using
    End Sub

    <Fact>
    Public Sub OptionsCharacterSetIsTheOneTheImportReads()
        Using frm As frmAlbum = NewAlbum("codepage")
            ' The start sets the system's own character set until Options chooses another.
            Assert.Equal(CStr(Text.Encoding.Default.CodePage), strCodepage)
            Using ans As New DialogAnswerer()
                ans.OnForm = Function(f)
                                 Dim dlg As frmOptions = CType(f, frmOptions)
                                 ' Western European is the choice that sets strCodepage to "1252".
                                 dlg.cboEncoding.SelectedItem = dlg.cboEncoding.Items.Cast(Of Object).Single(Function(o) o.ToString() = "Western European")
                                 dlg.cmdOK.PerformClick()
                                 Return True
                             End Function
                frm.mnuOptions.PerformClick()
            End Using
            Assert.Equal("1252", strCodepage)
            ' The file is written in code page 1252, so é is read back correctly only if the
            ' import uses the chosen character set.
            Import(frm, GedFile("rene.ged", {"0 @I1@ INDI", "1 NAME René /Dubois/", "0 TRLR"}))
            Assert.Equal("René", Rows("SELECT Trim(GivenName) FROM Indi"))
        End Using
    End Sub

    <Fact>
    Public Sub IndexFindsNamesAndContactInfoKeepsWebAddresses()
        Using frm As frmAlbum = NewAlbum("index")
            Import(frm, GedFile("smiths.ged", strSmiths.Take(strSmiths.Length - 1).Concat({"0 @I4@ INDI", "1 NAME Sean /O'Neill/", "0 TRLR"}).ToArray()))
            Dim lstSeen As New List(Of String)
            ' The Find prompts get these names in turn. O'Brien is not found, and O'Neill checks
            ' that a name with an apostrophe is found.
            Dim quFinds As New Queue(Of String)({"Smith", "O'Brien", "O'Neill"})
            Using ans As New DialogAnswerer()
                ans.OnForm = Function(f)
                                 If TypeOf f Is frmIndex4Addr Then
                                     ' The steps are posted with BeginInvoke so they run once the
                                     ' index form is up and its modal loop is turning, after
                                     ' OnForm has returned.
                                     f.BeginInvoke(New Action(Sub() IndexSteps(CType(f, frmIndex4Addr), lstSeen)))
                                 ElseIf TypeOf f Is frmContactInfo Then
                                     Dim dlg As frmContactInfo = CType(f, frmContactInfo)
                                     lstSeen.Add(dlg.txtEmail1.Text & " " & dlg.txtEmail2.Text & " " & dlg.txtURL.Text)
                                     dlg.txtEmail1.Text = "paul@cats.example"
                                     ' Email2 is blank on a person's first visit and gets the home
                                     ' address; on a second visit it gets the farm address. Mary
                                     ' (2) is visited once, while Paul (3) is visited twice and so
                                     ' ends with the farm address.
                                     dlg.txtEmail2.Text = If(dlg.txtEmail2.Text = "", "paul@home.example", "paul@farm.example")
                                     dlg.txtURL.Text = "www.cats.example/paul"
                                     dlg.cmdOK.PerformClick()
                                 Else  ' Find's InputBox
                                     f.Controls.OfType(Of TextBox)().First().Text = quFinds.Dequeue()
                                     f.AcceptButton.PerformClick()
                                 End If
                                 Return True
                             End Function
                ClickToolbar(frm, frm.tbbIndex)
                ' The only message box is the failed Find for O'Brien.
                Assert.Equal({"Sorry, couldn't find a match"}, ans.Messages)
            End Using
            ' Each blank entry is two spaces: a person's empty contact info read before anything
            ' was saved. Paul's saved values appear on the second visit.
            Assert.Equal({"Smith,  Paul", "  ", "Jones,  Mary", "  ", "Smith,  John", "Smith,  Paul", "Smith,  John", "paul@cats.example paul@home.example www.cats.example/paul", "O'Neill,  Sean"}, lstSeen)
            Assert.Equal("2 paul@cats.example paul@home.example www.cats.example/paul|3 paul@cats.example paul@farm.example www.cats.example/paul", Rows("SELECT Id & ' ' & Email1 & ' ' & Email2 & ' ' & WebPage FROM WebAddr ORDER BY Id"))
        End Using
    End Sub

    ''' <summary>Type-ahead and Contact Info for two people, Find, Next and Previous (the name at the
    ''' index's position after each), Contact Info again for the first, Find of names with an apostrophe, and Close.</summary>
    Private Shared Sub IndexSteps(frm As frmIndex4Addr, lstSeen As List(Of String))
        ' Reads the FullName at the index's current binding position, which is what the form's
        ' buttons move.
        Dim fnCurrent As Func(Of String) = Function() CStr(dtIndex.Rows(frm.BindingContext(dtIndex).Position)("FullName"))
        Try
            ' Typing into txtName moves the position to the first name that matches, with no
            ' button pressed.
            For Each strTyped As String In {"Smith, P", "Jones"}
                frm.txtName.Text = strTyped
                lstSeen.Add(fnCurrent())
                frm.cmdContactInfo.PerformClick()
            Next
            frm.cmdFind.PerformClick()
            lstSeen.Add(fnCurrent())
            frm.cmdNext.PerformClick()
            lstSeen.Add(fnCurrent())
            frm.cmdPrevious.PerformClick()
            lstSeen.Add(fnCurrent())
            frm.cmdNext.PerformClick()
            frm.cmdContactInfo.PerformClick()
            frm.cmdFind.PerformClick()
            frm.cmdFind.PerformClick()
            lstSeen.Add(fnCurrent())
        Finally
            ' The close runs in Finally so the modal form ends even if a step throws.
            frm.cmdClose.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub CatsButtonOpensTheSampleFamilyFile()
        Using frm As frmAlbum = NewAlbum("cats"), dlg As New frmOpenAlbumDialog, ans As New DialogAnswerer("OK")
            dlg.Show()
            dlg.cmdCats.PerformClick()
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            ' The only message names felinity.fff.original.
            Assert.Contains("felinity.fff.original", ans.Messages.Single())
            Assert.EndsWith("felinity.fff", frm.Text)
            Assert.Equal("8", Rows("SELECT COUNT(*) FROM Indi"))
            Assert.Equal("Whiskers Tom", Rows("SELECT Surname & ' ' & Trim(GivenName) FROM Indi WHERE Id = 1"))
            cnnFamily.Close()
        End Using
    End Sub
#End Region

#Region "The reader's rules"
    <Fact>
    Public Sub ReaderSplitsLevelIdTagAndValue()
        TestFolder("reader")
        ' One line has leading spaces, and the PLAC has empty parts and a trailing comma.
        Dim rdr As New clsGedcomReader(GedFile("lines.ged", {"0 @I12@ INDI", "   1 NAME John /Smith/", "1 FAMS @F3@", "1 BIRT",
            "2 PLAC Boston,,,,Mass,,USA,", "1 _FA1 Fish", "0 @N7@ NOTE Text of the note"}))
        Dim lstLines As New List(Of String)
        For i As Integer = 1 To 7
            rdr.ReadLine()
            lstLines.Add(rdr.Level & "|" & rdr.XrefId & "|" & rdr.XrefIdString & "|" & rdr.Tag & "|" & rdr.LineValue)
        Next
        ' An @X12@ id gives XrefId 12 and XrefIdString "I12", while a line with no id gives -1 and
        ' an empty string. Leading spaces are ignored, and empty place parts and the trailing
        ' comma are dropped.
        Assert.Equal({"0|12|I12|INDI|", "1|-1||NAME|John /Smith/", "1|-1||FAMS|@F3@", "1|-1||BIRT|",
            "2|-1||PLAC|Boston,Mass,USA", "1|-1||_FA1|Fish", "0|7|N7|NOTE|Text of the note"}, lstLines)
        ' The file has no TRLR, so reading past the last line throws EndOfStreamException.
        Assert.Throws(Of IO.EndOfStreamException)(Sub() rdr.ReadLine())
    End Sub

    <Fact>
    Public Sub ReadNoteJoinsContinuationLines()
        TestFolder("note")
        Dim rdr As New clsGedcomReader(GedFile("note.ged", {"0 @N1@ NOTE First", "1 CONC half", "1 CONT Second line", "2 CONC deeper", "0 TRLR"}))
        rdr.ReadLine()
        ' CONC joins with no space and CONT adds <BR>. The level 2 line is not joined: it ends the
        ' note and is left as the current line.
        Assert.Equal("Firsthalf<BR>Second line", rdr.ReadNote())
        Assert.Equal("2 CONC", rdr.Level & " " & rdr.Tag)
    End Sub

    <Fact>
    Public Sub ProgressStaysWithinTheBarForLfAndCrLfFiles()
        TestFolder("percent")
        For Each strEnd As String In {vbLf, vbCrLf}
            Dim rdr As New clsGedcomReader(GedFile("percent.ged", Enumerable.Repeat("1 NAME A /B/", 50).ToArray(), strEnd))
            For i As Integer = 1 To 50
                rdr.ReadLine()
                ' The share read stays within 0 to 100 after each line and ends at 90 or more, for
                ' both line ends.
                Assert.InRange(rdr.PercentRead, 0, 100)
            Next
            Assert.InRange(rdr.PercentRead, 90, 100)
            Assert.Throws(Of IO.EndOfStreamException)(Sub() rdr.ReadLine())
        Next
    End Sub

    <Fact>
    Public Sub ImportKeepsDateTextButNotCalendarEscapes()
        NewFamilyFile("dates")
        frmAlbumInst = New frmAlbum
        Assert.True(ImportGEDCOM(GedFile("dates.ged", {"0 @I1@ INDI", "1 NAME A /B/", "1 BIRT", "2 DATE ABT 1850",
            "1 CHR", "2 DATE BET 1850 AND 1851", "1 DEAT", "2 DATE @#DJULIAN@ 1 JAN 1700", "0 TRLR"})))
        ' ABT and BET dates keep their text, while the date with a @#DJULIAN@ escape is stored
        ' empty.
        Assert.Equal("ABT 1850|BET 1850 AND 1851|", Rows("SELECT EventDate FROM IndiEvents ORDER BY RecId"))
    End Sub

    ''' <summary>A title after someone else's name parts, and a note that is only digits.</summary>
    <Fact>
    Public Sub ImportKeepsEachPersonsTitleAndNotesOfDigits()
        NewFamilyFile("titles")
        frmAlbumInst = New frmAlbum
        Assert.True(ImportGEDCOM(GedFile("titles.ged", {"0 @I1@ INDI", "1 NAME A /B/", "2 GIVN A", "0 @I2@ INDI", "1 NAME C /D/",
            "1 TITL Dr", "1 NOTE 1850", "0 TRLR"})))
        ' I1's GIVN sub-tag must not give I1 a title, and only I2 gets Dr.
        Assert.Equal("1 |2 Dr", Rows("SELECT Id & ' ' & Title FROM Indi ORDER BY Id"))
        ' A note of only digits is stored as note text linked to person 2, not read as a number.
        Assert.Equal("2 1850", Rows("SELECT I.IndiId & ' ' & N.NoteText FROM Indi2Note I, Notes N WHERE N.NoteRef = I.NoteRef"))
    End Sub

    <Fact>
    Public Sub ExtractIdReadsTheNumberOfAPointer()
        ' Digits are read from the pointer, and @I12-3@ gives 1203. @X5@ gives Int32.MaxValue - 5,
        ' and a pointer with no digits gives -1.
        Assert.Equal({12, 3, 1203, 7, Int32.MaxValue - 5, -1}, {"@I12@", "@F3@", "@I12-3@", "@N7@", "@X5@", "@SUBM@"}.Select(Function(s) ExtractID(s)))
    End Sub
#End Region

End Class
