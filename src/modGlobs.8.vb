' Generates pieces of an exported HTML family-tree site: indented outline lines for individuals
' and spouses, the top and bottom of each outline page, and the shared frame pages filled from
' style templates. The two outline-line builders turn an absolute generation into an indentation
' depth relative to the current page, using intGensOnpage and bln1stOnPage, and return their HTML
' through the ByRef strLine. WriteTreePageTop and WriteOutlineBottom write into a StreamWriter the
' caller opens and closes, so the caller writes the top, then the outline lines, then the bottom.
' The template writers read a template line by line, replace $-placeholders with captions from
' dicCaptions or settings from drvWebSiteInfo, and write each line out.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Collections.Specialized 'For StringCollection
Imports System.IO
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports ADODB
Imports System.Data

Partial Module modGlobs



    ''' <summary>
    ''' Builds the start of a spouse's outline entry in strLine. It leaves the DIV and NOBR open for
    ''' the caller, and strExportDir is not read.
    ''' </summary>
    Public Sub MakeSpouseOutlineLine(ByRef strLine As String, _
        ByVal objSpouseInfo As clsSpouseInfo, ByRef intCurrGen As Integer, _
        ByRef intSpouseSerNo As Integer, _
        ByRef strSpouseTitle As String, ByRef strWhoseSpouse As String, _
        ByRef strExportDir As String, ByRef bln1stOnPage As Boolean, _
        ByRef strSpouseInstance As String)

        Dim intGenNo As Integer
        Dim i As Integer
        Dim strName As String

        strName = ""

        'First find his/her name, title and pertinent information
        If bln1stOnPage Then
            intGenNo = 0
        Else
            If intCurrGen <= intGensOnpage Then
                intGenNo = intCurrGen - 1
            Else
                intGenNo = (intCurrGen - 1) Mod intGensOnpage + 1
            End If
        End If

        strLine = "<DIV CLASS=""indientry""><NOBR>"
        ' Writes intGenNo * 8 dots as indentation, so depth 2 gives 16 dots and depth 0 gives
        ' none.
        For i = 0 To intGenNo * 8 - 1
            strLine = strLine & "."
        Next i
        ' A serial number of 1 gets a plain "+" marker. A number from 2 to 9 first writes a
        ' caption line and then starts a new entry line. Any other value, including 0 or 10 and
        ' up, adds no marker at all.
        Select Case intSpouseSerNo
            Case 1
                'Single marriage
                strLine = strLine & "&nbsp;&nbsp;&nbsp;&nbsp;<B>+ </B>"
            Case 2 To 9
                ' The caption key is "P" plus the serial number, such as "P3", and its $Partner
                ' placeholder becomes the caption looked up by strSpouseTitle.
                strLine = strLine & "&nbsp;&nbsp;&nbsp;&nbsp" & "<B>" & _
                    dicCaptions("P" & intSpouseSerNo).ToString().Replace("$Partner", _
                    CStr(dicCaptions(strSpouseTitle))) & _
                    " " & strWhoseSpouse & "</B></FONT>" & vbNewLine
                strLine = strLine & "<DIV CLASS=""indientry""><NOBR>"
                ' This loop runs to intGenNo * 8 inclusive, so the second line gets one more dot
                ' than the first. Depth 1 gives 9 dots instead of 8.
                For i = 0 To intGenNo * 8
                    strLine = strLine & "."
                Next i
                strLine = strLine & "&nbsp;&nbsp;&nbsp;&nbsp;<B>+ </B>"
            Case Else
                'Nothing changes

        End Select

        strName = "<B>" & objSpouseInfo.Name & "</B> "
        ' When personal pages are enabled, the name links to PersPage_<Id>.html, the same file
        ' name that MakeIndiOutlineLine uses.
        If drvWebSiteInfo("PersPages") = CheckState.Checked Then
            strLine = strLine & "<A HREF=""PersPage_" & _
                objSpouseInfo.Id & ".html"" TITLE=""" & _
                dicCaptions("THISINDISPERSPAGE") & """>" & _
                strName & "</A> " & objSpouseInfo.AfterName
        Else
            strLine = strLine & " " & strName & " " & _
                objSpouseInfo.AfterName
        End If
        ' The anchor name <Id>_<strSpouseInstance> separates repeated appearances of the same
        ' spouse on one page.
        strLine = strLine & "<A NAME=""" & objSpouseInfo.Id & "_" & _
            strSpouseInstance & """></A>"

    End Sub

    ''' <summary>
    ''' Builds a complete outline DIV for an individual in one of three forms: a duplicate that
    ''' links back to the main entry, a normal entry, or a normal entry with a descendants icon. The
    ''' default "NoLink" for strAncestorLink selects the form without the icon, and strExportDir is
    ''' not read.
    ''' </summary>
    Public Sub MakeIndiOutlineLine(ByRef strLine As String, _
    ByRef intCurrGen As Integer, _
    ByRef strIndiName As String, ByRef strIndiAfterName As String, _
    ByRef lngIndiId As Integer, ByRef strExportDir As String, _
    ByRef bln1stOnPage As Boolean, ByRef blnIndiIsDuplicate As Boolean, _
    ByRef strPageOwnerId As String, _
    Optional ByRef strLink2Info As String = "", _
    Optional ByRef strAncestorLink As String = "NoLink")

        Dim i, intGenNo As Integer
        Dim strIndiGenNo As String


        ' Same page-relative depth rule as MakeSpouseOutlineLine, so spouse and individual lines
        ' stay aligned.
        If bln1stOnPage Then
            intGenNo = 0
        Else
            If intCurrGen <= intGensOnpage Then
                intGenNo = intCurrGen - 1
            Else
                intGenNo = (intCurrGen - 1) Mod intGensOnpage + 1
            End If
        End If

        strIndiGenNo = ""
        For i = 0 To intGenNo * 8 - 1
            strIndiGenNo = strIndiGenNo & "."
        Next i

        ' The displayed number is the absolute generation even though the dots are page-relative.
        ' Generation 6 with 4 generations per page shows 16 dots and then "6".
        strIndiGenNo = strIndiGenNo + "<B>" & intCurrGen & "</B>&nbsp;&nbsp;"

        ' The duplicate link targets the anchor <Id>_I that the non-duplicate forms write on the
        ' owner's Outline_<tree>_<owner>.html page.
        If blnIndiIsDuplicate Then
            strLine = "<DIV CLASS=""indientry""><NOBR>" & strIndiGenNo & _
                "<B>" & strIndiName & "</B>" & strIndiAfterName & _
                " _<A HREF=""Outline_" & _
                intTreeNumber & "_" & strPageOwnerId & _
                ".html#" & lngIndiId & "_I"">(Duplicate: Go to the main entry of this person)" & _
                    "</A></NOBR></DIV>"
        ElseIf strAncestorLink = "NoLink" Then
            If drvWebSiteInfo("PersPages") = CheckState.Checked Then
                strLine = "<DIV CLASS=""indientry""><NOBR>" + strIndiGenNo + "<A HREF = ""PersPage_" & _
                    lngIndiId & ".html"" TITLE=""" & _
                    dicCaptions("THISINDISPERSPAGE") & """><B>" & _
                    strIndiName & "</B></A>" _
                      & strIndiAfterName & "<A NAME=""" & lngIndiId & _
                    "_I""></A>" & strLink2Info & "</NOBR></DIV>"
            Else
                strLine = "<DIV CLASS=""indientry""><NOBR>" + strIndiGenNo + "<B>" & strIndiName & "</B> " & _
                    strIndiAfterName & "<A NAME=""" & lngIndiId & "_I""></A>" & strLink2Info & "</NOBR></DIV>"
            End If
        Else
            If drvWebSiteInfo("PersPages") = CheckState.Checked Then
                strLine = "<DIV CLASS=""indientry""><NOBR>" + strIndiGenNo + "<A HREF = ""PersPage_" & _
                      lngIndiId & ".html"" TITLE=""" & _
                    dicCaptions("THISINDISPERSPAGE") & """><B>" & _
                    strIndiName & "</B></A>" _
                    & strIndiAfterName & "<A NAME=""" & lngIndiId & _
                    "_I""></A>" & strLink2Info & _
                    "<A HREF=""" & strAncestorLink & """><IMG SRC=""graphics/desc.gif"" ALT=""" & _
                     dicCaptions("THISINDISDESCENDANTS") & _
                    """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></NOBR></DIV></A>"
            Else
                strLine = "<DIV CLASS=""indientry""><NOBR>" + strIndiGenNo + " <B>" & strIndiName & "</B> " & _
                    strIndiAfterName & "<A NAME=""" & lngIndiId & "_I""></A>" & _
                    strLink2Info & _
                     "<A HREF=""" & strAncestorLink & """><IMG SRC=""graphics/desc.gif"" ALT=""" & _
                    dicCaptions("THISINDISDESCENDANTS") & _
                    """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></NOBR></DIV></A>"
            End If
        End If
    End Sub


    'Write the page top of one tree outline page.
    Public Function WriteTreePageTop(ByRef swOutFile As StreamWriter, ByRef strIndiName As String, ByRef strGenDisplayName As String) As Integer
        ' Returns 0 on success, 4 when error 5 occurs, and 99 for any other error, after showing a
        ' message for the last two.
        Dim i As Integer
        Dim flnTopInfile As StreamReader
        Dim strLine, strIndiNameFixed, strAllPageRootLinks As String
        Dim strDoubleApostrophe As String

        ' Each double quote in a name becomes a sequence that ends a double-quoted string, adds a
        ' quote given in single quotes, and reopens the string. This lets the name sit inside a
        ' double-quoted string.
        strDoubleApostrophe = """+'""'+"""

        'Make up the all page root links line
        strAllPageRootLinks = ""
        ' The id and name collections are read in parallel from index 1, so they must have the
        ' same count and order. Each owner becomes a link followed by "->", including the last
        ' one.
        For i = 1 To colPageOwnerIds.Count
            strIndiNameFixed = VB.Replace(colPageOwnerNames.Item(i), """", strDoubleApostrophe)
            strAllPageRootLinks = strAllPageRootLinks + "<A HREF='" + strGenDisplayName + "_" & _
                intTreeNumber & "_" & colPageOwnerIds.Item(i) & ".html'>" & _
                strIndiNameFixed & "</A>->"
        Next i
        'Fix double quotes in strIndiName
        strIndiNameFixed = VB.Replace(strIndiName, """", strDoubleApostrophe)

        flnTopInfile = New StreamReader(strHtmlDir & "\outlinetop.html")

        'Put translated title in the page
        On Error Resume Next
        strLine = flnTopInfile.ReadLine()
        Do While strLine IsNot Nothing
            strLine = VB.Replace(strLine, "$DescendantsOf", CStr(dicCaptions("DESCENDANTSOF")))
            ' $IndiName gets the raw name, and $IndiNFixed gets the quote-escaped one.
            strLine = VB.Replace(strLine, "$IndiName", strIndiName)
            strLine = VB.Replace(strLine, "$IndiNFixed", strIndiNameFixed)
            strLine = VB.Replace(strLine, "$PageRoots", strAllPageRootLinks)
            strLine = VB.Replace(strLine, "$TreeIconFile", strTreeIconFile)
            strLine = VB.Replace(strLine, "$FontFamily", Trim(CStr(drvWebSiteInfo("FontFamily"))))
            swOutFile.WriteLine(strLine)
            strLine = flnTopInfile.ReadLine()
        Loop
        flnTopInfile.Close()
        Select Case Err.Number

            Case 0
                WriteTreePageTop = 0

            Case 5
                MsgBox("FamiliaBuilder cannot write a name into file. Probably, the name contains characters not installed on this computer.", MsgBoxStyle.Critical, "Cannot write name")
                WriteTreePageTop = 4

            Case Else
                MsgBox(Err.Description)
                WriteTreePageTop = 99
        End Select

    End Function


    'Write the closing part of an outline top HTML.
    Public Sub WriteOutlineBottom(ByRef swOutFile As StreamWriter)
        ' Closes only the BODY and HTML elements. Closing the writer is left to the caller.
        Dim strLine As String

        strLine = "</BODY>" & vbNewLine & "</HTML>" & vbNewLine
        swOutFile.Write(strLine)

    End Sub

    ''' <summary>
    ''' Creates the site-wide pages in strExportDir. It copies scripts and fixed pages, chooses a
    ''' style folder from PageStyle, and fills bottom.html, topright.html and main.html from that
    ''' style's templates.
    ''' </summary>
    Public Sub StandardHtmls(ByVal strExportDir As String, _
                              ByVal ftList() As FamTree, _
                              ByVal blnThereArePictures As Boolean)

        Dim strIndexPage As String
        Dim strLine, strCommonAncestorOrOtherTitle, _
            strHomePage As String
        Dim strStyleDir As String
        Dim flnBottomTempl As StreamReader
        Dim flnTopRightSrc As StreamReader
        Dim flnMainSrc As StreamReader
        Dim swBottomDest, swMainDest, swTopRightDest As StreamWriter

        ' Only the OldBook, Memories and LightMetal styles set strStyleDir, and every later style
        ' path depends on it.
        Select Case drvWebSiteInfo("PageStyle")
            Case Enums.PageStyle.OldBook
                strStyleDir = strBgStylesDir & "\OldBook"
            Case Enums.PageStyle.Memories
                strStyleDir = strBgStylesDir & "\Memories"
            Case Enums.PageStyle.LightMetal
                strStyleDir = strBgStylesDir & "\LightMetal"

        End Select

        'Which one is index.html?
        If UBound(ftList) > 0 Then
            strIndexPage = "TreeList.html"
            strCommonAncestorOrOtherTitle = CStr(dicCaptions("TITLE4MANYTREES"))
        Else
            'Make a link to it for the top right corner
            With ftList(0)
                Select Case .strGenDisplayType
                    Case initGenDisplayType
                        strLine = "Outline"
                    Case "Descendant Tree"
                        strLine = "DescTree"
                    Case "CollapsiTree"
                        strLine = "CTree"
                    Case "Ancestor Tree"
                        strLine = "AncTree"
                End Select
                ' For example, a "Descendant Tree" with tree number 2 and head id 57 gives
                ' DescTree_2_57.html.
                strIndexPage = strLine & "_" & _
                    .intTreeNumber & "_" & .lngTreeHeadId & ".html"
            End With
            strCommonAncestorOrOtherTitle = CStr(dicCaptions("TITLE4ONETREE"))
        End If

        ' Each copy passes True, so any existing file of the same name in the export directory is
        ' overwritten.
        File.Copy(strHtmlDir & "\picpage.js", strExportDir & "\picpage.js", True)
        File.Copy(strHtmlDir & "\sniffer.js", strExportDir & "\sniffer.js", True)
        File.Copy(strHtmlDir & "\sortfilelist.js", strExportDir & "\sortfilelist.js", True)
        File.Copy(strHtmlDir & "\topleft.html", strExportDir & "\topleft.html", True)
        File.Copy(strStyleDir & "\left.html", strExportDir & "\left.html", True)
        ' Only the LightMetal style ships a bottomright.html.
        If drvWebSiteInfo("PageStyle") = Enums.PageStyle.LightMetal Then
            File.Copy(strStyleDir & "\bottomright.html", strExportDir & "\bottomright.html", True)
        End If
        ' The style's tree.html is saved as index.html, the site's entry page.
        File.Copy(strStyleDir & "\tree.html", strExportDir & "\index.html", True)

        flnBottomTempl = New StreamReader(strStyleDir & "\bottom.html")
        ' The True argument opens the file for appending, so an existing bottom.html is added to
        ' rather than replaced. The same holds for topright.html and main.html below.
        swBottomDest = New StreamWriter(strExportDir & "\bottom.html", True)

        'The home link at the bottom
        If drvWebSiteInfo("Standalone") Then
            strHomePage = ""
        Else
            strHomePage = "<A HREF=""" & _
                    drvWebSiteInfo("HomePageName") & _
                    """><IMG SRC=""graphics/btn_home.gif"" ALT=""Home"" BORDER=0 ALIGN=LEFT></A>"
        End If

        strLine = flnBottomTempl.ReadLine()
        Do While strLine IsNot Nothing
            strLine = VB.Replace(strLine, "$GeneratedByFB", CStr(dicCaptions("GENERATEDBYFB")))
            strLine = VB.Replace(strLine, "$HomeLink", strHomePage)
            ' Version is the running assembly's file major and minor parts joined by a dot, such
            ' as "3.2".
            strLine = VB.Replace(strLine, "$Version", CStr((FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMajorPart) & "." & CStr(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMinorPart)))
            strLine = VB.Replace(strLine, "$Year", CStr(Year(Now)))
            swBottomDest.WriteLine(strLine)
            strLine = flnBottomTempl.ReadLine()
        Loop
        flnBottomTempl.Close()
        swBottomDest.Close()

        flnTopRightSrc = New StreamReader(strStyleDir & "\topright.html")
        swTopRightDest = New StreamWriter(strExportDir & "\topright.html", True)

        strLine = flnTopRightSrc.ReadLine()
        Do While strLine IsNot Nothing
            ' $IndexOfNames must be replaced before $Index. Otherwise "$Index" would match the
            ' start of "$IndexOfNames" and leave "OfNames" behind.
            strLine = VB.Replace(strLine, "$IndexOfNames", CStr(dicCaptions("INDEXOFNAMES")))
            strLine = VB.Replace(strLine, "$Index", CStr(dicCaptions("INDEX")))
            strLine = VB.Replace(strLine, "$CommonAncestor", strIndexPage)
            strLine = VB.Replace(strLine, "$Title4TreesIcon", strCommonAncestorOrOtherTitle)
            strLine = VB.Replace(strLine, "$Trees", CStr(dicCaptions("TREES")))
            ' $DisplayOrNot gets the text '' when there are pictures and none otherwise.
            strLine = VB.Replace(strLine, "$DisplayOrNot", CStr(IIf(blnThereArePictures, "''", "none")))
            strLine = VB.Replace(strLine, "$ListOfPics", CStr(dicCaptions("LISTOFPICSANDOTHERFILES")))
            strLine = VB.Replace(strLine, "$Files", CStr(dicCaptions("FILES")))
            strLine = VB.Replace(strLine, "$StartingPage", CStr(dicCaptions("STARTINGPAGE")))
            strLine = VB.Replace(strLine, "$MainPage", CStr(dicCaptions("MAINPAGE")))
            swTopRightDest.WriteLine(strLine)
            strLine = flnTopRightSrc.ReadLine()
        Loop
        flnTopRightSrc.Close()
        swTopRightDest.Close()

        flnMainSrc = New StreamReader(strStyleDir & "\main.html")
        swMainDest = New StreamWriter(strExportDir & "\main.html", True)

        strLine = flnMainSrc.ReadLine()
        Do While strLine IsNot Nothing
            strLine = VB.Replace(strLine, "$TitleStory", Trim(CStr(drvWebSiteInfo("TitleStory"))))
            strLine = VB.Replace(strLine, "$SiteTitle", Trim(CStr(drvWebSiteInfo("SiteTitle"))))
            ' The emblem file name is "emblem." plus the stored file type, so "jpg" gives
            ' emblem.jpg.
            strLine = VB.Replace(strLine, "$EmblemFilename", CStr("emblem." & drvWebSiteInfo("EmblemFileType")))
            strLine = VB.Replace(strLine, "$EmblemCaption", Trim(CStr(drvWebSiteInfo("EmblemCaption"))))
            strLine = VB.Replace(strLine, "$StartYourTour", Trim(CStr(drvWebSiteInfo("StartYourTour"))))
            strLine = VB.Replace(strLine, "$FontFamily", Trim(CStr(drvWebSiteInfo("FontFamily"))))
            swMainDest.WriteLine(strLine)
            strLine = flnMainSrc.ReadLine()
        Loop
        flnMainSrc.Close()
        swMainDest.Close()

    End Sub

End Module 'End of globals
