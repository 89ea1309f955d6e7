' Part of the Jet stand-in (see OleDb.vb): opens the SQLite engine and translates the Jet SQL
' that the program sends into SQLite's.
Option Strict On
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module JetSql

        Friend Class TableInfo
            Public ReadOnly Names As New List(Of String)
            Public ReadOnly Columns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Public ReadOnly Keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Public Counter As String
        End Class

        ''' <summary>A statement translated once: its text with parameters named @pN after the
        ''' OleDb parameter N they take, and the DATETIME columns a CREATE TABLE makes.</summary>
        Private Class Translation
            Public Tokens As List(Of String)
            Public ParamCount As Integer
            Public IsDDL As Boolean
            Public HasJoin As Boolean
            Public CreatedTable As String
            Public DateColumns As New List(Of String)
        End Class

        Private ReadOnly m_Translations As New Dictionary(Of String, Translation)

        ' Jet compares text without case; InStr does too. DATETIME columns take any date text.
        <SqliteFunction(Name:="instr", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class InStrFunction
            Inherits SqliteFunction
            ''' <summary>
            ''' Only the two-argument form is registered, so an InStr call with a start position or
            ''' a compare mode fails here, while Jet's InStr accepts both.
            ''' </summary>
            Public Overrides Function Invoke(ByVal args As Object()) As Object
                If Convert.IsDBNull(args(0)) OrElse Convert.IsDBNull(args(1)) Then Return DBNull.Value
                Return CultureInfo.InvariantCulture.CompareInfo.IndexOf(Convert.ToString(args(0), CultureInfo.InvariantCulture), Convert.ToString(args(1), CultureInfo.InvariantCulture), CompareOptions.IgnoreCase) + 1
            End Function
        End Class

        <SqliteFunction(Name:="jetdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class JetDateFunction
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args As Object()) As Object
                Dim strDate As String = TryCast(args(0), String)
                If strDate Is Nothing Then Return args(0)
                Dim dtmValue As Date = ParseDate(strDate)
                ' Text that none of the three formats reads is stored as Null here, where Jet
                ' refuses to put such text in a Date/Time column.
                If dtmValue = Date.MinValue Then Return DBNull.Value
                Return EngineDate(dtmValue)
            End Function
        End Class

        Sub New()
            SqliteFunction.RegisterFunction(GetType(InStrFunction))
            SqliteFunction.RegisterFunction(GetType(JetDateFunction))
        End Sub

        Private Function ParseDate(ByVal strDate As String) As Date
            Dim dtmValue As Date
            If Date.TryParse(strDate, CultureInfo.CurrentCulture, DateTimeStyles.None, dtmValue) Then Return dtmValue
            If Date.TryParse(strDate, CultureInfo.InvariantCulture, DateTimeStyles.None, dtmValue) Then Return dtmValue
            If Date.TryParseExact(strDate, "MM-dd-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dtmValue) Then Return dtmValue
            Return Date.MinValue
        End Function

        Private Function EngineDate(ByVal dtmValue As Date) As String
            Return dtmValue.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Public Function DataSourceOf(ByVal strConnect As String) As String
            For Each strPart As String In strConnect.Split(";"c)
                Dim intEq As Integer = strPart.IndexOf("="c)
                If intEq > 0 AndAlso String.Equals(strPart.Substring(0, intEq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then Return strPart.Substring(intEq + 1).Trim()
            Next
            Return ""
        End Function

        ''' <summary>The program writes Windows paths; the engine opens the file itself.</summary>
        Public Function LocalPath(ByVal strPath As String) As String
            If Path.DirectorySeparatorChar = "/"c Then strPath = strPath.Replace("\"c, "/"c)
            Return Path.GetFullPath(strPath)
        End Function

        Public Function OpenEngine(ByVal strFile As String) As SqliteConnection
            Dim cnn As New SqliteConnection("Data Source=" & strFile)
            cnn.Open()
            ' The family file stays one file; each statement is written without waiting for the disk.
            Using cmd As New SqliteCommand("PRAGMA journal_mode=MEMORY; PRAGMA synchronous=OFF", cnn)
                cmd.ExecuteNonQuery()
            End Using
            Return cnn
        End Function

        Public Function Query(ByVal cnn As SqliteConnection, ByVal strSQL As String) As SqliteDataReader
            Using cmd As New SqliteCommand(strSQL, cnn)
                Return cmd.ExecuteReader()
            End Using
        End Function

        ''' <summary>A name in Jet's brackets, which the engine takes too.</summary>
        Public Function Quote(ByVal strName As String) As String
            Return "[" & strName & "]"
        End Function

        ''' <summary>The type Jet gives a column of this declared type; Nothing for an expression.</summary>
        Public Function DeclaredType(ByVal strDeclared As String) As Type
            If String.IsNullOrEmpty(strDeclared) Then Return Nothing
            Select Case Regex.Match(strDeclared, "^\w+").Value.ToUpperInvariant()
                Case "INTEGER", "INT", "COUNTER" : Return GetType(Integer)
                Case "BIT" : Return GetType(Boolean)
                Case "DATETIME" : Return GetType(Date)
                Case "REAL", "FLOAT", "DOUBLE" : Return GetType(Double)
                Case "IMAGE", "BLOB" : Return GetType(Byte())
                ' Every other declared type maps to String here, Jet's LONG, SMALLINT, BYTE,
                ' SINGLE and CURRENCY among them, where Jet gives those columns number types.
                Case Else : Return GetType(String)
            End Select
        End Function

        ''' <summary>Jet's integers are Int32.</summary>
        Public Function FromEngine(ByVal objValue As Object) As Object
            If TypeOf objValue Is Long Then
                Dim lngValue As Long = DirectCast(objValue, Long)
                If lngValue >= Integer.MinValue AndAlso lngValue <= Integer.MaxValue Then Return CInt(lngValue)
            End If
            Return objValue
        End Function

        Private Function ToEngine(ByVal objValue As Object) As Object
            ' A parameter whose value is Nothing is sent as Null here, while OleDbCommand with Jet
            ' rejects such a parameter as having no value and takes only DBNull.Value as Null.
            If objValue Is Nothing Then Return DBNull.Value
            If TypeOf objValue Is Date Then Return EngineDate(DirectCast(objValue, Date))
            Return objValue
        End Function

        Public Function GetTableInfo(ByVal cnn As OleDbConnection, ByVal strTable As String) As TableInfo
            Dim tblInfo As TableInfo = Nothing
            If cnn.Schema.TryGetValue(strTable, tblInfo) Then Return tblInfo
            tblInfo = New TableInfo
            Dim blnAutoIncrement As Boolean
            Using rdr As SqliteDataReader = Query(cnn.Engine, "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = " & "'" & strTable.Replace("'", "''") & "' COLLATE NOCASE")
                blnAutoIncrement = rdr.Read() AndAlso CStr(rdr.GetValue(0)).ToUpperInvariant().Contains("AUTOINCREMENT")
            End Using
            Using rdr As SqliteDataReader = Query(cnn.Engine, "PRAGMA table_info(" & Quote(strTable) & ")")
                While rdr.Read()
                    Dim strName As String = CStr(rdr("name"))
                    tblInfo.Names.Add(strName)
                    tblInfo.Columns.Add(strName)
                    If CLng(rdr("pk")) > 0 Then
                        tblInfo.Keys.Add(strName)
                        If blnAutoIncrement Then tblInfo.Counter = strName
                    End If
                End While
            End Using
            cnn.Schema(strTable) = tblInfo
            Return tblInfo
        End Function

#Region "Tokens"
        Private ReadOnly m_TokenPattern As New Regex(
            "\s+|'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]|#[^#]*#|@@\w+|@\w+|\?|\d+(?:\.\d+)?|\w+|<>|<=|>=|\|\||.",
            RegexOptions.Compiled)

        Private Function Tokenize(ByVal strSQL As String) As List(Of String)
            Dim lstTokens As New List(Of String)
            For Each m As Match In m_TokenPattern.Matches(strSQL)
                lstTokens.Add(m.Value)
            Next
            Return lstTokens
        End Function

        Private Function IsWord(ByVal strToken As String, ByVal strWord As String) As Boolean
            Return String.Equals(strToken, strWord, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function IsName(ByVal strToken As String) As Boolean
            Return strToken.Length > 0 AndAlso (Char.IsLetter(strToken(0)) OrElse strToken(0) = "_"c OrElse strToken(0) = "["c)
        End Function

        ''' <summary>The next token after i that is not white space, or -1.</summary>
        Private Function NextToken(ByVal lstTokens As List(Of String), ByVal i As Integer) As Integer
            For j As Integer = i + 1 To lstTokens.Count - 1
                If lstTokens(j).Trim() <> "" Then Return j
            Next
            Return -1
        End Function

        Private Function PrevToken(ByVal lstTokens As List(Of String), ByVal i As Integer) As Integer
            For j As Integer = i - 1 To 0 Step -1
                If lstTokens(j).Trim() <> "" Then Return j
            Next
            Return -1
        End Function

        Private Function MatchingClose(ByVal lstTokens As List(Of String), ByVal intOpen As Integer) As Integer
            Dim intDepth As Integer = 0
            For j As Integer = intOpen To lstTokens.Count - 1
                If lstTokens(j) = "(" Then intDepth += 1
                If lstTokens(j) = ")" Then
                    intDepth -= 1
                    If intDepth = 0 Then Return j
                End If
            Next
            Return lstTokens.Count - 1
        End Function

        Private Function MatchingOpen(ByVal lstTokens As List(Of String), ByVal intClose As Integer) As Integer
            Dim intDepth As Integer = 0
            For j As Integer = intClose To 0 Step -1
                If lstTokens(j) = ")" Then intDepth += 1
                If lstTokens(j) = "(" Then
                    intDepth -= 1
                    If intDepth = 0 Then Return j
                End If
            Next
            Return 0
        End Function

        Private ReadOnly m_Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "WHERE", "AND", "OR", "NOT", "ON", "FROM", "AS", "BY", "IN", "LIKE", "SET", "VALUES", "JOIN", "HAVING", "WHEN", "THEN", "ELSE", "IS"}

        ''' <summary>The first token of the operand that ends at token e: a name, a qualified
        ''' name, a literal, a parenthesised group or a function call.</summary>
        Private Function OperandStart(ByVal lstTokens As List(Of String), ByVal e As Integer) As Integer
            Dim s As Integer = e
            If lstTokens(e) = ")" Then
                s = MatchingOpen(lstTokens, e)
                Dim p As Integer = PrevToken(lstTokens, s)
                If p >= 0 AndAlso IsName(lstTokens(p)) AndAlso Not m_Keywords.Contains(lstTokens(p)) Then s = p
            End If
            While s >= 2 AndAlso lstTokens(s - 1) = "." AndAlso IsName(lstTokens(s - 2))
                s -= 2
            End While
            Return s
        End Function

        Private Function OperandEnd(ByVal lstTokens As List(Of String), ByVal b As Integer) As Integer
            Dim e As Integer = b
            If lstTokens(b) = "(" Then Return MatchingClose(lstTokens, b)
            While e + 2 < lstTokens.Count AndAlso lstTokens(e + 1) = "." AndAlso IsName(lstTokens(e + 2))
                e += 2
            End While
            Dim n As Integer = NextToken(lstTokens, e)
            If IsName(lstTokens(e)) AndAlso n >= 0 AndAlso lstTokens(n) = "(" Then e = MatchingClose(lstTokens, n)
            Return e
        End Function
#End Region

#Region "Translation"
        Private Function Translate(ByVal strSQL As String) As Translation
            Dim tr As Translation = Nothing
            SyncLock m_Translations
                If m_Translations.TryGetValue(strSQL, tr) Then Return tr
            End SyncLock
            tr = New Translation
            Dim lstTokens As List(Of String) = Tokenize(strSQL)
            Dim dicParams As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim intFirst As Integer = NextToken(lstTokens, -1)
            tr.IsDDL = intFirst >= 0 AndAlso (IsWord(lstTokens(intFirst), "CREATE") OrElse IsWord(lstTokens(intFirst), "DROP") OrElse IsWord(lstTokens(intFirst), "ALTER"))

            For i As Integer = 0 To lstTokens.Count - 1
                Dim strToken As String = lstTokens(i)
                If strToken.StartsWith("""") Then
                    lstTokens(i) = "'" & strToken.Substring(1, strToken.Length - 2).Replace("""""", """").Replace("'", "''") & "'"
                ElseIf strToken.StartsWith("#") Then
                    lstTokens(i) = "'" & EngineDate(Date.Parse(strToken.Trim("#"c), CultureInfo.InvariantCulture)) & "'"
                ElseIf IsWord(strToken, "@@IDENTITY") Then
                    lstTokens(i) = "last_insert_rowid()"
                ElseIf IsWord(strToken, "DISTINCTROW") Then
                    lstTokens(i) = "DISTINCT"
                ElseIf strToken = "*" AndAlso PrevToken(lstTokens, i) >= 0 AndAlso IsWord(lstTokens(PrevToken(lstTokens, i)), "DELETE") Then
                    lstTokens(i) = ""
                ElseIf strToken.StartsWith("@") OrElse strToken = "?" Then
                    Dim intIndex As Integer
                    ' A repeated @name reuses the parameter of its first appearance here, while
                    ' Jet's OleDb provider ignores parameter names and fills every marker from the
                    ' next parameter in order; VALUES (@IndiId, @IndiId) thus needs one parameter
                    ' here but two with Jet.
                    If strToken = "?" OrElse Not dicParams.TryGetValue(strToken, intIndex) Then
                        intIndex = tr.ParamCount
                        tr.ParamCount += 1
                        If strToken <> "?" Then dicParams(strToken) = intIndex
                    End If
                    lstTokens(i) = "@p" & intIndex
                ElseIf IsWord(strToken, "JOIN") Then
                    tr.HasJoin = True
                End If
            Next

            ' IsNull(x) is a function in Jet.
            For i As Integer = 0 To lstTokens.Count - 1
                Dim n As Integer = NextToken(lstTokens, i)
                If IsWord(lstTokens(i), "IsNull") AndAlso n >= 0 AndAlso lstTokens(n) = "(" Then
                    lstTokens(i) = ""
                    ' The rewritten test gives 1 for true here, where Jet's IsNull gives -1, so
                    ' code that compares the result with -1 or True behaves differently.
                    lstTokens(MatchingClose(lstTokens, n)) = ") IS NULL)"
                    lstTokens(n) = "(("
                End If
            Next

            ' a & b joins text with Null as "".
            Dim intWrappedTo As Integer = -1
            For i As Integer = 0 To lstTokens.Count - 1
                If lstTokens(i) <> "&" Then Continue For
                Dim intLeftEnd As Integer = PrevToken(lstTokens, i)
                Dim intRightStart As Integer = NextToken(lstTokens, i)
                Dim intRightEnd As Integer = OperandEnd(lstTokens, intRightStart)
                If intLeftEnd > intWrappedTo Then
                    Dim intLeftStart As Integer = OperandStart(lstTokens, intLeftEnd)
                    lstTokens(intLeftStart) = "ifnull(" & lstTokens(intLeftStart)
                    lstTokens(intLeftEnd) = lstTokens(intLeftEnd) & ", '')"
                End If
                ' When both operands are Null the result is '' here, while Jet's & gives Null if
                ' every operand is Null and treats Null as '' only beside a non-Null operand.
                lstTokens(i) = "||"
                lstTokens(intRightStart) = "ifnull(" & lstTokens(intRightStart)
                lstTokens(intRightEnd) = lstTokens(intRightEnd) & ", '')"
                intWrappedTo = intRightEnd
            Next

            ' ORDER BY sorts text without case.
            For i As Integer = 0 To lstTokens.Count - 1
                If Not IsWord(lstTokens(i), "ORDER") Then Continue For
                Dim j As Integer = NextToken(lstTokens, NextToken(lstTokens, i))
                Dim intDepth As Integer = 0
                Dim intLast As Integer = -1
                While j >= 0
                    Dim strToken As String = lstTokens(j)
                    If strToken = "(" Then intDepth += 1
                    If strToken = ")" Then intDepth -= 1
                    If intDepth < 0 OrElse (intDepth = 0 AndAlso (strToken = "," OrElse IsWord(strToken, "ASC") OrElse IsWord(strToken, "DESC") OrElse IsWord(strToken, "UNION"))) Then
                        If intLast >= 0 Then lstTokens(intLast) &= " COLLATE NOCASE"
                        intLast = -1
                        If intDepth < 0 OrElse IsWord(strToken, "UNION") Then Exit While
                    Else
                        intLast = j
                    End If
                    j = NextToken(lstTokens, j)
                End While
                If intLast >= 0 Then lstTokens(intLast) &= " COLLATE NOCASE"
            Next

            ' Only CREATE TABLE lists DATETIME columns, so a DATETIME column added by ALTER TABLE
            ' gets no triggers and keeps its date text as given, where Jet converts such text to a
            ' date.
            If intFirst >= 0 AndAlso IsWord(lstTokens(intFirst), "CREATE") AndAlso IsWord(lstTokens(NextToken(lstTokens, intFirst)), "TABLE") Then TranslateCreateTable(lstTokens, tr)

            tr.Tokens = lstTokens
            SyncLock m_Translations
                m_Translations(strSQL) = tr
            End SyncLock
            Return tr
        End Function

        ''' <summary>Jet's column types: COUNTER as an autoincrement key, BIT never Null, text
        ''' compared without case; DATETIME columns are listed for their triggers.</summary>
        Private Sub TranslateCreateTable(ByVal lstTokens As List(Of String), ByVal tr As Translation)
            Dim intName As Integer = NextToken(lstTokens, NextToken(lstTokens, NextToken(lstTokens, -1)))
            tr.CreatedTable = lstTokens(intName).Trim("["c, "]"c)
            Dim intOpen As Integer = NextToken(lstTokens, intName)
            Dim intClose As Integer = MatchingClose(lstTokens, intOpen)
            Dim blnColumnStart As Boolean = True
            Dim intCounter As Integer = -1
            Dim intDepth As Integer = 0
            Dim j As Integer = NextToken(lstTokens, intOpen)
            While j > 0 AndAlso j < intClose
                Dim strToken As String = lstTokens(j)
                If strToken = "(" Then intDepth += 1
                If strToken = ")" Then intDepth -= 1
                If blnColumnStart Then
                    Dim t As Integer = NextToken(lstTokens, j)
                    Dim strType As String = lstTokens(t).ToUpperInvariant()
                    Select Case strType
                        Case "COUNTER"
                            lstTokens(t) = "INTEGER"
                            intCounter = t
                        Case "BIT"
                            lstTokens(t) = "BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                        Case "CHAR", "TEXT", "VARCHAR", "MEMO"
                            Dim s As Integer = NextToken(lstTokens, t)
                            If lstTokens(s) = "(" Then t = MatchingClose(lstTokens, s)
                            ' NOCASE folds only the ASCII letters A to Z, so é and É differ here
                            ' in comparisons and sorting, and a name starting with É sorts after
                            ' every name starting with Z, while Jet's General sort order ignores
                            ' case for all letters and sorts É with E.
                            lstTokens(t) &= " COLLATE NOCASE"
                        Case "DATETIME"
                            tr.DateColumns.Add(strToken.Trim("["c, "]"c))
                    End Select
                    blnColumnStart = False
                    j = t
                ElseIf intDepth = 0 AndAlso strToken = "," Then
                    blnColumnStart = True
                    intCounter = -1
                ElseIf intCounter >= 0 AndAlso IsWord(strToken, "KEY") Then
                    lstTokens(j) = "KEY AUTOINCREMENT"
                End If
                j = NextToken(lstTokens, j)
            End While
        End Sub

        ''' <summary>Names the columns of a join that come from more than one table Table.Column,
        ''' or Alias.Column, as Jet does.</summary>
        Private Function QualifyDuplicates(ByVal cnn As OleDbConnection, ByVal lstTokens As List(Of String)) As List(Of String)
            Dim intSelect As Integer = NextToken(lstTokens, -1)
            If intSelect < 0 OrElse Not IsWord(lstTokens(intSelect), "SELECT") Then Return lstTokens
            ' The select list and the FROM clause at depth 0.
            Dim intFrom As Integer = -1
            Dim intDepth As Integer = 0
            For j As Integer = intSelect + 1 To lstTokens.Count - 1
                If lstTokens(j) = "(" Then intDepth += 1
                If lstTokens(j) = ")" Then intDepth -= 1
                If intDepth = 0 AndAlso IsWord(lstTokens(j), "FROM") Then
                    intFrom = j
                    Exit For
                End If
            Next
            If intFrom < 0 Then Return lstTokens
            Dim dicAliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim lstAliases As New List(Of String)
            For j As Integer = intFrom To lstTokens.Count - 1
                Dim strToken As String = lstTokens(j)
                If IsWord(strToken, "WHERE") OrElse IsWord(strToken, "ORDER") OrElse IsWord(strToken, "GROUP") Then Exit For
                If IsWord(strToken, "FROM") OrElse IsWord(strToken, "JOIN") OrElse strToken = "," Then
                    Dim t As Integer = NextToken(lstTokens, j)
                    While t >= 0 AndAlso lstTokens(t) = "("
                        t = NextToken(lstTokens, t)
                    End While
                    If t < 0 OrElse Not IsName(lstTokens(t)) Then Continue For
                    Dim strTable As String = lstTokens(t).Trim("["c, "]"c)
                    Dim a As Integer = NextToken(lstTokens, t)
                    If a >= 0 AndAlso IsWord(lstTokens(a), "AS") Then a = NextToken(lstTokens, a)
                    Dim strAlias As String = strTable
                    If a >= 0 AndAlso IsName(lstTokens(a)) AndAlso Not m_Keywords.Contains(lstTokens(a)) AndAlso Not {"INNER", "LEFT", "RIGHT", "OUTER", "ORDER", "GROUP"}.Contains(lstTokens(a).ToUpperInvariant()) Then strAlias = lstTokens(a).Trim("["c, "]"c)
                    dicAliases(strAlias) = strTable
                    lstAliases.Add(strAlias)
                End If
            Next
            ' Each item of the select list: its tokens, and the (alias, column) pairs it gives.
            Dim lstItems As New List(Of List(Of String))
            Dim lstItem As New List(Of String)
            intDepth = 0
            For j As Integer = intSelect + 1 To intFrom - 1
                If lstTokens(j) = "(" Then intDepth += 1
                If lstTokens(j) = ")" Then intDepth -= 1
                If intDepth = 0 AndAlso lstTokens(j) = "," Then
                    lstItems.Add(lstItem)
                    lstItem = New List(Of String)
                ElseIf lstTokens(j).Trim() <> "" Then
                    lstItem.Add(lstTokens(j))
                End If
            Next
            lstItems.Add(lstItem)
            Dim lstOutput As New List(Of String())   ' {alias or "", column or name, item text}
            For Each lstItem In lstItems
                If lstItem.Count = 1 AndAlso lstItem(0) = "*" Then
                    For Each strAlias As String In lstAliases
                        For Each strColumn As String In GetTableInfo(cnn, dicAliases(strAlias)).Names
                            lstOutput.Add({strAlias, strColumn, Nothing})
                        Next
                    Next
                ElseIf lstItem.Count = 3 AndAlso lstItem(1) = "." AndAlso lstItem(2) = "*" AndAlso dicAliases.ContainsKey(lstItem(0).Trim("["c, "]"c)) Then
                    Dim strAlias As String = lstItem(0).Trim("["c, "]"c)
                    For Each strColumn As String In GetTableInfo(cnn, dicAliases(strAlias)).Names
                        lstOutput.Add({strAlias, strColumn, Nothing})
                    Next
                ElseIf lstItem.Count = 3 AndAlso lstItem(1) = "." Then
                    lstOutput.Add({lstItem(0).Trim("["c, "]"c), lstItem(2).Trim("["c, "]"c), Nothing})
                ElseIf lstItem.Count >= 2 AndAlso IsWord(lstItem(lstItem.Count - 2), "AS") Then
                    lstOutput.Add({"", lstItem(lstItem.Count - 1).Trim("["c, "]"c), String.Join(" ", lstItem)})
                Else
                    lstOutput.Add({"", String.Join("", lstItem), String.Join(" ", lstItem)})
                End If
            Next
            Dim dicCount As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For Each strOut As String() In lstOutput
                dicCount(strOut(1)) = If(dicCount.ContainsKey(strOut(1)), dicCount(strOut(1)), 0) + 1
            Next
            If Not dicCount.Values.Any(Function(n) n > 1) Then Return lstTokens
            Dim lstList As New List(Of String)
            For Each strOut As String() In lstOutput
                If strOut(2) IsNot Nothing Then
                    lstList.Add(strOut(2))
                ElseIf dicCount(strOut(1)) > 1 Then
                    lstList.Add(Quote(strOut(0)) & "." & Quote(strOut(1)) & " AS " & Quote(strOut(0) & "." & strOut(1)))
                Else
                    lstList.Add(Quote(strOut(0)) & "." & Quote(strOut(1)))
                End If
            Next
            Dim lstResult As New List(Of String)(lstTokens.Take(intSelect + 1))
            lstResult.Add(" " & String.Join(", ", lstList) & " ")
            lstResult.AddRange(lstTokens.Skip(intFrom))
            Return lstResult
        End Function

        ''' <summary>The table after FROM in the statement.</summary>
        Public Function BaseTable(ByVal strSQL As String) As String
            Dim lstTokens As List(Of String) = Tokenize(strSQL)
            For j As Integer = 0 To lstTokens.Count - 1
                If IsWord(lstTokens(j), "FROM") Then Return lstTokens(NextToken(lstTokens, j)).Trim("["c, "]"c)
            Next
            Throw New InvalidOperationException("Dynamic SQL generation is not supported against a SelectCommand that does not return any base table information.")
        End Function

        ''' <summary>The engine's command for an OleDb command: the translated text, each
        ''' distinct @name in order of first appearance and each ? taking the next parameter.</summary>
        Public Function EngineCommand(ByVal cmd As OleDbCommand) As SqliteCommand
            ' The message names ExecuteReader whatever was called, where OleDbCommand names the
            ' method actually called, such as ExecuteNonQuery or ExecuteScalar.
            If cmd.Connection Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            Dim tr As Translation = Translate(cmd.CommandText)
            If tr.ParamCount > cmd.Parameters.Count Then Throw New OleDbException("No value given for one or more required parameters.", OleDbException.DB_E_ERRORSINCOMMAND)
            Dim lstTokens As List(Of String) = If(tr.HasJoin, QualifyDuplicates(cmd.Connection, tr.Tokens), tr.Tokens)
            Dim cmdEngine As New SqliteCommand(String.Concat(lstTokens), cmd.Connection.Engine)
            For i As Integer = 0 To tr.ParamCount - 1
                cmdEngine.Parameters.Add(New SqliteParameter("@p" & i, ToEngine(cmd.Parameters(i).Value)))
            Next
            Return cmdEngine
        End Function

        ''' <summary>After DDL: the schema is read again, and each DATETIME column of a new table
        ''' gets triggers that store its date text in the engine's form.</summary>
        Public Sub AfterNonQuery(ByVal cmd As OleDbCommand)
            Dim tr As Translation = Translate(cmd.CommandText)
            If Not tr.IsDDL Then Exit Sub
            cmd.Connection.Schema.Clear()
            For Each strColumn As String In tr.DateColumns
                Dim strFix As String = " WHEN typeof(NEW.{1}) = 'text' BEGIN UPDATE {0} SET {1} = jetdate(NEW.{1}) WHERE rowid = NEW.rowid; END"
                For Each strWhen As String In {"_i AFTER INSERT ON {0}", "_u AFTER UPDATE OF {1} ON {0}"}
                    Dim strTrigger As String = "CREATE TRIGGER jetdate_" & tr.CreatedTable & "_" & strColumn & strWhen & strFix
                    Using cmdTrigger As New SqliteCommand(String.Format(strTrigger, Quote(tr.CreatedTable), Quote(strColumn)), cmd.Connection.Engine)
                        cmdTrigger.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Sub
#End Region

    End Module

End Namespace
