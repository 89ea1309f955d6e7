' Stand-in for the Jet engine's COM libraries: ADOX (msadox.dll) creates a family file and JRO
' (msjro.dll) compacts one, both on the SQLite engine of OleDb.vb; ADODB (msado15.dll) is only
' imported.
Option Strict On
Imports System.Data.OleDb

Namespace Global.ADOX
    Public Class Catalog
        ''' <summary>Makes the new, empty database file named by the connection string.</summary>
        Public Function Create(ByVal ConnectString As String) As Object
            Dim strFile As String = JetSql.LocalPath(JetSql.DataSourceOf(ConnectString))
            If System.IO.File.Exists(strFile) Then Throw New OleDbException("Database already exists.", OleDbException.E_FAIL)
            JetSql.OpenEngine(strFile).Dispose()
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.JRO
    Public Class JetEngine
        ''' <summary>Writes a compacted copy of the source database to the destination, which must
        ''' not exist yet.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim strDestination As String = JetSql.LocalPath(JetSql.DataSourceOf(Destconnection))
            If System.IO.File.Exists(strDestination) Then Throw New OleDbException("Database already exists.", OleDbException.E_FAIL)
            Using cnn As New OleDbConnection(SourceConnection)
                cnn.Open()
                Dim cmd As New OleDbCommand("VACUUM INTO ?", cnn)
                cmd.Parameters.Add("?", strDestination)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class
End Namespace

Namespace Global.ADODB
    ' Imported by several files; none of its members is used.
    Friend Class ImportOnly
    End Class
End Namespace
