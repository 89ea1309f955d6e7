Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Module modGlobs




#Region "Glob decs - for initialising the DB"

#End Region
#Region "Dataset tables creation"
    ''' <summary>
    ''' Each Create routine follows this pattern: any failure, including the table already existing,
    ''' is shown in a message box and the sub returns normally, so the caller never sees an
    ''' exception.
    ''' </summary>
    Public Sub CreateFamTable()
        ' Fam is the only table in this region whose integer key is a plain INTEGER rather than a
        ' COUNTER, so every insert must supply its own Id, and an Id that is already stored makes
        ' the insert fail on the PrimInd primary key.
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' HusbandId and WifeId are ordinary INTEGER columns with no REFERENCES clause, so Jet
            ' does not check that they match any stored person; either may also be left Null.
            strCreateTable = "CREATE TABLE Fam " _
                & "(Id INTEGER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "HusbandId INTEGER, " _
                & "WifeId INTEGER, " _
                & "MarriageStatus CHAR)"
            ' cnnFamily is the module's shared connection and must already be open.
            ' ExecuteNonQuery on a closed connection throws InvalidOperationException, which the
            ' Catch below reports in a message box like any other failure.
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            ' The row count that ExecuteNonQuery returns is discarded. For DDL it carries nothing
            ' useful, and success is known only from the absence of an exception.
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SchemaIndi and the SchemaFam table built by CreateSchemaFamTable have the same five columns.
    ''' Num is a COUNTER, so the rows written by the init routine get their numbers from Jet in
    ''' insert order, and InUse is a BIT stored as a Jet Yes/No field.
    ''' </summary>
    Public Sub CreateSchemaIndiTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE SchemaIndi " _
                & "(Num COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "FTMFact CHAR, " _
                & "Tag CHAR, " _
                & "Label CHAR, " _
                & "InUse BIT)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            ' After the message the sub carries on to InitSchemaIndiTable rather than returning.
            ' An exception that escapes InitSchemaIndiTable is outside this Try and goes up to the
            ' caller.
            MsgBox(ex.Message)
        End Try

        ' This call is outside the Try, so it runs even when CREATE TABLE failed, for example
        ' because SchemaIndi already existed.
        InitSchemaIndiTable()
    End Sub

    ''' <summary>
    ''' Only RecId is unique here, so any number of event rows may share one Id and even the same
    ''' Fact. EventDate is stored as text, so Jet sorts and compares it as text, not
    ''' chronologically.
    ''' </summary>
    Public Sub CreateIndiEventsTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE IndiEvents " _
                & "(RecId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "Id INTEGER, " _
                & "Fact INTEGER, " _
                & "EventDate CHAR, " _
                & "EventPlace CHAR)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SetupName is what groups rows into one setup. InitSelectedItemsTable writes six rows that
    ''' share a name, and no constraint makes SetupName together with Fact unique.
    ''' </summary>
    Public Sub CreateSelectedItemsTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE SelectedItems " _
                & "(DbId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "SetupName CHAR, " _
                & "Fact INTEGER, " _
                & "Label CHAR(100), " _
                & "Type CHAR(10), " _
                & "ShowInChart BIT, " _
                & "BeforeItem CHAR(50), " _
                & "BeforePlace CHAR(50), " _
                & "AfterItem CHAR(50), " _
                & "Private BIT, " _
                & "ItemsTable CHAR(10))"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            ' InitSelectedItemsTable catches and reports its own errors, so a failed insert shows
            ' its message there and never reaches the Catch below; this sub still returns
            ' normally.
            cmdCreateTable.ExecuteNonQuery()
            ' This is inside the Try, so the default rows are inserted only right after the table
            ' is created. If the CREATE fails, nothing is inserted.
            InitSelectedItemsTable("Default")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' AfterName and Links2Info are TEXT (memo), so they are not held to the 255-character limit of
    ''' the CHAR columns.
    ''' </summary>
    Public Sub CreateIndi2PageTable()
        ' Like every Create routine here, the command text is built as one string and executed
        ' once, with no parameters.
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' IndiId, AncestorId and PageOwnerId are plain INTEGER columns with no REFERENCES
            ' clause, so Jet does not check them against any other table. TreeNumber is INTEGER,
            ' the same long-integer type as the COUNTER that CreateTreeHeadsTable uses for its
            ' TreeNumber key.
            strCreateTable = "CREATE TABLE Indi2Page " _
                & "(DbId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "IndiId INTEGER, " _
                & "AncestorId INTEGER, " _
                & "TreeNumber INTEGER, " _
                & "Instance CHAR(5), " _
                & "PageOwnerId INTEGER, " _
                & "GenDisplayType CHAR(20), " _
                & "Name CHAR, " _
                & "Name4Index CHAR, " _
                & "AfterName TEXT, " _
                & "Links2Info TEXT, " _
                & "AncestorChain CHAR) "

            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only RecId is unique, so the same SpouseId and FamId pair can be stored more than once.
    ''' Nothing here declares REFERENCES, so the ids are not checked against Fam or any person
    ''' table.
    ''' </summary>
    Public Sub CreateSpouse2FamTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE Spouse2Fam " _
                & "(RecId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "SpouseId INTEGER, " _
                & "FamId INTEGER, " _
                & "SpouseNo INTEGER)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the six default name-part rows for one setup. Rows go in one at a time, so a failure
    ''' part way leaves the earlier rows in place. Calling it twice for the same setup name adds a
    ''' second set, because nothing here checks for existing rows.
    ''' </summary>
    Public Sub InitSelectedItemsTable(ByVal strSetupName As String)
        ' One command object is built and prepared, and then executed six times. Only parameter
        ' values change between the executions.
        Dim cmdAddColumnItem As OleDbCommand
        Dim strAddColumnItem As String

        Try
            strAddColumnItem = "INSERT INTO SelectedItems " _
                & "(SetupName, Fact, Label, Type, ShowInChart, BeforeItem, BeforePlace, AfterItem, Private, ItemsTable) " _
                & "VALUES (@SetupName, @Fact, @Label, @Type, @ShowInChart, @BeforeItem, @BeforePlace, @AfterItem, @Private, @ItemsTable)"
            ' OLE DB binds parameters by position, not by name. The Parameters.Add calls must stay
            ' in the same order as the placeholders in VALUES.
            cmdAddColumnItem = New OleDbCommand(strAddColumnItem, cnnFamily)
            ' The sizes match the column widths in CreateSelectedItemsTable (Label 100, Type 10,
            ' Before/After 50, ItemsTable 10). SetupName is plain CHAR, which Jet makes 255.
            cmdAddColumnItem.Parameters.Add("@SetupName", OleDbType.VarWChar, 255)
            ' OleDbType.Integer is a fixed-size type, so the 20 passed as its size has no effect
            ' on the value that is sent.
            cmdAddColumnItem.Parameters.Add("@Fact", OleDbType.Integer, 20)
            cmdAddColumnItem.Parameters.Add("@Label", OleDbType.VarWChar, 100)
            cmdAddColumnItem.Parameters.Add("@Type", OleDbType.VarWChar, 10)
            ' Boolean parameters carry no size. They are written into the BIT columns ShowInChart
            ' and Private.
            cmdAddColumnItem.Parameters.Add("@ShowInChart", OleDbType.Boolean)
            cmdAddColumnItem.Parameters.Add("@BeforeItem", OleDbType.VarWChar, 50)
            cmdAddColumnItem.Parameters.Add("@BeforePlace", OleDbType.VarWChar, 50)
            cmdAddColumnItem.Parameters.Add("@AfterItem", OleDbType.VarWChar, 50)
            cmdAddColumnItem.Parameters.Add("@Private", OleDbType.Boolean)
            cmdAddColumnItem.Parameters.Add("@ItemsTable", OleDbType.VarWChar, 10)

            ' Prepare runs after all ten parameters have been declared and before any value is
            ' set. The prepared statement is then reused for each ExecuteNonQuery below.
            cmdAddColumnItem.Prepare()

            ' Parameter values persist between executions. SetupName is set once and reused for
            ' all six rows, while every other value is reassigned before each insert.
            cmdAddColumnItem.Parameters("@SetupName").Value = strSetupName
            ' DbId is a COUNTER, so the rows get increasing ids in this insert order: Title, Given
            ' name, Surname Prefix, Surname, Suffix, Alias.
            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.Title
            ' Label has room for 100 characters. The longest default label, the surname-prefix
            ' one, is well under that.
            cmdAddColumnItem.Parameters("@Label").Value = "Title"
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            ' Empty strings are stored here, not DBNull, so readers get "" back from BeforeItem,
            ' BeforePlace and AfterItem for these rows.
            cmdAddColumnItem.Parameters("@BeforeItem").Value = ""
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = ""
            cmdAddColumnItem.Parameters("@Private").Value = False
            ' ItemsTable is "Indi" for all six default rows. That is four of the ten characters
            ' the column allows.
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            ' Each ExecuteNonQuery inserts exactly one row, and Title ends up with the lowest DbId
            ' of this setup's set.
            cmdAddColumnItem.ExecuteNonQuery()

            ' Only Fact and Label differ from the Title row. The remaining values are still
            ' reassigned, so each block stands on its own and can be edited without relying on
            ' values left over from the block above.
            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.GivenName
            cmdAddColumnItem.Parameters("@Label").Value = "Given name"
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            cmdAddColumnItem.Parameters("@BeforeItem").Value = ""
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = ""
            cmdAddColumnItem.Parameters("@Private").Value = False
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            cmdAddColumnItem.ExecuteNonQuery()

            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.SurnPrefix
            ' The doubled quotes are VB escapes, so the stored label is: Surname Prefix ("de",
            ' "van", etc.). It goes in as a parameter, so the quotes need no SQL escaping.
            cmdAddColumnItem.Parameters("@Label").Value = "Surname Prefix (""de"", ""van"", etc.)"
            ' Type is "n" in every default row, one character of the ten that the Type column
            ' allows.
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            cmdAddColumnItem.Parameters("@BeforeItem").Value = ""
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = ""
            cmdAddColumnItem.Parameters("@Private").Value = False
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            cmdAddColumnItem.ExecuteNonQuery()

            ' Surname comes after Surname Prefix in insert order, so its DbId is the higher of the
            ' two.
            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.Surname
            cmdAddColumnItem.Parameters("@Label").Value = "Surname"
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            cmdAddColumnItem.Parameters("@BeforeItem").Value = ""
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = ""
            cmdAddColumnItem.Parameters("@Private").Value = False
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            cmdAddColumnItem.ExecuteNonQuery()

            ' Suffix uses the same empty before and after text as the rows above it.
            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.Suffix
            cmdAddColumnItem.Parameters("@Label").Value = "Suffix"
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            cmdAddColumnItem.Parameters("@BeforeItem").Value = ""
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = ""
            cmdAddColumnItem.Parameters("@Private").Value = False
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            cmdAddColumnItem.ExecuteNonQuery()

            ' The Nickname enum value is stored with the label "Alias". The Label column gets that
            ' text, not the enum member's name.
            cmdAddColumnItem.Parameters("@Fact").Value = Enums.NameParts.Nickname
            cmdAddColumnItem.Parameters("@Label").Value = "Alias"
            cmdAddColumnItem.Parameters("@Type").Value = "n"
            cmdAddColumnItem.Parameters("@ShowInChart").Value = True
            ' """" is one double-quote character. Alias is the only default row with text in
            ' BeforeItem and AfterItem.
            cmdAddColumnItem.Parameters("@BeforeItem").Value = """"
            ' BeforePlace stays empty even for Alias, so only BeforeItem and AfterItem differ from
            ' the other rows.
            cmdAddColumnItem.Parameters("@BeforePlace").Value = ""
            cmdAddColumnItem.Parameters("@AfterItem").Value = """"
            cmdAddColumnItem.Parameters("@Private").Value = False
            cmdAddColumnItem.Parameters("@ItemsTable").Value = "Indi"
            ' This is the sixth and last insert. If it fails, the five rows before it are already
            ' stored and stay in place.
            cmdAddColumnItem.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub CreateSchemaFamTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE SchemaFam " _
                & "(Num COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "FTMFact CHAR, " _
                & "Tag CHAR, " _
                & "Label CHAR, " _
                & "InUse BIT)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            ' After the message, control falls through to InitSchemaFamTable. An exception that
            ' escapes that call is outside this Try and goes up to the caller.
            MsgBox(ex.Message)
        End Try
        ' Like InitSchemaIndiTable, this runs whether or not the CREATE succeeded.
        InitSchemaFamTable()
    End Sub

    ''' <summary>
    ''' FamEvents has the same layout as IndiEvents. A change to the columns of one table is not
    ''' carried over to the other.
    ''' </summary>
    Public Sub CreateFamEventsTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE FamEvents " _
                & "(RecId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "Id INTEGER, " _
                & "Fact INTEGER, " _
                & "EventDate CHAR, " _
                & "EventPlace CHAR)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only RecId is unique, so a FamId and ChildId pair can be stored more than once. ChildNo is a
    ''' plain INTEGER that Jet neither fills in nor checks for gaps or repeats.
    ''' </summary>
    Public Sub CreateFam2ChildTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            strCreateTable = "CREATE TABLE Fam2Child " _
                & "(RecId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " _
                & "FamId INTEGER, " _
                & "ChildId INTEGER, " _
                & "ChildNo INTEGER, " _
                & "_FREL CHAR(50), " _
                & "_MREL CHAR(50))" ' Proprietory GEDCOM tags for valid values
            ' The columns are named with a leading underscore, so every INSERT and SELECT against
            ' them must use _FREL and _MREL exactly as written. Each holds at most 50 characters.
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub CreatePic2PersonTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        ' This primary-key constraint is named RecId, after its column, whereas the earlier tables
        ' in this region name theirs PrimInd.
        Try
            ' X, Y, Width and Height are stored as CHAR(10) text, not numbers. Readers must
            ' convert them.
            strCreateTable = "CREATE TABLE Pic2Person " _
                & "(RecId COUNTER CONSTRAINT RecId PRIMARY KEY, " _
                & "PicId INTEGER, " _
                & "NameNo INTEGER, " _
                & "PersId INTEGER, " _
                & "X CHAR(10), " _
                & "Y CHAR(10), " _
                & "Width CHAR(10), " _
                & "Height CHAR(10), " _
                & "Frame REAL, " _
                & "Name CHAR)"
            ' Frame is REAL, a single-precision floating-point column in Jet, and it is the only
            ' floating-point column created in this region.
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateTreeHeadsTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' TreeNumber is a COUNTER, so each tree head gets its number from Jet and callers
            ' never supply one. SetupName, TreeHeadName and GenDisplayType are unsized CHAR
            ' columns.
            strCreateTable = "CREATE TABLE TreeHeads " _
                & "(TreeNumber COUNTER CONSTRAINT TreeNumber PRIMARY KEY, " _
                & "SetupName CHAR, " _
                & "TreeHeadId INTEGER, " _
                & "TreeHeadName CHAR, " _
                & "GenDisplayType CHAR, " _
                & "IconNo INTEGER)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
            ' Inside the Try, so the default tree head is added only when TreeHeads was just
            ' created.
            InitTreeHeads("Default")
        Catch ex As Exception
            ' An exception that escapes InitTreeHeads also lands here, so a failed default tree
            ' head is reported in the same way as a failed CREATE, and the table stays in place.
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateNotesTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' NoteId is the counter key, but NoteRef is an ordinary text column with no
            ' constraint, so two notes may share a NoteRef. Indi2Note, Fam2Note and Source also
            ' hold NoteRef as text rather than the NoteId counter.
            strCreateTable = "CREATE TABLE Notes " _
                & "(NoteId COUNTER CONSTRAINT NoteId PRIMARY KEY, " _
                & "NoteRef CHAR, " _
                & "NoteText TEXT)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateIndi2NoteTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' Only DbId is unique, so one IndiId can be linked to many NoteRef values, and the
            ' same pair can be stored twice.
            strCreateTable = "CREATE TABLE Indi2Note " _
                & "(DbId COUNTER CONSTRAINT DbId PRIMARY KEY, " _
                & "IndiId INTEGER, " _
                & "NoteRef CHAR)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()

            ' Reached only if ExecuteNonQuery did not throw.
            blnIndi2NoteCreatedIn5_0 = True
        Catch ex As Exception
            ' A failed CREATE, for example because Indi2Note already exists, leaves
            ' blnIndi2NoteCreatedIn5_0 at whatever value it already had, because this sub never
            ' sets it to False.
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateFam2NoteTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' Fam2Note has the same shape as Indi2Note, with FamId in place of IndiId. Its
            ' constraint is also named DbId.
            strCreateTable = "CREATE TABLE Fam2Note " _
                & "(DbId COUNTER CONSTRAINT DbId PRIMARY KEY, " _
                & "FamId INTEGER, " _
                & "NoteRef CHAR)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateSourceTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' The numeric literal 255 is concatenated into the text, so this part becomes
            ' "DataDate CHAR(255), DataPlace CHAR(255), DataAgency CHAR(120), ...". The closing
            ' parenthesis of DataPlace shares a fragment with DataAgency, so the parentheses must
            ' stay balanced if these fragments are split differently.
            strCreateTable = "CREATE TABLE Source " _
                & "(RecId COUNTER CONSTRAINT RecId PRIMARY KEY, " _
                & "SourceRef CHAR(64), " _
                & "DataEven CHAR(90), " _
                & "DataDate CHAR(" & 255 & "), " _
                & "DataPlace CHAR(" & 255 _
                & "), DataAgency CHAR(120), " _
                & "DataNoteRef CHAR(64), " _
                & "Author TEXT, Title TEXT, " _
                & "Abbr CHAR(60), " _
                & "Publ TEXT, " _
                & "Txt TEXT, " _
                & "RepoRef CHAR(22), " _
                & "RepoNoteRef CHAR(64), " _
                & "RepoMedia CHAR(64), " _
                & "NoteRef CHAR(64))"
            ' Author, Title, Publ and Txt are TEXT columns, while the reference columns have fixed
            ' CHAR widths: SourceRef, DataNoteRef, RepoNoteRef and NoteRef take 64 characters
            ' each, and RepoRef takes 22.
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateRepoTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' RepoRef is CHAR(22), the same width as Source.RepoRef, so any value that fits one
            ' column fits the other. Address is TEXT, and Name, Email and Phone are capped at 128
            ' characters.
            strCreateTable = "CREATE TABLE Repo " _
                & "(RecId COUNTER CONSTRAINT RecId PRIMARY KEY, " _
                & "RepoRef CHAR(22), " _
                & "Name CHAR(128), " _
                & "Address TEXT, " _
                & "Email CHAR(128), " _
                & "Phone CHAR(128), " _
                & "NoteRef CHAR(64))"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateSourcitationTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' SourceRef is CHAR(64), the same width as Source.SourceRef. Quay is CHAR(1), so it
            ' holds a single character.
            strCreateTable = "CREATE TABLE Sourcitation " _
                & "(RecId COUNTER CONSTRAINT RecId PRIMARY KEY, " _
                & "Referer CHAR(64), " _
                & "SourceRef CHAR(64), " _
                & "Page CHAR(248), " _
                & "EventType CHAR(15), " _
                & "RoleInEvent CHAR(120), " _
                & "DataDate CHAR(50), " _
                & "DataText TEXT, " _
                & "Quay CHAR(1), " _
                & "NoteRef CHAR(64))"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateHiddenIndisTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' The key is a text column, not a COUNTER. Every insert must supply its own unique
            ' PrimInd, and a duplicate value makes the insert fail.
            strCreateTable = "CREATE TABLE HiddenIndis " _
                & "(PrimInd CHAR CONSTRAINT PrimInd PRIMARY KEY, " _
                & "SetupId INTEGER, " _
                & "IndiId INTEGER, " _
                & "WithOffspring BIT)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
            ' This is reached only after a successful CREATE. When HiddenIndis already exists, the
            ' Catch runs and the flag keeps its previous value.
            blnHiddenIndisCreatedIn5_0 = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateEffectivelyHiddenTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' DbId is a CHAR key rather than a COUNTER, so every insert must supply a unique text
            ' value. IndiId has no constraint, so one person may appear under several DbId values.
            strCreateTable = "CREATE TABLE EffectivelyHidden " _
                & "(DbId CHAR CONSTRAINT DbId PRIMARY KEY, " _
                & "IndiId INTEGER)"
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub CreateCategoriesTable()
        Dim cmdCreateTable As OleDbCommand
        Dim strCreateTable As String

        Try
            ' DbId auto-increments, but nothing here makes Category unique, so the same name can
            ' be stored twice.
            strCreateTable = "CREATE TABLE Categories " _
                & "(DbId COUNTER CONSTRAINT DbId PRIMARY KEY, " _
                & "Category CHAR(255))"
            ' CHAR(255) is the same width that an unsized CHAR gets elsewhere in this region. Here
            ' it is written out explicitly.
            cmdCreateTable = New OleDbCommand(strCreateTable, cnnFamily)
            cmdCreateTable.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "Datset table init"

    ''' <summary>
    ''' Inserts one default picture-list query row. PicListQueries must already exist. Only
    ''' QueryName is a parameter; every other value is written into the SQL text.
    ''' </summary>
    Public Sub InitPicListQuery(ByVal strQueryName As String)
        ' The whole INSERT is assembled by string concatenation on every call. The only value that
        ' varies between calls is the query name passed as a parameter.
        Dim cmdInsertRecord As OleDbCommand
        Dim strInsertRecord As String

        Try
            ' The column list and the VALUES list both have 36 entries, and Jet matches them by
            ' position. Adding or removing a column needs a value added or removed at the same
            ' place in VALUES, otherwise the insert fails or the values shift into the wrong
            ' columns.
            strInsertRecord = "INSERT INTO PicListQueries " _
                  & "(QueryName, " _
                  & "IdShow, " _
                  & "IdFilter, " _
                  & "IdSort, " _
                  & "IdSortOrder, " _
                  & "TypeShow, " _
                  & "TypeFilter, " _
                  & "TypeSort, " _
                  & "PicDateShow, " _
                  & "PicDateFilter, " _
                  & "PicDateSort, " _
                  & "PlaceShow, " _
                  & "PlaceFilter, " _
                  & "PlaceSort, " _
                  & "TitleShow, " _
                  & "TitleFilter, " _
                  & "TitleSort, " _
                  & "FilenameShow, " _
                  & "FilenameFilter, " _
                  & "FilenameSort, " _
                  & "ModifDateShow, " _
                  & "ModifDateFilter, " _
                  & "ModifDateFrom, " _
                  & "ModifDateTo, " _
                  & "ModifDateSort, " _
                  & "NamesLeftShow, " _
                  & "NamesLeftFilter, " _
                  & "NamesLeft, " _
                  & "NamesLeftSort, " _
                  & "RectangleShow, " _
                  & "RectangleFilter, " _
                  & "Rectangle, " _
                  & "RectangleSort, " _
                  & "IndiFilter, " _
                  & "WithAncs, " _
                  & "WithDescs) " _
             & "VALUES (@QueryName, " _
                   & True & ", " _
                   & False & ", " _
                   & CStr(1) & ", " _
                   & CStr(1) & ", " _
                   & True & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & True & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & True & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & True & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & True & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & False & ", " _
                   & False & ", " _
                       & "'" & DateString & "', " _
                       & "'" & DateString & "', " _
                       & CStr(0) & ", " _
                   & False & ", " _
                   & False & ", " _
                   & False & ", " _
                   & 0 & ", " _
                   & False & ", " _
                   & False & ", " _
                   & False & ", " _
                   & CStr(0) & ", " _
                   & False & ", " _
                   & False & ", " _
                   & False & ")"
            ' Concatenating a Boolean gives "True" or "False", so the text reads VALUES
            ' (@QueryName, True, False, 1, 1, True, False, 0, ... and Jet takes these as literals.
            ' By position, IdSort and IdSortOrder get 1 and the other Sort columns get 0. The six
            ' Show flags from IdShow through FilenameShow are True, while ModifDateShow,
            ' NamesLeftShow, RectangleShow and every Filter flag are False. DateString yields the
            ' current system date as text in MM-dd-yyyy form, and it is quoted into both
            ' ModifDateFrom and ModifDateTo, so both start at the day the row is created.
            cmdInsertRecord = New OleDbCommand(strInsertRecord, cnnFamily)
            ' A Nothing name becomes an empty string, so the single parameter always has a value.
            cmdInsertRecord.Parameters.AddWithValue("@QueryName", If(strQueryName, ""))
            ' CommandType.Text is already the default for an OleDbCommand, so this assignment does
            ' not change how the command runs.
            cmdInsertRecord.CommandType = CommandType.Text
            ' Exactly one row is inserted per call. Calling the sub again with the same name
            ' inserts another row, unless PicListQueries itself rejects the duplicate.
            cmdInsertRecord.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region
End Module
