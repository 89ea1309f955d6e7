' Builds one static HTML page per referer that lists source records read from a database query.
' MakeSourcePage first copies a header template line by line, replacing a caption placeholder. It
' then writes one block per row of the open data reader: a source table with a labelled row for
' each non-empty field, followed by a citation table that appears only when at least one citation
' field has a value. Labels come from the module-level dicCaptions lookup and the template folder
' from strHtmlDir, so both must be set up before the call. Every field value passes through
' HtmlFieldText before it is written.
Option Compare Text

Imports System.IO
Imports System.Math
Imports System.Convert
Imports System.Net.WebHeaderCollection
Imports Microsoft.VisualBasic.Compatibility.Data
Imports Microsoft.Win32
Imports ADODB
Imports JRO

Partial Module modGlobs

    ''' <summary>
    ''' The reader must be open and positioned before its first row, and its result set must contain
    ''' every column named below, including the table-prefixed ones; GetOrdinal fails on a missing
    ''' name. The method reads the reader to its end but never closes it, so the caller still owns
    ''' and disposes it. Nothing is returned; the only output is the file on disk.
    ''' </summary>
    Public Sub MakeSourcePage(ByVal strReferer As String, ByVal drSources As OleDb.OleDbDataReader, ByVal strExportDir As String)
        Dim strInput As String
        ' The referer is placed in the file name unchanged, so it must be valid in a path. For
        ' example, export dir "C:\out" and referer "S12" give "C:\out\Sources_S12.html".
        Dim strPath As String = strExportDir & "\Sources_" & strReferer & ".html"
        Dim srOut As StreamWriter
        Dim srIn As StreamReader
        ' An existing page is never rewritten, so the first call for a referer decides the
        ' content. On this path the reader is left unread. A page left half-written by an earlier
        ' failure also counts as existing and is kept.
        If File.Exists(strPath) Then
            Exit Sub
        End If
        ' The template reader is opened before the output writer, so a missing template throws
        ' before any output file exists and a later retry is not blocked by the existence check.
        srIn = New StreamReader(strHtmlDir & "\sourcepagetop.html")
        srOut = New StreamWriter(strPath)
        strInput = srIn.ReadLine
        ' ReadLine returns Nothing only at the end of the stream, so blank template lines are
        ' still copied as empty lines.
        Do While strInput IsNot Nothing
            'write the captions from the dictionary
            strInput = Replace(strInput, "$InfoSources", dicCaptions.Item("INFOSOURCES"))
            srOut.WriteLine(strInput)
            strInput = srIn.ReadLine
        Loop
        ' Only the template is closed here; the output writer stays open for the row loop and the
        ' closing tags.
        srIn.Close()

        ' Each Read moves to the next row and returns False after the last one. With zero rows the
        ' page has only the template header and the closing tags.
        Do While drSources.Read()    ' write each source to the source page
            ' A thick black rule separates one source from the next; a thinner rule is written
            ' after each source table.
            srOut.WriteLine("<HR SIZE=""2"" COLOR=""black"" WIDTH=""100%"" NOSHADE>")
            srOut.WriteLine("<H3>" & dicCaptions.Item("SOURCEDESCRIPTION") & ":</H3>")
            srOut.WriteLine("<TABLE WIDTH=""100%"" BORDER=""0"" CELLSPACING=""0"">")
            srOut.WriteLine("<TR>")
            ' The same ordinal variable is reused by every field block below. Each block looks up
            ' its column by name and then uses the index for both the check and the value.
            Dim intCol As Integer
            ' Title
            intCol = drSources.GetOrdinal("Title")
            ' Every field block uses this test. The DBNull check comes first, and AndAlso skips
            ' the string conversion for null values, which would otherwise fail. Whitespace-only
            ' values also count as empty: "   " trims to "" and no row is written. Non-string
            ' values such as dates are converted with CType for the check but are written through
            ' HtmlFieldText.
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("SOURCETITLE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                ' The value is HTML-encoded, so markup characters stored in the data appear as
                ' literal text and do not change the table structure.
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Author
            intCol = drSources.GetOrdinal("Author")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("AUTHOR") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Publ
            intCol = drSources.GetOrdinal("Publ")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("PUBLICATIONINFO") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Txt
            intCol = drSources.GetOrdinal("Txt")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("TEXTFROMSOURCE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Info from the Events collection
            intCol = drSources.GetOrdinal("DataEven")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("EVENTSINSOURCE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Source.DataDate
            intCol = drSources.GetOrdinal("Source.DataDate")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("SOURCEDATE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' DataPlace
            intCol = drSources.GetOrdinal("DataPlace")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("SOURCEPLACE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' DataAgency
            intCol = drSources.GetOrdinal("DataAgency")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("RESPONSIBLEAGENCY") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' SourceDataNote.NoteText
            intCol = drSources.GetOrdinal("SourceDataNote.NoteText")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("DATADESCRIPTION") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'Name
            intCol = drSources.GetOrdinal("Name")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("REPOSITORYNAME") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'Address
            intCol = drSources.GetOrdinal("Address")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("REPOSITORYADDRESS") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Email
            intCol = drSources.GetOrdinal("Email")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("REPOSITORYEMAIL") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Phone
            intCol = drSources.GetOrdinal("Phone")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("REPOSITORYPHONE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'RepNote.NoteText 
            intCol = drSources.GetOrdinal("RepNote.NoteText")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("REPOSITORYNOTE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'Repo media
            intCol = drSources.GetOrdinal("RepoMedia")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("MEDIA") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'SourceNote.NoteText 
            intCol = drSources.GetOrdinal("SourceNote.NoteText")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("SOURCENOTE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If

            srOut.WriteLine("</TABLE>")
            srOut.WriteLine("<HR SIZE=""1"" WIDTH=""100%"" NOSHADE>")
            ' Citations 
            Dim blnCitationTable As Boolean = False
            ' Unlike the field labels, this heading is fixed text and is not taken from
            ' dicCaptions. It is prepared here but written only when the first non-empty citation
            ' field is found.
            Dim strCitationTable As String = "<H3>Citation Detail:</H3>" & vbCrLf _
                & "<TABLE WIDTH=""100%"" BORDER=""0"" CELLSPACING=""0"">"
            intCol = drSources.GetOrdinal("Page")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                ' The heading and the table's opening tag are written once, before the first
                ' citation row. Later fields see the flag set and add only their own row.
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("WHEREWITHINSOURCE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' Each citation block repeats the same check, so any of them can be the one that opens
            ' the table. If "Page" is empty but "EventType" has a value, for example, the table
            ' opens here.
            intCol = drSources.GetOrdinal("EventType")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("EVENTTYPE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            intCol = drSources.GetOrdinal("RoleInEvent")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("ROLEINEVENT") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            'Sourcitation.DataDate
            intCol = drSources.GetOrdinal("Sourcitation.DataDate")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("ENTRYRECDATE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            intCol = drSources.GetOrdinal("DataText")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("DETAILTEXT") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' The quality value is tested like the text fields. A numeric value passes as long as
            ' its string form is not blank.
            intCol = drSources.GetOrdinal("Quay")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("QUALASSESSMENT") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' This is the last citation field. After it, the flag shows whether any citation row
            ' was written for this source.
            intCol = drSources.GetOrdinal("SourcitationNote.NoteText")
            If IsDBNull(drSources.GetValue(intCol)) = False AndAlso Trim(CType(drSources.GetValue(intCol), String)) <> "" Then
                If blnCitationTable = False Then
                    srOut.WriteLine(strCitationTable)
                    blnCitationTable = True
                End If
                srOut.WriteLine("<TR>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""30%""  CLASS=""leftcol"">")
                srOut.WriteLine(vbTab & vbTab & dicCaptions.Item("NOTE") & ":")
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine(vbTab & "<TD WIDTH=""60%"" CLASS=""rightcol"">")
                srOut.WriteLine(vbTab & vbTab & HtmlFieldText(drSources.GetValue(intCol)))
                srOut.WriteLine(vbTab & "</TD>")
                srOut.WriteLine("</TR>")
            End If
            ' The closing tag and break are written only when the table was opened. A source with
            ' no citation data gets neither a heading nor an empty table.
            If blnCitationTable = True Then
                srOut.WriteLine("</TABLE>")
                srOut.WriteLine("<BR>")
            End If
        Loop
        ' The document is closed once, after every row has been written.
        srOut.WriteLine("</BODY>")
        srOut.WriteLine("</HTML>")
        ' Closing the writer flushes its buffer to disk. If an exception occurs before this point,
        ' the file may stay incomplete, and the check at the top will keep it on later calls.
        srOut.Close()
    End Sub

    ''' <summary>
    ''' Converts a field value to a string and HTML-encodes it; for example, "Smith &amp; Sons
    ''' &lt;ed.&gt;" becomes "Smith &amp;amp; Sons &amp;lt;ed.&amp;gt;". The caller passes only
    ''' values already checked for DBNull, because CStr cannot convert DBNull.
    ''' </summary>
    Private Function HtmlFieldText(ByVal objValue As Object) As String
        Return System.Net.WebUtility.HtmlEncode(CStr(objValue))
    End Function

End Module
