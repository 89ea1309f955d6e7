' Imports GEDCOM data into the family database on the shared connection cnnFamily, and builds the
' people index the rest of the program reads. ReadGEDCOMLine splits one raw line into level,
' cross-reference, tag and value, and uses ExtractID to turn "@...@" pointers into integer ids.
' NoteField uses the same pointer test to either store a new inline note or reuse an existing
' reference, then links it to its subject. BuildNameIndex replaces the shared dsIndex/dtIndex and
' keeps blnIndexLoadInProgress set while it loads. Option Compare Text makes "=" string tests here
' case-insensitive, so "x" matches "X".
Option Compare Text
Option Explicit On
Imports System.Xml.XPath
Imports AxWMPLib
Imports System.Data.OleDb
Imports System.IO
Imports System.Web
Partial Module modGlobs

#Region "Global and Constant Declarations"

#Region "Global Variables"

#End Region


#End Region

#Region "Functions"


    ' ReadNote - Reads multiple lines if text is continued on another line
    Public Function NoteField(ByVal objGedcomReader As clsGedcomReader, _
    Optional ByVal strSubjectType As String = "", Optional ByVal intSubjectId As Integer = -1) As String


        ' Variable Declaration

        Dim strNoteRef As String

        ' Test if note is a recordid - i.e. a continuation of a record subject

        Dim strBuffer As String = objGedcomReader.LineValue
        Dim intNoteRef As Integer = -1
        ' Only a value wrapped in @ at both ends counts as a pointer, for example "@N12@" gives
        ' 12; a wrapped value with no usable number still leaves -1.
        If Left(strBuffer, 1) = "@" And Right(strBuffer, 1) = "@" Then intNoteRef = ExtractID(strBuffer)

        ' -1 means the note text is inline rather than a reference to a note record.
        If intNoteRef = -1 Then    'readline is not a top level item
            Dim strNote As String = objGedcomReader.ReadNote

            ' An empty note inserts nothing and returns "" before any subject link is written,
            ' even when a subject type was given.
            If strNote = "" Then    'empty note - exit function
                NoteField = ""
                Exit Function

            Else

                Dim cmdGedcom As OleDbCommand
                Dim cmdRecordId As OleDbCommand
                Dim cmdUpdateNoteRef As OleDbCommand

                Dim strSQL As String = _
                    "INSERT INTO Notes (NoteText) VALUES (@NoteText)"
                cmdGedcom = New OleDbCommand(strSQL, cnnFamily)
                cmdGedcom.Parameters.Add("@NoteText", strNote)
                cmdGedcom.CommandType = CommandType.Text
                cmdGedcom.ExecuteNonQuery()
                ' @@IDENTITY must run on the same connection straight after the insert to return
                ' the new NoteId.
                cmdRecordId = New OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                Dim intNoteId As Integer = cmdRecordId.ExecuteScalar
                ' The reference depends on the generated id, for example NoteId 57 gives "NGR57",
                ' so it can only be stored by the later UPDATE.
                strNoteRef = "NGR" & intNoteId

                strSQL = _
                    "UPDATE Notes SET NoteRef = @NoteRef WHERE NoteId = @NoteId "
                cmdUpdateNoteRef = New OleDbCommand(strSQL, cnnFamily)
                cmdUpdateNoteRef.Parameters.Add("@NoteRef", strNoteRef)
                cmdUpdateNoteRef.Parameters.Add("@NoteId", intNoteId)
                cmdUpdateNoteRef.CommandType = CommandType.Text
                cmdUpdateNoteRef.ExecuteNonQuery()


            End If

        Else    'readline is top level
            ' Pointer notes reuse the xref without its @ signs, for example "@N12@" becomes "N12",
            ' and no Notes row is inserted.
            strNoteRef = Replace(objGedcomReader.LineValue, "@", "")
            objGedcomReader.ReadLine()

        End If

        ' Write relationship record if not sourced from a residence record

        If strSubjectType <> "" Then
            ' The table and column names come from strSubjectType, so "Indi" writes
            ' Indi2note(Indiid, NoteRef); intSubjectId stays -1 if the caller omitted it.
            Dim strSQL As String = _
                "INSERT INTO " & strSubjectType & _
                "2note (" & strSubjectType & "id, NoteRef) VALUES (@SubjectId, @NoteRef)"
            Dim cmdNote2Subject As New OleDbCommand(strSQL, cnnFamily)
            cmdNote2Subject.Parameters.Add("@SubjectId", intSubjectId)
            cmdNote2Subject.Parameters.Add("@NoteRef", strNoteRef)
            cmdNote2Subject.CommandType = CommandType.Text
            cmdNote2Subject.ExecuteNonQuery()
        End If

        ' Returns either the new "NGR" reference or the stripped pointer, or "" for an empty
        ' inline note.
        NoteField = strNoteRef

    End Function

    ''' <summary>
    ''' Reads the next line from file unit intGedLUN and returns its parts through the ByRef
    ''' arguments.
    ''' </summary>
    Public Sub ReadGEDCOMLine( _
    ByRef intGedLUN As Integer, _
    ByRef varLevel As Object, _
    ByRef lngXrefId As Integer, _
    ByRef strXrefId As String, _
    ByRef strTag As String, _
    ByRef strLineValue As String)

        ' Process next line
        Dim strBuffer As String = LineInput(intGedLUN)

        ' Remove leading spaces to deal with poor gedcoms
        strBuffer = LTrim(strBuffer)

        ' Extract level
        varLevel = Left(strBuffer, 1)
        ' Only the first character is taken as the level; the remainder is trimmed before the next
        ' token is found.
        strBuffer = Mid(strBuffer, 2)
        strBuffer = LTrim(strBuffer)

        ' find position of first space - this ends the Xrefid
        Dim intPosFirstSpace As Integer = InStr(strBuffer, " ")

        ' For example "1 BIRT" leaves "BIRT" with no space, so it becomes the tag and every other
        ' output is cleared.
        If intPosFirstSpace = 0 Then    ' Line is Tag with no additional info

            strTag = strBuffer
            strXrefId = ""
            lngXrefId = -1
            strLineValue = ""
            Exit Sub

        End If

        Dim strDataBuffer As String = Left(strBuffer, intPosFirstSpace - 1)

        ' Test for Xref in first segment
        If Left(strDataBuffer, 1) = "@" And Right(strDataBuffer, 1) = "@" Then
            ' For example "0 @I23@ INDI" gives id 23 and strXrefId "I23", and the tag is taken
            ' from the next word below.
            lngXrefId = ExtractID(strDataBuffer)
            ' A wrapped first word with no number, such as "@ABC@", is treated as the tag itself.
            If lngXrefId = -1 Then  ' no unique tag for xref value
                strTag = strDataBuffer
                strXrefId = ""
            Else
                strXrefId = Replace(strDataBuffer, "@", "")
            End If

        Else    ' First segment is the tag
            lngXrefId = -1
            strTag = Replace(strDataBuffer, "@", "")
            strXrefId = ""
        End If

        strBuffer = Mid(strBuffer, Len(strDataBuffer) + 1)
        strBuffer = LTrim(strBuffer)

        ' Remove surname delimiter if transcribing legacy file
        If Right(strBuffer, 1) = "," Then strBuffer = Left(strBuffer, Len(strBuffer) - 1)
        'cleanup superfluous multiple commas
        strBuffer = Replace(strBuffer, ",,", ",")
        ' Each pass halves runs of commas, so three passes reduce a run of up to eight commas to
        ' one (8, 4, 2, 1).
        strBuffer = Replace(strBuffer, ",,", ",")
        strBuffer = Replace(strBuffer, ",,", ",")

        ' If the tag has an Xrefid then repeat for the additional data
        If lngXrefId > -1 Then

            ' On xref lines the next word is the tag and the rest is the value; "NOTE some text"
            ' gives tag NOTE and value "some text".
            intPosFirstSpace = InStr(strBuffer, " ")

            If intPosFirstSpace = 0 Then    ' Line is Tag with no additional info

                strTag = strBuffer
                strLineValue = ""
                Exit Sub
            Else
                strTag = Left(strBuffer, intPosFirstSpace - 1)
                strBuffer = LTrim(Mid(strBuffer, Len(strTag) + 1))
                strLineValue = strBuffer
            End If

        Else    ' second part of line is linevalue
            ' On ordinary lines the rest is the value; "1 FAMC @F5@" gives tag FAMC and value
            ' "@F5@".
            strLineValue = strBuffer
        End If

    End Sub

    Public Function ExtractID(ByRef strXrefId As String) As Integer

        Dim strIdSegment As String = strXrefId
        strIdSegment = Replace(strIdSegment, "@", "")
        strIdSegment = Replace(strIdSegment, "NI", "")
        strIdSegment = Replace(strIdSegment, "NF", "")
        strIdSegment = Replace(strIdSegment, "N", "")
        strIdSegment = Replace(strIdSegment, "IND", "")
        strIdSegment = Replace(strIdSegment, "I", "")
        strIdSegment = Replace(strIdSegment, "FAM", "")
        strIdSegment = Replace(strIdSegment, "F", "")
        strIdSegment = Replace(strIdSegment, "U", "")
        strIdSegment = Replace(strIdSegment, "S", "")
        strIdSegment = Replace(strIdSegment, "R", "")
        strIdSegment = Replace(strIdSegment, "-", "0")
        strIdSegment = Replace(strIdSegment, "_", "0")

        ' Test for macfamtree's absurd approach to unique ids
        If Left(strIdSegment, 1) = "X" Then
            '2147483647
            ExtractID = Int32.MaxValue - CInt(Mid(strIdSegment, 2))

        ElseIf IsNumeric(strIdSegment) Then
            ExtractID = CInt(strIdSegment)
        Else    ' Zero or alphameric strings generate error
            ' Text that is still not numeric after stripping, such as "ABC", returns -1, the value
            ' callers test for.
            ExtractID = -1
        End If

    End Function

    ''' <summary>
    ''' Returns True when the index has rows and False when the database is empty. On an exception
    ''' it shows the message and returns the default False.
    ''' </summary>
    Function BuildNameIndex() As Boolean

        Cursor.Current = Cursors.WaitCursor
        Dim strSQL As String

        Try
            blnIndexLoadInProgress = True

            Dim intBirthFact As Integer
            Dim intDeathFact As Integer

            ' Get tag ids for birth and death events
            strSQL = _
            "SELECT Num FROM SchemaIndi WHERE Tag = @Tag"
            Dim cmdElementId As New OleDbCommand(strSQL, cnnFamily)
            cmdElementId.Parameters.Add( _
            "@Tag", OleDb.OleDbType.VarWChar, 255)
            ' The command is prepared once and run twice, with only the parameter value changed
            ' for each tag.
            cmdElementId.Prepare()

            cmdElementId.Parameters(0).Value = "BIRT"
            ' A missing tag returns Nothing, which converts to 0 here.
            intBirthFact = cmdElementId.ExecuteScalar
            cmdElementId.Parameters(0).Value = "DEAT"
            intDeathFact = cmdElementId.ExecuteScalar

            ' LEFT JOINs keep people without birth or death events, leaving their date columns
            ' null. The fact numbers are concatenated into the SQL as integers.
            strSQL = "" & _
            "SELECT DISTINCT Indi.Id, " & _
            "Trim(Trim(Indi.SurnPrefix) & ' ' &  Trim(Indi.Surname) & ', ' & Trim(Indi.Title) & ' ' & Trim(Indi.GivenName) & ' ' & Trim(Indi.Suffix)) AS FullName, " & _
            "Indi.Address, Indi.Phone, " & _
            "BirthEvent.EventDate AS BIRT_Date, " & _
            "DeathEvent.EventDate AS DEAT_Date, " & _
            "Trim(Indi.Surname) & ', ' & Trim(Indi.GivenName) & ' ' & Trim(Indi.Suffix) AS SortColumn " & _
            "FROM (Indi LEFT JOIN IndiEvents AS BirthEvent ON (BirthEvent.Id = Indi.Id AND BirthEvent.Fact = " & intBirthFact & ")) " & _
            "LEFT JOIN IndiEvents AS DeathEvent ON (DeathEvent.Id = Indi.Id AND DeathEvent.Fact = " & _
                                               intDeathFact & ") " & _
            "ORDER BY Trim(Indi.Surname) & ', ' & Trim(Indi.GivenName) & ' ' & Trim(Indi.Suffix)"


            ' A new DataSet is created on every call, and dtIndex is then pointed at its "index"
            ' table.
            dsIndex = New DataSet()

            Dim daIndex As New OleDbDataAdapter
            Dim cmdIndex As New OleDbCommand(strSQL, cnnFamily)
            daIndex.SelectCommand = cmdIndex
            daIndex.Fill(dsIndex, "index")
            dtIndex = dsIndex.Tables("index")

            blnIndexLoadInProgress = False

            Cursor.Current = Cursors.Default

            If dtIndex.Rows.Count > 0 Then
                Return True
            Else    ' empty database
                Return False
            End If

        Catch ex As Exception
            ' The flag is cleared here too, so a failed load does not leave the index marked as
            ' loading.
            blnIndexLoadInProgress = False
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

        ' Restores the cursor on the error path, which skips the earlier reset.
        Cursor.Current = Cursors.Default

    End Function

#End Region

End Module
