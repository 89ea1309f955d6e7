''' <summary>
''' Reads a GEDCOM file one line at a time and splits each line into a level, an optional
''' cross-reference id, a tag and a value, which the read-only properties expose until the next
''' read. Callers construct it with a path and then call ReadLine repeatedly; each call overwrites
''' the parsed fields. At end of file the reader closes the stream and throws EndOfStreamException.
''' ReadNote builds on ReadLine, joining the deeper lines under a note and leaving the first line
''' outside the note parsed as the current line.
''' </summary>
Public Class clsGedcomReader
    ' Purpose :   Reads a GEDCOM file line by line

    Private srGedcomFile As IO.StreamReader

    ''' <summary>
    ''' Number of lines read so far, so it is 1 after the first successful ReadLine.
    ''' </summary>
    Private intLineNo As Integer

    Private strLine As String

    Private intLevel As Integer
    Private intXrefId As Integer
    Private strXrefId As String
    Private strTag As String
    Private strLineValue As String

    ''' <summary>
    ''' File length in bytes, compared in PercentRead against intFilePosition, which counts
    ''' characters.
    ''' </summary>
    Private intFileSize As Integer
    Private intFilePosition As Integer = 0

    Public Sub New(ByVal strFileName As String)
        ' Purpose :   Opens a GEDCOM file

        Try
            Dim finfo As New System.IO.FileInfo(strFileName)
            If Not finfo.Exists Then
            End If

            ' CInt raises an OverflowException for files longer than Integer.MaxValue bytes, and
            ' the Catch passes it on.
            intFileSize = CInt(finfo.Length)

            srGedcomFile = New IO.StreamReader _
                (strFileName, _
                System.Text.Encoding.GetEncoding(CInt(strCodepage)))

        Catch excError As Exception

            Throw excError

        End Try
    End Sub

    Public Sub ReadLine()
        ' Purpose:    Reads a GEDCOM file and extracts the level, xref id, tag, and line value.

        strLine = srGedcomFile.ReadLine()

        ' A null line means the stream is exhausted.
        If strLine Is Nothing Then
            srGedcomFile.Close()
            Throw New IO.EndOfStreamException
        End If

        intLineNo = intLineNo + 1

        ' Counts characters plus one per line end, not bytes, so PercentRead is an estimate that
        ' stays within 100 whether the lines end in CR LF or LF alone.
        intFilePosition = intFilePosition + _
                        (strLine.Length + vbLf.Length)

        strLine = LTrim(strLine)

        Dim i As Integer

        ' Only the first character is taken as the level; if it is not numeric, intLevel keeps the
        ' previous line's value. For example, "0 HEAD" gives level 0 and leaves "HEAD".
        Dim strLevel As String = Left(strLine, 1)
        If IsNumeric(strLevel) Then
            intLevel = CInt(strLevel)
        End If


        strLine = Mid(strLine, 2)
        strLine = LTrim(strLine)

        i = InStr(strLine, " ")
        ' With no space, as in "0 TRLR", the whole remainder is the tag and there is no id or
        ' value.
        If i = 0 Then
            strTag = strLine
            intXrefId = -1
            strXrefId = ""
            strLineValue = ""
            Exit Sub
        End If

        Dim strNextWord As String = Left(strLine, i - 1)

        ' A first word wrapped in @, such as "@I12@", is treated as an id and stored as "I12"; if
        ' ExtractID gives -1, the word is kept as the tag instead.
        If ((Left(strNextWord, 1)) = "@") And _
            (Right(strNextWord, 1) = "@") Then

            intXrefId = ExtractID(strNextWord)
            If intXrefId = -1 Then
                strTag = strNextWord
                strXrefId = ""
            Else
                strXrefId = Replace(strNextWord, "@", "")
            End If
        Else
            intXrefId = -1
            strTag = Replace(strNextWord, "@", "")
            strXrefId = ""
        End If

        strLine = LTrim(Mid(strLine, Len(strNextWord) + 1))

        ' The trailing comma is dropped. Each Replace halves a run of commas, so three passes
        ' reduce runs of up to eight commas to one.
        If Right(strLine, 1) = "," Then
            strLine = Left(strLine, Len(strLine) - 1)
        End If

        strLine = Replace(strLine, ",,", ",")
        strLine = Replace(strLine, ",,", ",")
        strLine = Replace(strLine, ",,", ",")

        ' With an id, the tag follows it, so "@I12@ INDI" leaves tag "INDI" and an empty value.
        If intXrefId > -1 Then
            i = InStr(strLine, " ")
            If i = 0 Then
                strTag = strLine
                strLineValue = ""
            Else
                strTag = Left(strLine, i - 1)
                strLineValue = LTrim(Mid(strLine, Len(strTag) + 1))
            End If
        Else
            ' Without an id, the remainder is the value; for example, "1 NAME John /Doe/" gives
            ' "John /Doe/".
            strLineValue = strLine
        End If

    End Sub

    Public ReadOnly Property Level() As Integer
        Get
            Level = intLevel
        End Get
    End Property

    Public ReadOnly Property XrefId() As Integer
        Get
            XrefId = intXrefId
        End Get
    End Property

    Public ReadOnly Property XrefIdString() As String
        Get
            XrefIdString = strXrefId
        End Get
    End Property

    Public ReadOnly Property Tag() As String
        Get
            Tag = strTag
        End Get
    End Property

    Public ReadOnly Property LineValue() As String
        Get
            LineValue = strLineValue
        End Get
    End Property

    Public ReadOnly Property PercentRead() As Integer
        Get
            Dim intPercentRead As Integer

            ' For example, 5000 characters read from a 10000-byte file gives 50.
            intPercentRead = CInt(CDbl(intFilePosition) * 100 / intFileSize)

            PercentRead = intPercentRead
        End Get
    End Property

    Public ReadOnly Property LineNo() As Integer
        Get
            LineNo = intLineNo
        End Get
    End Property

    Public Function ReadNote() As String
        ' Purpose:    Reads a GEDCOM note and replaces the CONC tags with text
        '             Assumes the NOTE tag and Value are in the current GEDCOM line

        Dim intLevel As Integer = Me.intLevel
        Dim strNewNote As Object = IIf(strLineValue Is Nothing, "", strLineValue)

        ReadLine()

        ' Only lines exactly one level deeper are joined: CONC text is appended directly and any
        ' other tag is appended after <BR>. The loop ends on the first line at any other level and
        ' leaves it parsed, so the caller must handle it before calling ReadLine again.
        While Me.intLevel = intLevel + 1
            If strTag = "CONC" Then
                strNewNote = strNewNote & strLineValue
            Else
                strNewNote = strNewNote & ("<BR>" & strLineValue)
            End If
            ReadLine()
        End While

        ReadNote = CStr(strNewNote)

    End Function

End Class
