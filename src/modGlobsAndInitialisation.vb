Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Data.OleDb

Partial Module modGlobs

#Region "Public Variables"

    ' Dict of string resources

    ' HTML directory

    ' the database connection

#End Region

#Region "Other important functions"

    Public Sub PutThumb(ByRef strExportDir As String, ByRef swOut As StreamWriter, ByVal drPic As DataRow, ByVal intPicNo As Integer, ByVal strFileType As String, ByVal intPersonId As Integer, ByVal strIndiName As String)

        Dim ThumbExists As Boolean
        Dim intPictureCount As Integer
        Dim i As Integer
        Const intThumbsPerPage As Integer = 8
        Const intMaxThumbRows As Integer = 3
        Dim intNumThumbPages As Integer
        Dim intCurrentThumbPage As Integer
        Dim intPosInTable As Integer
        Dim strTitle As String
        Dim srchtThumbGall As StreamReader
        Dim strLine As String
        Dim strPageOwner As String
        Dim strThumbExt As String
        Dim strThumbFileName As String
        Dim strPicHTMLFile As String
        Dim srcThumb As BinaryWriter
        Dim fsThumb As FileStream
        Dim TempByteArray() As Byte

        intPictureCount = drPic.Table.Rows.Count
        ' Pages hold 3 rows of 8, so 24 pictures each; for example, 50 pictures give Ceiling(50 /
        ' 24) = 3 pages.
        intNumThumbPages = CInt(Ceiling(intPictureCount / (intMaxThumbRows * intThumbsPerPage)))
        ' intPicNo is 1-based. Picture 25 gives Int(24 / 24) + 1 = page 2.
        intCurrentThumbPage = Int((intPicNo - 1) / (intMaxThumbRows * intThumbsPerPage)) + 1
        ' A value of 1 marks the first picture on a page and 0 the 24th. Picture 25 gives 1 and
        ' picture 48 gives 0.
        intPosInTable = intPicNo Mod (intMaxThumbRows * intThumbsPerPage)
        'First the top part of the output page:
        If intPersonId = -1 Then
            strTitle = dicCaptions.Item("THUMBNAILGALLERY")
            strPageOwner = "_All_"
        Else
            strTitle = dicCaptions.Item("THUMBNAILSOFFILESWITH") & " " & strIndiName
            strPageOwner = "_" & intPersonId & "_"
        End If


        ' The page file is opened and its header written only on a page's first picture. swOut is
        ' ByRef so the caller holds the open writer for the following calls. The file is opened
        ' for overwrite, so existing content is replaced.
        If intPosInTable = 1 Then
            srchtThumbGall = New StreamReader(strHtmlDir & "\thumbgalltop.html")
            swOut = New StreamWriter(strExportDir & "\Thumbs" & strPageOwner & intCurrentThumbPage & ".html", False)
            strLine = srchtThumbGall.ReadLine()
            While Not strLine Is Nothing
                strLine = strLine.Replace("$PageOwner", strTitle)
                strLine = strLine.Replace("$FontFamily", Trim(CType(drvWebSiteInfo("FontFamily"), String)))
                strLine = strLine.Replace("$ShowListOfFiles", dicCaptions.Item("SHOWLISTOFFILES"))
                Dim strOrderedHow As String = dicCaptions.Item("FILESORDEREDBYDATES")
                If strLine.IndexOf("$PageOfPages") > 0 Then
                    If intNumThumbPages > 1 Then
                        strLine = strLine.Replace("$PageOfPages", dicCaptions.Item("PAGEOFPAGES"))
                        strLine = strLine.Replace("$X", intCurrentThumbPage)
                        strLine = strLine.Replace("$Y", intNumThumbPages)
                        ' The ordering text follows the page count here, so its first letter is
                        ' lowered; with one page it starts the phrase and is raised.
                        strLine = strLine.Replace("$FilesOrderedByDates", VB.LCase(VB.Left(strOrderedHow, 1)) & VB.Mid(strOrderedHow, 2))
                    Else
                        strLine = strLine.Replace("$PageOfPages", "")
                        ' With a single page, every parenthesis on this template line is removed
                        ' along with the page count.
                        strLine = strLine.Replace("(", "")
                        strLine = strLine.Replace(")", "")
                        strLine = strLine.Replace("$FilesOrderedByDates", VB.UCase(VB.Left(strOrderedHow, 1)) & VB.Mid(strOrderedHow, 2))
                    End If
                End If
                If intPersonId = -1 Then
                    strLine = strLine.Replace("$ListPage", "ListOfPics.html")
                Else
                    strLine = strLine.Replace("$ListPage", "PicList" & intPersonId & ".html")
                End If
                swOut.WriteLine(strLine)
                strLine = srchtThumbGall.ReadLine()
            End While
            srchtThumbGall.Close()
        End If

        'output a new row on 8th, 16th etc icon
        If (intPicNo Mod 8 = 1) Then
            ' A row opens on pictures 1, 9, 17 and so on. This literal 8 has to stay equal to
            ' intThumbsPerPage.
            swOut.WriteLine("<TR>")
        End If

        ' Stills get a .jpg thumbnail and every other file type a .gif.
        strThumbExt = IIf(strFileType = "still", ".jpg", ".gif")
        strThumbFileName = strExportDir & "\Thumb_" & drPic("PicId") & strThumbExt
        ' An existing thumbnail file is reused and never rewritten. With no file and a null Thumb,
        ' the cell shows only the number and title.
        If File.Exists(strThumbFileName) Then
            ThumbExists = True
        ElseIf IsDBNull(drPic("Thumb")) Then
            ThumbExists = False
        Else
            ' now write the thumb nail to file
            fsThumb = New FileStream(strThumbFileName, FileMode.Create)
            srcThumb = New BinaryWriter(fsThumb)
            TempByteArray = CType(drPic("Thumb"), Byte())
            For i = 0 To TempByteArray.GetLength(0) - 1
                srcThumb.Write(TempByteArray(i))
            Next
            srcThumb.Close()
            fsThumb.Close()
            ThumbExists = True
        End If
        strPicHTMLFile = "PicPage" & drPic("PicId") & ".html"

        swOut.WriteLine(vbTab & "<TD ALIGN=""CENTER"" VALIGN=""TOP"" STYLE=""border-width: 0px"">")
        swOut.WriteLine(vbTab & vbTab & "<A HREF=" & """" & strPicHTMLFile & """ TITLE=""" & dicCaptions.Item("CLICK2VIEWFILEPAGE") & """>")
        If ThumbExists Then swOut.WriteLine(vbTab & vbTab & vbTab & "<IMG SRC=""Thumb_" & drPic("PicId") & strThumbExt & """ STYLE=""border-width: 0px"">")
        swOut.WriteLine(vbTab & vbTab & vbTab & "<BR>")
        swOut.WriteLine(vbTab & vbTab & vbTab & "<DIV VALIGN= ""BOTTOM"">" & drPic("PicId") & " " & drPic("Title") & "</DIV>")
        swOut.WriteLine(vbTab & vbTab & "</A>")
        swOut.WriteLine(vbTab & "</TD>")

        ' output a closing </TR> on 8th, 16th.. etc, or at end of file
        If (intPicNo Mod (intThumbsPerPage) = 0) Or (intPicNo = intPictureCount) Then
            ' A row closes after every 8th picture or the last picture, so a short final row is
            ' still closed.
            swOut.WriteLine("</TR>")
        End If
        ' output a closing </TABLE> on 24th, 48th.. etc, or at end of file
        If intPosInTable = 0 Or intPicNo = intPictureCount Then
            ' The table, navigation and writer are closed after the 24th picture of a page or the
            ' last picture overall. The next call must start a new page.
            swOut.WriteLine("</TABLE>")
            'Now some code to offer additional navigation between the pages of icons if there are more than 1 (e.g. ) Previous 1 2 3 Next
            If intNumThumbPages > 1 Then
                swOut.WriteLine("<P ALIGN=""CENTER"">")
                ' On the first page "Previous" is plain text, and on the last page "Next" is plain
                ' text.
                If intCurrentThumbPage = 1 Then
                    swOut.WriteLine(vbTab & dicCaptions.Item("PREVIOUS"))
                Else
                    swOut.WriteLine(vbTab & "<A HREF=""Thumbs" & strPageOwner & intCurrentThumbPage - 1 & ".html"">" & dicCaptions.Item("PREVIOUS") & "</A> ")
                End If
                For i = 1 To intCurrentThumbPage - 1
                    swOut.WriteLine(vbTab & "<A HREF=""Thumbs" & strPageOwner & i & ".html"">" & i & "</A> ")
                Next
                swOut.WriteLine(vbTab & intCurrentThumbPage & " ")
                For i = intCurrentThumbPage + 1 To intNumThumbPages
                    swOut.WriteLine(vbTab & "<A HREF=""Thumbs" & strPageOwner & i & ".html"">" & i & "</A> ")
                Next
                If intCurrentThumbPage = intNumThumbPages Then
                    swOut.WriteLine(vbTab & dicCaptions.Item("NEXT"))
                Else
                    swOut.WriteLine(vbTab & "<A HREF=""Thumbs" & strPageOwner & intCurrentThumbPage + 1 & ".html"">" & dicCaptions.Item("NEXT") & "</A> ")
                End If
                swOut.WriteLine("</P>")
            End If

            swOut.Close()
        End If

    End Sub

    ''' <summary>
    ''' Each word gets a leading space, so the result starts with a space: "jOHN smith" gives " John
    ''' Smith".
    ''' </summary>
    Public Function Cap1stLetter(ByRef strExpression As String) As String
        'Simple function to convert a string to first letter of each word uppercase, subsequent lowercase
        Dim strTextArray() As String
        Dim i As Object
        Dim strConvStr As String

        strTextArray = Split(strExpression, " ")
        strConvStr = ""
        For Each i In strTextArray
            strConvStr = strConvStr & " " & UCase(Left(i, 1)) & LCase(Mid(i, 2))
        Next
        Cap1stLetter = strConvStr
    End Function

    ''' <summary>
    ''' Each ALTER adds a column that already exists after one run, so this must run only once per
    ''' database.
    ''' </summary>
    Public Sub UpgradeDBto3Dot1()
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim daIndis As OleDbDataAdapter
        Dim cb As OleDbCommandBuilder
        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim NameCount, prevPicId As Integer

        'associate the personId with a unique name, for pics with more than one match (e.g. b/w duplicate indis)
        'add a unique id incase the same person appears twice in the same photo
        sql = "ALTER TABLE Pic2Person ADD COLUMN RecId COUNTER CONSTRAINT PrimInd PRIMARY KEY"
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        ' NameNo must be added before the fill so the dataset holds the column to write.
        sql = "ALTER TABLE Pic2Person ADD NameNo INTEGER"
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        'number the names of each picture in one pass
        sql = "SELECT * FROM Pic2Person ORDER BY PicId, RecId"
        cmd = New OleDbCommand(sql, cnnfamily)
        daIndis = New OleDbDataAdapter(cmd)
        cb = New OleDbCommandBuilder(daIndis)
        ds = New DataSet
        daIndis.Fill(ds, "pic2person")
        dt = ds.Tables("pic2person")
        NameCount = 0
        prevPicId = -1
        For Each dr In dt.Rows
            ' Numbering restarts at 1 for each PicId; PicIds 5, 5, 7 give NameNo 1, 2, 1. This
            ' relies on the rows being sorted by PicId.
            If dr("PicId") = prevPicId Then
                NameCount = NameCount + 1
            Else
                NameCount = 1
                prevPicId = dr("PicId")
            End If
            dr("NameNo") = NameCount
            'security - sometimes the PersonId has been stored as 0, convert these to -1
            'also it appears that some Heights and Widths are null, make them empty strings to prevent frivolous nullreferenceexceptions
            If IsDBNull(dr("Height")) Then dr("Height") = ""
            If IsDBNull(dr("Width")) Then dr("Width") = ""
            If dr("PersId") = 0 Then dr("PersId") = -1
        Next
        ' One update writes back every row changed in the loop.
        daIndis.Update(dt)

        sql = "ALTER TABLE WebSiteInfo ADD COLUMN SetupId COUNTER CONSTRAINT PrimInd PRIMARY KEY"
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        sql = "ALTER TABLE WebSiteInfo ADD ShowNotes INTEGER"
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        sql = "ALTER TABLE WebSiteInfo ADD HideIndisNotInTrees BIT"
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        ' Every WebSiteInfo row gets these values.
        sql = "UPDATE WebSiteInfo SET ShowNotes = " & 0 & ", HideIndisNotInTrees = " & initHideIndisNotInTrees
        cmd = New OleDbCommand(sql, cnnfamily)
        cmd.ExecuteNonQuery()

        ' The new tables are created only after the existing ones are altered.
        Call CreateHiddenIndisTable()
        Call CreateEffectivelyHiddenTable()
        CreateNotesTable()
        CreateIndi2NoteTable()
        CreateFam2NoteTable()

    End Sub
#End Region
End Module
