' Builds one person's display data for a generated family web site from a family database, and
' writes that person's photo-list page and e-mail and web-page links. The constructor fills
' everything else: it works out privacy first, because privacy limits which setup items are read,
' then walks those items in DbId order. As it goes it adds name parts to the chart name, adds
' event and relationship text to the after-name line, and stores one clsFact per event in the
' person dictionary. The read-only properties return that state afterwards. The link builders run
' their own queries on the shared cnnFamily connection and fill HTML templates from strHtmlDir.
Imports System.IO
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

''' <summary>
''' Holds one individual's data for the life of the object; nothing here changes after the
''' constructor except strName4Index, which Name4Index rebuilds on each read.
''' </summary>
Public Class clsIndiInfo
    ''' <summary>
    ''' The chart name, made from name-part items flagged ShowInChart; each part is added after a
    ''' space, so a non-empty value starts with one.
    ''' </summary>
    Private strName As String = ""
    ''' <summary>
    ''' Event and relationship text shown after the name; like strName it gains a leading space for
    ''' each piece added.
    ''' </summary>
    Private strAfterName As String = ""
    Private strName4Index As String = ""
    ''' <summary>
    ''' Gets the same name parts as strName, but regardless of ShowInChart.
    ''' </summary>
    Private strName4PersPage As String = ""
    ''' <summary>
    ''' Every event and relationship fact, keyed by the SelectedItems DbId; AddNonUnique lets one
    ''' key hold several facts, such as two residence events.
    ''' </summary>
    Private dicPersInfo As NUKDictionary
    ''' <summary>
    ''' Set once, before any query that depends on it, because it decides whether private
    ''' SelectedItems rows are loaded.
    ''' </summary>
    Private blnPrivacyApplies As Boolean
    Private drIndi As DataRow
    ''' <summary>
    ''' The setup's SelectedItems rows after the privacy filter, kept so derived classes can read
    ''' them through SelectedItemsTable.
    ''' </summary>
    Private dtSelectedItems As DataTable
    Private intId As Integer
    ''' <summary>
    ''' Point at the last matching Birth or Death fact seen in the loop; they stay Nothing when the
    ''' setup has no such item or the person has no such event.
    ''' </summary>
    Private fBirth, fDeath As clsFact

    ''' <summary>
    ''' Needs cnnFamily open, because each query here runs on it. If the Id has no Indi row, Rows(0)
    ''' throws and no object is built.
    ''' </summary>
    Sub New(ByVal intIndiId As Integer, ByVal strSetupName As String)
        Dim strSelectIndiInfo As String
        Dim acmDAIndi, acmDAIndiEvents, acmDASelectedItems As OleDbDataAdapter
        Dim acmCmd4Indi, acmCmd4IndiEvents, acmCmd4SelectedItems As OleDbCommand
        Dim dstIndi, dstIndiEvents, dstSelectedItems As DataSet
        Dim dtIndi, dtIndiEvents As DataTable
        Dim dvIndiEvents As DataView

        intId = intIndiId
        dicPersInfo = New NUKDictionary
        ' Must run before the SelectedItems query below, which binds Not blnPrivacyApplies as a
        ' parameter.
        blnPrivacyApplies = _PrivacyApplies(intIndiId)

        ' The Trim calls run in the database, so every name part read later from drIndi already
        ' has no outer spaces.
        strSelectIndiInfo = "SELECT Trim(Title)" _
                            + " AS Title, Trim(GivenName)" _
                            + " AS GivenName, Trim(Alias)" _
                            + " AS Alias, Trim(SurnPrefix)" _
                            + " AS SurnPrefix, Trim(Surname)" _
                            + " AS Surname, Trim(Suffix)" _
                            + " AS Suffix, Trim(Sex)" _
                            + " As Sex, FAMC FROM Indi" _
                            + " WHERE Id = @IndiId"
        acmCmd4Indi = New OleDbCommand(strSelectIndiInfo, cnnFamily)
        acmCmd4Indi.Parameters.Add("@IndiId", intIndiId)
        dstIndi = New DataSet()
        acmDAIndi = New OleDbDataAdapter()
        acmDAIndi.SelectCommand = acmCmd4Indi
        acmDAIndi.Fill(dstIndi, "indi")
        dtIndi = dstIndi.Tables("indi")
        ' Only the first row is used; one Indi row per Id is expected.
        drIndi = dtIndi.Rows(0)

        ' Loads all of this person's events once; the loop below narrows them per fact type with a
        ' DataView filter, not a new query.
        strSelectIndiInfo = "SELECT RecId, Fact, Trim(EventDate)" _
                            + " AS EventDate, Trim(EventPlace)" _
                            + " AS EventPlace FROM IndiEvents" _
                            + " WHERE IndiEvents.Id = @IndiId "
        acmCmd4IndiEvents = New OleDbCommand(strSelectIndiInfo, cnnFamily)
        acmCmd4IndiEvents.Parameters.Add("@IndiId", intIndiId)
        dstIndiEvents = New DataSet()
        acmDAIndiEvents = New OleDbDataAdapter()
        acmDAIndiEvents.SelectCommand = acmCmd4IndiEvents
        acmDAIndiEvents.Fill(dstIndiEvents, "indievents")
        dtIndiEvents = dstIndiEvents.Tables("indievents")
        ' A separate DataView over the event table, so setting RowFilter does not change the table
        ' itself.
        dvIndiEvents = New DataView()
        dvIndiEvents.Table = dtIndiEvents

        ' The IN list keeps all rows when privacy does not apply (False, True) and only
        ' non-private rows when it does (False, False). ORDER BY DbId sets the order in which name
        ' parts and after-name text are joined.
        strSelectIndiInfo = "SELECT * FROM SelectedItems" _
                            + " WHERE SetupName = @SetupName" _
                            + " AND Private IN (False, @PrivacyDoesNotApply)" _
                            + " ORDER BY DbId"
        acmCmd4SelectedItems = New OleDbCommand(strSelectIndiInfo, cnnFamily)
        acmCmd4SelectedItems.Parameters.Add("@SetupName", strSetupName)
        ' OleDb binds parameters by position, not by name, so the two Add calls must stay in the
        ' same order as the placeholders in the SQL.
        acmCmd4SelectedItems.Parameters.Add("@PrivacyDoesNotApply", Not blnPrivacyApplies)
        dstSelectedItems = New DataSet()
        acmDASelectedItems = New OleDbDataAdapter()
        acmDASelectedItems.SelectCommand = acmCmd4SelectedItems
        acmDASelectedItems.Fill(dstSelectedItems, "selitems")
        dtSelectedItems = dstSelectedItems.Tables("selitems")

        Dim intEventIndex, intFAMC As Integer
        Dim strShownName, strEventDate, strEventPlace, strLine As String
        Dim cmdFAMC As OleDbCommand
        Dim rdrFAMC As OleDbDataReader
        Dim fchChild As clsFact
        Dim strFRel, strRelLine, strMRel As String
        Dim drSelectedItem As DataRow
        Dim drvEvent As DataRowView

        ' Each selected item is handled by its ItemsTable: Indi gives name parts, IndiEvents gives
        ' dated facts, and Fam2Child gives parent relationships. Rows with any other ItemsTable
        ' value are skipped.
        For Each drSelectedItem In dtSelectedItems.Rows
            ' NamePartNames turns the item's Fact number into an Indi column name. A DBNull column
            ' gives "" from ToString, so missing name parts are skipped without producing stray
            ' spaces.
            If Trim(drSelectedItem("ItemsTable")) = "Indi" _
            AndAlso drIndi.Item(NamePartNames(CInt(drSelectedItem("Fact")))).ToString <> "" Then
                ' With BeforeItem "(", a column value Smith and AfterItem ")", the shown part is
                ' "(Smith)"; the pieces are joined with no spaces between them.
                strShownName = Trim(drSelectedItem("BeforeItem")) _
                                & Trim(drIndi.Item(NamePartNames(CInt(drSelectedItem("Fact"))))) _
                                & Trim(drSelectedItem("AfterItem"))

                ' Parts not shown in the chart still go into the personal-page name below.
                If CBool(drSelectedItem("ShowInChart")) Then
                    strName = strName & " " & strShownName
                End If

                strName4PersPage = strName4PersPage & " " & strShownName
            ElseIf Trim(drSelectedItem("ItemsTable")) = "IndiEvents" Then
                ' Selects the events whose Fact matches this item's Fact, so a person with two
                ' events of one type yields two facts under the same DbId.
                dvIndiEvents.RowFilter = "Fact = " & drSelectedItem("Fact")
                For intEventIndex = 0 To dvIndiEvents.Count - 1
                    drvEvent = dvIndiEvents.Item(intEventIndex)

                    ' Reset for each event, so a null field never carries over a value from the
                    ' previous event.
                    strEventDate = Nothing
                    strEventPlace = Nothing

                    ' Only the date goes through TranslateDate; the place is used as stored,
                    ' already trimmed by the query.
                    If Not IsDBNull(drvEvent("EventDate")) Then
                        strEventDate = TranslateDate(drvEvent("EventDate"))
                    End If
                    If Not IsDBNull(drvEvent("EventPlace")) Then
                        strEventPlace = drvEvent("EventPlace")
                    End If

                    strLine = ""

                    ' In VB a Nothing string equals "", so an event with neither date nor place
                    ' adds nothing to the after-name text and gets an empty line in its fact.
                    If CBool(drSelectedItem("ShowInChart")) AndAlso (strEventDate <> "" Or strEventPlace <> "") Then
                        strLine = Trim(drSelectedItem("BeforeItem"))

                        ' With BeforeItem "b.", date D, BeforePlace "in", place Leeds and
                        ' AfterItem ";", the line becomes "b. D in Leeds;".
                        If strEventDate <> "" Then
                            strLine = strLine & " " & strEventDate
                        End If

                        If strEventPlace <> "" Then
                            strLine = strLine & " " & Trim(drSelectedItem("BeforePlace")) & " " & strEventPlace
                        End If

                        ' AfterItem is added with no space before it, so a closing mark sits right
                        ' after the place or date.
                        strLine = strLine & Trim(drSelectedItem("AfterItem"))

                        strAfterName = strAfterName & " " & strLine
                    End If

                    ' The fact is built even when strLine is empty, so items hidden from the chart
                    ' can still show on the personal page through PersInfo.
                    fchChild = New clsFact(drvEvent("RecId"), strEventDate, strEventPlace, _
                                           strLine, Trim(drSelectedItem("Label")), "IndiEvents")

                    ' The label text picks which fact backs the Birth and Death properties; with
                    ' several matching events, the last one in view order wins.
                    If Trim(drSelectedItem("Label")) = "Birth" Then
                        fBirth = fchChild
                    ElseIf Trim(drSelectedItem("Label")) = "Death" Then
                        fDeath = fchChild
                    End If

                    ' Stored under the setup item's DbId, so callers can find facts in setup
                    ' order.
                    dicPersInfo.AddNonUnique(drSelectedItem("DbId"), fchChild)
                Next
            ElseIf Trim(drSelectedItem("ItemsTable")) = "Fam2Child" Then
                ' Stays Nothing unless the item's label and a non-empty relationship value match;
                ' that is what decides whether anything is added below.
                strRelLine = Nothing
                ' This query runs once for each Fam2Child item, and only the first matching family
                ' row is read.
                strSelectIndiInfo = "SELECT RecId, [_FREL] AS FRel, [_MREL]" _
                                    + " AS MRel FROM Fam2Child" _
                                    + " WHERE ChildId = @ChildId"
                cmdFAMC = New OleDbCommand(strSelectIndiInfo, cnnFamily)
                cmdFAMC.Parameters.Add("@ChildId", intIndiId)
                ' A DataReader on cnnFamily; the Finally below closes it so the next command on
                ' this connection can run.
                rdrFAMC = cmdFAMC.ExecuteReader
                Try
                ' A person with no Fam2Child row adds nothing for this item.
                If rdrFAMC.Read Then
                    intFAMC = CInt(rdrFAMC("RecId"))
                    strFRel = Trim(rdrFAMC.GetString(rdrFAMC.GetOrdinal("FRel")))
                    strMRel = Trim(rdrFAMC.GetString(rdrFAMC.GetOrdinal("MRel")))

                    ' Each relationship item picks the father or mother value by its exact Label
                    ' text; any other label adds nothing.
                    If Trim(drSelectedItem("Label")) = "Relationship to Father" _
                    AndAlso strFRel <> "" Then
                        strRelLine = Trim(drSelectedItem("BeforeItem")) & " " & strFRel _
                                  & " " & Trim(drSelectedItem("AfterItem"))
                    ElseIf Trim(drSelectedItem("Label")) = "Relationship to Mother" _
                    AndAlso strMRel > "" Then
                        ' Unlike event lines, BeforeItem and AfterItem are joined to the value
                        ' with spaces here.
                        strRelLine = Trim(drSelectedItem("BeforeItem")) & " " & strMRel _
                                  & " " & Trim(drSelectedItem("AfterItem"))
                    End If
                    ' The fact uses the family link RecId instead of an event RecId and has empty
                    ' date and place.
                    If strRelLine IsNot Nothing Then
                        strAfterName = strAfterName & " " & strRelLine
                        dicPersInfo.AddNonUnique(drSelectedItem("DbId"), _
                                                 New clsFact(intFAMC, "", "", strRelLine, _
                                                             Trim(drSelectedItem("Label")), _
                                                             "IndiEvents"))
                    End If
                End If
                Finally
                ' Closed in Finally so that a failed read still frees the connection for later
                ' queries.
                rdrFAMC.Close()
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when all four hold: there is a birth date, there is no death date or
    ''' place, the birth date ends in a four-digit year, and the current year is at most that year
    ''' plus intMaxPrivacyAge. Any missing or unreadable data gives False.
    ''' </summary>
    Private Function _PrivacyApplies(ByVal intIndiId As Integer) As Boolean
        Dim strSelectDates As String
        Dim cmdDates As OleDbCommand
        Dim rdrDates As OleDbDataReader
        Dim strBirthDate, strDeathDate, strDeathPlace, strYear As String
        Dim intYearNum, intCurrentYear As Integer

        ' Joins to SchemaIndi so events are found by their schema label ("Birth", "Death") rather
        ' than by a fixed fact number.
        strSelectDates = "SELECT Trim(IndiEvents.EventDate)" _
                         + " AS EventDate, Trim(IndiEvents.EventPlace)" _
                         + " AS EventPlace FROM IndiEvents, SchemaIndi" _
                         + " WHERE IndiEvents.Id = @IndiId" _
                         + " AND IndiEvents.Fact = SchemaIndi.Num" _
                         + " AND Trim(SchemaIndi.Label) = @Label"
        cmdDates = New OleDbCommand(strSelectDates, cnnFamily)
        cmdDates.Parameters.Add("@IndiId", intIndiId)
        ' Declared with a type and no value so the same command can be run twice, once per label.
        cmdDates.Parameters.Add("@Label", OleDbType.VarWChar, 100)
        cmdDates.Parameters("@Label").Value = "Birth"
        rdrDates = cmdDates.ExecuteReader
        ' Read on an empty result returns False; HasRows then guards the access. Only the first
        ' matching birth row counts.
        rdrDates.Read()
        ' A null birth date leaves strBirthDate as Nothing, which equals "" and makes the function
        ' return False below.
        If rdrDates.HasRows AndAlso Not rdrDates.IsDBNull(0) Then
            strBirthDate = rdrDates.GetString(0)
        End If
        rdrDates.Close()

        cmdDates.Parameters("@Label").Value = "Death"
        rdrDates = cmdDates.ExecuteReader
        rdrDates.Read()
        ' Death date and place are checked separately; either one alone proves the person is dead.
        If rdrDates.HasRows Then
            If Not rdrDates.IsDBNull(0) Then
                strDeathDate = rdrDates.GetString(0)
            End If
            If Not rdrDates.IsDBNull(1) Then
                strDeathPlace = rdrDates.GetString(1)
            End If
        End If
        rdrDates.Close()

        ' A missing birth date, or any sign of death, turns privacy off.
        If strBirthDate = "" OrElse _
            (strDeathDate <> "" Or strDeathPlace <> "") Then
            Return False
        End If

        ' The year is taken from the last four characters, so a date such as "ABT D" is used only
        ' when it ends in digits. Shorter or non-numeric endings fail the Like test and return
        ' False.
        strYear = Right(strBirthDate, 4)
        If Not strYear Like "####" Then
            Return False
        End If

        intYearNum = CInt(strYear)
        intCurrentYear = Year(Today)

        ' With intMaxPrivacyAge 100 and birth year Y, privacy holds through year Y + 100 and ends
        ' once the current year passes it.
        If intCurrentYear > intYearNum + intMaxPrivacyAge _
        Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Format is "Surname, GivenName SurnPrefix Suffix, Title"; for Surname Smith, GivenName John,
    ''' SurnPrefix van, Suffix Jr and Title Dr it gives "Smith, John van Jr, Dr". Empty parts add no
    ''' separator, but the ", " after the surname is always present.
    ''' </summary>
    Public ReadOnly Property Name4Index() As String
        Get
            Dim strTitle, strSuffix, strSurnPrefix As String
            Dim strPrefix4Index, strSuffix4Index As String

            With drIndi
                strTitle = .Item("Title").ToString
                If strTitle <> "" Then
                    strPrefix4Index = ", " & strTitle
                Else
                    strPrefix4Index = ""
                End If

                strSuffix = .Item("Suffix").ToString
                If strSuffix <> "" Then
                    strSuffix4Index = " " & strSuffix
                Else
                    strSuffix4Index = ""
                End If

                strSurnPrefix = .Item("SurnPrefix").ToString
                If strSurnPrefix <> "" Then
                    strSurnPrefix = " " & strSurnPrefix
                Else
                    strSurnPrefix = ""
                End If

                ' Rebuilt on each read from drIndi, so it does not depend on the setup items or
                ' privacy.
                strName4Index = .Item("Surname").ToString() _
                                & ", " _
                                & .Item("GivenName").ToString() _
                                & strSurnPrefix _
                                & strSuffix4Index _
                                & strPrefix4Index
            End With

            ' Also stored in strName4Index, overwriting the value from any earlier read.
            Return strName4Index
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property

    Public Overridable ReadOnly Property AfterName() As String
        Get
            Return strAfterName
        End Get
    End Property

    Public ReadOnly Property PrivacyApplies() As Boolean
        Get
            Return blnPrivacyApplies
        End Get
    End Property

    Public Overridable ReadOnly Property PersInfo() As NUKDictionary
        Get
            Return dicPersInfo
        End Get
    End Property

    Protected ReadOnly Property SelectedItemsTable() As DataTable
        Get
            Return dtSelectedItems
        End Get
    End Property

    Public ReadOnly Property Id() As Integer
        Get
            Return intId
        End Get
    End Property

    ''' <summary>
    ''' A null FAMC column gives -1, so callers can test for a missing parent family without
    ''' handling DBNull.
    ''' </summary>
    Public ReadOnly Property FAMC() As Integer
        Get
            With drIndi
                If IsDBNull(.Item("FAMC")) Then
                    Return -1
                Else
                    Return .Item("FAMC")
                End If
            End With
        End Get
    End Property

    Public ReadOnly Property Sex() As String
        Get
            Return drIndi.Item("Sex").ToString
        End Get
    End Property

    ''' <summary>
    ''' Nothing when no Birth-labelled item matched an event in the constructor.
    ''' </summary>
    Public ReadOnly Property Birth() As clsFact
        Get
            Return fBirth
        End Get
    End Property

    Public ReadOnly Property Death() As clsFact
        Get
            Return fDeath
        End Get
    End Property

    ''' <summary>
    ''' Returns "" for a person with no pictures, a link to the one picture page for exactly one, or
    ''' a link to a list page for two or more. The list page is written into strExportDir only when
    ''' that directory is given and the page does not already exist; the link is returned in both
    ''' cases.
    ''' </summary>
    Public Function MakeLink2Photos(ByVal strExportDir As String) As String
        Dim blnForCategories As Boolean
        Dim line, strJohnSmith As String
        ' Each double quote in the name is replaced by this text, which ends a double-quoted
        ' string, adds a quote inside single quotes, and reopens the string. The escaped name is
        ' then used in the list caption and passed to PutThumb.
        Dim strQuote As String = """+'""'+"""
        ' Uses the chart name built by the constructor, not the index name.
        Dim strEscapedName As String = Replace(Me.strName, """", strQuote)
        Dim strSelectTOCRows As String
        Dim acmDA4Album As OleDbDataAdapter
        Dim acmCmd4Album As OleDbCommand
        Dim dstAlbum As DataSet
        Dim dtAlbum As DataTable
        Dim dvAlbum As DataView

        ' The LEFT JOIN keeps pictures with no category. Rows without a Picture value are dropped,
        ' so they count neither toward the link choice nor toward the list.
        strSelectTOCRows = "SELECT AlbumTOC.*, Categories.Category FROM " & _
                                    "((Pic2Person INNER JOIN AlbumTOC " & _
                                    "ON Pic2Person.PicId = AlbumTOC.PicId)  " & _
                                    "LEFT JOIN Categories " & _
                                    " ON AlbumTOC.CategoryId = Categories.DbId) " & _
                                    "WHERE Pic2Person.PersId = @PersId " & _
                                    "AND NOT IsNull (AlbumToc.Picture) " & _
                                    "ORDER BY AlbumTOC.PicId"

        acmCmd4Album = New OleDbCommand(strSelectTOCRows, cnnFamily)
        acmCmd4Album.Parameters.Add("@PersId", intId)
        acmDA4Album = New OleDbDataAdapter()
        acmDA4Album.SelectCommand = acmCmd4Album
        dstAlbum = New DataSet
        acmDA4Album.Fill(dstAlbum, "Album")
        dtAlbum = dstAlbum.Tables("Album")

        dvAlbum = dtAlbum.DefaultView
        ' Filters DefaultView only; dtAlbum.Rows and its count below still hold every row.
        dvAlbum.RowFilter = "ISNULL(CategoryId, -1) <> -1"
        If dvAlbum.Count > 0 Then
            blnForCategories = True
        Else
            blnForCategories = False
        End If

        ' The row count picks the link form: none, a single picture page, or a list page.
        Select Case dtAlbum.Rows.Count
            Case 0
                MakeLink2Photos = ""
            ' With one picture the link goes straight to PicPage<PicId>.html, and no list page or
            ' thumbnail is written.
            Case 1
                MakeLink2Photos = "<A HREF=""" _
                                    & "PicPage" _
                                    & dtAlbum.Rows(0).Item("PicId") _
                                    & ".html" _
                                    & """>" _
                                    & "<IMG SRC=""graphics/photo.gif"" TITLE=""" _
                                    & dicCaptions.Item("FILEWITHTHISPERSON") _
                                    & """ ALIGN=""ABSMIDDLE"" VSPACE=""0"" BORDER=""0"">" _
                                    & "</A>"
            ' The list file is named after this person's Id, so each person has one list page.
            Case Else
                Dim strPicList As String = _
                                    strExportDir & "\" _
                                    & "PicList" _
                                    & intId _
                                    & ".html"

                'If the file already exists, its rows reflect the same person's
                'files, sorted in a different order.

                If strExportDir <> "" And Not File.Exists(strPicList) Then
                    ' The $JohnSmith placeholder in the caption is filled with the escaped chart
                    ' name.
                    strJohnSmith = Replace( _
                                        dicCaptions.Item("LISTOFFILESWITHJOHNSMITH"), _
                                        "$JohnSmith", _
                                        strEscapedName _
                                        )

                    ' Both streams are closed in the Finally below, even if a template line or a
                    ' row fails.
                    Dim srTemplate As New StreamReader( _
                                    strHtmlDir & "\piclisttop.html")
                    Dim swNewPage As New StreamWriter(strPicList, False)
                    Try

                    line = srTemplate.ReadLine
                    While Not line Is Nothing
                        line = Replace(line, "$IndiId", intId)
                        line = Replace(line, "$CellFg", strCellFg)
                        line = Replace(line, "$CellBg", strCellBg)
                        line = Replace(line, "$FontFamily", Trim(drvWebSiteInfo("FontFamily")))
                        line = Replace(line, "$ListOfFiles", strJohnSmith)
                        line = Replace(line, "$ClickFileID", dicCaptions.Item("CLICKFILEID"))
                        line = Replace(line, "$Click2SortBy", dicCaptions.Item("CLICK2SORTBY"))
                        line = Replace(line, "$ShowThumbnails", dicCaptions.Item("SHOWTHUMBNAILS"))
                        line = Replace(line, "$Id", dicCaptions.Item("ID"))
                        line = Replace(line, "$Category", dicCaptions.Item("CATEGORY"))
                        line = Replace(line, "$FileType", dicCaptions.Item("FILETYPE"))
                        line = Replace(line, "$Date", dicCaptions.Item("DATE"))
                        line = Replace(line, "$Location", dicCaptions.Item("LOCATION"))
                        line = Replace(line, "$Title", dicCaptions.Item("TITLE"))

                        'If the setup file has no categories
                        If blnForCategories Or InStr(line, "FORCATEGORIES") = 0 Then
                            ' Template lines holding the FORCATEGORIES marker are dropped when no
                            ' row has a category, so the header lacks the category column just as
                            ' the data rows do.
                            swNewPage.WriteLine(line)
                        End If

                        line = srTemplate.ReadLine
                    End While

                    srTemplate.Close()

                    Dim drAlbum As DataRow
                    Dim strCategory, strPictureDate, strPlace, strTitle, strFileType, strMediaType As String
                    Dim objThumb As StreamWriter
                    Dim intRowIndex As Integer

                    ' Rows are written in PicId order from the query; the one-based position is
                    ' passed to PutThumb.
                    For intRowIndex = 0 To dtAlbum.Rows.Count - 1
                        drAlbum = dtAlbum.Rows(intRowIndex)

                        'Get a value into strCategory
                        If IsDBNull(drAlbum.Item("Category")) _
                        OrElse drAlbum.Item("Category").ToString.Trim = "" Then
                            ' Empty values become &nbsp; so the table cell still renders with
                            ' content.
                            strCategory = "&nbsp;"
                        Else
                            strCategory = drAlbum.Item("Category").ToString.Trim
                        End If

                        'Get a value into strPictureDate
                        If IsDBNull(drAlbum.Item("PictureDate")) _
                        OrElse drAlbum.Item("PictureDate").ToString.Trim = "" Then
                            strPictureDate = "&nbsp;"
                        Else
                            strPictureDate = TranslateDate(drAlbum.Item("PictureDate").ToString.Trim)
                        End If

                        'Get a value into strPlace
                        If IsDBNull(drAlbum.Item("Place")) _
                        OrElse drAlbum.Item("Place").ToString.Trim = "" Then
                            strPlace = "&nbsp;"
                        Else
                            strPlace = drAlbum.Item("Place").ToString.Trim
                        End If

                        'Get a value into strTitle
                        If IsDBNull(drAlbum.Item("Title")) _
                        OrElse drAlbum.Item("Title").ToString.Trim = "" Then
                            strTitle = "&nbsp;"
                        Else
                            strTitle = drAlbum.Item("Title").ToString.Trim
                        End If

                        'Get the file and media types
                        Dim rxPicType As Regex
                        ' Only pictures set this to "still"; every other type passes "" to
                        ' PutThumb.
                        strMediaType = ""
                        ' The stored PicType text is the regex pattern and the extension lists are
                        ' the input, matched without regard to case. A type such as jpg matches
                        ' because it occurs in the first list, and an empty type matches any
                        ' input, so it counts as a still image.
                        rxPicType = New Regex(drAlbum.Item("PicType").ToString.Trim _
                            , RegexOptions.IgnoreCase _
                            )

                        'If its a picture
                        If rxPicType.IsMatch("*.jpg;*.jpeg;*.gif;*.png;*.bmp") Then
                            ' The lists are tried in order, so a type found in an earlier list
                            ' never reaches a later one.
                            strFileType = dicCaptions.Item("STILLIMAGE")
                            strMediaType = "still"
                            'else, if its a video or an audio file
                        ElseIf rxPicType.IsMatch("*.cda;*.aif;*.aifc;*.aiff;" _
                            & "*.asf;*.asx;*.wax;*.wm;*.wma;*.wmd;*.wmp;*.wmv;" _
                            & "*.wmx;*.wpl;*.wvx;*.avi;*.wav;*.mpg;*.mpeg;*.m1v;" _
                            & "*.mp2;*.mpa;*.mpe;*.mpv2;*.mid;*.midi;*.rmi;*.au;" _
                            & "*.snd;*.mp3;*.m3u;*.vob;*.swf;*.sdp;*.mov;*.qt;*.mqv;*.dv;" _
                            & "*.dif;*.aiff;*.aif;*.aifc;*.cdda;*.sd2;*.gsm;*.aac;*.adts;" _
                            & "*.caf;*.3gp;*.3gpp;*.3g2;*.3gp2;" _
                            & "*.amc;*.mp4;*.pntg;*.pnt;*.mac;*.pict;*.pic;*.pct;*.qtif;*.qti" _
                            ) Then
                            strFileType = dicCaptions.Item("VIDEOAUDIOCLIP")
                            'else, if its a PDF file
                        ElseIf rxPicType.IsMatch("*.pdf") Then
                            strFileType = dicCaptions.Item("PDFFILE")
                        Else
                            strFileType = dicCaptions.Item("FILE")
                        End If

                        ' The row attributes carry the values used for sorting and filtering;
                        ' double quotes in category, place and title become &quot; so they cannot
                        ' end the attribute. The date attribute uses EncodPicDate as stored, not
                        ' the translated date.
                        line = _
                                        "<TR" _
                                        & " " _
                                        & "ID" _
                                        & "=" _
                                        & """" _
                                        & drAlbum("PicId") _
                                        & """" _
                                        & " " _
                                        & "category" _
                                        & "=" _
                                        & """" _
                                        & Replace(strCategory, """", "&quot;") _
                                        & """" _
                                        & " " _
                                        & "filetype" _
                                        & "=" _
                                        & """" _
                                        & strFileType _
                                        & """" _
                                        & " " _
                                        & "date" _
                                        & "=" _
                                        & """" _
                                        & drAlbum.Item("EncodPicDate").ToString.Trim _
                                        & """" _
                                        & " " _
                                        & "location" _
                                        & "=" _
                                        & """" _
                                        & Replace(strPlace, """", "&quot;") _
                                        & """" _
                                        & " " _
                                        & "filetitle" _
                                        & "=" _
                                        & """" _
                                        & Replace(strTitle, """", "&quot;") _
                                        & """" _
                                        & ">" & vbCrLf _
                                        & vbTab & "<TD>" & vbCrLf _
                                        & vbTab & vbTab & "<A HREF=""" _
                                        & "PicPage" _
                                        & drAlbum("PicId") _
                                        & ".html" _
                                        & """" _
                                        & ">" _
                                        & drAlbum("PicId") _
                                        & "</A>" & vbCrLf _
                                        & vbTab & "</TD>" & vbCrLf

                        ' The category cell is added only when the header kept its category
                        ' column, so data cells stay aligned with the headers.
                        If blnForCategories Then
                            line = line & vbTab _
                                        & "<TD>" & vbCrLf _
                                        & vbTab & vbTab _
                                        & strCategory & vbCrLf _
                                        & vbTab & "</TD>" & vbCrLf
                        End If

                        ' The cells show the &nbsp;-filled values, with the translated date in
                        ' place of EncodPicDate.
                        line = _
                                line _
                                & vbTab _
                                & "<TD>" & vbCrLf _
                                & vbTab & vbTab _
                                & strFileType & vbCrLf _
                                & vbTab & "</TD>" & vbCrLf _
                                & vbTab & "<TD>" & vbCrLf _
                                & vbTab & vbTab _
                                & strPictureDate & vbCrLf _
                                & vbTab & "</TD>" & vbCrLf _
                                & vbTab & "<TD>" & vbCrLf _
                                & vbTab & vbTab _
                                & strPlace & vbCrLf _
                                & vbTab & "</TD>" & vbCrLf _
                                & vbTab & "<TD>" & vbCrLf _
                                & vbTab & vbTab _
                                & strTitle & vbCrLf _
                                & vbTab & "</TD>" & vbCrLf _
                                & "</TR>" & vbCrLf
                        'Write out fields we just got
                        swNewPage.Write(line)

                        ' Called for every row, so each listed file also gets its thumbnail output
                        ' through PutThumb.
                        PutThumb(strExportDir, objThumb, drAlbum, intRowIndex + 1 _
                                                , strMediaType, intId, strEscapedName)
                    Next
                    ' Closes the table and page opened by the piclisttop.html template.
                    line = "</TABLE>" & vbCrLf & "</FONT>" & vbCrLf & "</BODY>" & vbCrLf _
                                & "</HTML>"
                    swNewPage.Write(line)

                    Finally
                    srTemplate.Close()
                    swNewPage.Close()
                    End Try
                End If

                ' Reached whether or not the page was written just now, so a page written earlier
                ' is linked as it stands.
                MakeLink2Photos = "<A HREF=""" _
                                    & "PicList" _
                                    & intId _
                                    & ".html" _
                                    & """>" _
                                    & "<IMG SRC=""graphics/photo.gif"" TITLE=""" _
                                    & dicCaptions.Item("LISTOFFILESWITHTHIS") _
                                    & """ ALIGN=""ABSMIDDLE"" VSPACE=""0"" BORDER=""0"">" _
                                    & "</A>"
        End Select
    End Function

    ''' <summary>
    ''' Returns Nothing when the person has no WebAddr row, and "" when the row has no usable
    ''' address. Each e-mail becomes an icon anchor with ID ELink_&lt;Id&gt;, or ELink_&lt;Id&gt;_1
    ''' and _2 when there are two, followed by the script from MailtoLink4Indi using the same id
    ''' suffix.
    ''' </summary>
    Public Function MakePersonalLinks() As String
        Dim strEmail1, strEmail2, strWebPage As Object
        Dim strFullLink As String
        Dim strSelectWebAddr As String
        Dim cmdWebInfo As OleDbCommand
        Dim rdrWebInfo As OleDbDataReader

        strFullLink = ""

        strSelectWebAddr = "SELECT * FROM WebAddr" _
                            + " WHERE Id = @IndiId"
        cmdWebInfo = New OleDbCommand(strSelectWebAddr, cnnFamily)
        cmdWebInfo.Parameters.Add("@IndiId", intId)
        rdrWebInfo = cmdWebInfo.ExecuteReader
        Try
        With rdrWebInfo
            ' Closes the reader early; the Finally then calls Close again on a reader that is
            ' already closed.
            If Not .HasRows Then
                .Close()
                Return Nothing
            End If

            .Read()

            ' ToString turns DBNull into "", so null and blank columns are treated the same.
            strEmail1 = Trim(.Item("Email1").ToString)

            strEmail2 = Trim(.Item("Email2").ToString)

            strWebPage = Trim(.Item("WebPage").ToString)

            ' Suffixes _1 and _2 are used only when both addresses exist, so the two anchors and
            ' scripts get distinct ids.
            If strEmail1 <> "" And strEmail2 <> "" Then
                strFullLink = strFullLink & vbCrLf _
                              & "<A ID=""ELink_" _
                              & intId _
                              & "_1" _
                              & """" _
                              & "><IMG SRC=""graphics/email.gif"" ALT=""" _
                              & dicCaptions.Item("SENDEMAIL") _
                              & """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strFullLink = strFullLink & vbCrLf _
                              & MailtoLink4Indi(strEmail1, intId & "_1")
                strFullLink = strFullLink & vbCrLf _
                              & "<A ID=""ELink_" _
                              & intId _
                              & "_2" _
                              & """" _
                              & "><IMG SRC=""graphics/email.gif"" ALT=""" _
                              & "Send Email to This Person's 2nd Address" _
                              & """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strFullLink = strFullLink & vbCrLf _
                              & MailtoLink4Indi(strEmail2, intId & "_2")
            ElseIf strEmail1 <> "" Then
                ' A single address, whether Email1 or Email2, uses the plain Id with no suffix.
                strFullLink = strFullLink & vbCrLf _
                              & "<A ID=""ELink_" _
                              & intId _
                              & """" _
                              & "><IMG SRC=""graphics/email.gif"" ALT=""" _
                              & dicCaptions.Item("SENDEMAIL") _
                              & """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strFullLink = strFullLink & vbCrLf _
                              & MailtoLink4Indi(strEmail1, CStr(intId))
            ElseIf strEmail2 <> "" Then
                strFullLink = strFullLink & vbCrLf _
                              & "<A ID=""ELink_" _
                              & intId _
                              & """" _
                              & "><IMG SRC=""graphics/email.gif"" ALT=""" _
                              & dicCaptions.Item("SENDEMAIL") _
                              & """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strFullLink = strFullLink & vbCrLf _
                              & MailtoLink4Indi(strEmail2, CStr(intId))
            End If

            If strWebPage <> "" Then
                strFullLink = strFullLink _
                              & "<A HREF=""" _
                              & "http://" _
                              & strWebPage _
                              & """" _
                              & " TARGET=""_blank""" _
                              & "><IMG SRC=""graphics/www.gif"" ALT=""" _
                              & dicCaptions.Item("GO2WEBPAGE") _
                              & """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
            End If

            ' Closed here before returning; the Finally closes it again.
            .Close()

            Return strFullLink
        End With
        Finally
            rdrWebInfo.Close()
        End Try
    End Function

    ''' <summary>
    ''' Re-reads emailgenerator.html on every call and fills $LinkId and $Part1 to $Part3 in each
    ''' line. The parameters are read only, so ByRef has no effect on the caller.
    ''' </summary>
    Private Function MailtoLink4Indi(ByRef strAddress As String _
                                      , ByRef strLinkId As String) As String
        Dim strPart1, strPart2, strPart3 As String
        Dim line, strCompleteLink As String

        ' Calls the module's SplitEmail, not the private SplitEmail in this class.
        modGlobs.SplitEmail(strAddress, strPart1, strPart2, strPart3)

        ' The template is opened per call and closed after the loop.
        Dim sr As New StreamReader( _
                      strHtmlDir & "\emailgenerator.html")
        line = sr.ReadLine

        'Insert the parts of the address into the javascript expression 
        'for making the link
        While Not line Is Nothing
            line = Replace(line, "$LinkId", strLinkId)
            line = Replace(line, "$Part1", strPart1)
            line = Replace(line, "$Part2", strPart2)
            line = Replace(line, "$Part3", strPart3)
            ' Each template line keeps its own vbCrLf; strCompleteLink starts as Nothing, so an
            ' empty template returns Nothing.
            strCompleteLink = strCompleteLink & line & vbCrLf
            line = sr.ReadLine
        End While

        sr.Close()

        ' Returns the filled template text; MakePersonalLinks adds it right after the matching
        ' ELink anchor.
        MailtoLink4Indi = strCompleteLink
    End Function

    Private Sub SplitEmail(ByVal strAddress As String _
                            , ByRef strPart1 As String _
                            , ByRef strPart2 As String _
                            , ByRef strPart3 As String)
        ' Both positions are one-based, as InStr and InStrRev return them; 0 means the character
        ' was not found.
        Dim intPosAt, intPosDot As Integer

        'Find the at sign (one "at" sign is assumed)
        intPosAt = InStr(1, strAddress, "@")

        'Find the last dot (dots in domain name) 
        intPosDot = InStrRev(strAddress, ".")

        'Get part 1
        strPart1 = Left(strAddress, intPosAt - 1)

        'Get part 2
        strPart2 = Mid(strAddress, intPosAt + 1, intPosDot - intPosAt - 1)

        'Get part 3
        strPart3 = Mid(strAddress, intPosDot + 1)
    End Sub

End Class
