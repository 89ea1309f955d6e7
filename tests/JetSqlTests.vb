''' <summary>The Jet behaviour that the family file's jobs rest on, through the stand-in's
''' OleDb types (reached late-bound: System.Data holds the same names).</summary>
Public Class JetSqlTests

    <Fact>
    Public Sub TextIsJoinedComparedAndSortedAsJetDoes()
        ' Each test gets its own new file, left open on the shared cnnFamily that Sql runs on, and
        ' closes that connection when it ends.
        NewFamilyFile("jettext")
        Call Sql("INSERT INTO Categories (Category) VALUES ('beta')")
        Call Sql("INSERT INTO Categories (Category) VALUES ('Alpha')")
        ' The NULL row is the one the next query finds with IsNull, and & joins its Null as empty
        ' text, giving "x-".
        Call Sql("INSERT INTO Categories (Category) VALUES (NULL)")
        Assert.Equal("x-", Sql("SELECT 'x' & Category & '-' FROM Categories WHERE IsNull(Category)"))
        ' The double-quoted literal is read as text, and "alpha" matches the stored 'Alpha'. The
        ' outer query reads the derived table's column by its alias.
        Assert.Equal("ALPHA", Sql("SELECT UCASE FROM (SELECT upper(Category) AS UCASE FROM Categories WHERE Category = ""alpha"")"))
        ' DISTINCTROW and ORDER BY on an expression are both accepted. With the NULL row left out,
        ' the scalar is the first sorted row, 'Alpha'.
        Assert.Equal("Alpha", Sql("SELECT DISTINCTROW Category FROM Categories WHERE NOT IsNull(Category) ORDER BY Trim(Category) & ''"))
        ' Both LIKE 'B%' and InStr find the lower-case 'beta' from upper-case patterns, and 'ET'
        ' starts at position 2.
        Assert.Equal(2, Sql("SELECT InStr(Category, 'ET') FROM Categories WHERE Category LIKE 'B%'"))
        ' A #date# literal compared with a text date is accepted, and IIf gives 'ok'.
        Assert.Equal("ok", Sql("SELECT IIf(#12/14/2026# > '2026-12-13', 'ok', 'no')"))
        ' DELETE * and a space before IsNull's parenthesis are both accepted. Only the NULL row
        ' goes, so 2 of the 3 rows stay.
        Call Sql("DELETE * FROM Categories WHERE IsNull (Category)")
        Assert.Equal(2, Sql("SELECT COUNT(*) FROM Categories"))
        FamiliaBuilder.modGlobs.cnnFamily.Close()
    End Sub

    <Fact>
    Public Sub ValuesComeBackWithJetTypes()
        NewFamilyFile("jetvalues")
        ' The one value binds to the ? by position. DateString gives today as text, and it comes
        ' back below as a Date equal to Today.
        Call Sql("INSERT INTO AlbumTOC (Title, ModificationDate) VALUES (?, '" & DateString & "')", "t")
        ' @@IDENTITY and COUNT(*) both come back boxed as Integer.
        Assert.IsType(Of Integer)(Sql("SELECT @@IDENTITY"))
        Assert.IsType(Of Integer)(Sql("SELECT COUNT(*) FROM AlbumTOC"))
        ' The Yes/No column reads False both as left by the insert and after being set to NULL.
        Assert.Equal(False, Sql("SELECT NamesLeft FROM AlbumTOC"))
        Call Sql("UPDATE AlbumTOC SET NamesLeft = NULL")
        Assert.Equal(False, Sql("SELECT NamesLeft FROM AlbumTOC"))
        Assert.Equal(Today, Sql("SELECT ModificationDate FROM AlbumTOC"))
        FamiliaBuilder.modGlobs.cnnFamily.Close()
    End Sub

    <Fact>
    Public Sub ParametersBindByFirstAppearanceAndJoinsNameTheirDuplicateColumns()
        NewFamilyFile("jetparams")
        ' Sql names every parameter "?", so named markers and ? markers alike take the values in
        ' order.
        Call Sql("INSERT INTO Notes (NoteRef, NoteText) VALUES (@NoteRef, @Text)", "N1", "first")
        Call Sql("INSERT INTO Notes (NoteRef, NoteText) VALUES (?, ?)", "N2", "second")
        ' A repeated name binds once, at its first appearance. @Ref takes "N1", @Other takes "N2",
        ' and the third marker reuses "N1", so two values fill three markers and both rows count.
        Assert.Equal(2, Sql("SELECT COUNT(*) FROM Notes WHERE NoteRef = @Ref OR NoteRef = @Other OR NoteRef = @Ref", "N1", "N2"))
        ' With two rows, only the pair ("N1" row, "N2" row) meets A.NoteId < B.NoteId. A column
        ' present on both sides comes back prefixed with its alias; one present on a single side
        ' keeps its plain name.
        Dim rdr As Object = NewOleDb("OleDbCommand", "SELECT A.*, B.NoteText FROM Notes A INNER JOIN Notes B ON A.NoteId < B.NoteId", FamiliaBuilder.modGlobs.cnnFamily).ExecuteReader()
        Assert.True(rdr.Read())
        Assert.Equal("first", rdr("A.NoteText"))
        Assert.Equal("second", rdr("B.NoteText"))
        Assert.Equal("N1", rdr("NoteRef"))
        rdr.Close()
        ' A named marker given no value fails. The exception's type is checked by name because the
        ' OleDb types are reached late-bound.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Sql("SELECT NoteText FROM Notes WHERE NoteRef = @Ref"))
        Assert.Equal("OleDbException", ex.GetType().Name)
        FamiliaBuilder.modGlobs.cnnFamily.Close()
    End Sub

    <Fact>
    Public Sub CommandBuilderKeepsTrimmedColumnsAndLeavesTheCounterToTheEngine()
        NewFamilyFile("jetbuilder")
        ' The alias keeps Trim(Category) under the name Category, so the builder's commands write
        ' back to the real column.
        Dim da As Object = NewOleDb("OleDbDataAdapter", NewOleDb("OleDbCommand", "SELECT DbId, Trim(Category) AS Category FROM Categories", FamiliaBuilder.modGlobs.cnnFamily))
        Dim ds As New DataSet
        da.Fill(ds, "categories")
        ' Creating the builder attaches it to the adapter, and it generates the insert, update and
        ' delete commands that the Update calls below use.
        NewOleDb("OleDbCommandBuilder", da)
        Dim dt As DataTable = ds.Tables("categories")
        ' DbId is left empty for the engine's counter, which @@IDENTITY on the same connection
        ' then reads back.
        dt.Rows.Add(Nothing, "Letters")
        da.Update(dt)
        Dim intId As Integer = Sql("SELECT @@IDENTITY")
        Assert.Equal("Letters", Sql("SELECT Category FROM Categories WHERE DbId = ?", intId))
        ' The counter is copied into the row, and AcceptChanges marks the row unchanged, so the
        ' next Update sends only the Category change, keyed on that id.
        dt.Rows(0)("DbId") = intId
        dt.AcceptChanges()
        dt.Rows(0)("Category") = "Photos"
        da.Update(dt)
        Assert.Equal("Photos", Sql("SELECT Category FROM Categories WHERE DbId = ?", intId))
        dt.Rows(0).Delete()
        da.Update(dt)
        Assert.Equal(0, Sql("SELECT COUNT(*) FROM Categories"))
        FamiliaBuilder.modGlobs.cnnFamily.Close()
    End Sub

    <Fact>
    Public Sub EngineErrorsComeOutAsOleDbExceptionsWithJetCodes()
        Dim strFile As String = NewFamilyFile("jeterrors")
        ' ErrorCode is read late-bound, and the engine's code is carried in it.
        Dim ex As Object = Assert.ThrowsAny(Of Exception)(Sub() Sql("SELECT Nothing FROM NoSuchTable"))
        Assert.Equal(-2147217900, ex.ErrorCode)
        FamiliaBuilder.modGlobs.cnnFamily.Close()
        ' A connection to a path with no file fails to open, and it leaves no file behind.
        Dim cnn As Object = NewOleDb("OleDbConnection", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile & ".missing")
        ex = Assert.ThrowsAny(Of Exception)(Sub() cnn.Open())
        Assert.Equal(-2147467259, ex.ErrorCode)
        Assert.False(IO.File.Exists(strFile & ".missing"))
        ' Create on the path that already holds the family file throws.
        Assert.ThrowsAny(Of Exception)(Sub() FamiliaBuilder.modGlobs.catFamily.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile))
    End Sub

End Class
