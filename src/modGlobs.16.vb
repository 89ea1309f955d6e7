' Shared helpers for a genealogy program that keeps its data in an OLE DB (Jet) database reached
' through the module-level connection cnnFamily. The helpers seed the individual and family
' event-tag tables, compact the database file in place, show ListView tooltips only for clipped
' cells, reload several DataSets from their module-level adapters, make picture thumbnails, escape
' text, and clear read-only flags on output files. Sourcitation reads one source citation from a
' GEDCOM reader, adds a Source row first when the citation holds its title inline, and then stores
' the citation row. Option Compare Text makes every string "=" in this module case-insensitive.
Option Compare Text
Option Explicit On

Imports FB = FamiliaBuilder
Imports Microsoft.VisualBasic

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Module modGlobs



    ''' <summary>
    ''' Reads both files completely as text and compares the two strings. Because Option Compare
    ''' Text applies to "=", files that differ only in letter case count as identical.
    ''' </summary>
    Public Function FilesIdentical(ByRef strFileName1 As String, _
                                         ByRef strFileName2 As String) As Boolean

        Dim s1, s2 As String
        Dim sr1, sr2 As System.IO.StreamReader

        sr1 = New System.IO.StreamReader(strFileName1)
        s1 = sr1.ReadToEnd
        sr1.Close()

        sr2 = New System.IO.StreamReader(strFileName2)
        s2 = sr2.ReadToEnd
        sr2.Close()

        FilesIdentical = (s1 = s2)

    End Function

    ''' <summary>
    ''' Seeds SchemaIndi with 20 individual-event tags and their labels, one prepared INSERT per
    ''' row. Every row gets InUse = False.
    ''' </summary>
    Public Sub InitSchemaIndiTable()

        Dim strSQLS As String
        Dim cmd As OleDb.OleDbCommand

        Try

            strSQLS = "INSERT INTO SchemaIndi " & _
                            "(Tag, Label, InUse) VALUES (@Tag, @Label, @InUse)"
            cmd = New OleDbCommand(strSQLS, cnnFamily)
            ' OleDb binds parameters by position, not by name, so these three Add calls must stay
            ' in the same order as the placeholders in the INSERT.
            cmd.Parameters.Add("@Tag", OleDbType.VarWChar, 255)
            cmd.Parameters.Add("@Label", OleDbType.VarWChar, 255)
            cmd.Parameters.Add("@InUse", OleDbType.Boolean)
            cmd.Prepare()
            ' InUse is set once and never changed, so all rows share it; each later pair only
            ' overwrites Tag and Label before executing.
            cmd.Parameters(2).Value = False
            cmd.Parameters(0).Value = "ADOP"
            cmd.Parameters(1).Value = "Adoption"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "BAPM"
            cmd.Parameters(1).Value = "Baptism"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "BARM"
            cmd.Parameters(1).Value = "Bar Mitzvah"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "BASM"
            cmd.Parameters(1).Value = "Bat Mitzvah"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "BIRT"
            cmd.Parameters(1).Value = "Birth"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "BURI"
            cmd.Parameters(1).Value = "Burial"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "CENS"
            cmd.Parameters(1).Value = "Census"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "CHR"
            cmd.Parameters(1).Value = "Christening"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "CONF"
            cmd.Parameters(1).Value = "Confirmation"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "CREM"
            cmd.Parameters(1).Value = "Cremation"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "DEAT"
            cmd.Parameters(1).Value = "Death"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "EDUC"
            cmd.Parameters(1).Value = "Education"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "EMIG"
            cmd.Parameters(1).Value = "Emigration"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "GRAD"
            cmd.Parameters(1).Value = "Graduation"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "IMMI"
            cmd.Parameters(1).Value = "Immigration"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MIGR"
            cmd.Parameters(1).Value = "Migration"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "NATU"
            cmd.Parameters(1).Value = "Naturalization"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "OCCU"
            cmd.Parameters(1).Value = "Occupation"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "RELI"
            cmd.Parameters(1).Value = "Religion"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "RESI"
            cmd.Parameters(1).Value = "Residence"
            cmd.ExecuteNonQuery()

        Catch E As System.Exception
            ' No transaction wraps the inserts, so rows already written before a failing insert
            ' stay in the table after this message is shown.
            MsgBox(E.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Seeds SchemaFam the same way with 10 family-event tags, all marked not in use.
    ''' </summary>
    Public Sub InitSchemaFamTable()

        Dim strSQLS As String
        Dim cmd As OleDb.OleDbCommand

        Try

            strSQLS = "INSERT INTO SchemaFam " & _
                            "(Tag, Label, InUse) VALUES (@Tag, @Label, @InUse)"
            cmd = New OleDbCommand(strSQLS, cnnFamily)
            cmd.Parameters.Add("@Tag", OleDbType.VarWChar, 255)
            cmd.Parameters.Add("@Label", OleDbType.VarWChar, 255)
            cmd.Parameters.Add("@InUse", OleDbType.Boolean)
            cmd.Prepare()
            cmd.Parameters(2).Value = False
            cmd.Parameters(0).Value = "ANUL"
            cmd.Parameters(1).Value = "Annulment"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "CENS"
            cmd.Parameters(1).Value = "Census"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "DIV"
            cmd.Parameters(1).Value = "Divorce"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "DIVF"
            cmd.Parameters(1).Value = "Divorce Filing"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "ENGA"
            cmd.Parameters(1).Value = "Engagement"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MARB"
            cmd.Parameters(1).Value = "Marriage Notice"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MARC"
            cmd.Parameters(1).Value = "Marriage Contract"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MARL"
            cmd.Parameters(1).Value = "Marriage License"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MARR"
            cmd.Parameters(1).Value = "Marriage"
            cmd.ExecuteNonQuery()
            cmd.Parameters(0).Value = "MARS"
            cmd.Parameters(1).Value = "Marriage Settlement"
            cmd.ExecuteNonQuery()

        Catch E As System.Exception
            MsgBox(E.Message)
        End Try

    End Sub

    ' Compacts the database
    Public Sub CompactDB(ByVal cnnFamily As OleDb.OleDbConnection)
        Dim jroEngine As JRO.JetEngine = New JRO.JetEngine
        Dim strSource As String
        Dim strDestination As String
        Dim strTempFile As String
        Dim X As Exception

        ' Returns at once unless there is an open connection, because the path and connection
        ' string are taken from it below.
        If cnnFamily Is Nothing OrElse Not cnnFamily.State = ConnectionState.Open Then Exit Sub

        frmProgressInst = New frmProgress
        With frmProgressInst
            .strAction = "closing"
            .Text = "Closing"
            .lblWhatsOn.Text = "Compacting the family file..."
            .lblItem2.Text = ""
            .lblRow2Prefix.Text = ""
            .lblNewsFlash.Text = ""
            .prbProgress.Visible = False
            .lblNewsFlash.Visible = False
            .cmdCancel.Visible = False
            .Show()
        End With
        ' Lets the progress form paint before the compaction blocks the UI thread.
        Application.DoEvents()

        ' Get the current connection string of the *.fff database
        strSource = cnnFamily.ConnectionString
        ' DataSource is the database file path. It is later deleted and replaced by the compacted
        ' copy, while the full connection string serves as the compaction source.
        strDestination = cnnFamily.DataSource
        ' The compacted copy is built under the TEMP folder with a fixed name and is then moved
        ' over the original.
        strTempFile = Environ("TEMP") & "\temp.fff"

        ' Disconnect the Family.fff file for compacting
        cnnFamily.Close()

        ' Run through the code here to compact the database and move the new database to it's original location
        Try
            ' The connection was closed just above so the engine can open the file exclusively.
            ' cnnFamily stays closed when this sub returns.
            jroEngine.CompactDatabase(strSource, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                            strTempFile & ";" & "Jet OLEDB:Engine Type=5")

            ' Use the Microsoft Visual Basic "Kill" command to delete the original file
            Kill(strDestination)
            ' Runs only after Kill has removed the original, so that the move can reuse its name.
            IO.File.Move(strTempFile, strDestination)
        Catch X
        End Try
        frmProgressInst.Close()

    End Sub

    ''' <summary>
    ''' Returns a cell's text for use as a tooltip only when the text does not fit its column. For
    ''' example, 120 px of text in a 100 px column returns the text, while 50 px of text returns "".
    ''' </summary>
    Function ListViewItemTTText(ByVal lvi As ListViewItem, _
                                 ByVal intCol As Integer) As String

        Dim g As Graphics
        Dim strItemText As String
        Dim intItemTextWidth As Integer
        Dim intColumnWidth As Integer


        g = lvi.ListView.CreateGraphics

        strItemText = lvi.SubItems(intCol).Text
        ' Measures with the ListView's own Graphics and the item font, then disposes the Graphics
        ' at once.
        intItemTextWidth = CInt(g.MeasureString(strItemText, lvi.Font).Width)
        g.Dispose()
        intColumnWidth = lvi.ListView.Columns(intCol).Width

        ' The 6 px allowance counts text that nearly fills the column as clipped.
        If intItemTextWidth + 6 >= intColumnWidth Then
            Return strItemText
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Finds the row and column under the mouse and sets the tooltip to that cell's clipped text,
    ''' or to "" when no cell is hit.
    ''' </summary>
    Function DisplayListViewToolTip(ByVal lvSender As ListView, _
                                     ByVal ptMouseLocation As Point, _
                                     ByVal tt4ListView As ToolTip)

        Dim lvi As ListViewItem
        Dim rcListViewItemBounds As Rectangle
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1
        Dim intItem As Integer
        Dim intX As Integer
        Dim intXC As Integer

        ' Every item is tested against its bounds. A match records the row, and the column scan
        ' then runs inside that row.
        For intItem = 0 To lvSender.Items.Count - 1
            lvi = lvSender.Items(intItem)
            rcListViewItemBounds = lvSender.GetItemRect(intItem)
            If rcListViewItemBounds.Contains(ptMouseLocation.X, ptMouseLocation.Y) Then
                intRow = intItem

                intX = 0
                For intXC = 0 To lvSender.Items(intItem).SubItems.Count - 1

                    ' Column edges are summed from x = 0. With widths 100 and 80, x = 130 fails
                    ' the range 0 to 100, so intX becomes 100, and 100 to 180 then matches column
                    ' 1.
                    If ptMouseLocation.X >= intX And _
                                ptMouseLocation.X < intX + lvSender.Columns(intXC).Width Then
                        intCol = intXC
                        Exit For
                    End If

                    intX += lvSender.Columns(intXC).Width 'column end
                Next intXC
            End If 'in item rect
        Next intItem

        ' Both indexes must have been found. A point past the last column leaves intCol at -1 and
        ' clears the tooltip.
        If intRow > -1 And intCol > -1 Then
            tt4ListView.SetToolTip(lvSender, ListViewItemTTText(lvSender.Items(intRow), intCol))
        Else
            tt4ListView.SetToolTip(lvSender, "")
        End If

    End Function

    ''' <summary>
    ''' Each Read sub replaces the DataSet with a fresh fill from its module-level adapter, so code
    ''' still holding the old table or view sees stale data.
    ''' </summary>
    Public Sub ReadIndi2PageTable()

        dsIndi2Page = New DataSet
        daIndi2Page.Fill(dsIndi2Page, "indi2page")
        dtIndi2Page = dsIndi2Page.Tables("indi2page")

    End Sub

    Public Sub ReadPicListQueryTable()

        dsPicListQuery = New DataSet
        daPicListQuery.Fill(dsPicListQuery, "piclistqueries")
        dtPicListQuery = dsPicListQuery.Tables("piclistqueries")
        dvPicListQuery = dtPicListQuery.DefaultView

    End Sub

    Public Sub ReadWebSiteInfoTable()

        dsWebSiteInfo = New DataSet
        daWebSiteInfo.Fill(dsWebSiteInfo, "websiteinfo")
        dtWebSiteInfo = dsWebSiteInfo.Tables("websiteinfo")
        dvWebSiteInfo = dtWebSiteInfo.DefaultView
        ' The command builder lets daWebSiteInfo generate its INSERT, UPDATE and DELETE commands
        ' when Update is called on this table.
        cbWebSiteInfo = New OleDbCommandBuilder(daWebSiteInfo)

    End Sub

    ''' <summary>
    ''' Scales a picture to fit an 80 x 80 box while keeping its aspect ratio, using fR = height /
    ''' width.
    ''' </summary>
    Function MakeThumb(ByVal imgPicture As System.Drawing.Image) As System.Drawing.Image

        Dim intOrigW As Long
        Dim intOrigH As Long
        Dim intH As Long
        Dim intW As Long
        Dim fR As Single


        intOrigW = imgPicture.Width
        intOrigH = imgPicture.Height
        ' A picture that already fits the box keeps its size.
        intW = intOrigW
        intH = intOrigH

        fR = CSng(intOrigH) / CSng(intOrigW)

        ' For 200 x 100, fR is 0.5, giving 80 x 40. For 100 x 200, fR is 2, giving 80 / 2 = 40 x
        ' 80. A square such as 160 x 160 takes the Else branch and becomes 80 x 80.
        If intOrigW > 80 Or intOrigH > 80 Then

            If intOrigW > intOrigH Then
                intW = 80
                intH = CLng(fR * 80)
            Else
                intW = CLng(80 / fR)
                intH = 80
            End If
        End If


        ' GetThumbnailImage with no abort callback returns a new image, and imgPicture is left
        ' unchanged.
        MakeThumb = imgPicture.GetThumbnailImage(intW, intH, Nothing, Nothing)

    End Function

    ''' <summary>
    ''' Clears only the ReadOnly attribute, keeping the other attributes, on the files directly
    ''' inside strOutDir\graphics and strOutDir. Subfolders are not visited.
    ''' </summary>
    Public Function UnReadOnlyOutputDir(ByVal strOutDir)
        Dim dirSiteBuilding As IO.DirectoryInfo
        Dim dirGraphicsDirectory As New IO.DirectoryInfo(strOutDir & "\graphics")
        Dim x As IO.FileInfo
        Dim fiGraphic As IO.FileInfo

        If dirGraphicsDirectory.Exists Then
            For Each fiGraphic In dirGraphicsDirectory.GetFiles()
                fiGraphic.Attributes = fiGraphic.Attributes And Not IO.FileAttributes.ReadOnly
            Next
        End If

        ' The top folder is processed whether or not a graphics folder exists.
        dirSiteBuilding = New IO.DirectoryInfo(strOutDir)
        For Each x In dirSiteBuilding.GetFiles()
            x.Attributes = x.Attributes And Not IO.FileAttributes.ReadOnly
        Next
    End Function


    ''' <summary>
    ''' Escapes text for embedding. For example, say 'hi' becomes say \'hi\', and a\b becomes a\\b.
    ''' </summary>
    Public Function Requote(ByVal strText As String) As String

        'quote escape code for double quotes
        strText = strText.Replace(Chr(34), "&quot")
        'backslashes
        strText = strText.Replace("\", "\\")
        'single quotes
        strText = strText.Replace("'", "\'")
        ' Backslashes are doubled before "\'" is added, so the backslashes inserted for single
        ' quotes are not doubled again.
        Return strText

    End Function

    ''' <summary>
    ''' Parses one citation starting at the reader's current line and returns the new Sourcitation
    ''' row's identity as a string. On return the reader sits on the first line whose level is not
    ''' deeper than the starting level.
    ''' </summary>
    Public Function Sourcitation(ByVal objGedcomReader As clsGedcomReader, _
                                  ByVal strReferer As String) As String

        Dim lvCurrLevel As Object
        Dim intIndex As Integer
        Dim strOriginalSourceRef As String = Nothing
        Dim strPAGE As String = ""
        Dim strEVENTType As String = ""
        Dim strROLEInEvent As String = ""
        Dim strDATE As String = ""
        Dim strTEXT As String = ""
        Dim strQUAY As String = ""
        Dim strNoteRef As String = ""
        Dim strReadNote As String = ""
        Dim strTitle As String = ""
        Dim strSQL As String

        Dim cmd As OleDb.OleDbCommand
        Dim cmd2 As OleDb.OleDbCommand

        lvCurrLevel = objGedcomReader.Level

        strReadNote = objGedcomReader.LineValue

        ' A line value that ExtractID accepts as an ID is treated as a reference to a source
        ' record. With the value @S12@, the stored SourceRef becomes S12.
        intIndex = ExtractID(strReadNote)
        If intIndex > -1 Then
            'custom
            strOriginalSourceRef = Replace(objGedcomReader.LineValue, "@", "")
            objGedcomReader.ReadLine() 'read again

            ' Only direct children (level + 1) are examined, and deeper lines are skipped. EVEN
            ' and DATA then scan their own children at level + 2, so ROLE, DATE and TEXT are taken
            ' only from there.
            Do While objGedcomReader.Level > lvCurrLevel
                If objGedcomReader.Level = lvCurrLevel + 1 Then
                    Select Case objGedcomReader.Tag
                        Case "PAGE"
                            strPAGE = objGedcomReader.LineValue
                            objGedcomReader.ReadLine()

                        Case "EVEN"
                            strEVENTType = objGedcomReader.LineValue
                            objGedcomReader.ReadLine()
                            Do While objGedcomReader.Level > lvCurrLevel + 1
                                If objGedcomReader.Level = lvCurrLevel + 2 Then
                                    Select Case objGedcomReader.Tag
                                        Case "ROLE"
                                            strROLEInEvent = objGedcomReader.LineValue
                                        Case Else
                                    End Select
                                    objGedcomReader.ReadLine()
                                Else
                                    objGedcomReader.ReadLine()
                                End If
                            Loop

                        Case "DATA"
                            objGedcomReader.ReadLine()
                            Do While objGedcomReader.Level > lvCurrLevel + 1
                                If objGedcomReader.Level = lvCurrLevel + 2 Then
                                    Select Case objGedcomReader.Tag
                                        Case "DATE"
                                            If objGedcomReader.LineValue IsNot Nothing Then
                                                ' A date carrying an @#D...@ escape is left empty.
                                                ' Other dates are cut to 255 characters.
                                                If Not Regex.Match(objGedcomReader.LineValue, "@#D\w+?@").Success Then
                                                    strDATE = Left(objGedcomReader.LineValue, 255)
                                                End If
                                            End If
                                            objGedcomReader.ReadLine()
                                        Case "TEXT"
                                            ' No ReadLine follows these calls, so the reader
                                            ' position afterwards is whatever ReadNote or
                                            ' NoteField leaves.
                                            strTEXT = objGedcomReader.ReadNote()
                                        Case Else
                                            objGedcomReader.ReadLine()
                                    End Select
                                Else
                                    objGedcomReader.ReadLine()
                                End If
                            Loop

                        Case "QUAY"
                            strQUAY = objGedcomReader.LineValue
                            objGedcomReader.ReadLine()
                        Case "NOTE"
                            strNoteRef = NoteField(objGedcomReader, "", -1)
                        Case Else
                            objGedcomReader.ReadLine()
                    End Select
                Else
                    objGedcomReader.ReadLine()
                End If
            Loop
        Else
            'original
            strTitle = objGedcomReader.ReadNote()

            ' For an inline source the value, read with ReadNote, becomes the title, and only a
            ' NOTE child is kept from its subordinate lines.
            Do While objGedcomReader.Level > lvCurrLevel
                If objGedcomReader.Level = lvCurrLevel + 1 Then
                    Select Case objGedcomReader.Tag
                        Case "NOTE"
                            strNoteRef = NoteField(objGedcomReader, "", -1)
                        Case Else
                            objGedcomReader.ReadLine()
                    End Select
                Else
                    objGedcomReader.ReadLine()
                End If
            Loop

            ' A Source row is created for the inline title. Its SourceRef is filled in afterwards
            ' because it is derived from the new row's key.
            strSQL = "INSERT INTO Source " & _
                            "(Title, NoteRef) VALUES (@Title, @NoteRef) "

            cmd = New OleDbCommand(strSQL, cnnFamily)

            cmd.Parameters.Add("@Title", strTitle)
            cmd.Parameters.Add("@NoteRef", strNoteRef)
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

            ' SELECT @@IDENTITY on the same connection returns the key of the INSERT just run. The
            ' UPDATE then stores "SS" plus that key, for example SS57 for key 57.
            cmd2 = New OleDbCommand("SELECT @@IDENTITY", cnnFamily)

            Dim intKey As Integer
            intKey = cmd2.ExecuteScalar()
            strOriginalSourceRef = "SS" & CStr(intKey)

            strSQL = "UPDATE Source SET " & _
                                           "SourceRef = @SourceRef WHERE RecId = @RecId"

            cmd = New OleDbCommand(strSQL, cnnFamily)
            cmd.Parameters.Add("@SourceRef", strOriginalSourceRef)
            cmd.Parameters.Add("@RecId", intKey)
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()


        End If

        'insert Sourcitation table
        strSQL = "INSERT INTO Sourcitation " & _
                        "(Referer, SourceRef, Page, EventType, RoleInEvent, " & _
                        "DataDate, DataText, Quay, NoteRef) " & _
                        "VALUES (@Referer, @SourceRef, @Page, @EventType, @RoleInEvent, " & _
                        "@DataDate, @DataText, @Quay, @NoteRef) "

        ' Both citation forms reach this insert. Fields whose tags were absent are stored as "",
        ' and strOriginalSourceRef holds either the referenced ID or the new SS key.
        cmd = New OleDbCommand(strSQL, cnnFamily)

        cmd.Parameters.Add("@Referer", strReferer)
        cmd.Parameters.Add("@SourceRef", strOriginalSourceRef)
        cmd.Parameters.Add("@Page", strPAGE)
        cmd.Parameters.Add("@EventType", strEVENTType)
        cmd.Parameters.Add("@RoleInEvent", strROLEInEvent)
        cmd.Parameters.Add("@DataDate", strDATE)
        cmd.Parameters.Add("@DataText", strTEXT)
        cmd.Parameters.Add("@Quay", strQUAY)
        cmd.Parameters.Add("@NoteRef", strNoteRef)

        cmd.CommandType = CommandType.Text
        cmd.ExecuteNonQuery()

        ' The identity of this Sourcitation insert becomes the return value, for example "311".
        cmd2 = New OleDbCommand("SELECT @@IDENTITY", cnnFamily)

        Sourcitation = CStr(cmd2.ExecuteScalar())

    End Function

End Module
