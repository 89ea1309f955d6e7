Option Compare Text
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms

Partial Module modGlobs

    ''' <summary>
    ''' All steps share one Try. The first failure shows its message and skips every later step.
    ''' Nothing is rolled back, so a rerun stops at the first ALTER for a column that now exists.
    ''' </summary>
    Public Sub UpgradeDBto5Dot0()

        Dim strSQL As String
        Dim cmdSQL As OleDbCommand

        Try

            ' add surname prefix column to Indi table
            strSQL = "ALTER TABLE Indi ADD COLUMN SurnPrefix CHAR(30)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' create a Marriage Status column in Fam table
            strSQL = "ALTER TABLE Fam ADD COLUMN MarriageStatus CHAR"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' update the Marriage Status values with the current strMSTAT values,
            ' and convert missing Wife and Husband Id values from Null to -1
            strSQL = "UPDATE Fam SET MarriageStatus = [_MSTAT], " & _
                "HusbandId = IIf(IsNull(HusbandId), -1, HusbandId), " & _
                "WifeId = IIf(IsNull(WifeId), -1, WifeId)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' drop the Fact index of SchemaIndi table
            strSQL = "DROP INDEX Fact ON SchemaIndi"
            ' Num replaces Fact as the row key, and the refill then appends new rows after the
            ' existing ones.
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Num column to SchemaIndi table
            strSQL = "ALTER TABLE SchemaIndi ADD COLUMN Num COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add InUse column to SchemaIndi table
            strSQL = "ALTER TABLE SchemaIndi ADD COLUMN InUse BIT"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add FTMFact column to SchemaIndi table
            strSQL = "ALTER TABLE SchemaIndi ADD COLUMN FTMFact CHAR"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' update FTMFact values to current values of Fact column
            ' and set all InUse values to True
            strSQL = "UPDATE SchemaIndi SET FTMFact = Fact, InUse = True"
            ' FTMFact keeps the slot names as they were before the refill. The _FA lookups in the
            ' copy loops and in SelectedItems match on it, so this must run before
            ' InitSchemaIndiTable.
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' get the number of existing rows (fact slots)
            ' so that we can clean them up line by line
            strSQL = "SELECT COUNT(*) FROM SchemaIndi"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            ' The count must be read before InitSchemaIndiTable adds rows. The delete loop below
            ' uses it to tell the rows the refill appended from the rows that were already there.
            Dim intOrigIndiRowCount As Integer = CType(cmdSQL.ExecuteScalar, Integer)

            ' refill the SchemaIndi table that now has the added facts
            InitSchemaIndiTable()

            ' now get all the existing Indi data from the SchemaIndi table
            ' copy the data into an IndiEvents table then delete it from table
            strSQL = "SELECT Tag FROM SchemaIndi " & _
                "WHERE NOT IsNull(Fact) AND Fact <> '' AND NOT IsNull(Tag) AND Tag <> ''"
            Dim cmdSelectIndis As New OleDbCommand(strSQL, cnnFamily)
            Dim daIndis As New OleDbDataAdapter(cmdSelectIndis)
            Dim dsIndis As New DataSet
            daIndis.Fill(dsIndis, "indiIndifacts")
            Dim tblIndis As DataTable = dsIndis.Tables("indiIndifacts")

            For Each drIndifact As DataRow In tblIndis.Rows

                ' OleDb binds parameters by position, not by name, so the two Parameters.Add calls
                ' must stay in the same order as @Tag and @OrigRowCount in the text. For each tag
                ' that has a Fact, rows with that Tag whose Num is above the original count
                ' are removed.
                strSQL = "DELETE FROM SchemaIndi WHERE Tag = @Tag AND Num > @OrigRowCount"
                Dim cmdDeleteIndi As New OleDbCommand(strSQL, cnnFamily)
                cmdDeleteIndi.Parameters.Add("@Tag", drIndifact("Tag"))
                cmdDeleteIndi.Parameters.Add("@OrigRowCount", intOrigIndiRowCount)
                cmdDeleteIndi.ExecuteNonQuery()

            Next

            ' now create a IndiEvents table
            CreateIndiEventsTable()

            ' copy the BIRT and DEAT data into the IndiEvents table

            strSQL = "INSERT INTO IndiEvents (Id, Fact, EventDate, EventPlace) " & _
                    "SELECT Indi.Id, SchemaIndi.Num, Indi.BIRT_Date, Indi.BIRT_Place " & _
                    "FROM Indi, SchemaIndi " & _
                    "WHERE SchemaIndi.Tag = 'BIRT' AND " & _
                    "(NOT IsNull(Indi.BIRT_Date) OR NOT IsNull(Indi.BIRT_Place))"
            ' This is a cross join filtered to the SchemaIndi row tagged BIRT, so if several rows
            ' carry that tag, each birth is inserted once per row. Fact stores the schema Num, and
            ' people with neither a date nor a place get no event row.
            Dim cmdBirtData As New OleDbCommand(strSQL, cnnFamily)
            cmdBirtData.ExecuteNonQuery()

            strSQL = "INSERT INTO IndiEvents (Id, Fact, EventDate, EventPlace) " & _
                    "SELECT Indi.Id, SchemaIndi.Num, Indi.DEAT_Date, Indi.DEAT_Place " & _
                    "FROM Indi, SchemaIndi " & _
                    "WHERE SchemaIndi.Tag = 'DEAT' AND " & _
                    "(NOT IsNull(Indi.DEAT_Date) OR NOT IsNull(Indi.DEAT_Place))"
            Dim cmdDeatData As New OleDbCommand(strSQL, cnnFamily)
            cmdDeatData.ExecuteNonQuery()

            ' copy the FamilyTree.ged _FA data into the IndiEvents table
            Dim intFact As Integer
            ' Indi must have _FA1_Date/_FA1_Place up to _FA50_Date/_FA50_Place. A missing column
            ' throws and stops every later step.
            For intFact = 1 To MAXINDIFACTS

                strSQL = "INSERT INTO IndiEvents (Id, Fact, EventDate, EventPlace) " & _
                        "SELECT Indi.Id, SchemaIndi.Num, Indi.[_FA" & CStr(intFact) & "_Date], " & _
                        "Indi.[_FA" & CStr(intFact) & "_Place] " & _
                        "FROM Indi, SchemaIndi " & _
                        "WHERE SchemaIndi.FTMFact = '_FA" & CStr(intFact) & "'" & _
                        "AND (NOT IsNull(Indi.[_FA" & CStr(intFact) & "_Date]) OR NOT IsNull(Indi.[_FA" & CStr(intFact) & "_Place]))"
                Dim cmdIndiFactData As New OleDbCommand(strSQL, cnnFamily)
                cmdIndiFactData.ExecuteNonQuery()
            Next

            ' drop the Fact index of SchemaFam table
            strSQL = "DROP INDEX Fact ON SchemaFam"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Num column to SchemaFam table
            strSQL = "ALTER TABLE SchemaFam ADD COLUMN Num COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add InUse column to SchemaFam table
            strSQL = "ALTER TABLE SchemaFam ADD COLUMN InUse BIT"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add FTMFact column to SchemaFam table
            strSQL = "ALTER TABLE SchemaFam ADD COLUMN FTMFact CHAR"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' update FTMFact values to current values of Fact column
            ' and set all InUse values to True
            strSQL = "UPDATE SchemaFam SET FTMFact = Fact, InUse = True"
            ' As for SchemaIndi, this must run before InitSchemaFamTable so the _FA slot names
            ' survive for the lookups.
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' get the number of existing rows (fact slots)
            ' so that we can clean them up line by line
            strSQL = "SELECT COUNT(*) FROM SchemaFam"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            Dim intOrigFamRowCount As Integer = CType(cmdSQL.ExecuteScalar, Integer)

            ' refill the SchemaFam table that now has the added facts
            InitSchemaFamTable()

            ' now get all the existing Fam data from the SchemaFam table
            ' copy the data into an FamEvents table then delete it from table
            strSQL = "SELECT Tag FROM SchemaFam " & _
                "WHERE NOT IsNull(Fact) AND Fact <> '' AND NOT IsNull(Tag) AND Tag <> ''"
            Dim cmdSelectFams As New OleDbCommand(strSQL, cnnFamily)
            Dim daFams As New OleDbDataAdapter(cmdSelectFams)
            Dim dsFams As New DataSet
            daFams.Fill(dsFams, "famfacts")
            Dim tblFams As DataTable = dsFams.Tables("famfacts")

            For Each drFamfact As DataRow In tblFams.Rows

                strSQL = "DELETE FROM SchemaFam WHERE Tag = @Tag AND Num > @OrigRowCount"
                Dim cmdDeleteFam As New OleDbCommand(strSQL, cnnFamily)
                cmdDeleteFam.Parameters.Add("@Tag", drFamfact("Tag"))
                cmdDeleteFam.Parameters.Add("@OrigRowCount", intOrigFamRowCount)
                cmdDeleteFam.ExecuteNonQuery()

            Next

            ' now create a FamEvents table
            CreateFamEventsTable()

            ' copy the MARR data into the FamEvents table
            strSQL = "INSERT INTO FamEvents (Id, Fact, EventDate, EventPlace) " & _
                    "SELECT Fam.Id, SchemaFam.Num, Fam.Marriage_Date, Fam.Marriage_Place " & _
                    "FROM Fam, SchemaFam " & _
                    "WHERE SchemaFam.Tag = 'MARR' AND " & _
                    "(NOT IsNull(Fam.Marriage_Date) OR NOT IsNull(Fam.Marriage_Place))"
            Dim cmdMarrData As New OleDbCommand(strSQL, cnnFamily)
            cmdMarrData.ExecuteNonQuery()

            ' copy the FamilyTree.ged _FA data into the FamEvents table
            Dim intFamFact As Integer
            ' Fam slots are fixed at 10, independent of MAXINDIFACTS, so Fam must have _FA1 to
            ' _FA10 date and place columns.
            For intFamFact = 1 To 10

                strSQL = "INSERT INTO FamEvents (Id, Fact, EventDate, EventPlace) " & _
                        "SELECT Fam.Id, SchemaFam.Num, Fam.[_FA" & CStr(intFamFact) & "_Date], " & _
                        "Fam.[_FA" & CStr(intFamFact) & "_Place] " & _
                        "FROM Fam, SchemaFam " & _
                        "WHERE SchemaFam.FTMFact = '_FA" & CStr(intFamFact) & "'" & _
                        "AND (NOT IsNull(Fam.[_FA" & CStr(intFamFact) & "_Date]) OR NOT IsNull(Fam.[_FA" & CStr(intFamFact) & "_Place]))"
                Dim cmdMarrData2 As New OleDbCommand(strSQL, cnnFamily)
                cmdMarrData2.ExecuteNonQuery()
            Next

            ' add Id column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN DbId COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Fact column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN Fact INTEGER"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Label column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN Label CHAR(100)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Type column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN Type CHAR(10)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add ShowInChart column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN ShowInChart BIT"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add BeforeItem column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN BeforeItem CHAR(50)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add BeforePlace column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN BeforePlace CHAR(50)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add AfterItem column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN AfterItem CHAR(50)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Private column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN Private BIT"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add ItemsTable column to the SelectedItems table
            strSQL = "ALTER TABLE SelectedItems ADD COLUMN ItemsTable CHAR(10)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' now update the content of the above to the new columns
            strSQL = "SELECT * FROM SelectedItems"
            Dim cmdSelectSelItems As New OleDbCommand(strSQL, cnnFamily)
            Dim daSelItems As New OleDbDataAdapter(cmdSelectSelItems)
            ' The command builder can only generate the UPDATE used by daSelItems.Update if the
            ' table has a key. The DbId primary key added above provides it, so that ALTER must
            ' run first.
            Dim cbSelItems As New OleDbCommandBuilder(daSelItems)
            Dim dsSelItems As New DataSet
            daSelItems.Fill(dsSelItems, "selitems")
            Dim tblSelItems As DataTable = dsSelItems.Tables("selitems")
            Dim aryTL() As String

            For Each drSelItem As DataRow In tblSelItems.Rows

                ' parse the ItemValue column into the new columns
                aryTL = Split(CStr(drSelItem("ItemValue")), vbTab, , CompareMethod.Text)
                ' ItemValue must be a tab-separated string with at least nine fields, indices 0 to
                ' 8. Fewer fields raise an index error, and a Null ItemValue fails in CStr. Either
                ' case aborts the rest of the upgrade through the outer Catch.
                drSelItem("Label") = aryTL(0)

                drSelItem("Type") = aryTL(2)
                ' Option Compare Text makes this test ignore case, so "YES" and "yes" also give
                ' True.
                drSelItem("ShowInChart") = IIf(aryTL(3) = "Yes", True, False)
                drSelItem("BeforeItem") = aryTL(4)
                drSelItem("BeforePlace") = aryTL(5)
                drSelItem("AfterItem") = aryTL(6)
                drSelItem("Private") = IIf(aryTL(7) = "Yes", True, False)
                drSelItem("ItemsTable") = aryTL(8)

                ' Type "n" maps the name part to Enums.NameParts. A name part not listed leaves
                ' Fact unset. Type "dp" looks up the SchemaIndi or SchemaFam Num of the fact
                ' instead.
                If drSelItem("Type") = "n" Then

                    Select Case aryTL(1)

                        Case "Title"
                            drSelItem("Fact") = Enums.NameParts.Title
                        Case "GivenName"
                            drSelItem("Fact") = Enums.NameParts.GivenName
                        Case "Surname"
                            drSelItem("Fact") = Enums.NameParts.Surname
                        Case "Suffix"
                            drSelItem("Fact") = Enums.NameParts.Suffix
                        Case "Alias"
                            drSelItem("Fact") = Enums.NameParts.Nickname
                    End Select

                ElseIf drSelItem("Type") = "dp" Then

                    ' ItemsTable is rewritten to the events table before the lookup. After the
                    ' upgrade, Fact refers to a schema Num rather than a tag.
                    If drSelItem("ItemsTable") = "Indi" Then
                        drSelItem("ItemsTable") = "IndiEvents"
                        Select Case aryTL(1)
                            Case "BIRT", "DEAT"
                                strSQL = "SELECT Num FROM SchemaIndi WHERE Tag = '" & aryTL(1) & "'"
                            ' This is a text range, not a numeric one, and under Option Compare
                            ' Text it ignores case. So "_FA100" also falls inside it, because it
                            ' sorts between "_FA1" and "_FA99".
                            Case "_FA1" To "_FA99"
                                strSQL = "SELECT Num FROM SchemaIndi WHERE FTMFact = '" & Replace(aryTL(1), "'", "''") & "'"
                        End Select
                    ElseIf drSelItem("ItemsTable") = "Fam" Then
                        drSelItem("ItemsTable") = "FamEvents"
                        Select Case aryTL(1)
                            Case "Marriage"
                                strSQL = "SELECT Num FROM SchemaFam WHERE Tag = 'MARR'"
                            Case "_FA1" To "_FA99"
                                strSQL = "SELECT Num FROM SchemaFam WHERE FTMFact = '" & Replace(aryTL(1), "'", "''") & "'"
                        End Select
                    End If
                    Dim cmdSelFact As New OleDbCommand(strSQL, cnnFamily)
                    ' When the lookup finds no row, ExecuteScalar returns Nothing, and CType turns
                    ' that into 0, so Fact becomes 0.
                    drSelItem("Fact") = CType(cmdSelFact.ExecuteScalar, Integer)
                End If

            Next

            ' and update the table
            daSelItems.Update(tblSelItems)

            ' add FileSize column to the AlbumTOC table
            strSQL = "ALTER TABLE AlbumTOC ADD COLUMN FileSize INTEGER"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' update the new column in the AlbumTOC table
            strSQL = "SELECT * FROM AlbumTOC"
            Dim cmdSelAlbPics As New OleDbCommand(strSQL, cnnFamily)
            Dim daAlbPics As New OleDbDataAdapter(cmdSelAlbPics)
            Dim cbAlbPics As New OleDbCommandBuilder(daAlbPics)
            Dim dsAlbPics As New DataSet
            daAlbPics.Fill(dsAlbPics, "albumtoc")
            Dim tblAlbPics As DataTable = dsAlbPics.Tables("albumtoc")
            Dim intEachPic As Integer = 0
            Dim bytPicFile() As Byte
            Dim bytThumbFile() As Byte
            Dim msPic As IO.MemoryStream
            Dim msThumb As IO.MemoryStream
            Dim imgPic As Image
            Dim imgThumb As Image

            For Each drAlbumPic As DataRow In tblAlbPics.Rows

                ' track which number pic we are processing
                intEachPic += 1

                ' make sure we don't have a Null value
                If IsDBNull(drAlbumPic("Picture")) = False Then

                    ' get the current picture file and put it in a byte array
                    bytPicFile = drAlbumPic("Picture")

                    ' save the byte array size in the FileSize column
                    drAlbumPic("FileSize") = bytPicFile.Length

                    ' put the picture into a memory stream
                    msPic = New IO.MemoryStream(bytPicFile)

                    ' and from there put it into an image object, ready to resize it
                    imgPic = Image.FromStream(msPic)

                    ' The width and height are taken from the full picture before MakeThumb. Bytes
                    ' that are not an image make Image.FromStream throw, which aborts the upgrade.
                    drAlbumPic("PicWidth") = imgPic.Width
                    drAlbumPic("PicHeight") = imgPic.Height

                    imgThumb = MakeThumb(imgPic)

                    ' create a new memory stream for the thumbnail
                    msThumb = New System.IO.MemoryStream

                    ' then save the thumbnail image to the memory stream
                    imgThumb.Save(msThumb, ImageFormat.Jpeg)

                    ' save the thumbnail bytestream into a byte array for
                    ' final updating of the database
                    bytThumbFile = msThumb.ToArray

                    ' The thumbnail is always stored as JPEG, whatever the source format. Rows
                    ' with a Null Picture keep their old Thumb and a Null FileSize.
                    drAlbumPic("Thumb") = bytThumbFile

                    ' Disposing each image per row releases GDI+ handles, which matters in large
                    ' albums.
                    imgPic.Dispose()
                    imgThumb.Dispose()

                End If

            Next

            ' and update the table
            daAlbPics.Update(tblAlbPics)

            ' add PicListId column to the PicListQueries table
            strSQL = "ALTER TABLE PicListQueries ADD COLUMN DbId COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' drop the index of Indi2Note table
            If Not blnIndi2NoteCreatedIn5_0 Then

                ' The existing primary index is dropped first because a Jet table can hold only
                ' one primary key, and DbId becomes that key.
                strSQL = "DROP INDEX [Primary] ON Indi2Note"
                cmdSQL = New OleDbCommand(strSQL, cnnFamily)
                cmdSQL.ExecuteNonQuery()

                ' add Id column to the Indi2Note table
                strSQL = "ALTER TABLE Indi2Note ADD COLUMN DbId COUNTER " & _
                    "CONSTRAINT PrimInd PRIMARY KEY"
                cmdSQL = New OleDbCommand(strSQL, cnnFamily)
                cmdSQL.ExecuteNonQuery()

            End If

            ' add Id column to the Indi2Page table
            strSQL = "ALTER TABLE Indi2Page ADD COLUMN DbId COUNTER " & _
                    "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Instance column to the Indi2Page table
            Try
                strSQL = "ALTER TABLE Indi2Page ADD COLUMN Instance CHAR(5)"
                cmdSQL = New OleDbCommand(strSQL, cnnFamily)
                cmdSQL.ExecuteNonQuery()
            Catch ex As OleDbException
                ' Only an existing Instance column is tolerated, and it is recognised by Jet's
                ' English message text. Any other OleDbException is shown and the upgrade
                ' continues. Other exception types reach the outer Catch.
                If ex.Message <> "Field 'Instance' already exists in table 'Indi2Page'." Then
                    MsgBox(ex.Message)
                End If
            End Try

            ' add Frame column to the Pic2Person table
            strSQL = "ALTER TABLE Pic2Person ADD COLUMN Frame REAL"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Id column to the Fam2Child table
            strSQL = "ALTER TABLE Fam2Child ADD RecId COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add ChildNo column to the Fam2Child table
            strSQL = "ALTER TABLE Fam2Child ADD ChildNo INTEGER"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' now update the content of ChildNo with the order children were created
            ' for each family
            strSQL = "SELECT RecId, FamId, ChildNo FROM Fam2Child ORDER BY FamId, RecId"
            Dim cmdSelectF2C As New OleDbCommand(strSQL, cnnFamily)
            Dim daFams2Child As New OleDbDataAdapter(cmdSelectF2C)
            ' This builder relies on the RecId primary key added just above. Without it,
            ' daFams2Child.Update cannot write ChildNo back.
            Dim cbF2C As New OleDbCommandBuilder(daFams2Child)
            Dim dsF2C As New DataSet
            daFams2Child.Fill(dsF2C, "fam2child")
            Dim tblF2C As DataTable = dsF2C.Tables("fam2child")
            Dim intCurFam As Integer
            Dim intChildNo As Integer
            intCurFam = -1

            For Each drF2C As DataRow In tblF2C.Rows

                ' The count restarts at 1 whenever FamId differs from the previous row, so it
                ' numbers consecutive rows in the order they are read. For example, FamIds 7, 7,
                ' 9, 7 get ChildNo 1, 2, 1, 1.
                If drF2C("FamId") <> intCurFam Then

                    intChildNo = 1
                    intCurFam = drF2C("FamId")

                Else

                    intChildNo += 1

                End If

                drF2C("ChildNo") = intChildNo

            Next

            ' and update the table
            daFams2Child.Update(tblF2C)

            ' add Id column to the Spouse2Fam table
            strSQL = "ALTER TABLE Spouse2Fam ADD RecId COUNTER " & _
                "CONSTRAINT PrimInd PRIMARY KEY"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add SpouseNo column to the Spouse2Fam table
            strSQL = "ALTER TABLE Spouse2Fam ADD SpouseNo INTEGER"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' now update the content of SpouseNo with the order marriage was created
            ' for each spouse
            strSQL = "SELECT RecId, SpouseId, SpouseNo FROM Spouse2Fam ORDER BY SpouseId, RecId"
            Dim cmdSelectS2CC As New OleDbCommand(strSQL, cnnFamily)
            Dim daSpouses2Fam As New OleDbDataAdapter(cmdSelectS2CC)
            ' This builder relies on the RecId primary key added just above. Without it,
            ' daSpouses2Fam.Update cannot write SpouseNo back.
            Dim cbS2CC As New OleDbCommandBuilder(daSpouses2Fam)
            Dim dsS2CC As New DataSet
            daSpouses2Fam.Fill(dsS2CC, "Spouse2Fam")
            Dim tblS2CC As DataTable = dsS2CC.Tables("Spouse2Fam")
            Dim intCurSpouse As Integer
            Dim intSpouseMarrNo As Integer
            intCurSpouse = -1

            For Each drSp As DataRow In tblS2CC.Rows

                ' The same rule applies per SpouseId. For example, SpouseIds 4, 4, 5 get SpouseNo
                ' 1, 2, 1.
                If drSp("SpouseId") <> intCurSpouse Then

                    intSpouseMarrNo = 1
                    intCurSpouse = drSp("SpouseId")

                Else

                    intSpouseMarrNo += 1

                End If

                drSp("SpouseNo") = intSpouseMarrNo

            Next

            ' and update the table
            daSpouses2Fam.Update(tblS2CC)

            ' add EmblemCaption column to the WebSiteInfo table
            strSQL = "ALTER TABLE WebSiteInfo ADD EmblemCaption CHAR(80)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add Tongue column to the WebSiteInfo table
            strSQL = "ALTER TABLE WebSiteInfo ADD Tongue CHAR(3)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' and set it to English, plus an empty String for the EmblemCaption column
            strSQL = "UPDATE WebSiteInfo SET EmblemCaption = '', Tongue = 'en'"
            ' Every WebSiteInfo row gets 'en' and an empty caption, replacing the Nulls left by
            ' the two ALTERs.
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This routine is not repeatable. If PreventRightClick already exists, the first ALTER throws
    ''' and the defaults are never written.
    ''' </summary>
    Public Sub UpgradeDBto5Dot0Dot2775()

        Dim strSQL As String
        Dim cmdSQL As OleDbCommand

        Try

            ' add PreventRightClick column to the WebSiteInfo table
            strSQL = "ALTER TABLE WebSiteInfo ADD PreventRightClick BIT"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' add PreventRightClickText column to the WebSiteInfo table
            strSQL = "ALTER TABLE WebSiteInfo ADD PreventRightClickText CHAR(128)"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.ExecuteNonQuery()

            ' The Boolean becomes the literal True or False in the SQL text, while the caption
            ' text goes in as a parameter. Both values are applied to every WebSiteInfo row.
            strSQL = "UPDATE WebSiteInfo SET PreventRightClick = " & initPreventRightClick & _
                    ", PreventRightClickText = @PreventRightClickText"
            cmdSQL = New OleDbCommand(strSQL, cnnFamily)
            cmdSQL.Parameters.Add("@PreventRightClickText", initPreventRightClickText)
            cmdSQL.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub UpgradeDBto5Dot0Dot2807()

        ' make sure we only create the index once
        Dim schemaTable As DataTable = cnnFamily.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Nothing, Nothing, "WebSiteInfo"})
        Dim strSQL As String
        Dim cmdSQL As OleDbCommand

        ' The restriction array filters on the fifth column, TABLE_NAME. Any index at all on
        ' WebSiteInfo, not only SetupId, skips the creation.
        If schemaTable.Rows.Count = 0 Then

            Try

                ' add Index column to the WebSiteInfo table
                strSQL = "CREATE UNIQUE INDEX SetupId ON WebSiteInfo (SetupId ASC) WITH PRIMARY"
                ' WITH PRIMARY makes SetupId the primary key. Duplicate or Null SetupId values
                ' make this fail with a message, and no index is created.
                cmdSQL = New OleDbCommand(strSQL, cnnFamily)
                cmdSQL.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If

    End Sub

End Module
