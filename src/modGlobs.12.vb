' Upgrades the family database schema over the shared connection cnnFamily, with one public Sub
' per version step. Each step runs ALTER, CREATE or DROP statements through OleDbCommand, then
' usually an UPDATE that gives the new columns starting values in every row. Exceptions are shown
' in a message box and never rethrown, so a failed step returns normally. None of these methods
' checks or records a schema version, and all of them need cnnFamily open.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ADOX
Imports VB = Microsoft.VisualBasic
Partial Module modGlobs

    Public Sub UpgradeDBto5Dot1()
        ' Each table's steps have their own Try, so the first failing statement skips only the
        ' rest of that table's steps. If TypeShow already exists, the font columns are still added.
        Try
            Dim sSQL As String = "ALTER TABLE PicListQueries ADD TypeShow BIT"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD TypeFilter BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' The UPDATE below never sets Type or TypeSortOrder.
            sSQL = "ALTER TABLE PicListQueries ADD Type CHAR(20)"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD TypeSort INTEGER"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD TypeSortOrder INTEGER"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' Concatenating a Boolean puts the word True or False into the SQL text, so the engine
            ' sees Boolean literals.
            sSQL = "UPDATE PicListQueries SET TypeShow = " & True & _
            ", TypeFilter = " & False & ", TypeSort = " & 0
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            Dim sSQL As String = "ALTER TABLE WebSiteInfo ADD FontFamily CHAR(30)"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD FontSize INTEGER"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' With no WHERE clause, every WebSiteInfo row gets Arial and size 3.
            sSQL = "UPDATE WebSiteInfo SET FontFamily = 'Arial', FontSize = '" & 3 & "'"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpgradeDBto5Dot1Dot3072()
        ' One Try covers the three helper calls and the ALTER, so an exception from any helper
        ' skips adding ShowSources and setting it.
        Try
            CreateSourceTable()
            CreateRepoTable()
            CreateSourcitationTable()

            Dim sSQL As String = "ALTER TABLE WebSiteInfo ADD ShowSources BIT"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "UPDATE WebSiteInfo SET ShowSources = " & True
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpgradeDBto5Dot1Dot3228()
        Dim dt As DataTable
        ' The Indexes schema rowset takes its table name as the fifth restriction, so this returns
        ' only the indexes on WebAddr.
        dt = cnnFamily.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, _
                                 New Object() {Nothing, Nothing, Nothing, Nothing, "WebAddr"})
        ' The index is built only when WebAddr has no index at all. Any existing index, even one
        ' not on Id, skips this, so running the step again does nothing.
        If dt.Rows.Count = 0 Then
            Try
                ' WITH PRIMARY makes Id the primary key. The statement fails if Id holds duplicate
                ' or null values.
                Dim sSQL As String = "CREATE UNIQUE INDEX Id ON WebAddr (Id ASC) WITH PRIMARY"
                Dim cmd As New OleDbCommand(sSQL, cnnFamily)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Public Sub UpgradeDBto5Dot2Dot3632()
        Try
            ' Changes the column's type in place, and the engine converts the values already
            ' stored.
            Dim sSQL As String = "ALTER TABLE Indi2Page ALTER COLUMN Links2Info TEXT"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpgradeDBto5Dot2Dot3660()
        Try
            Dim sSQL As String = "DROP INDEX Tag ON SchemaIndi"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch exDb As OleDbException
            ' An OleDbException with exactly this ErrorCode is passed over without a message. Any
            ' other database error, or any other exception, is shown.
            If exDb.ErrorCode <> -2147217887 Then
                MsgBox(exDb.Message)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpgradeDBto5Dot2Dot3668()
        Try
            Dim sSQL As String = "ALTER TABLE WebSiteInfo ADD IndexByFirstLetters BIT"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' Existing rows start with the new flag off.
            sSQL = "UPDATE WebSiteInfo SET IndexByFirstLetters = " & False
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpgradeDBto5Dot3()
        Try
            ' The categories table is created inside the same Try. If that throws, none of the
            ' columns below are added.
            CreateCategoriesTable()
            Dim sSQL As String = "ALTER TABLE AlbumTOC ADD CategoryId INTEGER"
            Dim cmd As New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD CategoryShow BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD CategoryFilter BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE PicListQueries ADD CategoryId INTEGER"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' Only CategoryShow gets a value here; CategoryFilter and CategoryId are not set.
            sSQL = "UPDATE PicListQueries SET CategoryShow = " & False
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD SiteTitleChanged BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD TitleStoryChanged BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD StartYourTour TEXT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD StartYourTourChanged BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            sSQL = "ALTER TABLE WebSiteInfo ADD ShowCategories BIT"
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' Because a single Try covers the whole step, a column that already exists makes its
            ' ALTER throw. That skips every later statement, this UPDATE included.
            sSQL = "UPDATE WebSiteInfo SET ShowCategories = " & 0 & _
            ", SiteTitleChanged = " & 1 & _
            ", TitleStoryChanged = " & 1 & _
            ", StartYourTour = '" & "" & "'" & _
            ", StartYourTourChanged = " & 0
            cmd = New OleDbCommand(sSQL, cnnFamily)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
