' Turns one saved query row into an Access SQL statement for the picture album, and draws the
' thumbnails of the loaded album view onto one scrollable bitmap. BuildQuery reads the row's
' filter and show flags. For a person filter, it first fills the UniqueIds table: it empties the
' table, inserts the chosen person, then lets GetAncIds and GetDescIds add relatives recursively.
' The finished query joins against that table, so the table must be filled before the query runs.
' FillThumbGallery reads dvAlbum and lays its Thumb images out in 90-pixel cells inside picSlice.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the SQL through strQueryString and, through intNumItems2Display, how many columns
    ''' were chosen for display. Each filter clause is appended with " AND" only when strWhere
    ''' already holds a clause, so any subset of filters joins correctly.
    ''' </summary>
    Private Sub BuildQuery(ByRef drvPicListQuery As DataRowView, ByRef strQueryString As String, ByRef intNumItems2Display As Integer)
        Dim strName As String  ' bevat die Name object
        Dim colNamen As Collection  ' Cpllection object met SQL-Veldname en DAtasource-Veldname
        Dim strFrom As String  ' bevat die SQL From veld
        Dim strWhere As String
        Dim strSelect As String
        Dim cmdDeleteFromUniqueIds, cmdInsertUniqueIds As OleDbCommand
        Dim strIdValue As String
        Dim strFileTypeExpression As String
        With drvPicListQuery

            strIdValue = .Item("QueryName")

            'Messy - Hole die datasource veld names dmv Textboks se tag
            colNamen = New Collection
            colNamen.Add("PicId", "Id")
            colNamen.Add("FileType", "FileType")
            colNamen.Add("PictureDate", "PicDate")
            colNamen.Add("Place", "Place")
            colNamen.Add("Title", "Title")
            colNamen.Add("PicFilename", "Filename")
            colNamen.Add("ModificationDate", "ModifDate")
            colNamen.Add("Category", "Category")
            colNamen.Add("NamesLeft", "NamesLeft")
            colNamen.Add("Rectangle", "Rectangle")
            colNamen.Add("FileSize", "FileSize")

            ' gebruik Specified source fields
            strFileTypeExpression = " IIf(InStr(""*.jpg;*.jpeg;*.gif;*.png;*.bmp"", ""."" & Trim(AlbumTOC.PicType)) > 0, ""Still Image"", IIf(InStr(""*.cda;*.aif;*.aifc;*.aiff;*.asf;*.asx;*.wax;*.wm;*.wma;*.wmd;*.wmp;*.wmv;*.wmx;*.wpl;*.wvx;*.avi;*.wav;*.mpg;*.mpeg;*.m1v;*.mp2;*.mpa;*.mpe;*.mpv2;*.mid;*.midi;*.rmi;*.au;*.snd;*.mp3;*.m3u;*.vob;*.swf;*.sdp;*.mov;*.qt;*.mqv;*.dv;*.dif;*.aiff;*.aif;*.aifc;*.cdda;*.sd2;*.gsm;*.aac;*.adts;*.caf;*.3gp;*.3gpp;*.3g2;*.3gp2;*.amc;*.mp4;*.pntg;*.pnt;*.mac;*.pict;*.pic;*.pct;*.qtif;*.qti"", ""."" & Trim(AlbumTOC.PicType)) > 0 ,""Video/Audio Clip"", IIf(InStr(""*.pdf"", ""."" & Trim(AlbumTOC.PicType)) > 0 , ""PDF File"", ""File"")))"


            'build strFrom statement
            strFrom = "AlbumTOC"


            'Now build strWhere statement
            strWhere = ""

            'Filter Id
            If .Item("IdFilter") Then
                If Not IsDBNull(.Item("IdFrom")) Then strWhere = strWhere & " AlbumToc.PicId >= " & .Item("IdFrom")
                If Not IsDBNull(.Item("IdTo")) Then
                    If strWhere <> "" Then strWhere = strWhere & " AND"
                    strWhere = strWhere & " AlbumTOC.PicId <= " & .Item("IdTo")
                End If
            End If

            'Filter Type
            If .Item("TypeFilter") And Not IsDBNull(.Item("Type")) Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                ' Single quotes are doubled so the typed value stays inside the SQL string
                ' literal.
                strWhere = strWhere & " " & strFileTypeExpression & " = '" & Replace(Trim(.Item("Type")), "'", "''") & "'"
            End If

            'Filter PicDate
            If .Item("PicDateFilter") Then
                If Not IsDBNull(.Item("PicDateFrom")) Then
                    ' A bound equal to "999999999" adds no clause. The EncodPicDate comparison is
                    ' between strings, so it depends on the encoded values sorting as text.
                    If Not .Item("PicDateFrom") = "999999999" Then
                        If strWhere <> "" Then strWhere = strWhere & " AND"
                        strWhere = strWhere & " AlbumTOC.EncodPicDate >= '" & .Item("PicDateFrom") & "'"
                    End If
                End If
                If Not IsDBNull(.Item("PicDateTo")) Then
                    If Not .Item("PicDateTo") = "999999999" Then
                        If strWhere <> "" Then strWhere = strWhere & " AND"
                        strWhere = strWhere & " AlbumTOC.EncodPicDate <= '" & .Item("PicDateTo") & "'"
                    End If
                End If
            End If

            'Filter Place
            If .Item("PlaceFilter") And Not IsDBNull(.Item("Place")) Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                ' Place, Title and Filename filters are "contains" matches, built as LIKE '%text%'
                ' with trimmed input.
                strWhere = strWhere & " AlbumTOC.Place LIKE '%" & Replace(VB.Trim(.Item("Place")), "'", "''") & "%'"
            End If

            'Filter Title
            If .Item("TitleFilter") And Not IsDBNull(.Item("TitleContains")) Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                strWhere = strWhere & " AlbumTOC.Title LIKE '%" & Replace(VB.Trim(.Item("TitleContains")), "'", "''") & "%'"
            End If

            'Filter Filename
            If .Item("FilenameFilter") And Not IsDBNull(.Item("FilenameContains")) Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                strWhere = strWhere & " AlbumTOC.PicFilename LIKE '%" & Replace(VB.Trim(.Item("FilenameContains")), "'", "''") & "%'"
            End If

            'Filter ModifDate
            If .Item("ModifDateFilter") Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                ' Both ModifDate bounds are always added, so both must convert with CDate when
                ' this flag is on. They are written as #MM/dd/yyyy HH:mm:ss# literals in the
                ' invariant culture, so the machine's locale cannot reorder day and month.
                strWhere = strWhere & " AlbumTOC.ModificationDate >= #" & CDate(.Item("ModifDateFrom")).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# AND AlbumTOC.ModificationDate <= #" & CDate(.Item("ModifDateTo")).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
            End If

            'Filter Category
            If .Item("CategoryFilter") And Not IsDBNull(.Item("CategoryId")) Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                ' CategoryId, NamesLeft and Rectangle are concatenated without quotes, so they are
                ' treated as numeric or boolean values.
                strWhere = strWhere & " AlbumTOC.CategoryId = " & .Item("CategoryId")
            End If

            'Filter NamesLeft
            If .Item("NamesLeftFilter") Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                strWhere = strWhere & " AlbumTOC.NamesLeft = " & .Item("NamesLeft")
            End If

            'Filter Rectangle
            If .Item("RectangleFilter") Then
                If strWhere <> "" Then strWhere = strWhere & " AND"
                strWhere = strWhere & " AlbumTOC.Rectangle = " & .Item("Rectangle")
            End If

            'Pers table involved
            If .Item("IndiFilter") And Not IsDBNull(.Item("IndiId")) Then

                ' UniqueIds is shared with GetAncIds and GetDescIds. It must be emptied here, or
                ' people from an earlier query would still match.
                cmdDeleteFromUniqueIds = New OleDbCommand("DELETE FROM UniqueIds", cnnFamily)
                cmdDeleteFromUniqueIds.ExecuteNonQuery()

                cmdInsertUniqueIds = New OleDbCommand
                cmdInsertUniqueIds.Connection = cnnFamily
                cmdInsertUniqueIds.CommandText = "INSERT INTO UniqueIds (Id) VALUES (@Id)"
                cmdInsertUniqueIds.Parameters.Add("@Id", .Item("IndiId"))
                cmdInsertUniqueIds.ExecuteNonQuery()

                ' Ancestors and descendants are added after the person, so the join below covers
                ' the person plus any requested relatives.
                If .Item("WithAncs") Then
                    GetAncIds(.Item("IndiId"))
                End If
                If .Item("WithDescs") Then
                    GetDescIds(.Item("IndiId"))
                End If

                ' The inner joins keep only pictures linked through Pic2Person to a person in
                ' UniqueIds. A picture showing several such people would repeat, and DISTINCTROW
                ' below removes those repeats.
                strFrom = "((" & strFrom & " INNER JOIN Pic2Person ON AlbumTOC.PicId = Pic2Person.PicId) " & " INNER JOIN UniqueIds ON Pic2Person.PersId = UniqueIds.Id) "
            End If
            ' A LEFT JOIN keeps pictures that have no matching category. For those rows,
            ' Categories.Category and CategoryId come back null.
            strFrom = "(" & strFrom & " LEFT JOIN Categories ON AlbumTOC.CategoryId = Categories.DbId)"

            'Now build strSelect statement
            strSelect = ""
            ' Each shown column comes first in the select list and is removed from colNamen. For
            ' example, with only IdShow and TitleShow set, the list starts "AlbumTOC.PicId,
            ' AlbumTOC.Title" and the count is 2.
            intNumItems2Display = 0
            If .Item("IdShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("Id")
                colNamen.Remove("Id")
                intNumItems2Display = intNumItems2Display + 1

            End If
            If .Item("TypeShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & strFileTypeExpression & " AS FileType"
                colNamen.Remove("FileType")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("PicDateShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("PicDate")
                colNamen.Remove("PicDate")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("PlaceShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("Place")
                colNamen.Remove("Place")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("TitleShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("Title")
                colNamen.Remove("Title")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("FilenameShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("Filename")
                colNamen.Remove("Filename")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("ModifDateShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("ModifDate")
                colNamen.Remove("ModifDate")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("CategoryShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "Categories." & colNamen("Category")
                colNamen.Remove("Category")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("NamesLeftShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("NamesLeft")
                colNamen.Remove("NamesLeft")
                intNumItems2Display = intNumItems2Display + 1
            End If
            If .Item("RectangleShow") Then
                If strSelect <> "" Then strSelect = strSelect & ", "
                strSelect = strSelect & "AlbumTOC." & colNamen("Rectangle")
                colNamen.Remove("Rectangle")
                intNumItems2Display = intNumItems2Display + 1
            End If


            ' The columns still in colNamen are the ones not chosen for display. They follow the
            ' shown ones, so every field is still fetched. The loop compares item values such as
            ' "FileType", not keys.
            For Each strName In colNamen

                'DB add kolom
                If strSelect <> "" Then strSelect = strSelect & ", "
                If strName = "FileType" Then
                    strSelect = strSelect & strFileTypeExpression & " AS FileType"
                ElseIf strName = "Category" Then
                    strSelect = strSelect & "Categories." & strName
                Else
                    strSelect = strSelect & "AlbumTOC." & strName
                End If
            Next


            If strSelect <> "" Then strSelect = strSelect & ", "
            ' These columns are fetched whatever the show flags are, so thumbnails, pictures and
            ' the category id are always present in the result.
            strSelect = strSelect & "AlbumTOC.EncodPicDate, AlbumTOC.PicType, AlbumTOC.PicDescr, AlbumTOC.Picture, AlbumTOC.Thumb, AlbumTOC.PicWidth, AlbumTOC.PicHeight, Categories.DbId as CategoryId"
            ' NewPic is a constant '0' column on every row.
            strSelect = strSelect & ", '0' AS NewPic"

            strSelect = "SELECT DISTINCTROW " & strSelect

            'Build strQueryString and Doit
            If Trim(strWhere) <> "" Then strWhere = " WHERE " & strWhere

            strQueryString = strSelect & " FROM " & strFrom & strWhere

            ' Results are always ordered by PicId, whatever columns are shown.
            strQueryString = strQueryString & " ORDER BY AlbumTOC.PicId"


        End With

    End Sub

    ''' <summary>
    ''' Adds the parents of intIndiId to UniqueIds, then recurses on each parent, so the table ends
    ''' up holding the whole ancestor line.
    ''' </summary>
    Sub GetAncIds(ByRef intIndiId As Integer)

        Dim strQueryString As String
        Dim dsAncIds As DataSet
        Dim dvAncIds As DataView
        Dim drvAnc As DataRowView
        Dim dapAncIds As OleDbDataAdapter
        Dim cmdOleSelect As OleDbCommand

        Dim intAnc As Integer




        ' Finds the family the person is a child of, through Indi.FAMC, and returns its husband
        ' and wife ids.
        strQueryString = "SELECT Fam.HusbandId, Fam.WifeId FROM Fam, Indi WHERE Indi.Id = @Id AND Indi.FAMC = Fam.Id"

        dsAncIds = New DataSet
        dapAncIds = New OleDbDataAdapter
        cmdOleSelect = New OleDbCommand(strQueryString, cnnFamily)
        cmdOleSelect.Parameters.Add("@Id", CType(intIndiId, Object))
        dapAncIds.SelectCommand = cmdOleSelect
        dapAncIds.Fill(dsAncIds, "ancids")

        dvAncIds = New DataView(dsAncIds.Tables("ancids"))
        ' A person with no parent family ends this branch of the recursion.
        If dvAncIds.Count = 0 Then
            Exit Sub  'kas lyk vreemd, maar was die vinnigste geskrewe te kry
        End If

        ' Only the first matching family row is used.
        drvAnc = dvAncIds(0)

        If Not IsDBNull(drvAnc.Item("HusbandId")) Then
            ' A parent id of -1 is skipped like a null one, so the recursion stops there.
            If CInt(drvAnc.Item("HusbandId").ToString) <> -1 Then
                intAnc = drvAnc.Item("HusbandId")
                Dim cmdUniqueIds As OleDbCommand
                strQueryString = "SELECT COUNT(*) FROM UniqueIds WHERE Id = @Id"
                cmdUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
                cmdUniqueIds.Parameters.Add("@Id", intAnc)

                ' The COUNT check keeps each id in UniqueIds once, even when the same ancestor is
                ' reached through two lines.
                If CInt(cmdUniqueIds.ExecuteScalar) = 0 Then
                    strQueryString = "INSERT INTO UniqueIds (Id) VALUES (@Id)"
                    Dim cmdInsertUniqueIds As OleDbCommand
                    cmdInsertUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
                    cmdInsertUniqueIds.Parameters.Add("@Id", intAnc)
                    cmdInsertUniqueIds.ExecuteNonQuery()
                End If
                GetAncIds(intAnc)
            End If

        End If

        ' The mother's side follows the same steps as the father's above.
        If Not IsDBNull(drvAnc.Item("WifeID")) Then
            If CInt(drvAnc.Item("WifeID").ToString) <> -1 Then
                intAnc = drvAnc.Item("WifeID")
                Dim cmdUniqueIds As OleDbCommand
                strQueryString = "SELECT COUNT(*) FROM UniqueIds WHERE Id = @Id"
                cmdUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
                cmdUniqueIds.Parameters.Add("@Id", intAnc)

                If CInt(cmdUniqueIds.ExecuteScalar) = 0 Then
                    strQueryString = "INSERT INTO UniqueIds (Id) VALUES (@Id)"
                    Dim cmdInsertUniqueIds As OleDbCommand
                    cmdInsertUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
                    cmdInsertUniqueIds.Parameters.Add("@Id", intAnc)
                    cmdInsertUniqueIds.ExecuteNonQuery()
                End If
                GetAncIds(intAnc)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Adds every child of intIndiId to UniqueIds and recurses on each child, so the table gains
    ''' all descendants. The children come from every family where the person is husband or wife.
    ''' </summary>
    Sub GetDescIds(ByRef intIndiId As Integer)
        Dim strQueryString As String
        Dim dsDescIds As DataSet
        Dim dvDescIds As DataView
        Dim drvDesc As DataRowView
        Dim dapDescIds As OleDbDataAdapter
        Dim cmdOleSelect As OleDbCommand

        Dim intDesc As Integer
        Dim intRow As Integer


        strQueryString = "SELECT Fam2Child.ChildId FROM Fam, Fam2Child WHERE (Fam.HusbandId = @Id OR Fam.WifeId = @Id) AND Fam.Id = Fam2Child.FamId"

        dsDescIds = New DataSet
        dapDescIds = New OleDbDataAdapter
        cmdOleSelect = New OleDbCommand(strQueryString, cnnFamily)
        cmdOleSelect.Parameters.Add("@Id", CType(intIndiId, Object))
        dapDescIds.SelectCommand = cmdOleSelect
        dapDescIds.Fill(dsDescIds, "descids")

        dvDescIds = New DataView(dsDescIds.Tables("descids"))

        ' No rows means no children, which ends this branch of the recursion.
        For intRow = 0 To dvDescIds.Count - 1
            drvDesc = dvDescIds(intRow)
            intDesc = drvDesc.Item("ChildId")
            Dim cmdUniqueIds As OleDbCommand
            strQueryString = "SELECT COUNT(*) FROM UniqueIds WHERE Id = @Id"
            cmdUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
            cmdUniqueIds.Parameters.Add("@Id", intDesc)

            ' The child is inserted only if absent. The recursion still runs for it either way.
            If CInt(cmdUniqueIds.ExecuteScalar) = 0 Then
                strQueryString = "INSERT INTO UniqueIds (Id) VALUES (@Id)"
                Dim cmdInsertUniqueIds As OleDbCommand
                cmdInsertUniqueIds = New OleDbCommand(strQueryString, cnnFamily)
                cmdInsertUniqueIds.Parameters.Add("@Id", intDesc)
                cmdInsertUniqueIds.ExecuteNonQuery()
            End If
            GetDescIds(intDesc)
        Next
    End Sub

    ''' <summary>
    ''' Draws every dvAlbum row as a 90x90 cell on a bitmap assigned to picSlice. blnLoadingThumbs
    ''' is true while drawing and is reset on each exit after it is set. blnThumbsLoaded is true
    ''' only on success.
    ''' </summary>
    Sub FillThumbGallery()
        ' dicBookm2Ind is cleared before any early exit, so it is empty even when no thumbnails
        ' are drawn.
        dicBookm2Ind.RemoveAll()

        Dim intPixelHeight As Single
        Dim intPanelHeightInThxs As Short
        ' These give the number of whole 90-pixel cells that fit: rows visible in picTGallery and
        ' columns in picSlice. For example, 450 by 360 gives 5 rows of 4.
        intPanelHeightInThxs = Int(picTGallery.ClientRectangle.Height / 90)
        intThumbsInRow = Int(picSlice.ClientRectangle.Width / 90)

        ' Drawing is abandoned with no rows, with a slice narrower than one cell, or when the
        ' estimated height passes 32000 pixels.
        If dvAlbum Is Nothing OrElse dvAlbum.Count = 0 Then
            Me.blnThumbsLoaded = False
            Exit Sub
        ElseIf intThumbsInRow = 0 Then
            Me.blnThumbsLoaded = False
            Exit Sub
        ElseIf dvAlbum.Count / intThumbsInRow * 90 > 32000 Then
            Me.blnThumbsLoaded = False
            Exit Sub
        End If
        Me.blnLoadingThumbs = True


        Try
            ' If all rows fit in the visible cells (fewer than 20 in the 5 by 4 example), the
            ' slice takes the gallery height and the scrollbar is hidden.
            If dvAlbum.Count < (intPanelHeightInThxs * intThumbsInRow) Then
                picSlice.Height = picTGallery.Height
                vsbSlice.Visible = False
            Else

                Dim intStillToAdd As Short

                ' This rounds the row count up. For 43 thumbnails at 4 per row, Int(10.75)=10 full
                ' rows plus 1, giving 11 × 90 = 990 pixels.
                If (dvAlbum.Count Mod intThumbsInRow) > 0 Then
                    intStillToAdd = 1
                End If


                intPixelHeight = Int(dvAlbum.Count / intThumbsInRow) * 90 + intStillToAdd * 90
                ' Slices taller than 16383 pixels are not drawn. Both flags are cleared because
                ' this exit skips the ones at the end.
                If intPixelHeight > 16383 Then
                    Me.blnThumbsLoaded = False
                    Me.blnLoadingThumbs = False
                    Exit Sub
                Else
                    picSlice.Height = intPixelHeight
                End If

                ' The highest value a user can scroll to is Maximum - LargeChange + 1, so this
                ' makes it exactly the slice height minus the visible height (990 - 450 = 540 in
                ' the example).
                vsbSlice.Maximum = (picSlice.Height - picTGallery.ClientRectangle.Height + 1 + vsbSlice.LargeChange - 1)  'Let daar op 'n value voor by die LargeChange
                vsbSlice.Height = picTGallery.ClientRectangle.Height
                vsbSlice.Visible = True

            End If


            Dim bmpThumbs As Bitmap
            bmpThumbs = New Bitmap(picSlice.Width, picSlice.Height)


            Dim grfThumbs As Graphics
            grfThumbs = Graphics.FromImage(bmpThumbs)
            Dim intRectsPerRow, intRectsPerCol, intThumbsLeft, intThumbsTop As Short
            Dim intCnt As Integer
            Dim bytImage() As Byte
            Dim imgGallery As Image
            Dim ms As IO.MemoryStream

            For intCnt = 0 To dvAlbum.Count - 1
                If Not IsDBNull(dvAlbum(intCnt).Item("Thumb")) Then
                    bytImage = dvAlbum(intCnt).Item("Thumb")
                    ms = New System.IO.MemoryStream(bytImage)
                    imgGallery = Image.FromStream(ms)
                    ' These offsets centre a thumbnail smaller than the cell. An 80x60 thumbnail
                    ' gets offsets of 5 and 15.
                    intThumbsLeft = CShort(IMax(90 - imgGallery.Width, 0) / 2)
                    intThumbsTop = CShort(IMax(90 - imgGallery.Height, 0) / 2)
                    ' Images with zero height are decoded but not drawn.
                    If imgGallery.Height > 0 Then  'IE zero image werkies
                        grfThumbs.DrawImage(imgGallery, intRectsPerRow * 90 + intThumbsLeft, intRectsPerCol * 90 + intThumbsTop, imgGallery.Width, imgGallery.Height)
                    End If
                    ' The image and stream are released each pass, because a large album would
                    ' otherwise hold every decoded thumbnail.
                    imgGallery.Dispose()
                    ms.Dispose()
                End If
                ' The border is drawn for every row, including rows with no Thumb. This keeps cell
                ' position n matched to dvAlbum row n.
                grfThumbs.DrawRectangle(Pens.Black, intRectsPerRow * 90, intRectsPerCol * 90, 90, 90)
                intRectsPerRow += 1
                ' After intThumbsInRow cells the column resets to 0 and the next row starts.
                If intRectsPerRow > intThumbsInRow - 1 Then
                    intRectsPerCol += 1
                    intRectsPerRow = 0
                End If
            Next

            grfThumbs.Dispose()
            picSlice.Image = bmpThumbs

            mnuPicListThumbView.Enabled = True
            Me.blnLoadingThumbs = False
            Me.blnThumbsLoaded = True
            ' Highlights the cell for the current binding position, so the gallery opens on the
            ' record already selected.
            SelectThumb(Me.BindingContext(dvAlbum).Position)
            '^^alles in sy plek sit.

        Catch ex As Exception
            ' Any drawing or decoding error leaves both flags false and shows only the message
            ' text.
            Me.blnLoadingThumbs = False
            Me.blnThumbsLoaded = False
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
