Imports System.IO
Imports System.Text.RegularExpressions
Imports FamiliaBuilder.modGlobs

''' <summary>
''' Builds small web sites of a family file through the program's own import, setup and build code,
''' and reads the pages back.
''' </summary>
Public Class WebSiteTests
    Inherits FormsTest

    ' Five generations: John+Mary > Peter+Ann (and Rose) > Paul > Tom > Lucy, born 1990 and living.
    Private Const GEDCOM As String = "0 HEAD
0 @I1@ INDI
1 NAME John /Smith/
1 SEX M
1 BIRT
2 DATE 1 JAN 1850
2 PLAC Boston
2 SOUR @S1@
1 DEAT
2 DATE 1920
1 SOUR @S1@
1 NOTE John was a carpenter.
1 FAMS @F1@
0 @I2@ INDI
1 NAME Mary /Jones/
1 SEX F
1 BIRT
2 DATE 12 JUN 1855
2 PLAC Salem
1 DEAT
2 DATE 1930
1 FAMS @F1@
0 @I3@ INDI
1 NAME Peter /Smith/
1 SEX M
1 BIRT
2 DATE 1880
1 DEAT
2 DATE 1950
1 FAMC @F1@
1 FAMS @F2@
0 @I4@ INDI
1 NAME Ann /Brown/
1 SEX F
1 BIRT
2 DATE 1882
1 DEAT
2 DATE 1960
1 FAMS @F2@
0 @I5@ INDI
1 NAME Paul /Smith/
1 SEX M
1 BIRT
2 DATE 1910
1 DEAT
2 DATE 1990
1 FAMC @F2@
1 FAMS @F3@
0 @I6@ INDI
1 NAME Rose /Smith/
1 SEX F
1 BIRT
2 DATE 1883
1 FAMC @F1@
0 @I7@ INDI
1 NAME Tom /Smith/
1 SEX M
1 BIRT
2 DATE 1935
1 DEAT
2 DATE 2000
1 FAMC @F3@
1 FAMS @F4@
0 @I8@ INDI
1 NAME Lucy /Smith/
1 SEX F
1 BIRT
2 DATE 1990
1 FAMC @F4@
0 @F1@ FAM
1 HUSB @I1@
1 WIFE @I2@
1 CHIL @I3@
2 _FREL Adopted
1 CHIL @I6@
1 MARR
2 DATE 1878
2 PLAC Boston
1 SOUR @S2@
0 @F2@ FAM
1 HUSB @I3@
1 WIFE @I4@
1 CHIL @I5@
0 @F3@ FAM
1 HUSB @I5@
1 CHIL @I7@
0 @F4@ FAM
1 HUSB @I7@
1 CHIL @I8@
0 @S1@ SOUR
1 TITL Parish register of Boston
0 @S2@ SOUR
1 TITL Marriage records
0 TRLR
"

    ''' <summary>
    ''' A family file from the GEDCOM above, with two files (one of John and Peter, one of Peter),
    ''' and a setup "Site" whose trees are given as (head, type) pairs; returns its web folder.
    ''' </summary>
    Private Shared Function NewSite(strName As String, ParamArray objTrees As Object()) As String
        ' NewFamilyFile leaves the connection open, and every Sql call below runs on it.
        Dim strFile As String = NewFamilyFile(strName)
        Dim strDir As String = Path.GetDirectoryName(strFile)
        ' The GEDCOM constant has LF line ends, so it is written out with CRLF.
        File.WriteAllText(Path.Combine(strDir, "family.ged"), GEDCOM.Replace(vbLf, vbCrLf))
        strFamFilePathName = strFile
        ' The import runs with frmAlbumInst set and no message boxes allowed, and frmProgressInst
        ' is closed afterwards.
        frmAlbumInst = New FamiliaBuilder.frmAlbum
        Using ans As New DialogAnswerer()
            Assert.True(ImportGEDCOM(Path.Combine(strDir, "family.ged")))
            Assert.Empty(ans.Messages)
        End Using
        frmProgressInst.Close()
        InitWebSiteInfo("Site")
        InitSelectedItemsTable("Site")
        ' Adds the BIRT and DEAT facts from SchemaIndi to the setup's chart items, with "b."
        ' before the item and "in" before the place.
        Sql("INSERT INTO SelectedItems (SetupName, Fact, Label, Type, ShowInChart, BeforeItem, BeforePlace, AfterItem, Private, ItemsTable) " &
            "SELECT 'Site', Num, Label, 'dp', True, 'b.', 'in', ';', False, 'IndiEvents' FROM SchemaIndi WHERE Tag IN ('BIRT', 'DEAT')")
        ' The web address row for person 1 gives the mailto link that the site test looks for.
        Sql("INSERT INTO WebAddr (Id, Email1, Email2, WebPage) VALUES (1, 'john@example.org', '', '')")
        ' Turns on personal pages and hides living people, and writes the site to a "site" folder
        ' beside the family file.
        Sql("UPDATE WebSiteInfo SET PersPages = 1, HideLiving = 1, WebPageFolder = @Folder WHERE SetupName = 'Site'", Path.Combine(strDir, "site"))
        ' objTrees holds (head, type) pairs, so (1, "Outline", 3, "Descendant Tree") runs with i =
        ' 0 and i = 2. After each InitTreeHeads call, the row whose TreeHeadId is still null is
        ' filled, so each pair ends up in its own row.
        For i As Integer = 0 To objTrees.Length - 1 Step 2
            InitTreeHeads("Site")
            Sql("UPDATE TreeHeads SET TreeHeadId = @Id, TreeHeadName = 'Head', GenDisplayType = @Type WHERE TreeHeadId IS NULL", objTrees(i), objTrees(i + 1))
        Next
        ' The program's own tree.gif is stored as both picture and thumbnail for each album entry.
        Dim bytPicture As Byte() = File.ReadAllBytes(Path.Combine(strGraphicsDir, "tree.gif"))
        ' Each entry reads "PicId,Title,persons", with the persons split on ';'. Picture 1 tags
        ' persons 1 and 3; picture 2 tags person 3.
        For Each strPic As String In {"1,Wedding day,1;3", "2,Peter at work,3"}
            Dim strParts As String() = strPic.Split(","c)
            Sql("INSERT INTO AlbumTOC (PicId, Title, Place, PictureDate, PicDescr, PicType, Picture, Thumb, NamesLeft, Rectangle, ModificationDate, EncodPicDate) " &
                "VALUES (@Id, @Title, 'Boston', '1878', 'Taken in the garden', 'gif', @Pic, @Pic, False, False, '2024-01-01', '187800000')", strParts(0), strParts(1), bytPicture)
            For Each strPerson As String In strParts(2).Split(";"c)
                ' @PersId appears twice but binds once, so three markers take the two values.
                Sql("INSERT INTO Pic2Person (PicId, NameNo, PersId, X, Y, Name) VALUES (@PicId, @PersId, @PersId, '10', '10', 'Someone')", strParts(0), strPerson)
            Next
        Next
        Return Path.Combine(strDir, "site")
    End Function

    ''' <summary>Every page of the site, by file name.</summary>
    Private Shared Function ReadSite(strSite As String) As Dictionary(Of String, String)
        ' Only the top folder is read, and "*.htm*" matches both .htm and .html.
        Return Directory.GetFiles(strSite, "*.htm*").ToDictionary(Function(f) Path.GetFileName(f), Function(f) File.ReadAllText(f))
    End Function

    ''' <summary>Builds the setup "Site" with its English captions.</summary>
    Private Shared Sub Build()
        Using frm As New FamiliaBuilder.frmSiteWizard, ans As New DialogAnswerer()
            ' Captions come from the wizard's English texts. The build runs while that form
            ' exists, and any message it shows fails the test.
            frm.LoadLanguage("en")
            BuildWebSite("Site")
            Assert.Empty(ans.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FinishBuildsTheSiteAndBuildsItAgainTheSame()
        ' Outline and CollapsiTree are headed by person 1, and the Descendant Tree by person 3.
        Dim strSite As String = NewSite("website", 1, "Outline", 3, "Descendant Tree", 1, "CollapsiTree")
        ' Person 6 is hidden without offspring, which the later DoesNotContain("Rose") check
        ' confirms.
        Sql("INSERT INTO HiddenIndis (PrimInd, SetupId, IndiId, WithOffspring) SELECT '6_2', SetupId, 6, False FROM WebSiteInfo WHERE SetupName = 'Site'")
        ' Adds the _FREL child relation as a Fam2Child item, so the adopted child shows "Father:
        ' Adopted".
        Sql("INSERT INTO SelectedItems (SetupName, Fact, Label, Type, ShowInChart, BeforeItem, BeforePlace, AfterItem, Private, ItemsTable) " &
            "SELECT 'Site', Num, Label, 'r', True, 'Father:', '', '', False, 'Fam2Child' FROM SchemaIndi WHERE FTMFact = '_FREL'")
        Build()
        Dim dicPages As Dictionary(Of String, String) = ReadSite(strSite)
        Assert.True(dicPages.ContainsKey("index.html"))
        For Each kvp As KeyValuePair(Of String, String) In dicPages
            ' A file with two or no <HTML> tags would be a broken or doubled page.
            Assert.True(Regex.Matches(kvp.Value, "<HTML>").Count = 1, kvp.Key & " holds one page")
            ' Each page, picture and anchor that a page points at, and each source page it opens
            For Each m As Match In Regex.Matches(kvp.Value, "(?:HREF|SRC) ?= ?[""'](?![a-z]+:)([^""'#]*)#?([^""']*)[""']|showSource\('(\w+)'\)", RegexOptions.IgnoreCase)
                ' The regex skips targets with a scheme such as mailto:. showSource('X') must have
                ' Sources_X.html, and an empty path such as "#1_I" points into the page itself. An
                ' anchor part must exist in the target as NAME= or ID=.
                Dim strTarget As String = Path.Combine(strSite, If(m.Groups(3).Success, "Sources_" & m.Groups(3).Value & ".html", If(m.Groups(1).Value = "", kvp.Key, m.Groups(1).Value)))
                Assert.True(File.Exists(strTarget), kvp.Key & " links to " & m.Value)
                If m.Groups(2).Value <> "" Then Assert.Matches("(NAME|ID)=""" & m.Groups(2).Value & """", File.ReadAllText(strTarget))
            Next
        Next
        Dim strAll As String = String.Join(vbLf, dicPages.Values)
        ' "12 June 1855" shows the GEDCOM's "12 JUN 1855" written out in full.
        For Each strSeen As String In {"Descendants of", "John Smith", "Peter Smith", "Tom Smith", "1850", "Boston", "John was a carpenter.", "mailto:john@example.org", "Parish register of Boston", "Marriage records", "Wedding day", "Taken in the garden", "Father: Adopted", "12 June 1855"}
            Assert.Contains(strSeen, strAll)
        Next
        ' Rose is hidden and Lucy, born 1990, is living with HideLiving set, so neither name
        ' appears anywhere.
        Assert.DoesNotContain("Rose", strAll)
        Assert.DoesNotContain("Lucy", strAll)
        ' A second build over the first must give exactly the same files and text.
        Build()
        Assert.Equal(dicPages, ReadSite(strSite))
    End Sub

    <Fact>
    Public Sub TheIndexOfNamesListsThePeopleOfTheTreesByFirstLetterOrOnOnePage()
        Dim strSite As String = NewSite("websiteindex", 1, "Outline")
        Sql("INSERT INTO HiddenIndis (PrimInd, SetupId, IndiId, WithOffspring) SELECT '6_2', SetupId, 6, False FROM WebSiteInfo WHERE SetupName = 'Site'")
        Build()
        Dim dicPages As Dictionary(Of String, String) = ReadSite(strSite)
        Assert.Contains("<A HREF=""IndexOfNames.html"" TARGET=""frmCenter"" TITLE=""Index of names"">Index</A>", dicPages("topright.html"))
        ' strNames joins the first cell of each table row with "|".
        Dim strNames = Function(strPage As String) String.Join("|", Regex.Matches(dicPages(strPage), "<TR><TD>([^<]*)</TD>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
        ' There is one page per first letter, in letter order: B on IndexOfNames.html, J on _2 and
        ' S on _3, with the Smiths sorted by given name. Hidden Rose and living Lucy are not
        ' listed.
        Assert.Equal({"Brown, Ann", "Jones, Mary", "Smith, John|Smith, Paul|Smith, Peter|Smith, Tom"}, {strNames("IndexOfNames.html"), strNames("IndexOfNames_2.html"), strNames("IndexOfNames_3.html")})
        Assert.Contains("<A HREF=""IndexOfNames.html"">B</A> <A HREF=""IndexOfNames_2.html"">J</A> <A HREF=""IndexOfNames_3.html"">S</A>", dicPages("IndexOfNames_2.html"))
        ' An entry shows the birth year and links to its person's anchor "1_I" on the Outline
        ' page.
        Assert.Matches("Smith, John</TD><TD>[^<]*1850.*Outline_2_1.html#1_I", dicPages("IndexOfNames_3.html"))
        ' With letters off, all six names fall on one page and no _2 page is written.
        Sql("UPDATE WebSiteInfo SET IndexByFirstLetters = False")
        Build()
        dicPages = ReadSite(strSite)
        Assert.Equal("Brown, Ann|Jones, Mary|Smith, John|Smith, Paul|Smith, Peter|Smith, Tom", strNames("IndexOfNames.html"))
        Assert.False(dicPages.ContainsKey("IndexOfNames_2.html"))
    End Sub

    <Fact>
    Public Sub CancelStopsTheBuildBeforeItsIndex()
        Dim strSite As String = NewSite("websitecancel", 1, "Outline")
        ' The WinForms timer ticks on the UI thread, so Cancel is clicked while the build runs.
        ' Neither index.html nor a person page is written.
        Using tmrCancel As New Timer With {.Interval = 1}
            AddHandler tmrCancel.Tick, Sub() frmProgressInst.cmdCancel.PerformClick()
            tmrCancel.Start()
            Build()
        End Using
        Assert.False(File.Exists(Path.Combine(strSite, "index.html")))
        Assert.False(File.Exists(Path.Combine(strSite, "PersPage_1.html")))
    End Sub

    <Fact>
    Public Sub ViewMyWebPagesOpensABuiltSiteAndRefusesOneNotBuilt()
        Dim strSite As String = NewSite("websiteview", 1, "Outline")
        Dim strUrl As String = Nothing
        Dim blnChosen As Boolean
        Build()
        Using ans As New DialogAnswerer()
            ' OnForm sees each form as it is shown and returns True for the ones it handles.
            ans.OnForm = Function(frm)
                             If TypeOf frm Is FamiliaBuilder.frmWebBrowser Then
                                 strUrl = CType(frm, FamiliaBuilder.frmWebBrowser).webWindow.LocationURL
                                 frm.Close()
                                 Return True
                             End If
                             Dim frmSelect As FamiliaBuilder.frmSelectSetup4Browser = TryCast(frm, FamiliaBuilder.frmSelectSetup4Browser)
                             If frmSelect Is Nothing OrElse blnChosen Then Return False
                             blnChosen = True
                             ' The setups in name order: Default (not built), then Site
                             frmSelect.BeginInvoke(Sub()
                                                       For i As Integer = 0 To 1
                                                           frmSelect.lbxSetups.SelectedIndex = i
                                                           frmSelect.cmdOK.PerformClick()
                                                       Next
                                                       frmSelect.cmdCancel.PerformClick()
                                                   End Sub)
                             Return True
                         End Function
            frmAlbumInst.mnuViewMyWebPages_Click(Nothing, Nothing)
            ' Only the unbuilt Default setup gives a message.
            Assert.Equal({"Your web pages are not yet created.  To create them, use Web > Create Web Pages."}, ans.Messages)
        End Using
        ' The browser is opened on the built site's index as a file URL.
        Assert.Equal("file://" & strSite & "/index.html", strUrl)
    End Sub

    <Fact>
    Public Sub TreePagesHoldTheirNumberOfGenerations()
        Dim strSite As String = NewSite("websitegens", 1, "Outline", 1, "Descendant Tree")
        ' Living people are shown here, so the 1990 descendant appears on the continuation page.
        Sql("UPDATE WebSiteInfo SET MaxGenOnPage = 3, HideLiving = 0")
        Build()
        ' Paul, of the third generation, ends the first page and heads the next.
        For Each strTree As String In {"Outline_2_", "DescTree_3_"}
            Dim strFirst As String = File.ReadAllText(Path.Combine(strSite, strTree & "1.html"))
            ' Both tree kinds continue on page 5, which the first page links to.
            Dim strNext As String = File.ReadAllText(Path.Combine(strSite, strTree & "5.html"))
            Assert.Contains("Paul Smith", strFirst)
            Assert.Contains(strTree & "5.html", strFirst)
            Assert.DoesNotContain("Tom Smith", strFirst)
            Assert.Contains("Tom Smith", strNext)
            Assert.Contains("Lucy Smith", strNext)
        Next
    End Sub

    <Fact>
    Public Sub TreesLeaveOutTheHiddenAndThoseUnderThePrivacyAge()
        Dim strSite As String = NewSite("websitehidden", 1, "Outline", 1, "Descendant Tree", 1, "CollapsiTree")
        ' Peter hidden with his spouse and offspring; Lucy (born 1990) is living.
        Sql("INSERT INTO HiddenIndis (PrimInd, SetupId, IndiId, WithOffspring) SELECT '3_2', SetupId, 3, True FROM WebSiteInfo WHERE SetupName = 'Site'")
        Build()
        Dim strAll As String = String.Join(vbLf, ReadSite(strSite).Values)
        ' Rose is a child of family F1, not of Peter, so she stays while Peter, his wife and his
        ' whole line go.
        Assert.Contains("Rose Smith", strAll)
        For Each strName As String In {"Peter", "Ann", "Paul", "Tom", "Lucy"}
            Assert.DoesNotContain(strName, strAll)
        Next
        ' With a privacy age of 20 years, Lucy is no longer private.
        Sql("DELETE FROM HiddenIndis")
        ' This also removes person 6's hiding, and her name is not checked again.
        Sql("UPDATE WebSiteInfo SET MaxPrivacyAge = 20")
        Build()
        Dim dicPages As Dictionary(Of String, String) = ReadSite(strSite)
        For Each strTree As String In {"Outline_", "DescTree_", "CTree_"}
            ' Each tree kind must show her on at least one of its pages.
            Assert.Contains(dicPages, Function(kvp) kvp.Key.StartsWith(strTree) AndAlso kvp.Value.Contains("Lucy Smith"))
        Next
        ' With his only wife hidden, John still heads his descendant tree, alone.
        Sql("INSERT INTO HiddenIndis (PrimInd, SetupId, IndiId, WithOffspring) SELECT '2_2', SetupId, 2, False FROM WebSiteInfo WHERE SetupName = 'Site'")
        Build()
        ' Anchor "1_I" marks person 1 as he appears on the descendant tree page.
        Assert.Contains(ReadSite(strSite), Function(kvp) kvp.Key.StartsWith("DescTree_") AndAlso kvp.Value.Contains("<A NAME=""1_I""></A>"))
    End Sub

End Class
