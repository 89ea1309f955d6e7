' Builds pieces of the generated genealogy web site as HTML text, and converts encoded dates for
' display and for editing. Picture pages call PersonCellAbovePic or PersonCellLeftOfPic, which go
' through PersEntryInPicPage and PersonName4PicPage to resolve the pictured person against the
' individuals table. Links2FamPages then adds one tree icon link for each tree that person appears
' in. Captions come from the shared dicCaptions dictionary and site switches from drvWebSiteInfo.
' PrintNote must be called with serial number 1 first so that the note table and its header exist,
' and BuildTreeList writes TreeList.html with links named the same way as the tree pages. Option
' Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Friend Partial Module modGlobs

    ''' <summary>
    ''' Writes one note as a table row into the person page stream. The first note (intSerNo = 1)
    ''' also opens the table and writes its header, so notes must be passed in order starting at 1.
    ''' Only opening tags of the tables are written here, so whatever is written after the last note
    ''' has to close them.
    ''' </summary>
    Public Sub PrintNote(ByRef strWhoseNote As String, ByRef intSerNo As Integer, ByRef strNote As String, ByRef swPersPage As System.IO.StreamWriter)
        If intSerNo = 1 Then
            ' Individual notes get a bold caption and a rule. Family notes are nested in a
            ' full-width table whose 5% first cell indents them. Any other strWhoseNote value gets
            ' no caption but still gets the note table.
            If strWhoseNote = "indi" Then
                swPersPage.WriteLine("<BR><BR><B>" & dicCaptions.Item("PERSONALNOTE") & ":</B>")
                swPersPage.WriteLine("<HR COLOR=""BLACK"">")
            ElseIf strWhoseNote = "fam" Then
                swPersPage.WriteLine("<TABLE WIDTH=""100%"">")
                swPersPage.WriteLine("<TR>")
                swPersPage.WriteLine(vbTab & "<TD WIDTH=""5%""></TD>")
                swPersPage.WriteLine(vbTab & "<TD>")
                swPersPage.WriteLine(vbTab & vbTab & "<BR><SPAN STYLE=""font-family: Verdana"">" & dicCaptions.Item("FAMILYNOTE") & ":</SPAN>")
            End If
            swPersPage.WriteLine("<TABLE WIDTH=""100%"" BORDER=""1"" CELLPADDING = ""2""  CELLSPACING=""0"" CLASS=""perspagedatatable"">")

            swPersPage.WriteLine("<TR CLASS=""perspagedatahead"">")
            swPersPage.WriteLine(vbTab & "<TH CLASS=""perspagedatatable"" WIDTH=""5%"">" & dicCaptions.Item("NOTENUMBER") & "</TH>")
            swPersPage.WriteLine(vbTab & "<TH CLASS=""perspagedatatable"" WIDTH=""95%"">" & dicCaptions.Item("NOTETEXT") & "</TH>")
            swPersPage.WriteLine("</TR>")
        End If
        swPersPage.WriteLine("<TR CLASS=""perspagedatatable"">")
        ' The serial number is printed as the note number, so three notes produce rows 1, 2 and 3.
        ' The note text is inserted as is, so any HTML in it is rendered.
        swPersPage.WriteLine(vbTab & "<TD CLASS=""perspagedatatable"" VALIGN=""TOP"">" & CStr(intSerNo) & "</TD>")
        swPersPage.WriteLine(vbTab & "<TD CLASS=""perspagedatatable"">" & strNote & "</TD>")
        swPersPage.WriteLine("</TR>")

    End Sub
    ''' <summary>
    ''' Returns the person's name for a picture page. It is a link to PersPage_&lt;id&gt;.html when
    ''' the person is a known individual and the site builds person pages, and plain text otherwise;
    ''' in both cases the family tree icon links follow. strPersId and strLinks2FamPages are filled
    ''' for the caller through PersonName4PicPage.
    ''' </summary>
    Public Function PersEntryInPicPage(ByVal drPersInPic As DataRow, ByVal dtAllIndis As DataTable, ByRef strPersId As String, ByRef strLinks2FamPages As String) As String
        Dim blnIndiInAllIndis1 As Boolean
        Dim strTitle4Pers, strIndiName, strTempEntry As String

        blnIndiInAllIndis1 = PersonName4PicPage(drPersInPic, dtAllIndis, strIndiName, strPersId, strLinks2FamPages)
        ' The caption holds the placeholder $JohnSmith, which is swapped for the person's name to
        ' make the link tooltip.
        strTitle4Pers = Replace(CStr(dicCaptions.Item("CLICKHERE4PERSPAGE")), "$JohnSmith", strIndiName)


        If blnIndiInAllIndis1 And drvWebSiteInfo.Item("PersPages") Then
            ' The anchor id is L plus the person id, the same suffix the picture cell builders use
            ' for their N ids.
            strTempEntry = vbCrLf & vbTab & vbTab & vbTab & vbTab & "<A ID=""L" & strPersId & """ " & _
                "HREF=""PersPage_" & strPersId & ".html"" TITLE=""" & strTitle4Pers & """ " & _
                    "TARGET=""frmCenter"">" & strIndiName & "</A>" & strLinks2FamPages
        Else
            strTempEntry = vbCrLf & vbTab & vbTab & vbTab & vbTab & _
                strIndiName & strLinks2FamPages
        End If
        PersEntryInPicPage = strTempEntry
    End Function
    Public Function PersonName4PicPage(ByVal drPersInPic As DataRow, ByVal dtAllIndis As DataTable, ByRef strIndiName As String, ByRef strPersId As String, ByRef strLinks2FamPages As String) As Boolean
        Dim blnIndiInAllIndis As Boolean
        Dim dvIndi As DataView
        Dim drvIndi As DataRowView

        ' A PersId of -1 marks someone in the picture who is not linked to an individual. Such a
        ' person is named from the picture record and given the id T plus RecId, which keeps them
        ' apart from plain numeric individual ids.
        If drPersInPic("PersId") = -1 Then
            strIndiName = drPersInPic("Name")
            strPersId = "T" & drPersInPic("RecId")
            strLinks2FamPages = ""
            blnIndiInAllIndis = False
        Else
            dvIndi = New DataView(dtAllIndis)
            ' The filter is built by concatenation, so PersId must be numeric. dtAllIndis can hold
            ' several rows for one IndiId (Links2FamPages walks them all), and the first row
            ' supplies the name and id.
            dvIndi.RowFilter = "IndiId = " & drPersInPic("PersId")
            ' A PersId with no matching individual is treated like -1, so the function returns
            ' True only when a row was found.
            If dvIndi.Count = 0 Then
                strIndiName = drPersInPic("Name")
                strPersId = "T" & drPersInPic("RecId")
                strLinks2FamPages = ""
                blnIndiInAllIndis = False
            Else
                drvIndi = dvIndi.Item(0)
                strIndiName = drvIndi("Name")
                strPersId = drvIndi("IndiId")
                strLinks2FamPages = Links2FamPages(dtAllIndis, drvIndi("IndiId"))
                blnIndiInAllIndis = True
            End If
        End If
        PersonName4PicPage = blnIndiInAllIndis
    End Function
    ''' <summary>
    ''' Builds one table cell, a third of the row width, for a person listed above the picture. A
    ''' still image with an X coordinate gets a pointer control. A wmp or qt video with a frame
    ''' number of 0 or more gets a bordered cell carrying that frame. Anything else gets a plain
    ''' cell. The person entry from PersEntryInPicPage is then appended and the cell is closed.
    ''' </summary>
    Public Function PersonCellAbovePic(ByVal drPersInPic As DataRow, ByVal dtAllIndis As DataTable, ByVal blnRectangle As Boolean, ByVal strFileType As String) As String
        Dim strOutputText, strPersId, strPersDefinition, strLinks2FamPages As String


        strPersDefinition = PersEntryInPicPage(drPersInPic, dtAllIndis, strPersId, strLinks2FamPages)

        strOutputText = ""
        ' An empty X means no position was stored for this person, so no arrow is offered.
        If strFileType = "still" AndAlso drPersInPic("X").ToString <> "" Then '8/24/2006: New feature
            ' With blnRectangle the cell itself gets the id N plus the person id and the hover
            ' handlers overName and outofName, and the arrow icon calls lockPointer. Without it
            ' the icon is a link calling showArrow with the stored X and Y. For a person with id
            ' 12 in rectangle mode the cell id is N12.
            If blnRectangle Then
                strOutputText = strOutputText & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & "<TD WIDTH=""33.3%"" STYLE=""border-width: 1px;  border-style: solid; border-color: #FFFFCC; vertical-align: top""  ID=""N" & strPersId & """ " & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "onmouseover=""overName(this, '" & strPersId & "')"" onmouseout=""outofName(this, '" & strPersId & "')"">" & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""texttop"" BORDER=""0""  TITLE=""" & dicCaptions.Item("LOCKSUNLOCKS") & """" & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & vbTab & "onclick=""lockPointer('" & strPersId & "')"">"
            Else
                strOutputText = strOutputText & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & "<TD WIDTH=""33.3%"">" & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & "<A HREF=""javascript:showArrow('" & drPersInPic("X") & "', '" & drPersInPic("Y") & "')"">" & vbCrLf _
                    & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""TEXTTOP"" BORDER=""0"" ALT=""" & dicCaptions.Item("CLICK2POINTOUTPERSON") & """></A>"
            End If
        ElseIf (strFileType = "wmp" Or strFileType = "qt") AndAlso (drPersInPic("Frame") > -1) Then
            ' For videos the frame number is stored in a hidden input named Frame_ plus the person
            ' id, for example Frame_12 holding 250, so that page script can read it. A Frame of -1
            ' means none and falls through to the plain cell.
            strOutputText = strOutputText & vbCrLf _
                        & vbTab & vbTab & vbTab & vbTab & "<TD WIDTH=""33.3%"" STYLE=""border-width: 1px;  border-style: solid; border-color: #FFFFCC; vertical-align: top""  ID=""N" & strPersId & """ " & vbCrLf _
                        & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "onmouseover=""overName(this, '" & strPersId & "')"" onmouseout=""outofName(this, '" & strPersId & "')"">" & vbCrLf _
                        & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<INPUT TYPE=""hidden"" NAME=""Frame_" & strPersId & """ ID=""Frame_" & strPersId & """ VALUE=""" & drPersInPic("Frame") & """> " & vbCrLf _
                        & vbTab & vbTab & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""TEXTTOP"" BORDER=""0"">"
        Else
            ' No position or frame is known, so the cell holds only the name and tree links.
            strOutputText = strOutputText & vbCrLf _
                        & vbTab & vbTab & vbTab & vbTab & "<TD WIDTH=""33.3%"">"
        End If

        strOutputText = strOutputText & strPersDefinition

        strOutputText = strOutputText & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & "</TD>"
        PersonCellAbovePic = strOutputText
    End Function
    ''' <summary>
    ''' Makes the same three-way choice as PersonCellAbovePic, but wraps the person in a paragraph
    ''' for a list left of the picture instead of a table cell. Ids, handlers and the hidden frame
    ''' input follow the same naming, so page scripts work with either layout.
    ''' </summary>
    Public Function PersonCellLeftOfPic(ByVal drPersInPic As DataRow, ByVal dtAllIndis As DataTable, ByVal blnRectangle As Boolean, ByVal strFileType As String) As String
        '8/24/2006: Renamed variables from X to Y and vice versa
        Dim strPersId, strPersonCellContent, strHyperlink, strLinks2FamPages As String

        strHyperlink = PersEntryInPicPage(drPersInPic, dtAllIndis, strPersId, strLinks2FamPages)
        strPersonCellContent = "" 'initialize string

        If strFileType = "still" AndAlso drPersInPic("X").ToString <> "" Then
            If blnRectangle Then
                strPersonCellContent = strPersonCellContent & vbCrLf _
                    & vbTab & vbTab & "<P STYLE=""border-width: 1px;  border-style: solid; border-color: #FFFFCC"" ID=""N" & strPersId & """ onmouseover=""overName(this, '" & strPersId & "')"" onmouseout=""outofName(this, '" & strPersId & "')"">" & vbCrLf _
                    & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""TEXTTOP"" BORDER=""0""  TITLE=""" & dicCaptions.Item("LOCKSUNLOCKS") & """" & vbCrLf _
                    & vbTab & vbTab & vbTab & vbTab & vbTab & "onclick=""lockPointer('" & strPersId & "')"">"
            Else
                strPersonCellContent = strPersonCellContent & vbCrLf _
                    & vbTab & vbTab & "<P>" & vbCrLf _
                    & vbTab & vbTab & vbTab & "<A HREF=""javascript:showArrow('" & drPersInPic("X") & "', '" & drPersInPic("Y") & "')""><IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""TEXTTOP"" BORDER=""0"" ALT=""" & dicCaptions.Item("CLICK2POINTOUTPERSON") & """></A>"
            End If
        ElseIf (strFileType = "wmp" Or strFileType = "qt") AndAlso (drPersInPic("Frame") > -1) Then
            strPersonCellContent = strPersonCellContent & vbCrLf _
                    & vbTab & vbTab & "<P STYLE=""border-width: 1px;  border-style: solid; border-color: #FFFFCC"" ID=""N" & strPersId & """ onmouseover=""overName(this, '" & strPersId & "')"" onmouseout=""outofName(this, '" & strPersId & "')"">" & vbCrLf _
                    & vbTab & vbTab & vbTab & "<INPUT TYPE=""hidden"" NAME=""Frame_" & strPersId & """ ID=""Frame_" & strPersId & """ VALUE=""" & drPersInPic("Frame") & """> " & vbCrLf _
                    & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow_icon.gif"" ALIGN=""TEXTTOP"" BORDER=""0"">"
        Else
            strPersonCellContent = strPersonCellContent & vbCrLf _
                & vbTab & vbTab & "<P>"
        End If

        strPersonCellContent = strPersonCellContent & strHyperlink

        strPersonCellContent = strPersonCellContent & vbCrLf _
            & vbTab & vbTab & "</P>"
        PersonCellLeftOfPic = strPersonCellContent
    End Function
    ''' <summary>
    ''' Loads an encoded date into the shared default instance of frmDate. Nothing or 999999999
    ''' empties the form by selecting the first entry of each list. Any other value is split by
    ''' DecodeDate, and the numbers are used directly as list indices, so the list items must follow
    ''' the order of those numbers, with 0 standing for no month or no day.
    ''' </summary>
    Public Sub InitDateForm(ByRef strEncodedDate As String)
        Dim intDay, intMonth, intPrecision, intYear As Integer

        With frmDate.DefInstance
            If strEncodedDate Is Nothing OrElse strEncodedDate = "999999999" Then
                .cboPrecision.SelectedIndex = 0
                .txtYear.Text = ""
                .cboMonth.SelectedIndex = 0
                .cboDay.SelectedIndex = 0
            Else
                Call DecodeDate(strEncodedDate, intPrecision, intYear, intMonth, intDay)
                .cboPrecision.SelectedIndex = intPrecision
                .txtYear.Text = CStr(intYear)
                .cboMonth.SelectedIndex = intMonth
                .cboDay.SelectedIndex = intDay
            End If

            '!!!Here the event was raised:
            .blnDateChanged = False


        End With
    End Sub

    ''' <summary>
    ''' Turns an encoded date into display text such as Abt. 5 Mar 1850, made of precision prefix,
    ''' day, month abbreviation and year, each added only when present. The value 999999999 returns
    ''' an empty string without decoding.
    ''' </summary>
    Public Function DecodeDate2String(ByRef strEncodedDate As String) As String
        Dim strDate As String
        Dim strPrecision, strYear As String
        Dim strDayNo, strMonthNo As String
        '2/19/2004
        Dim intDay, intMonth, intPrecision, intYear As Integer

        If strEncodedDate = "999999999" Then
            DecodeDate2String = ""
            Exit Function
        End If

        Call DecodeDate(strEncodedDate, intPrecision, intYear, intMonth, intDay)
        ' Precision 0 is exact and gives no prefix; 1, 2 and 3 become Abt., Bef. and Aft.
        Select Case intPrecision
            Case 0
                strPrecision = ""
            Case 1
                strPrecision = "Abt."
            Case 2
                strPrecision = "Bef."
            Case 3
                strPrecision = "Aft."
        End Select
        If intDay = 0 Then
            strDayNo = ""
        Else
            strDayNo = CStr(intDay)
        End If
        Select Case intMonth
            Case 0
                strMonthNo = ""
            Case 1
                strMonthNo = "Jan"
            Case 2
                strMonthNo = "Feb"
            Case 3
                strMonthNo = "Mar"
            Case 4
                strMonthNo = "Apr"
            Case 5
                strMonthNo = "May"
            Case 6
                strMonthNo = "June"
            Case 7
                strMonthNo = "July"
            Case 8
                strMonthNo = "Aug"
            Case 9
                strMonthNo = "Sep"
            Case 10
                strMonthNo = "Oct"
            Case 11
                strMonthNo = "Nov"
            Case 12
                strMonthNo = "Dec"
        End Select
        strYear = CStr(intYear)

        ' Every part after the prefix is added with a leading space, so the result starts with a
        ' space when there is no prefix. Day 5, month 3 and year 1850 at precision 0 give " 5 Mar
        ' 1850", and at precision 1 give "Abt. 5 Mar 1850".
        If strPrecision <> "" Then
            strDate = strPrecision
        Else
            strDate = ""
        End If
        If strDayNo <> "" Then
            strDate = strDate & " " & strDayNo
        End If
        If strMonthNo <> "" Then
            strDate = strDate & " " & strMonthNo
        End If
        ' Years of 0 or 1 are left out, so a date with only precision 2 and month 6 yields "Bef.
        ' June".
        If intYear > 1 Then
            strDate = strDate & " " & strYear
        End If

        DecodeDate2String = strDate
    End Function
    ''' <summary>
    ''' Joins the collection in reverse order with | between items; Collection is 1-based, so the
    ''' last item comes first. Items A, B, C give C|B|A, a single item gives just that item, and an
    ''' empty collection gives an empty string.
    ''' </summary>
    Public Function JoinAncestorChain(ByRef colAncestors As Collection) As String
        Dim i As Integer
        Dim strAncestorChain As String

        If colAncestors.Count > 0 Then
            strAncestorChain = CStr(colAncestors.Item(colAncestors.Count))
            For i = colAncestors.Count - 1 To 1 Step -1
                strAncestorChain = strAncestorChain & "|" & CStr(colAncestors.Item(i))
            Next
        Else
            strAncestorChain = ""
        End If
        JoinAncestorChain = strAncestorChain
    End Function
    ''' <summary>
    ''' Builds one tree icon link for each row of dtAllIndis with this IndiId, each row standing for
    ''' one place the individual appears in a generated tree page. Only the first row is checked for
    ''' a null GenDisplayType; when it is null, the individual is in no tree and no links are
    ''' returned.
    ''' </summary>
    Public Function Links2FamPages(ByVal dtAllIndis As DataTable, ByVal intIndiId As Integer) As String
        Dim strTypeOfTree, strIconPicture, strIconLink As String
        Dim i As Integer
        Dim jsonCaptions As Object
        Dim dvIndiId2DisplayTypesAndTreeNumbers As DataView
        Dim drvIndiId2DisplayTypesAndTreeNumbers As DataRowView

        dvIndiId2DisplayTypesAndTreeNumbers = New DataView(dtAllIndis)
        dvIndiId2DisplayTypesAndTreeNumbers.RowFilter = "IndiId = " & intIndiId
        drvIndiId2DisplayTypesAndTreeNumbers = dvIndiId2DisplayTypesAndTreeNumbers.Item(0)
        'In case Individual is not member of a tree, link will not be shown 8/27/2006
        If IsDBNull(drvIndiId2DisplayTypesAndTreeNumbers("GenDisplayType")) Then
            Links2FamPages = ""
            Exit Function
        End If

        Links2FamPages = ""
        For i = 0 To dvIndiId2DisplayTypesAndTreeNumbers.Count - 1
            drvIndiId2DisplayTypesAndTreeNumbers = dvIndiId2DisplayTypesAndTreeNumbers.Item(i)
            jsonCaptions = drvIndiId2DisplayTypesAndTreeNumbers.Item("GenDisplayType")
            ' The display type picks the tooltip caption: initGenDisplayType for the outline, and
            ' DescTree or CTree for the two tree kinds. The tree head's name is then appended in
            ' quotes.
            If jsonCaptions = initGenDisplayType Then
                strTypeOfTree = dicCaptions.Item("THISINDIINOUTLINE")
            ElseIf jsonCaptions = "DescTree" Then
                strTypeOfTree = dicCaptions.Item("THISINDIINDESCTREE")
            ElseIf jsonCaptions = "CTree" Then
                strTypeOfTree = dicCaptions.Item("THISINDIINCTREE")
            End If
            strTypeOfTree = strTypeOfTree & " '" & drvIndiId2DisplayTypesAndTreeNumbers.Item("TreeHeadName") & "'"
            ' IconNo is padded to two digits, so 3 gives graphics/icons_tree_03.gif.
            strIconPicture = "graphics/icons_tree_" & Format(drvIndiId2DisplayTypesAndTreeNumbers.Item("IconNo"), "00") & ".gif"
            ' The link points at the tree page named from display type, tree number and page
            ' owner, with the anchor IndiId_Instance. Type DescTree, tree 2, owner 15, individual
            ' 40 and instance 1 give DescTree_2_15.html#40_1, opened in the frmCenter frame.
            strIconLink = "<A HREF=""" _
                & drvIndiId2DisplayTypesAndTreeNumbers.Item("GenDisplayType") & "_" _
                & drvIndiId2DisplayTypesAndTreeNumbers.Item("TreeNumber") & "_" _
                & drvIndiId2DisplayTypesAndTreeNumbers.Item("PageOwnerId") & ".html#" _
                & intIndiId & "_" _
                & drvIndiId2DisplayTypesAndTreeNumbers.Item("Instance") _
                & """ TARGET=""frmCenter"" TITLE=""" & strTypeOfTree & """>" _
                & "<IMG SRC=""" & strIconPicture _
                & """ ALIGN=""ABSMIDDLE"" VSPACE=""0"" BORDER=""0""></A>"
            Links2FamPages = Links2FamPages & strIconLink
        Next i
    End Function

    ''' <summary>
    ''' Writes TreeList.html into the export directory, listing each family tree in ftList with its
    ''' head id, head name, type caption and an icon link to Program_TreeNumber_TreeHeadId.html.
    ''' With only one tree, no list is built and that tree's page is copied as TreeList.html
    ''' instead. Otherwise the header template is copied on the first entry, one row is written per
    ''' entry, and the document is closed after the loop.
    ''' </summary>
    Public Sub BuildTreeList(ByRef strExportDir As String, ByRef ftList() As FamTree)
        'the names of all FamTreeEntries are created here!
        Dim i As Integer
        Dim ftEntry As FamTree
        Dim strOutputText, strProgram As String
        Dim strTypeOfTree, strIconPicture As String
        Dim swTreeList As System.IO.StreamWriter, srTreeListTop As System.IO.StreamReader

        For i = 0 To UBound(ftList)
            ftEntry = ftList(i)
            ' Maps the display type text to the page file prefix and to the caption key used in
            ' the Tree Type column. Matching is case-insensitive under Option Compare Text.
            Select Case ftEntry.strGenDisplayType
                Case CStr(initGenDisplayType)
                    strProgram = initGenDisplayType
                    strTypeOfTree = "OUTLINE"
                Case "Descendant Tree"
                    strProgram = "DescTree"
                    strTypeOfTree = "DESCTREE"
                Case "CollapsiTree"
                    strProgram = "CTree"
                    strTypeOfTree = "COLLAPSITREE"
                Case "Ancestor Tree"
                    strProgram = "AncTree"
            End Select
            If i = 0 Then
                If ftList.Length = 1 Then
                    ' File.Copy is called without overwrite, so it throws when TreeList.html
                    ' already exists in the export directory.
                    System.IO.File.Copy(strExportDir & "\" & strProgram & "_" & CStr(ftEntry.intTreeNumber) & "_" & CStr(ftEntry.lngTreeHeadId) & ".html", strExportDir & "\TreeList.html")
                    Exit Sub
                Else
                    ' The header is read line by line from treelisttop.html in strHtmlDir. Each $
                    ' placeholder is replaced by a caption or the site's font family, and the line
                    ' is written to the new file. The writer stays open afterwards for the tree
                    ' rows.
                    srTreeListTop = New System.IO.StreamReader(strHtmlDir & "\treelisttop.html")
                    swTreeList = New System.IO.StreamWriter(strExportDir & "\TreeList.html")
                    strOutputText = srTreeListTop.ReadLine
                    'The next line goes back to 4/26/2004
                    While Not strOutputText Is Nothing
                        strOutputText = Replace(strOutputText, "$ListOfFamilyTrees", CStr(dicCaptions.Item("LISTOFFAMILYTREES"))) '"List of Family Trees:"
                        strOutputText = Replace(strOutputText, "$FontFamily", Trim(CStr(drvWebSiteInfo.Item("FontFamily"))))
                        strOutputText = Replace(strOutputText, "$TreeHeadId", CStr(dicCaptions.Item("TREEHEADID"))) '"Tree Head Id"
                        strOutputText = Replace(strOutputText, "$TreeHeadName", CStr(dicCaptions.Item("TREEHEADNAME"))) '"Tree Head Name"
                        strOutputText = Replace(strOutputText, "$TreeType", CStr(dicCaptions.Item("TREETYPE"))) '"Tree Type"
                        strOutputText = Replace(strOutputText, "$Link", CStr(dicCaptions.Item("LINK"))) '"Link"
                        swTreeList.WriteLine(strOutputText)
                        strOutputText = srTreeListTop.ReadLine
                    End While
                    srTreeListTop.Close()
                End If
            End If
            ' Same two-digit padding as in Links2FamPages, so icon 7 gives icons_tree_07.gif.
            strIconPicture = "graphics/icons_tree_" & Format(ftEntry.intIconNo, "00") & ".gif"
            strOutputText = "<TR>" & vbCrLf _
                & vbTab & "<TD>" & vbCrLf _
                & vbTab & vbTab & CStr(ftEntry.lngTreeHeadId) & vbCrLf _
                & vbTab & "</TD>" & vbCrLf _
                & vbTab & "<TD>" & vbCrLf _
                & vbTab & vbTab & ftEntry.strTreeHeadName & vbCrLf _
                & vbTab & "</TD>" & vbCrLf _
                & vbTab & "<TD>" & vbCrLf _
                & vbTab & vbTab & dicCaptions.Item(strTypeOfTree) & vbCrLf _
                & vbTab & "</TD>" & vbCrLf _
                & vbTab & "<TD WIDTH=5%>" & vbCrLf _
                & vbTab & vbTab & "<A HREF=""" _
                & strProgram _
                & "_" & CStr(ftEntry.intTreeNumber) _
                & "_" & CStr(ftEntry.lngTreeHeadId) & ".html" & """>" _
                & "<IMG SRC=""" & strIconPicture _
                & """ ALIGN=""ABSMIDDLE"" VSPACE=""0"" BORDER=""0""></A>" & vbCrLf _
                & vbTab & "</TD>" & vbCrLf _
                & "</TR>"
            swTreeList.WriteLine(strOutputText)
        Next
        'Table row just written will be closed now:
        strOutputText = "</TABLE>" & vbCrLf _
            & "</FONT>" & vbCrLf _
            & "</BODY>" & vbCrLf _
            & "</HTML>"
        ' These closing tags end the table, font, body and html elements opened by the template.
        ' Closing the writer flushes the file.
        swTreeList.WriteLine(strOutputText)
        swTreeList.Close()
    End Sub

End Module
