' Exports every stored picture or file in the family database as a small web site.
' MakePicturePages reads the AlbumTOC rows, writes each row's stored bytes to its own file and
' builds a page for it from HTML templates in strHtmlDir, adding the people tagged in it. It also
' adds a row to ListOfPics.html for each file. The work runs in a fixed order: first the list
' header, then for each row the binary file, page top, people block, media element, page bottom,
' list row and thumbnail, and finally the closing list tags. It relies on module-level state
' (cnnFamily, drvWebSiteInfo, dicCaptions, strHtmlDir, frmProgressInst, blnCancelProcess).
' EncodeHtmlText escapes database text before it goes into markup.
Option Compare Text
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions

Partial Module modGlobs
	
    ''' <summary>
    ''' Returns False when no file qualifies or the user cancels, and True after the whole list is
    ''' closed. dtAllIndis is only passed through to the person-cell helpers.
    ''' </summary>
    Public Function MakePicturePages(ByVal strExportDir As String, ByVal dtAllIndis As DataTable) As Boolean
        Dim blnListVisible As Boolean, fsPic As System.IO.FileStream
        Dim strSex As String, strAge As String, bw As System.IO.BinaryWriter, strPicFilename As String
        Dim strIndiLink As String, intThisIndiId As Integer, strName As String, strIndi2Display As String
        Dim strNameNo As String, intNameNo
        Dim cmdPicsInFile As OleDbCommand, rdrPicInPersons As OleDbDataReader, blnOne2Show As Boolean
        Dim intRowIndex As Integer, dtvFiltered As DataView, blnCategoriesExist As Boolean
        Dim intListStartsAt As Integer, intListEndsAt As Integer, thumbNail As Image
        Dim s As String, adpPicsInFile As OleDbDataAdapter, dtsPicsInFile As DataSet, objConnectionString2 As String
        Dim arrScripts() As String, strScript As String, cmdAllScripts As OleDbCommand
        Dim sr As System.IO.StreamReader, sw As System.IO.StreamWriter, st As String
        Dim cmdPics As OleDbCommand, adpPics As OleDbDataAdapter, dtsPics As DataSet, dtPics As DataTable, intPicId As Integer
        Dim strCategory As String, strCategoryLink As String, strPictureDate As String, strPictureDateCell As String
        Dim strPlace As String, strPlaceCell As String, strPicDescr As String
        Dim strPicDescrCell As String, strWhatItIs As String, strPicFileType As String, strDateCaption As String
        Dim strWhatItIs1st As String, strTitle As String, strTitleCell As String, objRes As System.Text.RegularExpressions.Regex
        Dim strObject As String, strReplace As String, sw1 As System.IO.StreamWriter, row As DataRow
        Dim rowPerson As DataRow, rowForce As DataRow, rowSpouse As DataRow, rowChild As DataRow
        Dim intNoOfCols As Integer, intColNo As Integer, strPreventRightClick As String
        Dim blnPicInList As Boolean, strOptions As String, strDelimiter As String, strPicImage As String, i As Integer
        Dim strSelectPicsInFile As String, dtPic2Person As DataTable, dtsPic2Person As DataSet, adpPic2Person As OleDbDataAdapter
        Dim cmdPic2Person As OleDbCommand, intPicNo As Integer, intPercentDone As Integer
        Dim intRow As Integer, strPic2PersonPictureCell As String, blnAllCategories As Boolean
        Dim swThumbs As System.IO.StreamWriter

        'Must use this tortured logic because Access can't handle limiting the number of columns returned.
        If drvWebSiteInfo.Item("Pictures4ThisTreeOnly") Then
            ' The inner joins keep only pictures linked through Pic2Person to a person listed in
            ' Indi2Page. A picture tagged with several such people would appear once per person,
            ' and DISTINCTROW collapses those duplicates into one row. Both queries skip rows
            ' whose Picture column is null, so every row later has bytes to write.
            strSelectPicsInFile = "SELECT DISTINCTROW AlbumTOC.*, " &
                "Categories.Category FROM (((AlbumTOC INNER JOIN Pic2Person " &
                " ON Pic2Person.PicId = AlbumTOC.PicId) INNER JOIN Indi2Page " &
                " ON Indi2Page.IndiId = Pic2Person.PersId) LEFT JOIN Categories " &
                " ON AlbumTOC.CategoryId = Categories.DbId) WHERE NOT IsNull(AlbumToc.Picture) " &
                "ORDER BY AlbumTOC.PicId"
        Else
            strSelectPicsInFile = "SELECT  AlbumTOC.*, " &
                "Categories.Category FROM (AlbumTOC" &
                " LEFT JOIN Categories " &
                " ON AlbumTOC.CategoryId = Categories.DbId) WHERE NOT IsNull(AlbumToc.Picture) " &
                "ORDER BY AlbumTOC.PicId"
        End If
        cmdPics = New OleDbCommand(strSelectPicsInFile, cnnFamily)
        adpPics = New OleDbDataAdapter(cmdPics)
        dtsPics = New DataSet
        ' The whole result, including every Picture blob, is loaded into memory at once under the
        ' table name "pics2show".
        adpPics.Fill(dtsPics, "pics2show")

        dtPics = dtsPics.Tables("pics2show")
        ' With no rows, the function returns before any file or page is created.
        If dtPics.Rows.Count = 0 Then
            MakePicturePages = False
            Exit Function
        End If

        dtvFiltered = dtPics.DefaultView

        ' The filter counts rows with a non-null CategoryId. ISNULL maps null to -1, so a stored
        ' CategoryId of -1 is also treated as having no category. The filter stays on the
        ' DefaultView only, and the loop below walks dtPics.Rows, so every row is still exported.
        dtvFiltered.RowFilter() = "ISNULL(CategoryId, -1) <> -1"
        If dtvFiltered.Count > 0 Then
            blnCategoriesExist = True
        Else
            blnCategoriesExist = False
        End If


        ' ListOfPics.html is opened for appending (second argument True), so any existing copy is
        ' extended rather than replaced. The writer stays open across the whole loop and is closed
        ' only at the end or on cancel.
        sr = New System.IO.StreamReader(strHtmlDir & "\piclisttop.html")
        sw = New System.IO.StreamWriter(strExportDir & "\ListOfPics.html", True)
        st = sr.ReadLine
        Do Until st Is Nothing
            st = Replace(st, "$IndiId", "All", , , CompareMethod.Text)
            st = Replace(st, "$CellFg", strCellFg, , , CompareMethod.Text)
            st = Replace(st, "$CellBg", strCellBg, , , CompareMethod.Text)
            st = Replace(st, "$FontFamily", Trim(drvWebSiteInfo.Item("FontFamily")), , , CompareMethod.Text)
            st = Replace(st, "$ListOfFiles", dicCaptions("LISTOFFILES"), , , CompareMethod.Text)
            st = Replace(st, "$ClickFileID", dicCaptions("CLICKFILEID"), , , CompareMethod.Text)
            st = Replace(st, "$Click2SortBy", dicCaptions("CLICK2SORTBY"), , , CompareMethod.Text)
            st = Replace(st, "$ShowThumbnails", dicCaptions("SHOWTHUMBNAILS"), , , CompareMethod.Text)
            st = Replace(st, "$Id", dicCaptions("ID"), , , CompareMethod.Text)
            st = Replace(st, "$Category", dicCaptions("CATEGORY"), , , CompareMethod.Text)
            st = Replace(st, "$FileType", dicCaptions("FILETYPE"), , , CompareMethod.Text)
            st = Replace(st, "$Date", dicCaptions("DATE"), , , CompareMethod.Text)
            st = Replace(st, "$Location", dicCaptions("LOCATION"), , , CompareMethod.Text)
            st = Replace(st, "$Title", dicCaptions("TITLE"), , , CompareMethod.Text)
            ' Template lines marked FORCATEGORIES are dropped when no file has a category. This
            ' keeps the header's column count in step with the optional category cell added to
            ' each row.
            If blnCategoriesExist Or InStr(st, "FORCATEGORIES", CompareMethod.Text) = 0 Then
                sw.WriteLine(st)
            End If
            st = sr.ReadLine
        Loop
        sr.Close()

        intPicNo = 0
        For Each row In dtPics.Rows

            ' Checked once per file. On cancel, the list file is closed without its closing tags,
            ' and any pages already written stay on disk.
            If blnCancelProcess Then
                sw.Close()
                MakePicturePages = False
                Exit Function
            End If

            intPicId = row.Item("PicId")
            intPicNo = intPicNo + 1

            ' An empty title becomes &nbsp; so its table cell still renders. The progress label
            ' shows the NOTITLE caption in its place.
            If IsDBNull(row.Item("Title")) OrElse row.Item("Title").ToString.Trim = "" Then
                strTitleCell = "&nbsp;"
                frmProgressInst.lblNewsFlash.Text = "<" & dicCaptions("NOTITLE") & ">"
            Else
                strTitleCell = EncodeHtmlText(row.Item("Title").ToString.Trim)
                frmProgressInst.lblNewsFlash.Text = row.Item("Title").ToString.Trim
            End If
            frmProgressInst.Refresh()
            System.Windows.Forms.Application.DoEvents()

            'Write the picture file.
            fsPic = New System.IO.FileStream(strExportDir & "\Pic" & row.Item("PicId") & "." & Trim(row.Item("PicType")), IO.FileMode.Create) 'Create the file stream object and open the file.
            bw = New System.IO.BinaryWriter(fsPic) 'Create a binary writer to write to file.
            Dim bytarr() As Byte 'Dimensioning bytarr as Byte
            bytarr = row.Item("Picture") ' Filling bytarr array with the stored picture bytes
            ' Writes one byte at a time. For a zero-length array, UBound is -1, so the loop body
            ' never runs and an empty file is left.
            For i = 0 To UBound(bytarr) 'Writing Byte array to file using For Loop
                bw.Write(bytarr(i))
            Next
            bw.Close()
            fsPic.Close()

            'Establish variables for the "picture attributes box".
            If IsDBNull(row.Item("Category")) OrElse row.Item("Category").ToString.Trim = "" Then
                strCategory = "&nbsp;"
                strCategoryLink = "none"
            Else
                strCategory = EncodeHtmlText(row.Item("Category").ToString.Trim)
                strCategoryLink = ""
            End If
            If IsDBNull(row.Item("PictureDate")) OrElse row.Item("PictureDate").ToString.Trim = "" Then
                strPictureDate = "&nbsp;"
                strPictureDateCell = "none"
            Else
                ' The date goes through TranslateDate rather than EncodeHtmlText.
                strPictureDate = TranslateDate(row.Item("PictureDate").ToString.Trim)
                strPictureDateCell = ""
            End If
            If IsDBNull(row.Item("Place")) OrElse row.Item("Place").ToString.Trim = "" Then
                strPlace = "&nbsp;"
                strPlaceCell = "none"
            Else
                strPlace = EncodeHtmlText(row.Item("Place").ToString.Trim)
                strPlaceCell = ""
            End If
            If IsDBNull(row.Item("PicDescr")) OrElse row.Item("PicDescr").ToString.Trim = "" Then
                strPicDescr = "&nbsp;"
                strPicDescrCell = "none"
            Else
                strPicDescr = EncodeHtmlText(row.Item("PicDescr").ToString.Trim)
                strPicDescrCell = ""
            End If

            ' The file type becomes the regex pattern and is searched for inside each list of
            ' extensions, so any substring match counts: a type of "jpg" matches if the
            ' still-image list contains "jpg" anywhere. The branches are tested in order and the
            ' first match wins. Anything unmatched falls to the generic "file" case. The chosen
            ' strPicFileType later picks the media markup and the object template.
            objRes = New Regex(row.Item("PicType").ToString.Trim, RegexOptions.IgnoreCase)
            If objRes.IsMatch(strStillImageFileTypes) Then
                strPicFileType = "still"
                strWhatItIs = dicCaptions("STILLIMAGE")
                strObject = dicCaptions("PICTURE")
                strDateCaption = dicCaptions("PICTUREDATE")
                strWhatItIs1st = dicCaptions("PICTUREDESCRIPTION")
                strIndi2Display = dicCaptions("INDISTHISPIC")
            ElseIf objRes.IsMatch(strWindowsMediaPlayerFileTypes) Then
                strPicFileType = "wmp"
                strWhatItIs = dicCaptions("VIDEOAUDIOCLIP")
                strObject = dicCaptions("VIDEOAUDIOCLIP")
                strDateCaption = dicCaptions("VIDEOAUDIOCLIPDATE")
                strWhatItIs1st = dicCaptions("VIDEOAUDIOCLIPDESCRIPTION")
                strIndi2Display = dicCaptions("INDISTHISCLIP")
            ElseIf objRes.IsMatch(strQTFileTypes) Then
                strPicFileType = "qt"
                strWhatItIs = dicCaptions("VIDEOAUDIOCLIP")
                strObject = dicCaptions("VIDEOAUDIOCLIP")
                strDateCaption = dicCaptions("VIDEOAUDIOCLIPDATE")
                strWhatItIs1st = dicCaptions("VIDEOAUDIOCLIPDESCRIPTION")
                strIndi2Display = dicCaptions("INDISTHISCLIP")
            ElseIf objRes.IsMatch(strAcrobatFileType) Then
                strPicFileType = "pdf"
                strWhatItIs = dicCaptions("PDFFILE")
                strObject = dicCaptions("DOCUMENT")
                strDateCaption = dicCaptions("DOCUMENTDATE")
                strWhatItIs1st = dicCaptions("DOCUMENTDESCRIPTION")
                strIndi2Display = dicCaptions("INDISTHISDOC")
            Else
                strPicFileType = "file"
                strWhatItIs = dicCaptions("FILE")
                strObject = dicCaptions("DOCUMENT")
                strDateCaption = dicCaptions("DOCUMENTDATE")
                strWhatItIs1st = dicCaptions("DOCUMENTDESCRIPTION")
                strIndi2Display = dicCaptions("INDISTHISDOC")
            End If

            'Write the picture page.
            If Not row.Item("Rectangle") Then
                sr = New System.IO.StreamReader(strHtmlDir & "\picpagetop_arr.html")
            Else
                sr = New System.IO.StreamReader(strHtmlDir & "\picpagetop_rec.html")
            End If
            ' Puts a backslash before every double quote before the title goes into the $Title
            ' placeholder of the page-top template.
            strReplace = "\" & Chr(34)
            strTitle = Replace(strTitleCell, Chr(34), strReplace, , , CompareMethod.Text)
            ' Each file gets its own PicPage<id>.html, also opened in append mode.
            sw1 = New System.IO.StreamWriter(strExportDir & "\PicPage" & intPicId & ".html", True)
            st = sr.ReadLine
            Do Until st Is Nothing
                st = Replace(st, "$WhatItIs", strObject, , , CompareMethod.Text)
                st = Replace(st, "$Title", strTitle, , , CompareMethod.Text)
                st = Replace(st, "$FileType", strPicFileType, , , CompareMethod.Text)
                st = Replace(st, "$FontFamily", Trim(drvWebSiteInfo.Item("FontFamily")), , , CompareMethod.Text)
                sw1.WriteLine(st)
                st = sr.ReadLine
            Loop
            sr.Close()

            'Get the list of people, if any, in the file.
            strSelectPicsInFile = "SELECT * FROM Pic2Person WHERE PicId = @PicId AND PersId NOT IN " &
                "(SELECT IndiId FROM EffectivelyHidden) ORDER BY NameNo"
            cmdPic2Person = New OleDbCommand(strSelectPicsInFile, cnnFamily)
            cmdPic2Person.Parameters.Add("@PicId", intPicId)
            adpPic2Person = New OleDbDataAdapter(cmdPic2Person)
            dtsPic2Person = New DataSet
            adpPic2Person.Fill(dtsPic2Person, "persinpic")
            dtPic2Person = dtsPic2Person.Tables("persinpic")

            'Populate the top row with the people in the file.
            If dtPic2Person.Rows.Count > 0 Then
                ' Although the name says otherwise, this flag only records whether any listed
                ' person has an X coordinate. Together with a false Rectangle flag, it decides
                ' whether the arrow hint and the hide-arrow link are written.
                blnAllCategories = False
                ' When names go on the left, the names cell and the image cell written below share
                ' one table row. When names go above, that table is closed and a fresh row is
                ' opened for the image.
                If row.Item("NamesLeft") Then
                    'Names are displayed at the left.

                    sw1.WriteLine("<TR>")
                    sw1.WriteLine(vbTab & "<TD VALIGN=""TOP"" WIDTH=""33%"">")
                    sw1.WriteLine(vbTab & vbTab & "<BR><B>" & strIndi2Display & ":</B><BR>")

                    'Do any of the people in the file have coordinates set?
                    For Each rowPerson In dtPic2Person.Rows
                        If rowPerson.Item("X").ToString <> "" Then
                            blnAllCategories = True
                        End If
                        ' Each cell is built by PersonCellLeftOfPic from the tag row, the full
                        ' person table, the Rectangle flag and the file type.
                        sw1.WriteLine(PersonCellLeftOfPic(rowPerson, dtAllIndis, row.Item("Rectangle"), strPicFileType))
                    Next

                    If Not row.Item("Rectangle") And blnAllCategories Then
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<BR>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<HR ALIGN=""LEFT"" WIDTH=""90%"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<FONT FACE=""Times New Roman"" SIZE=""-1"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<I>" & dicCaptions("ARROWLEFTOFNAME") & "</I>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "</FONT>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<BR><BR>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<A HREF=""javascript:hideArrow();"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<IMG ALIGN=""TOP"" TITLE=""" & dicCaptions("HIDEARARROW") & """ BORDER=""0"" WIDTH=""15"" HEIGHT=""15"" SRC=""graphics/noarrow_icon.gif"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "</A>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<A HREF=""javascript:hideArrow();""><FONT SIZE=""1""><B>" & dicCaptions("HIDEARARROW") & "</B></FONT></A>")
                    End If

                    sw1.WriteLine(vbTab & "</TD>")
                Else
                    'Names are displayed above the image.
                    sw1.WriteLine("<TR>")
                    sw1.WriteLine(vbTab & "<TD COLSPAN=""2"">")
                    sw1.WriteLine(vbTab & vbTab & "<TABLE WIDTH=""100%"" CELLPADDING=""3"">")
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<TR>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<TD>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & "<B>" & strIndi2Display & ":</B>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "</TD>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & "</TR>")

                    ' This is the number of table rows needed to spread the names over three
                    ' columns, filled column by column. For example, with 7 people, Int(6/3)+1 =
                    ' 3, so row 0 shows people 0, 3 and 6, row 1 shows 1 and 4, and row 2 shows 2
                    ' and 5.
                    intNoOfCols = Int((dtPic2Person.Rows.Count - 1) / 3) + 1

                    For intRow = 0 To intNoOfCols - 1
                        sw1.WriteLine(vbTab & vbTab & vbTab & "<TR>")
                        rowPerson = dtPic2Person.Rows(intRow)
                        If rowPerson.Item("X").ToString <> "" Then
                            blnAllCategories = True
                        End If
                        sw1.WriteLine(PersonCellAbovePic(rowPerson, dtAllIndis, row.Item("Rectangle"), strPicFileType))

                        ' The second and third cells are written only when the index intRow +
                        ' intNoOfCols (or twice that) still falls inside the person list. This
                        ' leaves the last column short when the count is not a multiple of three.
                        If intRow + intNoOfCols < dtPic2Person.Rows.Count Then
                            rowPerson = dtPic2Person.Rows(intRow + intNoOfCols)
                            If rowPerson.Item("X").ToString <> "" Then
                                blnAllCategories = True
                            End If
                            sw1.WriteLine(PersonCellAbovePic(rowPerson, dtAllIndis, row.Item("Rectangle"), strPicFileType))
                        End If

                        If intRow + (2 * intNoOfCols) < dtPic2Person.Rows.Count Then
                            rowPerson = dtPic2Person.Rows(intRow + (2 * intNoOfCols))
                            If rowPerson.Item("X").ToString <> "" Then
                                blnAllCategories = True
                            End If
                            sw1.WriteLine(PersonCellAbovePic(rowPerson, dtAllIndis, row.Item("Rectangle"), strPicFileType))
                        End If

                        sw1.WriteLine(vbTab & vbTab & vbTab & "</TR>")
                    Next

                    If Not row.Item("Rectangle") And blnAllCategories Then
                        sw1.WriteLine(vbTab & vbTab & vbTab & "<TR>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & "<TD COLSPAN=""3"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<BR>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<HR ALIGN=""LEFT"" WIDTH=""90%"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<FONT FACE=""Times New Roman"" SIZE=""-1"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<I>" & dicCaptions("ARROWLEFTOFNAME") & "</I>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "</FONT>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<BR><BR>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<A HREF=""javascript:hideArrow();"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<IMG ALIGN=""TOP"" TITLE=""" & dicCaptions("HIDEARARROW") & """ BORDER=""0"" WIDTH=""15"" HEIGHT=""15"" SRC=""graphics/noarrow_icon.gif"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "</A>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<A HREF=""javascript:hideArrow();""><FONT SIZE=""1""><B>" & dicCaptions("HIDEARARROW") & "</B></FONT></A>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & "</TD>")
                        sw1.WriteLine(vbTab & vbTab & vbTab & "</TR>")
                    End If

                    sw1.WriteLine(vbTab & vbTab & "</TABLE>")
                    sw1.WriteLine(vbTab & "</TD>")
                    sw1.WriteLine("</TR>")
                    ' This opens the row that holds the image cell written just below.
                    sw1.WriteLine("<TR>")

                End If

                sw1.WriteLine(vbTab & "<TD ID=""imageCell"" COLSPAN=""2"" VALIGN=""TOP"">")
                sw1.WriteLine(vbTab & vbTab & "<DIV ID=""imageLayer"">")

                'Only stillimages will have rectangles.
                If strPicFileType = "still" Then
                    If row.Item("Rectangle") Then
                        ' One hidden, absolutely positioned DIV is written per person who has
                        ' coordinates. X, Y, Width and Height are used as pixel offsets within
                        ' imageLayer. The DIV id is "R" plus the identifier returned for that
                        ' person, so page script can find it by that id.
                        For Each rowPerson In dtPic2Person.Rows
                            If rowPerson.Item("X").ToString <> "" Then
                                PersonName4PicPage(rowPerson, dtAllIndis, strIndiLink, strPic2PersonPictureCell, strName)
                                ' The rectangle becomes a link to the person's page only when a
                                ' name was found and the site is set to generate person pages.
                                ' Otherwise it is a plain DIV whose tooltip is strIndiLink. In the
                                ' link case, strTitle is reused for the click-here caption.
                                If strName <> "" And drvWebSiteInfo.Item("PersPages") Then
                                    strTitle = Replace(dicCaptions("CLICKHERE4PERSPAGE"), "$JohnSmith", strIndiLink, , , CompareMethod.Text)
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "<A HREF=""PersPage_" & strPic2PersonPictureCell & ".html"" TARGET=""frmCenter"">")
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "<DIV ID=""R" & strPic2PersonPictureCell & """ " &
                                        "STYLE=""position: absolute; z-index: 2; visibility: hidden;" &
                                        "left: " & rowPerson.Item("X") & "px; " &
                                        "top: " & rowPerson.Item("Y") & "px; " &
                                        "width: " & rowPerson.Item("Width") & "px; " &
                                        "height: " & rowPerson.Item("Height") & "px; " &
                                        "border-width: 2px; " &
                                        "border-style: solid; " &
                                        "border-color: blue;" &
                                        "background-image: url(graphics/spacer.gif); " &
                                        "background-repeat: repeat""" &
                                        " TITLE=""" & strTitle & """>")
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "</DIV>")
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "</A>")
                                Else
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "<DIV ID=""R" & strPic2PersonPictureCell & """ " &
                                        "STYLE=""position: absolute; z-index: 2; visibility: hidden;" &
                                        "left: " & rowPerson.Item("X") & "px; " &
                                        "top: " & rowPerson.Item("Y") & "px; " &
                                        "width: " & rowPerson.Item("Width") & "px; " &
                                        "height: " & rowPerson.Item("Height") & "px; " &
                                        "border-width: 2px; " &
                                        "border-style: solid; " &
                                        "border-color: blue;" &
                                        "background-image: url(graphics/spacer.gif); " &
                                        "background-repeat: repeat""" &
                                        " TITLE=""" & strIndiLink & """>")
                                    sw1.WriteLine(vbTab & vbTab & vbTab & "</DIV>")
                                End If
                            End If
                        Next rowPerson
                    Else
                        ' Without rectangles, a single arrow image is written in its own layer.
                        sw1.WriteLine(vbTab & vbTab & vbTab & "<DIV ID=""arrowLayer"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & vbTab & "<IMG SRC=""graphics/arrow.gif"">")
                        sw1.WriteLine(vbTab & vbTab & vbTab & "</DIV>")
                    End If
                End If
            Else
                sw1.WriteLine("<TR>")
                sw1.WriteLine(vbTab & "<TD ID=""imageCell"" COLSPAN=""2"" VALIGN=""TOP"">")
                sw1.WriteLine(vbTab & vbTab & "<DIV ID=""imageLayer"">")
            End If

            ' When enabled, this attribute shows the configured text in an alert and returns
            ' false, which cancels the browser's context menu. An empty string leaves the elements
            ' unchanged.
            If drvWebSiteInfo.Item("PreventRightClick") Then
                strPreventRightClick = "oncontextmenu=""alert('" & Requote(VB.Trim(drvWebSiteInfo.Item("PreventRightClickText"))) & "'); return(false)"""
            Else
                strPreventRightClick = ""
            End If

            strPicImage = "Pic" & row.Item("PicId") & "." & Trim(row.Item("PicType"))


            'Show the picture according to its file type.
            Select Case strPicFileType
                Case "still"
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<IMG BORDER=""1"" SRC=""" & strPicImage & """ " & strPreventRightClick & ">")
                Case "wmp", "qt"
                    sr = New System.IO.StreamReader(strHtmlDir & "\" & strPicFileType & "object.html")
                    st = sr.ReadLine
                    Do Until st Is Nothing
                        st = Replace(st, "$PictureFilename", strPicImage, , , CompareMethod.Text)
                        st = Replace(st, "$PreventRightClick", strPreventRightClick, , , CompareMethod.Text)
                        ' Under Option Strict Off, the Boolean settings are turned into the text
                        ' True or False when they are substituted.
                        st = Replace(st, "$EnableContextMenu", Not drvWebSiteInfo.Item("PreventRightClick"), , , CompareMethod.Text)
                        st = Replace(st, "$KioskMode", drvWebSiteInfo.Item("PreventRightClick"), , , CompareMethod.Text)
                        sw1.WriteLine(st)
                        st = sr.ReadLine
                    Loop
                    sr.Close()
                Case "pdf"
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<P>" & dicCaptions("TOOPENFILE") & ":</P>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<A HREF=""" & strPicImage & """ TARGET=""_blank""><IMG ID=""Image"" BORDER=""0"" SRC=""graphics/pdficon.gif"" " & strPreventRightClick & "></A>")
                Case "file"
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<P>" & dicCaptions("TOVIEWDOC") & ":</P>")
                    sw1.WriteLine(vbTab & vbTab & vbTab & "<A HREF=""" & strPicImage & """ TARGET=""_blank""><IMG ID=""Image"" BORDER=""0"" SRC=""graphics/fileicon.gif"" " & strPreventRightClick & "></A>")
            End Select

            sr = New System.IO.StreamReader(strHtmlDir & "\picpagebot.html")
            st = sr.ReadLine
            Do Until st Is Nothing
                st = Replace(st, "$FileIDCaption", dicCaptions("FILEID"), , , CompareMethod.Text)
                st = Replace(st, "$PicId", row.Item("PicId"), , , CompareMethod.Text)
                st = Replace(st, "$PictureDateDisplay", strPictureDateCell, , , CompareMethod.Text)
                st = Replace(st, "$FileDateCaption", strDateCaption, , , CompareMethod.Text)
                st = Replace(st, "$PictureDate", strPictureDate, , , CompareMethod.Text)
                st = Replace(st, "$PlaceDisplay", strPlaceCell, , , CompareMethod.Text)
                st = Replace(st, "$LocationCaption", dicCaptions("LOCATION"), , , CompareMethod.Text)
                st = Replace(st, "$Place", strPlace, , , CompareMethod.Text)
                st = Replace(st, "$PicDescrDisplay", strPicDescrCell, , , CompareMethod.Text)
                st = Replace(st, "$FileDescrCaption", strWhatItIs1st, , , CompareMethod.Text)
                ' This runs for every template line, but after the first pass no CrLf is left, so
                ' later passes change nothing. Line breaks in the description become <BR> tags.
                strPicDescr = Replace(strPicDescr, vbCrLf, "<BR>", , , CompareMethod.Text)
                st = Replace(st, "$PicDescr", strPicDescr, , , CompareMethod.Text)
                st = Replace(st, "$ModificationDateCaption", dicCaptions("MODIFICATIONDATE"), , , CompareMethod.Text)
                ' ModificationDate is inserted as-is, without TranslateDate or encoding.
                st = Replace(st, "$ModificationDate", row.Item("ModificationDate"), , , CompareMethod.Text)
                st = Replace(st, "$CategoryDisplay", strCategoryLink, , , CompareMethod.Text)
                st = Replace(st, "$CategoryCaption", dicCaptions("CATEGORY"), , , CompareMethod.Text)
                st = Replace(st, "$Category", strCategory, , , CompareMethod.Text)
                st = Replace(st, "$PictureFilename", "Pic" & row.Item("PicId") & "." & row.Item("PicType"), , , CompareMethod.Text)
                st = Replace(st, "$PreventRightClick", strPreventRightClick, , , CompareMethod.Text)
                st = Replace(st, "$WhatItIs", strObject, , , CompareMethod.Text)
                sw1.WriteLine(st)
                st = sr.ReadLine
            Loop
            sr.Close()
            ' The page is complete only after the bottom template is written, and its writer is
            ' closed here.
            sw1.Close()

            'Add the picture to the "list of pictures".
            st = "<TR ID=""" & row.Item("PicId") & """ category=""" & strCategory & """ filetype=""" & strWhatItIs & """ date=""" & Trim(row.Item("EncodPicDate")) & """ location=""" & strPlace & """ filetitle=""" & strTitleCell & """>" & vbCrLf & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & "<A HREF=""PicPage" & row.Item("PicId") & ".html"">" & row.Item("PicId") & "</A>" & vbCrLf & vbTab & "</TD>" & vbCrLf
            ' This extra cell matches the category column that the header keeps only when
            ' blnCategoriesExist is true.
            If blnCategoriesExist Then
                st = st & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & strCategory & vbCrLf & vbTab & "</TD>" & vbCrLf
            End If
            st = st & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & strWhatItIs & vbCrLf & vbTab & "</TD>" & vbCrLf & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & strPictureDate & vbCrLf & vbTab & "</TD>" & vbCrLf & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & strPlace & vbCrLf & vbTab & "</TD>" & vbCrLf & vbTab & "<TD>" & vbCrLf & vbTab & vbTab & strTitleCell & vbCrLf & vbTab & "</TD>" & vbCrLf & "</TR>"
            sw.WriteLine(st)

            ' swThumbs is passed through to PutThumb along with the export folder, the current
            ' row, its 1-based position and its file type.
            PutThumb(strExportDir, swThumbs, row, intPicNo, strPicFileType, -1, "")
        Next

        ' The list file is finished with closing tags only after the loop completes. The cancel
        ' path above never reaches this point.
        st = "</TBODY>" & vbCrLf & "</TABLE>" & vbCrLf & "</FONT>" & vbCrLf & "</BODY>" & vbCrLf & "</HTML>"
        sw.WriteLine(st)
        sw.Close()

        MakePicturePages = True

    End Function

    ''' <summary>
    ''' Used for database text placed into page cells and list attributes. The ampersand must be
    ''' replaced first. Otherwise entities produced by the later steps would be escaped again:
    ''' "a&lt;b" would become "a&amp;lt;b" and then "a&amp;amp;lt;b". Binary compare matches the
    ''' exact characters.
    ''' </summary>
    Private Function EncodeHtmlText(ByVal strText As String) As String
        strText = Replace(strText, "&", "&amp;", , , CompareMethod.Binary)
        strText = Replace(strText, "<", "&lt;", , , CompareMethod.Binary)
        strText = Replace(strText, ">", "&gt;", , , CompareMethod.Binary)
        strText = Replace(strText, Chr(34), "&quot;", , , CompareMethod.Binary)
        ' Escaping both quote characters keeps the value safe inside attributes delimited by
        ' either kind of quote, such as the list row attributes written in MakePicturePages.
        strText = Replace(strText, "'", "&#39;", , , CompareMethod.Binary)
        EncodeHtmlText = strText
    End Function

End Module
