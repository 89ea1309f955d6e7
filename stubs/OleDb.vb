' Stand-in for the Jet engine behind System.Data.OleDb (Mono's OleDb is not implemented): the
' OleDb types the program uses, with the same full names, keeping a family file in one SQLite
' file through Mono.Data.Sqlite. JetSql.vb translates the Jet SQL that the program sends.
Option Strict On
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Boolean] = 11
        Binary = 128
        VarChar = 200
        VarWChar = 202
        LongVarBinary = 205
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Indexes As New Guid("c8b52220-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>An engine error, with Jet's HRESULT: E_FAIL when the file is locked or can't be
    ''' opened, DB_E_ERRORSINCOMMAND otherwise.</summary>
    <Serializable>
    Public Class OleDbException
        Inherits Runtime.InteropServices.ExternalException

        Public Const E_FAIL As Integer = -2147467259
        Public Const DB_E_ERRORSINCOMMAND As Integer = -2147217900

        Public Sub New(ByVal message As String, ByVal errorCode As Integer, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
            HResult = errorCode
        End Sub

        Friend Shared Function From(ByVal ex As Exception) As OleDbException
            Dim intCode As Integer = DB_E_ERRORSINCOMMAND
            Dim sqlEx As SqliteException = TryCast(ex, SqliteException)
            If sqlEx IsNot Nothing Then
                Select Case sqlEx.ErrorCode
                    Case SQLiteErrorCode.Busy, SQLiteErrorCode.Locked, SQLiteErrorCode.CantOpen, SQLiteErrorCode.ReadOnly, SQLiteErrorCode.Perm, SQLiteErrorCode.NotADatabase
                        intCode = E_FAIL
                End Select
            End If
            Return New OleDbException(ex.Message, intCode, ex)
        End Function
    End Class

    Public Class OleDbConnection
        Inherits Component

        Private m_ConnectionString As String = ""
        Private m_Engine As SqliteConnection
        Friend ReadOnly Schema As New Dictionary(Of String, JetSql.TableInfo)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            m_ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        ''' <summary>The file named by "Data Source=" in the connection string.</summary>
        Public ReadOnly Property DataSource As String
            Get
                Return JetSql.DataSourceOf(m_ConnectionString)
            End Get
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(m_Engine Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Engine As SqliteConnection
            Get
                ' This message names ExecuteReader whatever call reached the closed connection,
                ' whereas the real provider's message names the method that was used.
                If m_Engine Is Nothing Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
                Return m_Engine
            End Get
        End Property

        Public Sub Open()
            If m_Engine IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim strFile As String = JetSql.LocalPath(DataSource)
            If Not File.Exists(strFile) Then Throw New OleDbException("Could not find file '" & DataSource & "'.", OleDbException.E_FAIL)
            m_Engine = JetSql.OpenEngine(strFile)
        End Sub

        Public Sub Close()
            If m_Engine Is Nothing Then Exit Sub
            m_Engine.Close()
            m_Engine.Dispose()
            m_Engine = Nothing
            Schema.Clear()
        End Sub

        ''' <summary>Indexes only: a row for each column of each index of the table named by the
        ''' fifth restriction.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' The schema argument is ignored and index rows are always returned, with only five of
            ' the columns of the real Indexes rowset; any other schema GUID gets index data here
            ' instead of its own rowset.
            Dim dt As New DataTable("Indexes")
            dt.Columns.Add("TABLE_NAME", GetType(String))
            dt.Columns.Add("INDEX_NAME", GetType(String))
            dt.Columns.Add("PRIMARY_KEY", GetType(Boolean))
            dt.Columns.Add("UNIQUE", GetType(Boolean))
            dt.Columns.Add("COLUMN_NAME", GetType(String))
            Dim strTable As String = CStr(restrictions(4))
            Dim lstIndexes As New List(Of Object())
            Using rdr As SqliteDataReader = JetSql.Query(Engine, "PRAGMA index_list(" & JetSql.Quote(strTable) & ")")
                While rdr.Read()
                    ' SQLite lists only the indexes it actually built, so a key declared INTEGER
                    ' PRIMARY KEY, which is the rowid itself, gives no rows at all, whereas Jet
                    ' reports its primary-key index.
                    lstIndexes.Add(New Object() {rdr("name"), CLng(rdr("unique")) = 1, CStr(rdr("origin")) = "pk"})
                End While
            End Using
            For Each objIndex As Object() In lstIndexes
                Using rdr As SqliteDataReader = JetSql.Query(Engine, "PRAGMA index_info(" & JetSql.Quote(CStr(objIndex(0))) & ")")
                    While rdr.Read()
                        dt.Rows.Add(strTable, objIndex(0), objIndex(2), objIndex(1), rdr("name"))
                    End While
                End Using
            Next
            Return dt
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object
        Public OleDbType As OleDbType
        Public Size As Integer
        Public SourceColumn As String

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim prm As New OleDbParameter(parameterName, value)
            Add(prm)
            Return prm
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return Add(parameterName, oleDbType, 0)
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer) As OleDbParameter
            Dim prm As OleDbParameter = Add(parameterName, CObj(Nothing))
            prm.OleDbType = oleDbType
            prm.Size = size
            Return prm
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(parameterName, value)
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal parameterName As String) As OleDbParameter
            Get
                For Each prm As OleDbParameter In Me
                    If String.Equals(prm.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase) Then Return prm
                Next
                Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Inherits Component

        Public CommandText As String
        Public Connection As OleDbConnection
        Public CommandType As CommandType = CommandType.Text
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>The engine prepares each statement when it runs it.</summary>
        Public Sub Prepare()
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Try
                Dim intRows As Integer
                Using cmd As SqliteCommand = JetSql.EngineCommand(Me)
                    intRows = cmd.ExecuteNonQuery()
                End Using
                JetSql.AfterNonQuery(Me)
                Return intRows
            Catch ex As Exception When Not TypeOf ex Is OleDbException AndAlso Not TypeOf ex Is InvalidOperationException
                Throw OleDbException.From(ex)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Using rdr As OleDbDataReader = ExecuteReader()
                If Not rdr.Read() Then Return Nothing
                Return rdr.GetValue(0)
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Try
                Return New OleDbDataReader(JetSql.EngineCommand(Me))
            Catch ex As Exception When Not TypeOf ex Is OleDbException AndAlso Not TypeOf ex Is InvalidOperationException
                Throw OleDbException.From(ex)
            End Try
        End Function
    End Class

    ''' <summary>Jet's values: integers as Int32, and columns of the same name from two tables
    ''' named Table.Column.</summary>
    Public Class OleDbDataReader
        Implements IDisposable

        ''' <summary>
        ''' Unlike the real reader, which derives from DbDataReader, this one implements only
        ''' IDisposable, so it can't be passed where a DbDataReader or IDataReader is expected.
        ''' </summary>
        Private ReadOnly m_Command As SqliteCommand
        Private ReadOnly m_Reader As SqliteDataReader
        Private ReadOnly m_Names As String()

        Friend Sub New(ByVal cmd As SqliteCommand)
            m_Command = cmd
            Try
                m_Reader = cmd.ExecuteReader()
            Catch
                cmd.Dispose()
                Throw
            End Try
            ReDim m_Names(m_Reader.FieldCount - 1)
            For i As Integer = 0 To m_Names.Length - 1
                m_Names(i) = m_Reader.GetName(i)
            Next
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return m_Names.Length
            End Get
        End Property

        Public ReadOnly Property HasRows As Boolean
            Get
                Return m_Reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Try
                Return m_Reader.Read()
            Catch ex As SqliteException
                Throw OleDbException.From(ex)
            End Try
        End Function

        Public Function GetName(ByVal ordinal As Integer) As String
            Return m_Names(ordinal)
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer
            For i As Integer = 0 To m_Names.Length - 1
                If String.Equals(m_Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        ''' <summary>The type of the column's values: its declared type, else that of the
        ''' current row's value.</summary>
        Public Function GetFieldType(ByVal ordinal As Integer) As Type
            ' Where the declared type is not known, the answer depends on the current row's value,
            ' and a null there gives DBNull's type, whereas the real reader reports the column's
            ' type from its schema.
            Dim typField As Type = JetSql.DeclaredType(m_Reader.GetDataTypeName(ordinal))
            If typField IsNot Nothing Then Return typField
            Return GetValue(ordinal).GetType()
        End Function

        Friend Function GetDeclaredType(ByVal ordinal As Integer) As String
            Return m_Reader.GetDataTypeName(ordinal)
        End Function

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return JetSql.FromEngine(m_Reader.GetValue(ordinal))
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return m_Reader.IsDBNull(ordinal)
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return DirectCast(GetValue(ordinal), String)
        End Function

        Public Function GetInt32(ByVal ordinal As Integer) As Integer
            Return DirectCast(GetValue(ordinal), Integer)
        End Function

        Public Sub Close()
            m_Reader.Close()
            m_Command.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

    Public NotInheritable Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal statementType As StatementType)
            ' The Command and TableMapping of these arguments are Nothing, whereas the real
            ' adapter passes the command it ran; no RowUpdating event exists here either.
            MyBase.New(dataRow, Nothing, statementType, Nothing)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits Component

        Public SelectCommand As OleDbCommand
        Public InsertCommand As OleDbCommand
        Public UpdateCommand As OleDbCommand
        Public DeleteCommand As OleDbCommand
        Friend Builder As OleDbCommandBuilder

        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        ''' <summary>Adds the rows that SelectCommand returns to the named table, made with the
        ''' result's columns when the data set does not hold it yet.</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim dt As DataTable = dataSet.Tables(srcTable)
            If dt Is Nothing Then dt = dataSet.Tables.Add(srcTable)
            Dim lstRows As New List(Of Object())
            Using rdr As OleDbDataReader = SelectCommand.ExecuteReader()
                Dim typColumns(rdr.FieldCount - 1) As Type
                While rdr.Read()
                    Dim objValues(rdr.FieldCount - 1) As Object
                    For i As Integer = 0 To objValues.Length - 1
                        objValues(i) = rdr.GetValue(i)
                        ' Column types come from the first non-null value, else from the declared
                        ' type, else String, whereas the real adapter takes them from the reader's
                        ' schema even when no rows come back.
                        If typColumns(i) Is Nothing AndAlso Not Convert.IsDBNull(objValues(i)) Then typColumns(i) = rdr.GetFieldType(i)
                    Next
                    lstRows.Add(objValues)
                End While
                Dim colTargets(rdr.FieldCount - 1) As DataColumn
                For i As Integer = 0 To colTargets.Length - 1
                    colTargets(i) = dt.Columns(rdr.GetName(i))
                    If colTargets(i) Is Nothing Then
                        If typColumns(i) Is Nothing Then typColumns(i) = If(JetSql.DeclaredType(rdr.GetDeclaredType(i)), GetType(String))
                        colTargets(i) = dt.Columns.Add(rdr.GetName(i), typColumns(i))
                    End If
                Next
                dt.BeginLoadData()
                For Each objValues As Object() In lstRows
                    Dim dr As DataRow = dt.NewRow()
                    For i As Integer = 0 To objValues.Length - 1
                        dr(colTargets(i)) = objValues(i)
                    Next
                    dt.Rows.Add(dr)
                    dr.AcceptChanges()
                Next
                dt.EndLoadData()
            End Using
            Return lstRows.Count
        End Function

        Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Update(dataSet.Tables(srcTable))
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Dim drRows(dataTable.Rows.Count - 1) As DataRow
            dataTable.Rows.CopyTo(drRows, 0)
            Return Update(drRows)
        End Function

        ''' <summary>Sends each added, changed or deleted row with its command, or with the one the
        ''' command builder makes, then accepts its changes.</summary>
        Public Function Update(ByVal dataRows As DataRow()) As Integer
            Dim intCount As Integer = 0
            For Each dr As DataRow In dataRows
                Dim stType As StatementType
                Dim cmd As OleDbCommand
                Select Case dr.RowState
                    Case DataRowState.Added
                        stType = StatementType.Insert
                        cmd = InsertCommand
                    Case DataRowState.Modified
                        stType = StatementType.Update
                        cmd = UpdateCommand
                    Case DataRowState.Deleted
                        stType = StatementType.Delete
                        cmd = DeleteCommand
                    Case Else
                        Continue For
                End Select
                If cmd Is Nothing Then
                    If Builder Is Nothing Then Throw New InvalidOperationException("Update requires a valid " & stType.ToString() & "Command when passed DataRow collection with " & dr.RowState.ToString().ToLower() & " rows.")
                    cmd = Builder.BuildCommand(dr, stType)
                Else
                    Dim drvVersion As DataRowVersion = If(stType = StatementType.Delete, DataRowVersion.Original, DataRowVersion.Current)
                    For Each prm As OleDbParameter In cmd.Parameters
                        If Not String.IsNullOrEmpty(prm.SourceColumn) Then prm.Value = dr(prm.SourceColumn, drvVersion)
                    Next
                End If
                ' A row that affects nothing throws before RowUpdated is raised, whereas the real
                ' adapter first raises RowUpdated with the error in Errors, letting a handler set
                ' Status to skip the row and go on.
                If cmd.ExecuteNonQuery() = 0 Then Throw New DBConcurrencyException("Concurrency violation: the " & stType.ToString() & "Command affected 0 of the expected 1 records.", Nothing, New DataRow() {dr})
                intCount += 1
                RaiseEvent RowUpdated(Me, New OleDbRowUpdatedEventArgs(dr, stType))
                dr.AcceptChanges()
            Next
            Return intCount
        End Function
    End Class

    ''' <summary>Makes the INSERT, UPDATE and DELETE of a row of the adapter's one base table:
    ''' each column of the row that the table holds (Trim(col) AS col too), the counter left out
    ''' of the INSERT, and the primary key as the WHERE.</summary>
    Public Class OleDbCommandBuilder
        Inherits Component

        Private ReadOnly m_Adapter As OleDbDataAdapter

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            m_Adapter = adapter
            adapter.Builder = Me
        End Sub

        Friend Function BuildCommand(ByVal dr As DataRow, ByVal stType As StatementType) As OleDbCommand
            Dim cnn As OleDbConnection = m_Adapter.SelectCommand.Connection
            Dim strTable As String = JetSql.BaseTable(m_Adapter.SelectCommand.CommandText)
            Dim tblInfo As JetSql.TableInfo = JetSql.GetTableInfo(cnn, strTable)
            Dim lstColumns As New List(Of DataColumn)
            Dim lstKeys As New List(Of DataColumn)
            For Each col As DataColumn In dr.Table.Columns
                If tblInfo.Columns.Contains(col.ColumnName) Then
                    lstColumns.Add(col)
                    If tblInfo.Keys.Contains(col.ColumnName) Then lstKeys.Add(col)
                End If
            Next
            Dim cmd As New OleDbCommand("", cnn)
            Dim sbSQL As New Text.StringBuilder
            If stType = StatementType.Insert Then
                Dim lstValues As New List(Of String)
                sbSQL.Append("INSERT INTO ").Append(JetSql.Quote(strTable)).Append(" (")
                For Each col As DataColumn In lstColumns
                    If String.Equals(col.ColumnName, tblInfo.Counter, StringComparison.OrdinalIgnoreCase) Then Continue For
                    If lstValues.Count > 0 Then sbSQL.Append(", ")
                    sbSQL.Append(JetSql.Quote(col.ColumnName))
                    lstValues.Add("?")
                    cmd.Parameters.Add("?", dr(col))
                Next
                sbSQL.Append(") VALUES (").Append(String.Join(", ", lstValues)).Append(")")
            Else
                If lstKeys.Count = 0 Then Throw New InvalidOperationException("Dynamic SQL generation for the " & stType.ToString() & "Command is not supported against a SelectCommand that does not return any key column information.")
                If stType = StatementType.Update Then
                    sbSQL.Append("UPDATE ").Append(JetSql.Quote(strTable)).Append(" SET ")
                    Dim blnFirst As Boolean = True
                    For Each col As DataColumn In lstColumns
                        If lstKeys.Contains(col) Then Continue For
                        If Not blnFirst Then sbSQL.Append(", ")
                        blnFirst = False
                        sbSQL.Append(JetSql.Quote(col.ColumnName)).Append(" = ?")
                        cmd.Parameters.Add("?", dr(col))
                    Next
                    ' A row whose only columns are its key has nothing to set.
                    If blnFirst Then sbSQL.Append(JetSql.Quote(lstKeys(0).ColumnName)).Append(" = ").Append(JetSql.Quote(lstKeys(0).ColumnName))
                Else
                    sbSQL.Append("DELETE FROM ").Append(JetSql.Quote(strTable))
                End If
                ' The WHERE tests only the key's original values, whereas the real builder by
                ' default compares the original value of every searchable column, so here a row
                ' changed elsewhere since it was filled is still overwritten or deleted.
                For k As Integer = 0 To lstKeys.Count - 1
                    sbSQL.Append(If(k = 0, " WHERE ", " AND ")).Append(JetSql.Quote(lstKeys(k).ColumnName)).Append(" = ?")
                    cmd.Parameters.Add("?", dr(lstKeys(k), DataRowVersion.Original))
                Next
            End If
            cmd.CommandText = sbSQL.ToString()
            Return cmd
        End Function
    End Class

End Namespace
