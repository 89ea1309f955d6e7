Option Compare Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Partial Module modGlobs
    ''' <summary>
    ''' Clears the family tables, then reads the whole file into them. Returns True only when the
    ''' file was read through to its end. strGedFile is only handed to the reader and is not changed
    ''' here, though it is passed ByRef.
    ''' </summary>
    Public Function ImportGEDCOM(ByRef strGedFile As String) As Boolean
        ' The reader is the one piece of state every branch below shares. Each handler looks only
        ' at its current line through Level, Tag, LineValue and XrefId, and moves it on with
        ' ReadLine, ReadNote, NoteField or Sourcitation. Where the reader stands when a handler
        ' returns decides which handler sees the next line, so a change to any branch must keep
        ' that hand-over intact.
        Dim ThisGedReader As clsGedcomReader
        ' strJunk carries the level-3 tag from the INDI part of the _SCHEMA block across the
        ' ReadLine that moves on to its LABL line. strLabel is used twice: first for the level-3
        ' tag in the FAM part of _SCHEMA, and later for the label chosen from a family EVEN's TYPE
        ' line. Both are plain locals of this function and are not reset between records.
        Dim strJunk, strLabel As String
        ' Stays False unless the read reaches the end of the file.
        ImportGEDCOM = False
        ' Checked by TITL: once this is True, TITL no longer sets the title. It is declared
        ' outside the record loop and reset at the start of each person.
        Dim blnNotesStartWithAlias As Boolean = False
        ' Filled from PEDI lines under a person's FAMC and read when a FAM record lists that
        ' child. Lives for the whole import.
        Dim dicFamChildLinks As New clsStringDictionary
        ' The function can end in three ways. The reader signalling end of file is caught below
        ' and returns True. Any other exception shows its message and returns False. A Cancel
        ' click leaves the loop with the False set above. The Finally block runs in each case.
        Try
            ''''''''''''''''''''''''''''''''''''''''
            ' Build mapping tables
            ''''''''''''''''''''''''''''''''''''''''''
            Dim dicRestrictedTranslate As New clsStringDictionary
            ' Maps the labels found in the HEAD _SCHEMA block to standard tags. A schema row
            ' created there then carries the Tag that standard events are looked up by. Labels not
            ' listed get an empty Tag.
            With dicRestrictedTranslate
                ' Worked example: a _SCHEMA entry with LABL "Burial" finds "BURI" here, so its new
                ' SchemaIndi row gets Tag "BURI". A later "1 BURI" line in a person record then
                ' finds that row with SELECT ... WHERE Tag = 'BURI', and the event is stored with
                ' the row's Num as its Fact.
                .Add("Adoption", "ADOP")
                .Add("Baptism", "BAPM")
                .Add("Bar Mitzvah", "BARM")
                .Add("Bat Mitzvah", "BASM")
                .Add("Burial", "BURI")
                .Add("Census", "CENS")
                .Add("Christening", "CHR")
                .Add("Confirmation", "CONF")
                .Add("Cremation", "CREM")
                .Add("Education", "EDUC")
                .Add("Emigration", "EMIG")
                .Add("Graduation", "GRAD")
                .Add("Immigration", "IMMI")
                .Add("Migration", "MIGR")
                .Add("Naturalization", "NATU")
                .Add("Occupation", "OCCU")
                .Add("Religion", "RELI")
                .Add("Residence", "RESI")
            End With
            ' The same mapping for family labels, used when rows are added to SchemaFam.
            Dim dicFamilyRestrictedTranslate As New clsStringDictionary
            ' Worked example: a family _SCHEMA LABL of "Divorce" gets Tag "DIV" in its new
            ' SchemaFam row. The standard family event case further down looks up "1 DIV" lines by
            ' that Tag. A label that is not listed here, such as a custom one, gets an empty Tag
            ' and is found later only through its FTMFact or its Label.
            With dicFamilyRestrictedTranslate
                .Add("Annulment", "ANUL")
                .Add("Census", "CENS")
                .Add("Divorce", "DIV")
                .Add("Divorce Filing", "DIVF")
                .Add("Engagement", "ENGA")
                .Add("Marriage Contract", "MARC")
                .Add("Marriage License", "MARL")
                .Add("Marriage Notice", "MARB")
                .Add("Marriage Settlement", "MARS")
            End With
            ''''''''''''''''''''''''''''''''''''''''
            ' Initialize the Family database
            ''''''''''''''''''''''''''''''''''''''''
            Dim cmd As System.Data.OleDb.OleDbCommand
            ' strSQL is reused for every command in the function. The text is passed to each
            ' OleDbCommand when the command is built, and strings cannot be changed in place, so
            ' giving strSQL new text inside a nested With block does not alter a command that was
            ' built earlier.
            Dim strSQL As String
            ' The core tables are emptied in place. SchemaIndi and SchemaFam are left alone, so
            ' labels and InUse flags from earlier imports carry over into this one.
            strSQL = "DELETE FROM Indi"
            ' All statements run straight on cnnFamily, which must already be open when this
            ' function is called. No transaction is used, so each DELETE takes effect at once,
            ' whatever happens to the rest of the import.
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            strSQL = "DELETE FROM Fam"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            strSQL = "DELETE FROM Fam2Child"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            strSQL = "DELETE FROM Spouse2Fam"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            strSQL = "DELETE FROM IndiEvents"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            strSQL = "DELETE FROM FamEvents"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            ' Notes, links to notes, sources, citations and repositories are dropped and rebuilt
            ' by their Create helpers rather than emptied. DROP TABLE throws if a table is
            ' missing, which ends the import through the general Catch.
            strSQL = "DROP TABLE Notes"
            ' Each DROP is followed straight away by its Create call. If a Create call fails, that
            ' table stays missing, and the matching DROP in the next import throws, as described
            ' above.
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateNotesTable()
            strSQL = "DROP TABLE Indi2Note"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateIndi2NoteTable()
            strSQL = "DROP TABLE Fam2Note"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateFam2NoteTable()
            strSQL = "DROP TABLE Source"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateSourceTable()
            strSQL = "DROP TABLE Sourcitation"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateSourcitationTable()
            strSQL = "DROP TABLE Repo"
            cmd = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
            cmd.ExecuteNonQuery()
            CreateRepoTable()
            ' The file is opened only after the tables are cleared, so a file that cannot be
            ' opened still leaves those tables empty.
            ThisGedReader = New clsGedcomReader(strGedFile)
            ' frmProgressInst and blnCancelProcess are module-level state shared with the progress
            ' form. blnCancelProcess is cleared here so that a Cancel left over from an earlier
            ' run cannot stop this run after its first record. The loop checks it once per pass.
            frmProgressInst = New frmProgress
            blnCancelProcess = False
            frmProgressInst.Text = "Import Progress"
            frmProgressInst.lblWhatsOn.Text = "Importing GEDCOM file"
            ' The second item row and the news line of the progress form are hidden. Only the
            ' caption, the bar and the percent label are updated during the import.
            frmProgressInst.lblRow2Prefix.Visible = False
            frmProgressInst.lblItem2.Visible = False
            frmProgressInst.lblNewsFlash.Visible = False
            frmProgressInst.Show()
            ' Both forms are repainted before the long, single-threaded loop begins. During the
            ' loop the only repaint chance is the DoEvents call that comes once per pass.
            frmAlbumInst.Refresh()
            frmProgressInst.Refresh()
            ' Lets the progress form paint before the long read loop starts.
            System.Windows.Forms.Application.DoEvents()
            ' Skips any lines that come before the first level-0 line.
            ThisGedReader.ReadLine()
            ' If the file has no level-0 line at all, this loop keeps reading until the reader
            ' signals end of file. The Catch below counts that as success, with no records
            ' imported.
            While ThisGedReader.Level <> 0
                ThisGedReader.ReadLine()
            End While
            ' Declared outside the record loop, but reset to False at the start of every person
            ' record. Only that person's first NAME line fills the main name fields.
            Dim blnNameChecked As Boolean     ' Indicates if we had a NAME Tag i.e. Not a nameless person
            ' Each pass handles one level-0 record. Every handler must leave the reader on the
            ' next unread line at or above its own level. A branch that neither reads nor hands
            ' the reader on would repeat the same line for ever.
            While True
                ' Lines above level 0 that sit outside any record are skipped one at a time.
                If ThisGedReader.Level = 0 Then
                    ' Option Compare Text also governs string Select Case, so these tags match
                    ' whatever their case. For example, "head" or "Indi" at level 0 is handled the
                    ' same as "HEAD" or "INDI".
                    Select Case ThisGedReader.Tag
                        Case "HEAD"
                            ' The HEAD handler reads lines until the next level-0 line and leaves
                            ' that line unread for the main loop. Only the level-1 _SCHEMA subtree
                            ' is stored. Every other HEAD line is read past.
                            ThisGedReader.ReadLine()
                            While ThisGedReader.Level > 0
                                ' Only level-1 lines are sorted by tag here. Deeper lines that are
                                ' not inside a _SCHEMA subtree, such as those under SOUR or CHAR,
                                ' are read past one at a time by the Else branch.
                                If ThisGedReader.Level = 1 Then
                                    Select Case ThisGedReader.Tag
                                        ' Custom fact definitions. Each level-3 tag is followed by
                                        ' a level-4 LABL giving its display label. They must be
                                        ' stored before persons and families that use those tags
                                        ' are read.
                                        Case "_SCHEMA"
                                            ThisGedReader.ReadLine()
                                            ' This loop ends on the next level-1 or level-0 line
                                            ' and leaves it for the HEAD loop. Level-2 tags other
                                            ' than INDI and FAM, and any stray level-3 or deeper
                                            ' lines, are read past one by one.
                                            While ThisGedReader.Level > 1
                                                If ThisGedReader.Level = 2 Then
                                                    Select Case ThisGedReader.Tag
                                                        ' For each person fact, the level-3 tag (such as
                                                        ' "_FA1") is saved as FTMFact against its label.
                                                        Case "INDI"
                                                            ThisGedReader.ReadLine()
                                                            While ThisGedReader.Level > 2
                                                                ' Only level-3 lines start a schema entry. A level-4
                                                                ' or deeper line met here has no matching Case, and
                                                                ' the single ReadLine at the bottom of the loop
                                                                ' steps over it.
                                                                Select Case ThisGedReader.Level
                                                                    Case 3         'log all to SchemaIndi
                                                                        strJunk = ThisGedReader.Tag
                                                                        ThisGedReader.ReadLine()
                                                                        ' The LABL must be the line right after its level-3
                                                                        ' tag. The label is the LineValue of that LABL, and
                                                                        ' it is the key that both the COUNT query and the
                                                                        ' insert or update below use.
                                                                        If ThisGedReader.Level = 4 And ThisGedReader.Tag = "LABL" Then
                                                                            strSQL = "SELECT COUNT(*) FROM SchemaIndi WHERE Label = @Label"
                                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                ' SchemaIndi is keyed by Label here. A new label is
                                                                                ' inserted as not in use. An existing label only
                                                                                ' gets its FTMFact replaced and keeps its Tag and
                                                                                ' InUse flag.
                                                                                If CInt(.ExecuteScalar) = 0 Then
                                                                                    ' Parameters here and in every command below bind by
                                                                                    ' position. Keep the Add calls in the same order as
                                                                                    ' the placeholders in the SQL text.
                                                                                    strSQL = "INSERT INTO SchemaIndi (Tag, Label, FTMFact, InUse) VALUES (@Tag, @Label, @FTMFact, @InUse)"
                                                                                    ' The new row's Num, which IndiEvents.Fact later
                                                                                    ' refers to, is not read back here. It is found
                                                                                    ' again by FTMFact when the custom fact shows up in
                                                                                    ' a person record.
                                                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                        .Parameters.Add("@Tag", IIf(dicRestrictedTranslate(ThisGedReader.LineValue) Is Nothing, "", dicRestrictedTranslate(ThisGedReader.LineValue)))
                                                                                        .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                        .Parameters.Add("@FTMFact", strJunk)
                                                                                        ' InUse becomes True only when an event of this fact
                                                                                        ' is actually read.
                                                                                        .Parameters.Add("@InUse", False)
                                                                                        .CommandType = CommandType.Text
                                                                                        .ExecuteNonQuery()
                                                                                    End With
                                                                                Else
                                                                                    ' A label seen before, whether in this import or an
                                                                                    ' earlier one, keeps its Num. Events that refer to
                                                                                    ' that Num stay valid, and only the tag this file
                                                                                    ' uses for the label is brought up to date.
                                                                                    strSQL = "UPDATE SchemaIndi SET FTMFact = @FTMFact WHERE Label = @Label"
                                                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                        .Parameters.Add("@FTMFact", strJunk)
                                                                                        .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                        .CommandType = CommandType.Text
                                                                                        .ExecuteNonQuery()
                                                                                    End With
                                                                                End If
                                                                            End With
                                                                        End If
                                                                End Select
                                                                ' This single ReadLine moves past the LABL line
                                                                ' after an insert or update, or past any other line
                                                                ' above level 2. The loop then ends on the next
                                                                ' level-2 or shallower line.
                                                                ThisGedReader.ReadLine()
                                                            End While
                                                        ' The family schema entries follow the same pattern
                                                        ' as the INDI branch above. They are written to
                                                        ' SchemaFam and use dicFamilyRestrictedTranslate for
                                                        ' the Tag, which the family event cases later look
                                                        ' up by FTMFact or Tag.
                                                        Case "FAM"
                                                            ThisGedReader.ReadLine()
                                                            While ThisGedReader.Level > 2
                                                                Select Case ThisGedReader.Level
                                                                    Case 3         'log all to SchemaFam
                                                                        ' strLabel holds the level-3 tag here, not a label;
                                                                        ' it is stored as FTMFact.
                                                                        strLabel = ThisGedReader.Tag
                                                                        ThisGedReader.ReadLine()
                                                                        If ThisGedReader.Level = 4 And ThisGedReader.Tag = "LABL" Then
                                                                            strSQL = "SELECT COUNT(*) FROM SchemaFam WHERE Label = @Label"
                                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                ' The same keyed-by-Label rule as for SchemaIndi.
                                                                                If CInt(.ExecuteScalar) = 0 Then
                                                                                    strSQL = "INSERT INTO SchemaFam (Tag, Label, FTMFact, InUse) VALUES (@Tag, @Label, @FTMFact, @InUse)"
                                                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                        ' IIf evaluates both of its branches, so the
                                                                                        ' dictionary is read twice for each label. The
                                                                                        ' result is the same either way, because the lookup
                                                                                        ' has no side effect visible here.
                                                                                        .Parameters.Add("@Tag", IIf(dicFamilyRestrictedTranslate(ThisGedReader.LineValue) Is Nothing, "", dicFamilyRestrictedTranslate(ThisGedReader.LineValue)))
                                                                                        .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                        .Parameters.Add("@FTMFact", strLabel)
                                                                                        .Parameters.Add("@InUse", False)
                                                                                        .CommandType = CommandType.Text
                                                                                        .ExecuteNonQuery()
                                                                                    End With
                                                                                Else
                                                                                    strSQL = "UPDATE SchemaFam SET FTMFact = @FTMFact WHERE Label = @Label"
                                                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                        .Parameters.Add("@FTMFact", strLabel)
                                                                                        .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                        .CommandType = CommandType.Text
                                                                                        .ExecuteNonQuery()
                                                                                    End With
                                                                                End If
                                                                            End With
                                                                        End If
                                                                End Select
                                                                ' As in the INDI branch, this ReadLine steps past
                                                                ' the LABL line or any stray deeper line, and the
                                                                ' loop stops at the next level-2 tag.
                                                                ThisGedReader.ReadLine()
                                                            End While
                                                        Case Else
                                                            ThisGedReader.ReadLine()
                                                    End Select
                                                Else
                                                    ThisGedReader.ReadLine()
                                                End If
                                            End While
                                        Case Else
                                            ThisGedReader.ReadLine()
                                    End Select
                                Else
                                    ThisGedReader.ReadLine()
                                End If
                            End While
                        ' A person record collects all of its fields in locals while its lines are
                        ' read. Event rows, spouse links, notes and citations are written as their
                        ' lines are met, and the Indi row itself is inserted only when the next
                        ' level-0 line ends the record.
                        Case "INDI"
                            ' lngId is used as Indi.Id, in the event and spouse rows, and in the
                            ' citation keys below.
                            Dim lngId As Integer = ThisGedReader.XrefId
                            Dim strTitle, strSurnPrefix, strSuffix, strGivenName, strAlsoKnownAs, strSurname, strAddress, strPhone As String
                            Dim intIndiFAMC As Integer
                            Dim strSex As String
                            strTitle = ""
                            strGivenName = ""
                            strSurnPrefix = ""
                            strSurname = ""
                            strSuffix = ""
                            strAlsoKnownAs = ""
                            strSex = ""
                            strAddress = ""
                            strPhone = ""
                            ' -1 means no FAMC has been taken yet. The FAMC branch uses that to
                            ' tell its first FAMC from later ones, and the value is stored as it
                            ' stands when there is none.
                            intIndiFAMC = -1
                            ' Reset for each person, so only that person's first NAME becomes the
                            ' main name.
                            blnNameChecked = False
                            ' Set True by any non-SOUR sub-line of a NAME, and then left True for
                            ' the rest of this person. From that point TITL lines no longer change
                            ' the title.
                            blnNotesStartWithAlias = False
                            ThisGedReader.ReadLine()
                            While ThisGedReader.Level > 0
                                Select Case ThisGedReader.Level                        ' Process Level 1 lines
                                    Case 1
                                        Select Case ThisGedReader.Tag
                                            Case "NAME"
                                                ' A parser is built for every NAME line. The first
                                                ' NAME takes SurnPrefix from it, but later NAMEs
                                                ' take given name, surname and suffix from it and
                                                ' get a prefix only from an SPFX sub-line.
                                                Dim name As New clsNameStringParser(ThisGedReader.LineValue)
                                                ' The first NAME fills the main name fields. Its
                                                ' GIVN, SURN, SPFX and NSFX sub-lines override what
                                                ' the parser split out, and NPFX sets the title.
                                                If blnNameChecked = False Then
                                                    strGivenName = name.GivenName
                                                    strSurname = name.Surname
                                                    strSuffix = name.Suffix
                                                    strSurnPrefix = name.SurnPrefix
                                                    ' This is set before the sub-lines are read, so a
                                                    ' second NAME line in the same record goes to the
                                                    ' alias branch even when this one had no sub-lines.
                                                    blnNameChecked = True
                                                    ' Look for subordinate details to NAME line
                                                    ThisGedReader.ReadLine()
                                                    While ThisGedReader.Level > 1
                                                        Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                            Case 2
                                                                ' Citations under a name are keyed "IN" plus the
                                                                ' person id. The other keys are "I" for the person,
                                                                ' "IE" for a person event, "F" for a family and "FE"
                                                                ' for a family event.
                                                                If ThisGedReader.Tag = "SOUR" Then
                                                                    ' No ReadLine follows: the loop relies on
                                                                    ' Sourcitation to move the reader past the SOUR line
                                                                    ' and its sub-lines.
                                                                    Sourcitation(ThisGedReader, "IN" & lngId)
                                                                Else
                                                                    ' Any non-SOUR level-2 line sets this, including
                                                                    ' tags that none of the Cases below handles. So a
                                                                    ' NAME with only an unlisted sub-line still stops a
                                                                    ' later TITL from setting the title.
                                                                    blnNotesStartWithAlias = True
                                                                    Select Case ThisGedReader.Tag
                                                                        ' NPFX replaces the title outright. A TITL read
                                                                        ' earlier in the record is overwritten, and a TITL
                                                                        ' read later is ignored because of the flag set just
                                                                        ' above.
                                                                        Case "NPFX"
                                                                            strTitle = ThisGedReader.LineValue
                                                                        Case "GIVN"
                                                                            strGivenName = ThisGedReader.LineValue
                                                                        Case "NICK"
                                                                            ' Several NICK values join into one comma-separated
                                                                            ' alias list, so "Bob" then "Robbie" gives "Bob,
                                                                            ' Robbie".
                                                                            If strAlsoKnownAs <> "" Then
                                                                                strAlsoKnownAs = strAlsoKnownAs & ", " & ThisGedReader.LineValue
                                                                            Else
                                                                                strAlsoKnownAs = ThisGedReader.LineValue
                                                                            End If
                                                                        Case "SPFX"
                                                                            strSurnPrefix = ThisGedReader.LineValue
                                                                        Case "SURN"
                                                                            strSurname = ThisGedReader.LineValue
                                                                        Case "NSFX"
                                                                            strSuffix = ThisGedReader.LineValue
                                                                    End Select
                                                                    ' One ReadLine covers every non-SOUR level-2 line,
                                                                    ' handled or not. The SOUR branch has none, because
                                                                    ' Sourcitation does its own reading.
                                                                    ThisGedReader.ReadLine()
                                                                End If
                                                            ' Deeper lines are skipped. The While ends on the
                                                            ' next level-1 or level-0 line without reading it,
                                                            ' leaving that line for the caller.
                                                            Case Else
                                                                ThisGedReader.ReadLine()
                                                        End Select
                                                    End While
                                                Else
                                                    ' Every later NAME becomes one entry in the alias
                                                    ' list rather than replacing the main name.
                                                    Dim strAlsoKnownAsNew, strAlsoKnownAsGivn, strAlsoKnownAsNickName, strAlsoKnownAsSpfx, strAlsoKnownAsSurn, strAlsoKnownAsSuffix As String
                                                    strAlsoKnownAsGivn = name.GivenName
                                                    strAlsoKnownAsSurn = name.Surname
                                                    strAlsoKnownAsSuffix = name.Suffix
                                                    ThisGedReader.ReadLine()
                                                    While ThisGedReader.Level > 1          'look for appendages
                                                        Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                            Case 2
                                                                If ThisGedReader.Tag = "SOUR" Then
                                                                    Sourcitation(ThisGedReader, "IN" & lngId)
                                                                Else
                                                                    blnNotesStartWithAlias = True
                                                                    Select Case ThisGedReader.Tag
                                                                        Case "NPFX"
                                                                            ' For a later NAME, NPFX is only the leading part of
                                                                            ' the alias entry. It never touches strTitle, unlike
                                                                            ' NPFX under the first NAME.
                                                                            strAlsoKnownAsNew = ThisGedReader.LineValue
                                                                        Case "GIVN"
                                                                            strAlsoKnownAsGivn = ThisGedReader.LineValue
                                                                        Case "NICK"
                                                                            strAlsoKnownAsNickName = ThisGedReader.LineValue
                                                                            ' A nickname under a later NAME is added to the list
                                                                            ' at once, so it comes before that NAME's own joined
                                                                            ' entry. For example, a NICK "Bob" under a second
                                                                            ' NAME gives "..., Bob, <joined name>".
                                                                            strAlsoKnownAs = IIf(strAlsoKnownAs <> "", strAlsoKnownAs & ", ", "") & strAlsoKnownAsNickName
                                                                        Case "SPFX"
                                                                            strAlsoKnownAsSpfx = ThisGedReader.LineValue
                                                                        Case "SURN"
                                                                            strAlsoKnownAsSurn = ThisGedReader.LineValue
                                                                        Case "NSFX"
                                                                            strAlsoKnownAsSuffix = ThisGedReader.LineValue
                                                                    End Select
                                                                    ThisGedReader.ReadLine()
                                                                End If
                                                            Case Else
                                                                ThisGedReader.ReadLine()
                                                        End Select
                                                    End While
                                                    ' Concatenate Name Components
                                                    Dim strJunkName As String = strAlsoKnownAsNew & " " & strAlsoKnownAsGivn & " " & strAlsoKnownAsSpfx & " " & strAlsoKnownAsSurn & " " & strAlsoKnownAsSuffix
                                                    ' jam all white spaces together
                                                    strJunkName = Regex.Replace(strJunkName, "\s{2,}", " ")
                                                    ' Only one leading space is removed, and runs inside
                                                    ' the name are already single spaces. Example: NPFX
                                                    ' "Rev", GIVN "John", SURN "Ware", with empty SPFX
                                                    ' and NSFX, gives "Rev John Ware " with the trailing
                                                    ' space kept.
                                                    strJunkName = Regex.Replace(strJunkName, "^\s", "")
                                                    ' The joined name is appended after any earlier
                                                    ' NICK, ALIA or alias entries.
                                                    If strAlsoKnownAs <> "" Then
                                                        strAlsoKnownAs = strAlsoKnownAs & ", " & strJunkName
                                                    Else
                                                        strAlsoKnownAs = strJunkName
                                                    End If
                                                End If
                                            Case "SEX"
                                                ' The SEX value is stored as given, with no check of
                                                ' its content. Any sub-lines of SEX are skipped by
                                                ' the Case Else of the level check on the next
                                                ' passes.
                                                strSex = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            ' ALIA, NICK and _AKA at level 1 go into the same
                                            ' comma-separated list as name nicknames and later
                                            ' NAMEs.
                                            Case "ALIA", "NICK", "_AKA"
                                                If strAlsoKnownAs <> "" Then
                                                    strAlsoKnownAs = strAlsoKnownAs & ", " & ThisGedReader.LineValue
                                                Else
                                                    strAlsoKnownAs = ThisGedReader.LineValue
                                                End If
                                                ' Sub-lines of an alias line are not read here. They
                                                ' come back round at level 2 and are skipped by the
                                                ' Case Else of the level check.
                                                ThisGedReader.ReadLine()
                                            Case "TITL"            ' Title or Occupation (We allow overwrite of title if born someone)
                                                ' Only applies while blnNotesStartWithAlias is
                                                ' False. Otherwise the line is read past without
                                                ' being stored.
                                                If blnNotesStartWithAlias = False Then
                                                    ' A TITL read before the first NAME is kept, unless
                                                    ' that NAME then has an NPFX sub-line, which
                                                    ' replaces it.
                                                    strTitle = ThisGedReader.LineValue
                                                End If
                                                ThisGedReader.ReadLine()
                                            ' Option Compare Text makes this a text range, not a
                                            ' numeric one. "_FA2", "_FA10" and "_FA100" all sort
                                            ' between "_FA1" and "_FA99" and match, while "_FA"
                                            ' alone does not.
                                            Case "_FA1" To "_FA99"
                                                ' The tag itself, such as "_FA3", is the key. It has
                                                ' to equal the FTMFact that the HEAD _SCHEMA block
                                                ' stored against some label.
                                                Dim strFTMFact As String = ThisGedReader.Tag
                                                strSQL = "SELECT Num FROM SchemaIndi WHERE FTMFact = @FTMFact"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@FTMFact", strFTMFact)
                                                    ' Only tags registered in the HEAD _SCHEMA block
                                                    ' have a SchemaIndi row with this FTMFact, so HEAD
                                                    ' must come before the person records. An
                                                    ' unregistered tag is stepped over, and its
                                                    ' sub-lines are skipped one by one by the level
                                                    ' checks of the person loop.
                                                    If .ExecuteScalar Is Nothing = False Then
                                                        ' The lookup query runs a second time here to fetch
                                                        ' the Num, which becomes the event's Fact. Num is
                                                        ' converted to Integer implicitly.
                                                        Dim intIndiSchemaIndex As Integer = .ExecuteScalar
                                                        ' The event row is inserted with only its Id first,
                                                        ' so its RecId exists before the sub-lines are read.
                                                        ' Citations found under the event are keyed to that
                                                        ' RecId, and the other fields are filled in by the
                                                        ' UPDATE afterwards.
                                                        strSQL = "INSERT INTO IndiEvents (Id) VALUES (@Id)"
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Id", lngId)
                                                            .ExecuteNonQuery()
                                                        End With
                                                        ' @@IDENTITY returns the last autonumber made on
                                                        ' this connection. It has to be read straight after
                                                        ' the INSERT, before Sourcitation or anything else
                                                        ' inserts a row.
                                                        With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                            ' The new autonumber becomes the event's RecId. It
                                                            ' keys the citations read below and the UPDATE that
                                                            ' fills in the row.
                                                            Dim lngNewEventId As Integer = .ExecuteScalar
                                                            ' The reader moves on only after the identity is
                                                            ' read, so the fact line itself is consumed here.
                                                            ' The loop below then sees only that fact's level-2
                                                            ' and deeper lines.
                                                            ThisGedReader.ReadLine()
                                                            Dim strEventDate, strEventPlace As String
                                                            strEventDate = ""
                                                            strEventPlace = ""
                                                            While ThisGedReader.Level > 1
                                                                Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                                    Case 2
                                                                        Select Case ThisGedReader.Tag
                                                                            Case "DATE"
                                                                                If ThisGedReader.LineValue Is Nothing = False Then
                                                                                    ' A DATE carrying an "@#D...@" calendar escape is
                                                                                    ' dropped whole, not stripped, so EventDate keeps
                                                                                    ' its earlier value. For example, "@#DJULIAN@ 1 JAN
                                                                                    ' 1700" stores nothing. A DATE line with no value
                                                                                    ' also leaves the date unchanged.
                                                                                    If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                        strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                                    End If
                                                                                End If
                                                                                ThisGedReader.ReadLine()
                                                                            Case "PLAC"
                                                                                ' Unlike the standard events below, a custom fact
                                                                                ' does not keep the value on its own line. Only a
                                                                                ' PLAC sub-line sets EventPlace, and a fact with no
                                                                                ' PLAC is stored with an empty place.
                                                                                strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                                ThisGedReader.ReadLine()
                                                                            Case "SOUR"
                                                                                ' The citation key joins "IE" and the event's RecId.
                                                                                ' For example, event row 57 gives "IE57", so
                                                                                ' citations attach to this one event and not to the
                                                                                ' person.
                                                                                Sourcitation(ThisGedReader, "IE" & lngNewEventId)
                                                                            Case Else
                                                                                ThisGedReader.ReadLine()
                                                                        End Select
                                                                    Case Else
                                                                        ThisGedReader.ReadLine()
                                                                End Select
                                                            End While
                                                            ' Id is set again to the same person id. The row is
                                                            ' found by RecId, which the INSERT above produced.
                                                            strSQL = "UPDATE IndiEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                .Parameters.Add("@Id", lngId)
                                                                .Parameters.Add("@Fact", intIndiSchemaIndex)
                                                                .Parameters.Add("@EventDate", strEventDate)
                                                                .Parameters.Add("@EventPlace", strEventPlace)
                                                                .Parameters.Add("@RecId", lngNewEventId)
                                                                .CommandType = CommandType.Text
                                                                .ExecuteNonQuery()
                                                            End With
                                                            ' This marks the custom fact as used by at least one
                                                            ' event. Rows inserted from _SCHEMA start with InUse
                                                            ' False.
                                                            strSQL = "UPDATE SchemaIndi SET InUse = TRUE WHERE Num = @Num"
                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                .Parameters.Add("@Num", intIndiSchemaIndex)
                                                                .CommandType = CommandType.Text
                                                                .ExecuteNonQuery()
                                                                .ExecuteNonQuery()
                                                            End With
                                                        End With
                                                    Else
                                                        ' This ReadLine moves past a fact whose tag has no
                                                        ' schema row. Its sub-lines then reach the person
                                                        ' loop at level 2 or deeper and are stepped over one
                                                        ' at a time.
                                                        ThisGedReader.ReadLine()
                                                    End If
                                                End With
                                            ' Standard person events. A tag must be in this list
                                            ' to be stored as a standard event.
                                            Case "ADOP", "BAPM", "BARM", "BASM", "BIRT", "BURI", "CENS", "CHR", "CONF", "CREM", "DEAT", "EDUC", "EMIG", "GRAD", "IMMI", "MIGR", "NATU", "OCCU", "RELI", "RESI"
                                                ' Standard tags are found by the Tag column, not by
                                                ' FTMFact. That is why the label-to-tag tables at
                                                ' the top matter for any standard event that comes
                                                ' from a _SCHEMA label.
                                                strSQL = "SELECT Num FROM SchemaIndi WHERE Tag = @Tag"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@Tag", ThisGedReader.Tag)
                                                    ' The Tag lookup expects SchemaIndi to already hold
                                                    ' a row for this standard tag. This import never
                                                    ' clears SchemaIndi, and BIRT and DEAT get no Tag
                                                    ' from the label table above.
                                                    Dim intIndiSchemaIndex As Integer = .ExecuteScalar
                                                    strSQL = "INSERT INTO IndiEvents (Id) VALUES (@Id)"
                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                        .Parameters.Add("@Id", lngId)
                                                        .ExecuteNonQuery()
                                                    End With
                                                    With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                        ' This is read straight after the INSERT of the
                                                        ' Id-only row, and before Sourcitation can insert
                                                        ' citation rows that would change @@IDENTITY.
                                                        Dim lngNewEventId As Integer = .ExecuteScalar
                                                        Dim strEventDate, strEventPlace As String
                                                        strEventDate = ""
                                                        strEventPlace = ""
                                                        ' The value on the event line itself, such as
                                                        ' "Farmer" in "1 OCCU Farmer", is kept as
                                                        ' EventPlace. It is replaced if a PLAC sub-line
                                                        ' follows. Left caps it at 255 characters and turns
                                                        ' a missing value into an empty string.
                                                        strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                        ' The reader moves past the event line only after
                                                        ' its value has been taken as the default place.
                                                        ThisGedReader.ReadLine()
                                                        While ThisGedReader.Level > 1
                                                            Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                                Case 2
                                                                    Select Case ThisGedReader.Tag
                                                                        Case "DATE"
                                                                            If ThisGedReader.LineValue Is Nothing = False Then
                                                                                ' The pattern is lazy and needs at least one word
                                                                                ' character between "@#D" and "@". A bare "@#D@"
                                                                                ' does not match, so such a DATE is stored.
                                                                                If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                    strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                                End If
                                                                            End If
                                                                            ThisGedReader.ReadLine()
                                                                        Case "PLAC"
                                                                            strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                            ThisGedReader.ReadLine()
                                                                        Case "SOUR"
                                                                            ' Citations under a standard person event are keyed
                                                                            ' "IE" plus that event's RecId, the same as for
                                                                            ' custom facts.
                                                                            Sourcitation(ThisGedReader, "IE" & lngNewEventId)
                                                                        Case Else
                                                                            ThisGedReader.ReadLine()
                                                                    End Select
                                                                Case Else
                                                                    ThisGedReader.ReadLine()
                                                            End Select
                                                        End While
                                                        ' Date and place are written together in one UPDATE
                                                        ' after all sub-lines are read. So a DATE or PLAC
                                                        ' may appear in any order, and for each one only the
                                                        ' last line read counts.
                                                        strSQL = "UPDATE IndiEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Id", lngId)
                                                            .Parameters.Add("@Fact", intIndiSchemaIndex)
                                                            .Parameters.Add("@EventDate", strEventDate)
                                                            .Parameters.Add("@EventPlace", strEventPlace)
                                                            .Parameters.Add("@RecId", lngNewEventId)
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                        ' The standard fact's schema row is marked in use
                                                        ' here. A Fact of 0, when no row was found, updates
                                                        ' nothing.
                                                        strSQL = "UPDATE  SchemaIndi SET InUse = TRUE WHERE Num = @Num"
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Num", intIndiSchemaIndex)
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                    End With
                                                End With
                                            ' Generic event: its Fact comes from the TYPE label,
                                            ' which is looked up in SchemaIndi or added to it.
                                            ' Without a TYPE the IndiEvents row keeps only its Id.
                                            Case "EVEN"
                                                'If it's a partnership event - handle it otherwise - just goof it...
                                                Dim strEventDate, strEventPlace As String
                                                strEventDate = ""
                                                ' The EVEN line value is the starting place. A PLAC
                                                ' line replaces it and CONT lines extend it.
                                                strEventPlace = IIf(ThisGedReader.LineValue Is Nothing = True, "", ThisGedReader.LineValue)
                                                ' The row is inserted before any TYPE is seen. An
                                                ' EVEN with no TYPE therefore still leaves an
                                                ' IndiEvents row that holds only the person id.
                                                strSQL = "INSERT INTO IndiEvents (Id) VALUES (@Id)"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@Id", lngId)
                                                    .ExecuteNonQuery()
                                                End With
                                                With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                    Dim lngNewEventId As Integer = .ExecuteScalar
                                                    ' blnFactRecorded becomes True on the first TYPE
                                                    ' line. It decides whether the closing UPDATE runs
                                                    ' at all, and intSchemaIndiNum holds the fact number
                                                    ' that TYPE chose.
                                                    Dim blnFactRecorded As Boolean = False
                                                    Dim intSchemaIndiNum As Integer
                                                    ThisGedReader.ReadLine()
                                                    While ThisGedReader.Level > 1
                                                        Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                            Case 2
                                                                Select Case ThisGedReader.Tag
                                                                    Case "TYPE"
                                                                        ' If there are several TYPE lines, each one looks up
                                                                        ' or adds its own label, and the last one read
                                                                        ' decides the event's Fact.
                                                                        blnFactRecorded = True
                                                                        ' An unknown label is added as a new schema row
                                                                        ' already in use, so each distinct TYPE text becomes
                                                                        ' its own fact.
                                                                        strSQL = "SELECT Num FROM SchemaIndi WHERE Label = @Label"
                                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                            .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                            If .ExecuteScalar Is Nothing Then
                                                                                ' A row added here has a Label only, with no Tag and
                                                                                ' no FTMFact. Later EVEN lines find it again by
                                                                                ' Label, but the tag-based cases never match it.
                                                                                strSQL = "INSERT INTO SchemaIndi (Label, InUse) VALUES (@Label, TRUE)"
                                                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                    .Parameters.Add("@Label", ThisGedReader.LineValue)
                                                                                    .CommandType = CommandType.Text
                                                                                    .ExecuteNonQuery()
                                                                                End With
                                                                                ' Read straight after the INSERT, before any other
                                                                                ' insert on this connection.
                                                                                With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                                                    ' This takes the new row's Num, which the event's
                                                                                    ' Fact will point to. The EVEN row's own RecId was
                                                                                    ' read earlier and is not affected.
                                                                                    intSchemaIndiNum = .ExecuteScalar
                                                                                End With
                                                                            Else
                                                                                ' For an existing label, the Num comes from a second
                                                                                ' run of the same query, and the row is marked in
                                                                                ' use in case it came from _SCHEMA with InUse False.
                                                                                intSchemaIndiNum = .ExecuteScalar
                                                                                strSQL = "UPDATE SchemaIndi SET InUse = TRUE WHERE Num = @Num"
                                                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                    .Parameters.Add("@Num", intSchemaIndiNum)
                                                                                    .CommandType = CommandType.Text
                                                                                    .ExecuteNonQuery()
                                                                                End With
                                                                            End If
                                                                            ' The TYPE line is consumed inside the With block,
                                                                            ' after the schema work is done and before the next
                                                                            ' level-2 line is looked at.
                                                                            ThisGedReader.ReadLine()
                                                                        End With
                                                                    Case "DATE"
                                                                        If ThisGedReader.LineValue Is Nothing = False Then
                                                                            If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                            End If
                                                                        End If
                                                                        ThisGedReader.ReadLine()
                                                                    Case "PLAC"
                                                                        strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                        ThisGedReader.ReadLine()
                                                                    Case "CONT"
                                                                        ' CONT extends the place only when one is already
                                                                        ' set. The joined text is capped at 255 characters,
                                                                        ' for example "Main St" + line break + "Ohio".
                                                                        If strEventPlace <> "" Then
                                                                            ' A CONT line after PLAC continues that place. A
                                                                            ' CONT line before any place, when the EVEN line had
                                                                            ' no value, is dropped.
                                                                            strEventPlace = Left(strEventPlace & vbCrLf & ThisGedReader.LineValue, 255)
                                                                        End If
                                                                        ThisGedReader.ReadLine()
                                                                    Case "SOUR"
                                                                        ' Citations under an EVEN are keyed to its RecId, so
                                                                        ' they stay linked even when the closing UPDATE is
                                                                        ' skipped because there was no TYPE.
                                                                        Sourcitation(ThisGedReader, "IE" & lngNewEventId)
                                                                    Case Else
                                                                        ThisGedReader.ReadLine()
                                                                End Select
                                                            Case Else
                                                                ThisGedReader.ReadLine()
                                                        End Select
                                                    End While
                                                    ' A date or place read under an EVEN with no TYPE is
                                                    ' not stored. The row keeps the Id it was given at
                                                    ' insert time.
                                                    If blnFactRecorded Then
                                                        strSQL = "UPDATE IndiEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Id", lngId)
                                                            .Parameters.Add("@Fact", intSchemaIndiNum)
                                                            .Parameters.Add("@EventDate", strEventDate)
                                                            .Parameters.Add("@EventPlace", strEventPlace)
                                                            .Parameters.Add("@RecId", lngNewEventId)
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                    End If
                                                End With
                                            ' The ADDR value plus every non-empty level-2 sub-line
                                            ' (CONT, CITY and so on) are joined with line breaks.
                                            ' Level-3 lines are skipped.
                                            Case "ADDR"
                                                ' The ADDR line's own value starts the address. If
                                                ' it is Nothing, the <> "" checks below treat it as
                                                ' empty, because VB compares Nothing as an empty
                                                ' string.
                                                strAddress = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                                While ThisGedReader.Level > 1
                                                    Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                        Case 2
                                                            ' Example: "1 ADDR 5 Main St", "2 CONT Apt 3", "2
                                                            ' CITY Springfield" gives "5 Main St", a line break,
                                                            ' "Apt 3", a line break, "Springfield". Empty
                                                            ' level-2 values add nothing.
                                                            If ThisGedReader.LineValue <> "" Then
                                                                If strAddress <> "" Then
                                                                    strAddress = strAddress & vbCrLf & ThisGedReader.LineValue
                                                                Else
                                                                    strAddress = ThisGedReader.LineValue
                                                                End If
                                                            End If
                                                    End Select
                                                    ' A single ReadLine moves past every line under
                                                    ' ADDR, whether its value was added or it was a
                                                    ' level-3 line that was skipped.
                                                    ThisGedReader.ReadLine()
                                                End While
                                            Case "PHON"
                                                ' The phone number is capped at 120 characters.
                                                strPhone = Left(ThisGedReader.LineValue, 120)
                                                ThisGedReader.ReadLine()
                                            ' Each FAMS adds one Spouse2Fam link, with the family
                                            ' id taken from the pointer by ExtractID.
                                            Case "FAMS"
                                                ' Spouse links are written as the FAMS lines are
                                                ' read, so one person may be linked to several
                                                ' families. The Fam row itself is written
                                                ' separately, when its FAM record ends.
                                                strSQL = "INSERT INTO Spouse2Fam (SpouseId, FamId) VALUES (@SpouseId, @FamId)"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@SpouseId", lngId)
                                                    ' OLE DB binds parameters by the order they are
                                                    ' added, not by name. This second parameter fills
                                                    ' @FamId whatever it is called.
                                                    .Parameters.Add("@Fact", ExtractID(ThisGedReader.LineValue))
                                                    .CommandType = CommandType.Text
                                                    .ExecuteNonQuery()
                                                End With
                                                ThisGedReader.ReadLine()
                                            Case "FAMC"
                                                ' A person may list several FAMC lines. The first is
                                                ' kept as Indi.FAMC unless a later one is marked
                                                ' _PRIMARY.
                                                Dim varIndiFAMC As Object = ExtractID(ThisGedReader.LineValue)
                                                ThisGedReader.ReadLine()
                                                While ThisGedReader.Level > 1
                                                    Select Case ThisGedReader.Level
                                                        Case 2
                                                            Select Case ThisGedReader.Tag
                                                                Case "_PRIMARY"
                                                                    ' Only the first character is checked, and Option
                                                                    ' Compare Text ignores case, so "Y", "y" and "Yes"
                                                                    ' all count.
                                                                    If Left(ThisGedReader.LineValue, 1) = "Y" Then
                                                                        ' Worked example: FAMC @F1@ with no _PRIMARY, then
                                                                        ' FAMC @F2@ with "_PRIMARY Y". The first gives FAMC
                                                                        ' 1 through the -1 check below. The second
                                                                        ' overwrites it with 2 here.
                                                                        intIndiFAMC = varIndiFAMC
                                                                    End If
                                                                Case "PEDI"
                                                                    ' The pedigree text is kept for the FAM record to
                                                                    ' pick up. The key is family id, underscore, person
                                                                    ' id, for example "12_34". It must match the key
                                                                    ' built from intXrefi and intFamChildId when the
                                                                    ' child is listed.
                                                                    dicFamChildLinks.Add(varIndiFAMC & "_" & lngId, Left(ThisGedReader.LineValue, 255))
                                                            End Select
                                                    End Select
                                                    ' One ReadLine per pass covers _PRIMARY, PEDI and
                                                    ' every other line under FAMC. The loop stops at the
                                                    ' person's next level-1 or level-0 line.
                                                    ThisGedReader.ReadLine()
                                                End While
                                                ' Only the first FAMC passes this check, because
                                                ' after it intIndiFAMC is no longer -1. A later FAMC
                                                ' without _PRIMARY leaves the value unchanged.
                                                If intIndiFAMC = -1 Then
                                                    intIndiFAMC = varIndiFAMC
                                                End If
                                            ' Person notes go through NoteField with the owner
                                            ' table and id. No ReadLine follows, so NoteField must
                                            ' move the reader past the note.
                                            Case "NOTE", "HNOT"
                                                NoteField(ThisGedReader, "Indi", lngId)
                                            Case "SOUR"
                                                ' A level-1 SOUR attaches its citation to the
                                                ' person, keyed "I" plus the id, for example "I34".
                                                ' Name and event citations use their own prefixes.
                                                Sourcitation(ThisGedReader, "I" & lngId)
                                            Case Else
                                                ' Unhandled level-1 tags are read past. Their
                                                ' sub-lines come back to this loop at level 2 or
                                                ' deeper and are skipped by the outer Case Else.
                                                ThisGedReader.ReadLine()
                                        End Select
                                    Case Else
                                        ThisGedReader.ReadLine()
                                End Select
                            End While
                            ' The person row is written only after all of its lines are read, so
                            ' its event, spouse and citation rows are already stored. FAMC stays
                            ' -1 when no FAMC line was given.
                            strSQL = "INSERT INTO Indi (Id, SurnPrefix, Surname, GivenName, Suffix, Sex, Alias, Title, Address, Phone, FAMC) VALUES (@Id, @SurnPrefix, @Surname, @GivenName, @Suffix, @Sex, @Alias, @Title, @Address, @Phone, @FAMC)"
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@Id", lngId)
                                .Parameters.Add("@SurnPrefix", strSurnPrefix)
                                .Parameters.Add("@Surname", strSurname)
                                .Parameters.Add("@GivenName", strGivenName)
                                ' Suffix is cut to 30 characters.
                                .Parameters.Add("@Suffix", Left(strSuffix, 30))
                                .Parameters.Add("@Sex", strSex)
                                .Parameters.Add("@Alias", strAlsoKnownAs)
                                .Parameters.Add("@Title", strTitle)
                                .Parameters.Add("@Address", strAddress)
                                .Parameters.Add("@Phone", strPhone)
                                .Parameters.Add("@FAMC", intIndiFAMC)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                            'Notes will have picture names based on the name of the person - so if we add/remove a name later
                            'We'd better keep this filename parallel to the parent
                            Dim strName As String = strSurnPrefix & " " & strSurname & ", " & strTitle & " " & strGivenName & " " & strSuffix
                            ' Pic2Person is not cleared at the start of the import. Its rows keep
                            ' their PersId, and this UPDATE refreshes the stored name for the
                            ' person just written. With no matching rows it changes nothing.
                            strSQL = "UPDATE Pic2Person SET Name = @Name WHERE PersId = @PersId"
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@Name", strName)
                                .Parameters.Add("@PersId", lngId)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Case "FAM"
                            ' The family id is read from the FAM line before the first ReadLine.
                            ' It is used as Fam.Id, FamEvents.Id, Fam2Child.FamId and in the
                            ' dictionary and citation keys.
                            Dim intXrefi As Integer = ThisGedReader.XrefId
                            Dim blnDateRead As Boolean
                            Dim blnFrelMrelFound As Boolean
                            ' intFamChildId is read before the PEDI lookup below, so the key it
                            ' forms uses the child's id from this CHIL line.
                            Dim intFamHusband, intFamWife, intFamChildId As Integer
                            Dim strFAMSstat, strMarriageStatus As String
                            Dim intChildNo As Integer
                            blnDateRead = False
                            ' This flag is per family, not per child: once one child has a
                            ' relation, it stays True for every later child of the family.
                            blnFrelMrelFound = False 'Have we found "_FREL" or _MREL" at top level?
                            ' -1 marks a missing HUSB or WIFE in the Fam row.
                            intFamHusband = -1
                            intFamWife = -1
                            strMarriageStatus = ""
                            strFAMSstat = ""
                            intChildNo = 0
                            'Read FAM record, sort into  different tables
                            ThisGedReader.ReadLine()
                            While ThisGedReader.Level > 0
                                Select Case ThisGedReader.Level                         ' Process Level 1 lines
                                    Case 1
                                        Select Case ThisGedReader.Tag
                                            Case "HUSB"
                                                ' A second HUSB or WIFE line replaces the first, so
                                                ' the Fam row records only the last one read.
                                                intFamHusband = ExtractID(ThisGedReader.LineValue)
                                                ThisGedReader.ReadLine()
                                            Case "WIFE"
                                                intFamWife = ExtractID(ThisGedReader.LineValue)
                                                ThisGedReader.ReadLine()
                                            Case "CHIL"
                                                ' ChildNo counts CHIL lines in file order, starting
                                                ' at 1.
                                                intChildNo = intChildNo + 1
                                                intFamChildId = ExtractID(ThisGedReader.LineValue)
                                                Dim strRELLabel As String = ""
                                                Dim strRELMrel As String = ""
                                                ThisGedReader.ReadLine()
                                                ' Only level-2 _FREL and _MREL are kept. Every line
                                                ' under CHIL, handled or not, is consumed by the
                                                ' single ReadLine at the end of each pass.
                                                While ThisGedReader.Level > 1             ' Process Level 2 lines
                                                    If ThisGedReader.Level = 2 Then
                                                        Select ThisGedReader.Tag
                                                            Case "_FREL"
                                                                strRELLabel = ThisGedReader.LineValue
                                                                blnFrelMrelFound = True
                                                            Case "_MREL"
                                                                strRELMrel = ThisGedReader.LineValue
                                                                blnFrelMrelFound = True
                                                        End Select
                                                    End If
                                                    ThisGedReader.ReadLine()
                                                End While
                                                ' A PEDI value from the child's own FAMC line
                                                ' overrides _FREL and _MREL and is used for both. It
                                                ' is only found when the child's INDI record came
                                                ' before this FAM record in the file.
                                                If dicFamChildLinks.Contains(intXrefi & "_" & intFamChildId) Then
                                                    strRELLabel = dicFamChildLinks.Item(intXrefi & "_" & intFamChildId)
                                                    strRELMrel = strRELLabel
                                                    blnFrelMrelFound = True
                                                End If
                                                ' ChildNo follows the order of the CHIL lines in
                                                ' this record. The relation texts are the _FREL and
                                                ' _MREL values, or the PEDI text when one was
                                                ' recorded.
                                                strSQL = "INSERT INTO Fam2Child (FamId, Childid, ChildNo, _FREL, _MREL) VALUES (@FamId, @Childid, @ChildNo, @_FREL, @_MREL)"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@FamId", intXrefi)
                                                    .Parameters.Add("@Childid", intFamChildId)
                                                    .Parameters.Add("@ChildNo", intChildNo)
                                                    .Parameters.Add("@_FREL", strRELLabel)
                                                    .Parameters.Add("@_MREL", strRELMrel)
                                                    .CommandType = CommandType.Text
                                                    .ExecuteNonQuery()
                                                    If blnFrelMrelFound = True Then
                                                        ' Relationship facts are tracked in SchemaIndi under
                                                        ' FTMFact "_FREL" and "_MREL". When neither row
                                                        ' exists, both are created already in use.
                                                        strSQL = "SELECT Num FROM SchemaIndi WHERE FTMFact = '_FREL' OR FTMFact = '_MREL'"
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            ' ExecuteScalar returns the Num of the first
                                                            ' matching row only. So when rows for both _FREL and
                                                            ' _MREL exist, this branch marks just that one row
                                                            ' in use.
                                                            If .ExecuteScalar Is Nothing = False Then
                                                                Dim intSchemaIndiNo As Integer = .ExecuteScalar
                                                                strSQL = "UPDATE SchemaIndi SET InUse = TRUE WHERE Num = @Num"
                                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                    .Parameters.Add("@Num", intSchemaIndiNo)
                                                                    .CommandType = CommandType.Text
                                                                    .ExecuteNonQuery()
                                                                End With
                                                            Else
                                                                strSQL = "INSERT INTO SchemaIndi (FTMFact, Label, InUse) VALUES (@FTMFact, @Label, TRUE)"
                                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                    ' The command is prepared once with typed
                                                                    ' parameters, then run twice with new values.
                                                                    .Parameters.Add("@FTMFact", OleDbType.VarWChar, 255)
                                                                    .Parameters.Add("@Label", OleDbType.VarWChar, 255)
                                                                    ' Prepare uses the typed, sized parameters declared
                                                                    ' just above. Both executions then reuse the same
                                                                    ' command with only the values changed.
                                                                    .Prepare()
                                                                    .Parameters.Item(0).Value = "_MREL"
                                                                    .Parameters.Item(1).Value = "Relationship to Mother"
                                                                    .ExecuteNonQuery()
                                                                    .Parameters.Item(0).Value = "_FREL"
                                                                    .Parameters.Item(1).Value = "Relationship to Father"
                                                                    .ExecuteNonQuery()
                                                                End With
                                                            End If
                                                        End With
                                                    End If
                                                End With
                                            ' Custom family facts, _MSTAT and _MEND need a
                                            ' SchemaFam row whose FTMFact is the tag, written by
                                            ' the HEAD _SCHEMA block. Unknown tags are stepped
                                            ' over like unknown person facts.
                                            Case "_FA1" To "_FA99", "_MSTAT", "_MEND"
                                                ' In a FAM record, _MSTAT and _MEND are handled like
                                                ' custom facts. They are stored only when _SCHEMA
                                                ' gave them a SchemaFam row through its FTMFact.
                                                Dim strFTMFact As String = ThisGedReader.Tag
                                                strSQL = "SELECT Num FROM SchemaFam WHERE FTMFact = @FTMFact"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@FTMFact", strFTMFact)
                                                    ' As with person facts, the query runs twice: once
                                                    ' to test for a row and once more to fetch the Num.
                                                    If .ExecuteScalar Is Nothing = False Then
                                                        Dim intFamSchemaIndex As Integer = .ExecuteScalar
                                                        ' Here the reader moves on before the INSERT. The
                                                        ' identity read below still comes directly after the
                                                        ' INSERT.
                                                        ThisGedReader.ReadLine()
                                                        strSQL = "INSERT INTO FamEvents (Id) VALUES (@Id)"
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Id", intXrefi)
                                                            .ExecuteNonQuery()
                                                        End With
                                                        With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                            ' The event's RecId is taken here. Any SOUR lines
                                                            ' below create citations keyed "FE" plus this
                                                            ' number.
                                                            Dim lngNewEventId As Integer = .ExecuteScalar
                                                            Dim strEventDate, strEventPlace As String
                                                            strEventDate = ""
                                                            strEventPlace = ""
                                                            While ThisGedReader.Level > 1
                                                                Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                                    Case 2
                                                                        Select Case ThisGedReader.Tag
                                                                            Case "DATE"
                                                                                If ThisGedReader.LineValue Is Nothing = False Then
                                                                                    If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                        strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                                    End If
                                                                                End If
                                                                                ThisGedReader.ReadLine()
                                                                            Case "PLAC"
                                                                                strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                                ThisGedReader.ReadLine()
                                                                            Case "SOUR"
                                                                                ' Family event citations use "FE" plus the FamEvents
                                                                                ' RecId, so they do not clash with person event keys
                                                                                ' that hold the same number.
                                                                                Sourcitation(ThisGedReader, "FE" & lngNewEventId)
                                                                            Case Else
                                                                                ThisGedReader.ReadLine()
                                                                        End Select
                                                                    Case Else
                                                                        ThisGedReader.ReadLine()
                                                                End Select
                                                            End While
                                                            strSQL = "UPDATE FamEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                .Parameters.Add("@Id", intXrefi)
                                                                .Parameters.Add("@Fact", intFamSchemaIndex)
                                                                .Parameters.Add("@EventDate", strEventDate)
                                                                .Parameters.Add("@EventPlace", strEventPlace)
                                                                .Parameters.Add("@RecId", lngNewEventId)
                                                                .CommandType = CommandType.Text
                                                                .ExecuteNonQuery()
                                                            End With
                                                            ' The family fact's schema row is marked in use, as
                                                            ' for person facts.
                                                            strSQL = "UPDATE SchemaFam SET InUse = TRUE WHERE Num = @Num"
                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                .Parameters.Add("@Num", intFamSchemaIndex)
                                                                .CommandType = CommandType.Text
                                                                .ExecuteNonQuery()
                                                            End With
                                                        End With
                                                    Else
                                                        ' An unregistered family fact is read past. Its
                                                        ' sub-lines are then skipped one at a time by the
                                                        ' family loop's level check.
                                                        ThisGedReader.ReadLine()
                                                    End If
                                                End With
                                            ' Standard family events, looked up by Tag. The row
                                            ' must already exist in SchemaFam; MARR has no entry
                                            ' in the label table above.
                                            Case "ANUL", "CENS", "DIV", "DIVF", "ENGA", "MARB", "MARC", "MARL", "MARR", "MARS"
                                                strSQL = "SELECT Num FROM SchemaFam WHERE Tag = @Tag"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@Tag", ThisGedReader.Tag)
                                                    ' A missing SchemaFam row gives Nothing here, which
                                                    ' converts to 0. The event is then stored with Fact
                                                    ' 0.
                                                    Dim intFamSchemaIndex As Integer = .ExecuteScalar
                                                    strSQL = "INSERT INTO FamEvents (Id) VALUES (@Id)"
                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                        .Parameters.Add("@Id", intXrefi)
                                                        .ExecuteNonQuery()
                                                    End With
                                                    With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                        Dim lngNewEventId As Integer = .ExecuteScalar
                                                        Dim strEventDate, strEventPlace As String
                                                        strEventDate = ""
                                                        strEventPlace = ""
                                                        ' As with person events, the line value is the
                                                        ' default place until a PLAC line replaces it.
                                                        strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                        ' For MARR and the other standard family events, the
                                                        ' event line's own value is kept as the default
                                                        ' place, and a PLAC sub-line replaces it.
                                                        ThisGedReader.ReadLine()
                                                        While ThisGedReader.Level > 1
                                                            Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                                Case 2
                                                                    Select Case ThisGedReader.Tag
                                                                        Case "DATE"
                                                                            If ThisGedReader.LineValue Is Nothing = False Then
                                                                                If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                    strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                                End If
                                                                            End If
                                                                            ThisGedReader.ReadLine()
                                                                        Case "PLAC"
                                                                            strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                            ThisGedReader.ReadLine()
                                                                        Case "STAT"
                                                                            ' STAT under any family event sets the family's
                                                                            ' MarriageStatus, and the last one read wins.
                                                                            strMarriageStatus = ThisGedReader.LineValue
                                                                            ThisGedReader.ReadLine()
                                                                        Case "SOUR"
                                                                            Sourcitation(ThisGedReader, "FE" & lngNewEventId)
                                                                        Case Else
                                                                            ThisGedReader.ReadLine()
                                                                    End Select
                                                                Case Else
                                                                    ThisGedReader.ReadLine()
                                                            End Select
                                                        End While
                                                        strSQL = "UPDATE FamEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Id", intXrefi)
                                                            .Parameters.Add("@Fact", intFamSchemaIndex)
                                                            .Parameters.Add("@EventDate", strEventDate)
                                                            .Parameters.Add("@EventPlace", strEventPlace)
                                                            .Parameters.Add("@RecId", lngNewEventId)
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                        strSQL = "UPDATE  SchemaFam SET InUse = TRUE WHERE Num = @Num"
                                                        With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                            .Parameters.Add("@Num", intFamSchemaIndex)
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                    End With
                                                End With
                                            ' Generic family event: its Fact comes from the TYPE
                                            ' label, looked up in SchemaFam or added to it.
                                            Case "EVEN"
                                                ' Unlike the person EVEN, the place here starts
                                                ' empty. The family EVEN's own line value is never
                                                ' used.
                                                Dim strEventDate, strEventPlace As String
                                                strEventDate = ""
                                                strEventPlace = ""
                                                strSQL = "INSERT INTO FamEvents (Id) VALUES (@Id)"
                                                With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                    .Parameters.Add("@Id", intXrefi)
                                                    .ExecuteNonQuery()
                                                End With
                                                With New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                    Dim lngNewEventId As Integer = .ExecuteScalar
                                                    Dim blnFactRecorded As Boolean = False
                                                    Dim intSchemaFamNum As Integer
                                                    ThisGedReader.ReadLine()
                                                    While ThisGedReader.Level > 1
                                                        Select Case ThisGedReader.Level            ' Process Level 2 lines
                                                            Case 2
                                                                Select Case ThisGedReader.Tag
                                                                    Case "TYPE"
                                                                        blnFactRecorded = True
                                                                        'Hack for "Partnership: Beginning Status, in xxxx"
                                                                        Dim intTagIndex As Integer = InStr(ThisGedReader.LineValue, "Begin", CompareMethod.Text)
                                                                        ' Example: TYPE "Married Beginning Status" has
                                                                        ' "Begin" at position 9. Left(value, 7) gives
                                                                        ' "Married", which drops the separating space. A
                                                                        ' match at position 1 falls through to the other
                                                                        ' checks.
                                                                        If intTagIndex > 1 Then
                                                                            strFAMSstat = Left(ThisGedReader.LineValue, intTagIndex - 2)
                                                                            strLabel = "Partnership Beginning Status"
                                                                        ElseIf ThisGedReader.LineValue = "Partners" Then
                                                                            strFAMSstat = "Partners"
                                                                            strLabel = "Partnership Beginning Status"
                                                                        Else
                                                                            ' Any other TYPE text becomes the label to look up
                                                                            ' or add. The status from an earlier TYPE of this
                                                                            ' family may still be held in strFAMSstat, but it is
                                                                            ' used only with the partnership label.
                                                                            strLabel = ThisGedReader.LineValue
                                                                        End If
                                                                        strSQL = "SELECT Num FROM SchemaFam WHERE Label = @Label"
                                                                        Dim cmd1 = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                        cmd1.Parameters.Add("@Label", strLabel)
                                                                        ' The reader must be closed before the next command
                                                                        ' runs on cnnFamily; both branches close it first.
                                                                        Dim myReader = cmd1.ExecuteReader()
                                                                        myReader.Read()
                                                                        ' Read has already been called, so when a row exists
                                                                        ' the reader is on it and Item(0) below returns its
                                                                        ' Num.
                                                                        If myReader.HasRows = False Then
                                                                            myReader.Close()
                                                                            strSQL = "INSERT INTO SchemaFam (Label, InUse) VALUES (@Label, TRUE)"
                                                                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                                .Parameters.Add("@Label", strLabel)
                                                                                .CommandType = CommandType.Text
                                                                                .ExecuteNonQuery()
                                                                            End With
                                                                            ' cmd1 is given the identity query straight after
                                                                            ' the INSERT, so the new SchemaFam Num is what it
                                                                            ' returns.
                                                                            cmd1 = New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", cnnFamily)
                                                                            intSchemaFamNum = cmd1.ExecuteScalar
                                                                        Else
                                                                            ' The Num is read from the open reader before Close.
                                                                            ' After the reader is closed, its values can no
                                                                            ' longer be read.
                                                                            intSchemaFamNum = myReader.Item(0)
                                                                            myReader.Close()
                                                                            strSQL = "UPDATE SchemaFam SET InUse = TRUE WHERE Num = @Num"
                                                                            cmd1 = New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                                            cmd1.Parameters.Add("@Num", intSchemaFamNum)
                                                                            cmd1.CommandType = CommandType.Text
                                                                            cmd1.ExecuteNonQuery()
                                                                        End If
                                                                        ' The TYPE line is consumed only after the schema
                                                                        ' row is settled, so the connection is free again
                                                                        ' before the next sub-line is handled.
                                                                        ThisGedReader.ReadLine()
                                                                    Case "DATE"
                                                                        If ThisGedReader.LineValue Is Nothing = False Then
                                                                            If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                strEventDate = Left(ThisGedReader.LineValue, 255)
                                                                            End If
                                                                        End If
                                                                        ThisGedReader.ReadLine()
                                                                    Case "PLAC"
                                                                        strEventPlace = Left(ThisGedReader.LineValue, 255)
                                                                        ThisGedReader.ReadLine()
                                                                    Case "SOUR"
                                                                        Sourcitation(ThisGedReader, "FE" & lngNewEventId)
                                                                    ' As with the person EVEN, CONT only extends a place
                                                                    ' that already exists. Here the place can exist only
                                                                    ' through PLAC.
                                                                    Case "CONT"
                                                                        If strEventPlace <> "" Then
                                                                            strEventPlace = Left(strEventPlace & vbCrLf & ThisGedReader.LineValue, 255)
                                                                        End If
                                                                        ThisGedReader.ReadLine()
                                                                    Case Else
                                                                        ThisGedReader.ReadLine()
                                                                End Select
                                                            Case Else
                                                                ThisGedReader.ReadLine()
                                                        End Select
                                                    End While
                                                    ' For the partnership label the status leads the
                                                    ' place, for example "Married, in Ohio". With no
                                                    ' place, the status is stored alone.
                                                    If blnFactRecorded AndAlso strLabel = "Partnership Beginning Status" Then
                                                        If strEventPlace <> "" Then
                                                            strEventPlace = strFAMSstat & ", in " & strEventPlace
                                                        Else
                                                            strEventPlace = strFAMSstat
                                                        End If
                                                    End If
                                                    ' Unlike the person EVEN, this UPDATE runs even
                                                    ' without a TYPE. intSchemaFamNum is then still 0,
                                                    ' and the row gets Fact 0 together with any date and
                                                    ' place read.
                                                    strSQL = "UPDATE FamEvents SET Id = @Id, Fact = @Fact, EventDate = @EventDate, EventPlace = @EventPlace WHERE RecId = @RecId "
                                                    With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                                        .Parameters.Add("@Id", intXrefi)
                                                        .Parameters.Add("@Fact", intSchemaFamNum)
                                                        .Parameters.Add("@EventDate", strEventDate)
                                                        .Parameters.Add("@EventPlace", strEventPlace)
                                                        .Parameters.Add("@RecId", lngNewEventId)
                                                        .CommandType = CommandType.Text
                                                        .ExecuteNonQuery()
                                                    End With
                                                End With
                                            Case "NOTE", "HNOT"
                                                ' Family notes go through NoteField with owner "Fam"
                                                ' and the family id. NoteField also moves the reader
                                                ' past the note.
                                                NoteField(ThisGedReader, "Fam", intXrefi)
                                            Case "SOUR"
                                                ' A level-1 SOUR cites the family as a whole, keyed
                                                ' "F" plus the family id.
                                                Sourcitation(ThisGedReader, "F" & intXrefi)
                                            Case Else
                                                ' Unhandled level-1 family tags, such as a level-1
                                                ' DATE, are read past. Their sub-lines are skipped
                                                ' by the outer level check.
                                                ThisGedReader.ReadLine()
                                        End Select
                                    Case Else
                                        ThisGedReader.ReadLine()
                                End Select
                            End While
                            ' The Fam row is written last, after its children, events and
                            ' citations.
                            strSQL = "INSERT INTO Fam (Id, HusbandId, WifeId, MarriageStatus) VALUES (@Id, @HusbandId, @WifeId, @MarriageStatus)"
                            ' A FAM record with no HUSB or WIFE line stores -1 in that column.
                            ' MarriageStatus is the last STAT read under a standard family event,
                            ' or empty.
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@Id", intXrefi)
                                .Parameters.Add("@HusbandId", intFamHusband)
                                .Parameters.Add("@WifeId", intFamWife)
                                .Parameters.Add("@MarriageStatus", strMarriageStatus)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        ' Top-level note. No ReadLine follows, so ReadNote must leave the reader
                        ' on the line after the note text. The record's cross-reference string
                        ' becomes NoteRef.
                        Case "NOTE", "HNOT"
                            Dim strNoteref, strNoteTextX As String
                            ' Top-level notes are keyed by the cross-reference text, not a number.
                            ' Person and family notes that point to them refer to that same text.
                            strNoteref = ThisGedReader.XrefIdString
                            ' ReadNote returns the whole note text from its lines and also leaves
                            ' the reader on the next line, which the main loop then handles.
                            strNoteTextX = ThisGedReader.ReadNote()
                            strSQL = "INSERT INTO Notes (NoteRef, NoteText) VALUES (@NoteRef, @NoteText)"
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@NoteRef", strNoteref)
                                .Parameters.Add("@NoteText", strNoteTextX)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        ' Source record: fields are gathered from its sub-lines and written as one
                        ' Source row when the next level-0 line arrives.
                        Case "SOUR"
                            ' Every field starts as an empty string, so the Source row never
                            ' receives Nothing for a part the record lacks.
                            Dim strSourceRef, strDataDate, strDataEvent, strDataPlace, strDataAgency, strDataNoteRef, strAuthor, strTitle, strAbbr, strPublicationInfo, strSourceText, strRepoRef, strRepoNote, strNoteRef, strRepoMedia As String
                            ' SourceRef is the record's cross-reference text. Citations written by
                            ' Sourcitation can point at it.
                            strSourceRef = ThisGedReader.XrefIdString
                            strDataEvent = ""
                            strDataDate = ""
                            strDataPlace = ""
                            strDataAgency = ""
                            strDataNoteRef = ""
                            strAuthor = ""
                            strTitle = ""
                            strAbbr = ""
                            strPublicationInfo = ""
                            strSourceText = ""
                            strRepoRef = ""
                            strRepoNote = ""
                            strRepoMedia = ""
                            strNoteRef = ""
                            ThisGedReader.ReadLine()
                            While ThisGedReader.Level > 0
                                Select Case ThisGedReader.Level                        ' Process Level 1 lines
                                    Case 1
                                        Select Case ThisGedReader.Tag
                                            ' DATA may give a date and place directly at level 2,
                                            ' or at level 3 under a level-2 EVEN; whichever comes
                                            ' last wins.
                                            Case "DATA"
                                                ThisGedReader.ReadLine()
                                                While ThisGedReader.Level > 1
                                                    Select Case ThisGedReader.Level        ' Process Level 2 lines
                                                        Case 2
                                                            Select Case ThisGedReader.Tag
                                                                Case "EVEN"
                                                                    ' The EVEN value is kept as the data event. Its
                                                                    ' DATE, PLAC and CONT lines at level 3 are read by
                                                                    ' the inner loop, which ends on the next level-2 or
                                                                    ' shallower line.
                                                                    strDataEvent = ThisGedReader.LineValue
                                                                    ThisGedReader.ReadLine()
                                                                    ' Level-3 lines under EVEN all share the single
                                                                    ' ReadLine at the end of this loop.
                                                                    While ThisGedReader.Level > 2
                                                                        Select Case ThisGedReader.Level
                                                                            Case 3
                                                                                Select Case ThisGedReader.Tag
                                                                                    Case "DATE"
                                                                                        If ThisGedReader.LineValue Is Nothing = False Then
                                                                                            If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                                                strDataDate = Left(ThisGedReader.LineValue, 255)
                                                                                            End If
                                                                                        End If
                                                                                    Case "PLAC"
                                                                                        strDataPlace = Left(ThisGedReader.LineValue, 255)
                                                                                    Case "CONT"
                                                                                        If strDataPlace <> "" Then
                                                                                            strDataPlace = Left(strDataPlace & vbCrLf & ThisGedReader.LineValue, 255)
                                                                                        End If
                                                                                End Select
                                                                        End Select
                                                                        ' This ReadLine consumes every level-3 or deeper
                                                                        ' line under EVEN, whether its tag was used or not,
                                                                        ' so the inner loop never repeats a line.
                                                                        ThisGedReader.ReadLine()
                                                                    End While
                                                                ' A DATE given straight under DATA at level 2
                                                                ' replaces any date taken from an EVEN before it,
                                                                ' and the reverse holds for an EVEN that comes
                                                                ' later.
                                                                Case "DATE"
                                                                    If ThisGedReader.LineValue Is Nothing = False Then
                                                                        If Not Regex.Match(ThisGedReader.LineValue, "@#D\w+?@").Success Then
                                                                            strDataDate = Left(ThisGedReader.LineValue, 255)
                                                                        End If
                                                                    End If
                                                                    ThisGedReader.ReadLine()
                                                                Case "PLAC"
                                                                    strDataPlace = Left(ThisGedReader.LineValue, 255)
                                                                    ThisGedReader.ReadLine()
                                                                Case "CONT"
                                                                    If strDataPlace <> "" Then
                                                                        strDataPlace = Left(strDataPlace & vbCrLf & ThisGedReader.LineValue, 255)
                                                                    End If
                                                                    ThisGedReader.ReadLine()
                                                                Case "AGNC"
                                                                    strDataAgency = ThisGedReader.LineValue
                                                                    ThisGedReader.ReadLine()
                                                                Case "NOTE", "HNOT"
                                                                    ' With no owner table and an id of -1, the value
                                                                    ' NoteField returns is kept on the Source row as its
                                                                    ' note reference.
                                                                    strDataNoteRef = NoteField(ThisGedReader, "", -1)
                                                                Case Else
                                                                    ThisGedReader.ReadLine()
                                                            End Select
                                                    End Select
                                                End While
                                            Case "AUTH"
                                                ' AUTH, TITL, PUBL and TEXT may run over several
                                                ' lines. ReadNote reads them and moves the reader
                                                ' on, so no ReadLine follows.
                                                strAuthor = ThisGedReader.ReadNote()
                                            Case "TITL"
                                                strTitle = ThisGedReader.ReadNote()
                                            Case "ABBR"
                                                ' ABBR is read as a single line, unlike AUTH, TITL,
                                                ' PUBL and TEXT, so any continuation lines under it
                                                ' are skipped by the level check.
                                                strAbbr = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            Case "PUBL"
                                                strPublicationInfo = ThisGedReader.ReadNote()
                                            Case "TEXT"
                                                strSourceText = ThisGedReader.ReadNote()
                                            Case "NOTE", "HNOT"
                                                ' A level-1 note on the source is kept as the Source
                                                ' row's NoteRef, separate from the note under DATA
                                                ' and the note under REPO.
                                                strNoteRef = NoteField(ThisGedReader, "", -1)
                                            Case "REPO"
                                                ' The pointer's @ marks are removed, so "@R3@" is
                                                ' stored as "R3".
                                                strRepoRef = ThisGedReader.LineValue.Replace("@", "")
                                                ThisGedReader.ReadLine()
                                                While ThisGedReader.Level > 1
                                                    Select Case ThisGedReader.Level        ' Process Level 2 lines
                                                        Case 2
                                                            Select Case ThisGedReader.Tag
                                                                Case "NOTE", "HNOT"
                                                                    ' A note under the REPO pointer is stored as
                                                                    ' RepoNoteRef on the Source row, not on the Repo
                                                                    ' record.
                                                                    strRepoNote = NoteField(ThisGedReader, "", -1)
                                                                ' Only MEDI under CALN is kept; the CALN value
                                                                ' itself is not stored.
                                                                Case "CALN"
                                                                    ThisGedReader.ReadLine()
                                                                    While ThisGedReader.Level > 2
                                                                        Select Case ThisGedReader.Level
                                                                            Case 3
                                                                                Select Case ThisGedReader.Tag
                                                                                    Case "MEDI"
                                                                                        ' If there are several MEDI lines, the last one read
                                                                                        ' wins. Lines under CALN other than MEDI are read
                                                                                        ' past.
                                                                                        strRepoMedia = ThisGedReader.LineValue
                                                                                End Select
                                                                        End Select
                                                                        ThisGedReader.ReadLine()
                                                                    End While
                                                                Case Else
                                                                    ThisGedReader.ReadLine()
                                                            End Select
                                                    End Select
                                                End While
                                            Case Else
                                                ThisGedReader.ReadLine()
                                        End Select
                                    Case Else
                                        ThisGedReader.ReadLine()
                                End Select
                            End While
                            ' Parameters are added in the same order as the column list. Each
                            ' field read from the record maps to exactly one placeholder.
                            strSQL = "INSERT INTO Source (SourceRef, DataEven, DataDate, DataPlace, DataAgency, DataNoteRef, Author, Title, Abbr, Publ, Txt, RepoRef, RepoNoteRef, RepoMedia, NoteRef) VALUES (@SourceRef, @DataEven, @DataDate, @DataPlace, @DataAgency, @DataNoteRef, @Author, @Title, @Abbr, @Publ, @Txt, @RepoRef, @RepoNoteRef, @RepoMedia, @NoteRef) "
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@SourceRef", strSourceRef)
                                .Parameters.Add("@DataEven", strDataEvent)
                                .Parameters.Add("@DataDate", strDataDate)
                                .Parameters.Add("@DataPlace", strDataPlace)
                                .Parameters.Add("@DataAgency", strDataAgency)
                                .Parameters.Add("@DataNoteRef", strDataNoteRef)
                                .Parameters.Add("@Author", strAuthor)
                                .Parameters.Add("@Title", strTitle)
                                .Parameters.Add("@Abbr", strAbbr)
                                .Parameters.Add("@Publ", strPublicationInfo)
                                .Parameters.Add("@Txt", strSourceText)
                                .Parameters.Add("@RepoRef", strRepoRef)
                                .Parameters.Add("@RepoNoteRef", strRepoNote)
                                .Parameters.Add("@RepoMedia", strRepoMedia)
                                .Parameters.Add("@NoteRef", strNoteRef)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        ' Repository record: one Repo row per record. Only the ADDR line itself is
                        ' kept; its level-2 lines are skipped by the outer level check.
                        Case "REPO"
                            Dim strRepoRef, strRepoName, strRepoAddress, strRepoEmail, strRepoPhone, strRepoNoteRef As String
                            ' RepoRef is the record's cross-reference text with its @ marks kept
                            ' as the reader returns them. The Source handler strips @ from its
                            ' REPO pointer, which does not necessarily produce the same form.
                            strRepoRef = ThisGedReader.XrefIdString
                            strRepoName = ""
                            strRepoAddress = ""
                            strRepoEmail = ""
                            strRepoPhone = ""
                            strRepoNoteRef = ""
                            ThisGedReader.ReadLine()
                            While ThisGedReader.Level > 0
                                Select Case ThisGedReader.Level
                                    Case 1
                                        Select Case ThisGedReader.Tag
                                            Case "NAME"
                                                strRepoName = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            Case "ADDR"
                                                strRepoAddress = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            Case "EMAIL"
                                                strRepoEmail = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            Case "PHON"
                                                strRepoPhone = ThisGedReader.LineValue
                                                ThisGedReader.ReadLine()
                                            Case "NOTE", "HNOT"
                                                ' A note on a repository is returned by NoteField
                                                ' and stored as that Repo row's NoteRef.
                                                strRepoNoteRef = NoteField(ThisGedReader, "", -1)
                                            Case Else
                                                ThisGedReader.ReadLine()
                                        End Select
                                    Case Else
                                        ThisGedReader.ReadLine()
                                End Select
                            End While
                            ' One row is inserted per repository record, after the next level-0
                            ' line ends it. Fields with no line stay empty strings.
                            strSQL = "INSERT INTO Repo (RepoRef, Name, Address, Email, Phone, NoteRef) VALUES (@RepoRef, @Name, @Address, @Email, @Phone, @NoteRef)"
                            With New System.Data.OleDb.OleDbCommand(strSQL, cnnFamily)
                                .Parameters.Add("@RepoRef", strRepoRef)
                                .Parameters.Add("@Name", strRepoName)
                                .Parameters.Add("@Address", strRepoAddress)
                                .Parameters.Add("@Email", strRepoEmail)
                                .Parameters.Add("@Phone", strRepoPhone)
                                .Parameters.Add("@NoteRef", strRepoNoteRef)
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Case Else
                            ' Other level-0 records, such as SUBM, OBJE or TRLR, are read past one
                            ' line at a time. Their sub-lines are skipped by the Else branch of
                            ' the level check.
                            ThisGedReader.ReadLine()
                    End Select
                Else
                    ' Lines above level 0 that reach this loop are left over from records the
                    ' handlers did not fully read. They are stepped over one per pass, with a
                    ' progress update each time.
                    ThisGedReader.ReadLine()
                End If
                ' PercentRead must stay within the progress bar's range, or the assignment throws
                ' and ends the import through the general Catch.
                frmProgressInst.prbProgress.Value = ThisGedReader.PercentRead
                ' The label shows the same PercentRead value as the bar, with a percent sign
                ' added.
                frmProgressInst.lblPercent.Text = ThisGedReader.PercentRead & "%"
                ' Keeps the progress form painting and responsive during the read, once per pass
                ' of the loop. A Cancel click there ends the read between records, and the import
                ' returns False.
                System.Windows.Forms.Application.DoEvents()
                ' Cancel takes effect only here, after a whole record or a skipped line has been
                ' handled. The result stays False, and rows already written stay in the tables.
                If blnCancelProcess Then Exit While
            End While
        Catch eGED As EndOfStreamException
            ' The loop above ends of its own only on Cancel. The reader signalling end of file is the
            ' normal way out and counts as a successful import. A record still being collected at
            ' that moment is lost, because each record is written only when the next level-0 line
            ' is reached. The file therefore has to close with a level-0 line such as TRLR.
            ImportGEDCOM = True
        Catch eXcP As Exception
            ' Any other failure shows the message and returns False. Tables already cleared and
            ' rows already written stay as they are, since none of this runs inside a transaction.
            MsgBox(eXcP.Message)
            ' Cleared tables and rows already written are not restored here, and the partly
            ' imported data is left as it is.
            ImportGEDCOM = False
        Finally
            ' Runs on every exit, success or failure, so the progress form is always closed.
            If frmProgressInst Is Nothing = False Then
                ' Closing the form runs on success, failure and Cancel alike. The check guards
                ' against the form never having been created, for example when the clearing of
                ' tables failed first.
                frmProgressInst.Close()
            End If
        End Try
    End Function
End Module
