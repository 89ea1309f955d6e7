Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports Scripting
Imports System.Data.OleDb

Partial Module modGlobs
    'Start of procedure MakeOutline
    'This part of the program makes an outline page
    'and handles recursion for the individual and his or her descendants
    'The following line shows what this routine uses and what it returns
    Public Function MakeOutline(ByRef intIndiId As Integer, ByRef intCurrGen As Integer, ByRef swOutFile As System.IO.StreamWriter, ByRef bln1stOnPage As Boolean, ByRef strExportDir As String, _
    ByRef colAncestors As Microsoft.VisualBasic.Collection) As Integer ' Recursive
        'intCurrGen                         The current generation, incremented by recursive calls.
        'intIndiId                          The PersonID of the individual.
        'swOutFile                          Output stream to write to.  Passed by reference.
        ' Returns 0 or an error code in numeric value.
        Dim strIndiOutput As String
        ' Returns 0 on success, 2 when the selected ancestor has no families, 3 when a family
        ' record is missing, and 5 when cancelled. Any other non-zero code from a nested call or
        ' WriteTreePageTop is passed straight up.
        Dim intSpouse As Integer 'To store the PersonID of the spouse
        Dim rs As System.Data.OleDb.OleDbDataReader
        Dim rc As Integer
        Dim datListingOfSpouses As System.Data.DataTable
        Dim datListingOfChildren As System.Data.DataTable
        Dim datRowSpouse As System.Data.DataRow
        Dim datRowChild As System.Data.DataRow
        Dim dcmdSpouse As System.Data.OleDb.OleDbCommand
        Dim dcmdChild As System.Data.OleDb.OleDbCommand
        Dim ddaSpouse As System.Data.OleDb.OleDbDataAdapter
        Dim ddaChild As System.Data.OleDb.OleDbDataAdapter
        Dim dataSetSpouse As System.Data.DataSet
        Dim dataSetChild As System.Data.DataSet
        Dim strMarrStatusUpper As String ' To test for Friends or Partners
        Dim strSQLstring As String
        Dim blnSkipIndi As Boolean ' A new page was made for the indi's descendants
        Dim blnStopDescent As Boolean
        ' This holds spouse lines waiting for the person's line to be written first.
        Dim colTerciaryPageOwnerIds As Microsoft.VisualBasic.Collection
        Dim colTerciaryRelations As Microsoft.VisualBasic.Collection
        Dim strLinks2Info As String
        Dim strSpouseLinks2Info As String
        ' This stays True until the current person's own line has been written.
        Dim dicSoFarSoGood As Boolean
        Dim intDeeper As Integer
        Dim atsoNewPageTsOut As System.IO.StreamWriter
        Dim strAfterRow As DataRow ' To temporarily store a row
        Dim strSpouseMode As String
        Dim rowIndi2Page As DataRowView
        Dim viewIndi2Page As DataView
        Dim strOutlineFileName As String
        Dim strSpouseLineMaker As String
        Dim strRelation As String
        Dim viaIndiAlreadyProcessed As IndiAlreadyProcessed
        Dim viaSpouseAlreadyProcessed As IndiAlreadyProcessed
        Dim blnSpouseBypassed As Boolean ' Privacy setting
        Dim blnDupIndi As Boolean 'To keep track of whether this is the second or later time an individual is listed on the tree outline
        Dim intSpouseNoOfProcessings As Integer

        colTerciaryPageOwnerIds = New Microsoft.VisualBasic.Collection
        colTerciaryRelations = New Microsoft.VisualBasic.Collection

        blnSkipIndi = False
        dicSoFarSoGood = True
        tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Just entered")
        If blnCancelProcess Then Return 5
        Dim objIndi4Page As New clsIndiInfo(intIndiId, CStr(drvWebSiteInfo("SetupName")))
        With objIndi4Page
            'Also write the top of the html document
            Dim strAncestorName As String
            Dim strAncestorId As String

            If (bln1stOnPage) Then
                rc = WriteTreePageTop(swOutFile, .Name, initGenDisplayType) ' Pass this so that next generation switch can be set updated from default.
                If rc <> 0 Then Return rc
                strAncestorName = .Name
                strAncestorId = CStr(intIndiId)
                colPageOwnerNames.Add(.Name)
                colPageOwnerIds.Add(strAncestorId)
                ' Only the first page adds its owner to colAncestors. A new page opened for a
                ' person already in the chain would otherwise add a duplicate key and throw.
                If colPageOwnerIds.Count = 1 Then
                    colAncestors.Add(intIndiId, CStr(intIndiId))
                End If
            Else
                strAncestorName = colPageOwnerNames(colPageOwnerNames.Count)
                strAncestorId = CStr(colPageOwnerIds(colPageOwnerIds.Count))
                colAncestors.Add(intIndiId, CStr(intIndiId))
            End If

            frmProgressInst.lblNewsFlash.Text = .Name
            frmProgressInst.Refresh()
            ' This lets the progress form handle a cancel, which is checked when the next person
            ' is entered.
            System.Windows.Forms.Application.DoEvents()

            ' Duplicates are counted only for people who do not head the page. The head of a
            ' continuation page was already registered on the parent page.
            If Not bln1stOnPage Then
                If Not dicUniqueIds.Contains(CStr(intIndiId)) Then
                    dicUniqueIds.Add(CStr(intIndiId), New IndiAlreadyProcessed(intIndiId, 0, True))
                    blnDupIndi = False
                Else
                    viaIndiAlreadyProcessed = dicUniqueIds.Item(CStr(intIndiId))
                    viaIndiAlreadyProcessed.DuplicatesAlreadyFound = viaIndiAlreadyProcessed.DuplicatesAlreadyFound + 1
                    dicUniqueIds.Item(CStr(intIndiId)) = viaIndiAlreadyProcessed
                    blnDupIndi = True
                End If
            Else
                blnDupIndi = False
            End If

            ' A person already shown as an individual is written once more as a line pointing to
            ' the page holding the "I" row. The function then returns without walking that
            ' person's families again.
            If blnDupIndi And viaIndiAlreadyProcessed.AppearsAsIndi Then
                strSQLstring = "SELECT PageOwnerId FROM Indi2Page WHERE IndiId = @IndiId AND TreeNumber = @TreeNumber AND Instance = 'I'"
                Dim ocmdGetPageOwnerId As New OleDb.OleDbCommand(strSQLstring, cnnFamily)
                ' OLE DB binds parameters by position, so the Add calls must stay in the order the
                ' placeholders appear.
                ocmdGetPageOwnerId.Parameters.Add("@IndiId", intIndiId)
                ocmdGetPageOwnerId.Parameters.Add("@TreeNumber", intTreeNumber)
                Dim objPageOwnerId As Object = ocmdGetPageOwnerId.ExecuteScalar()
                ' Make line for individual
                MakeIndiOutlineLine(strIndiOutput, intCurrGen, .Name, .AfterName, intIndiId, strExportDir, bln1stOnPage, True, objPageOwnerId, "", "NoLink")
                swOutFile.Write(strIndiOutput)
                If Not bln1stOnPage Then
                    ' This undoes the add to colAncestors made above, because this person is not
                    ' descended into.
                    colAncestors.Remove(CStr(intIndiId))
                End If
                Return 0
            End If
            If blnDupIndi Then
                viaIndiAlreadyProcessed.AppearsAsIndi = True
                dicUniqueIds.Item(CStr(intIndiId)) = viaIndiAlreadyProcessed
            End If
            tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": After checking that indi is not duplicate")

            '==========================================================================================================================================================
            'From here on we are writing the spouse (if any) and children, and calling MakeOutline again with
            ' each of the children in turn as the indiId.
            ' get the indi whose name we made, from Indi2Page
            viewIndi2Page = New DataView
            viewIndi2Page.Table = dtIndi2Page
            viewIndi2Page.RowFilter = "IndiId = " & intIndiId
            ' Links2Info is reused from any existing row for this person rather than built again.
            If viewIndi2Page.Count > 0 Then
                rowIndi2Page = viewIndi2Page.Item(0)
                strLinks2Info = CStr(rowIndi2Page("Links2Info"))
            Else
                tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Before MakeLink2Photos and MakePersonalLinks")
                strLinks2Info = .MakeLink2Photos(strExportDir) & " " & .MakePersonalLinks
            End If
            tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": After PersonalLinks")

            'Is the indi already in the table, then skip. i.e. only add the indi
            If intIndiId = colPageOwnerIds(1) Or Not (bln1stOnPage) Then
                tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Before new record in Indi2Page")
                strAfterRow = dtIndi2Page.NewRow
                strAfterRow("IndiId") = intIndiId
                strAfterRow("Instance") = "I"
                strAfterRow("AncestorId") = colPageOwnerIds(1)
                strAfterRow("TreeNumber") = intTreeNumber
                strAfterRow("PageOwnerId") = strAncestorId
                strAfterRow("GenDisplayType") = initGenDisplayType
                strAfterRow("Name") = .Name
                strAfterRow("Name4Index") = .Name4Index
                strAfterRow("AfterName") = .AfterName
                strAfterRow("Links2Info") = strLinks2Info
                strAfterRow("AncestorChain") = JoinAncestorChain(colAncestors)
                dtIndi2Page.Rows.Add(strAfterRow)
                ' The row is saved at once. The query on Indi2Page for a later duplicate reads the
                ' database, not dtIndi2Page.
                daIndi2Page.Update(dtIndi2Page)
                'reads the data from our table into our dataSet and then assign it to our datatable
                ReadIndi2PageTable()
                tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": After new record in Indi2Page")
            End If
            '======= end of making the line with indi in and adding to Indi2page =================

            ' With indi line on page, let's now go through getting each spouse in turn
            tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Before querying for indi's families")
            strSQLstring = "SELECT * FROM Spouse2Fam WHERE SpouseId = @SpouseId"
            dcmdSpouse = New OleDb.OleDbCommand
            dcmdSpouse.Connection = cnnFamily
            dcmdSpouse.CommandText = strSQLstring
            dcmdSpouse.Parameters.Add("@SpouseId", intIndiId)
            ddaSpouse = New OleDb.OleDbDataAdapter
            ddaSpouse.SelectCommand = dcmdSpouse
            dataSetSpouse = New System.Data.DataSet
            ddaSpouse.Fill(dataSetSpouse, "spouse2fam")
            datListingOfSpouses = dataSetSpouse.Tables("spouse2fam")
            ' A page's first person with no families can only be the selected ancestor. New pages
            ' are opened only from inside the child loop, which needs a family. Any other person
            ' without families becomes a leaf line.
            If datListingOfSpouses.Rows.Count = 0 Then
                If bln1stOnPage Then
                    MsgBox("Can't build the tree because the selected ancestor, " & vbNewLine & vbNewLine & _
                    strSelectedIndiName & vbNewLine & vbNewLine & _
                    "has no families. " & vbNewLine & vbNewLine & _
                    "Please select another ancestor.", MsgBoxStyle.Critical, "Family-less Ancestor")
                    Return 2
                Else
                    tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Before MakeIndiOutlineLine")
                    MakeIndiOutlineLine(strIndiOutput, intCurrGen, .Name, .AfterName, intIndiId, strExportDir, bln1stOnPage, False, strAncestorId, strLinks2Info, "NoLink")
                    swOutFile.Write(strIndiOutput & vbNewLine)
                    colAncestors.Remove(CStr(intIndiId))
                    Return 0
                End If
            End If

            'Selection & processing of each family that the indi is a spouse in, e.g. multiple marriages ==============================================
            intSpouseNoOfProcessings = 1
            For Each datRowSpouse In datListingOfSpouses.Rows
                tsoLogFile.WriteLine(CStr(Now) & " In MakeOutline: IndiId = " & CStr(intIndiId) & ": Before querying family #" & CStr(intSpouseNoOfProcessings))
                'Now find whether the spouse is HusbandID or WifeID, then make the Indi line
                ' Get the 'Fam' record for each family that indi is spouse in
                strSQLstring = "SELECT * FROM Fam WHERE Id = @FamId"
                dcmdSpouse = New OleDb.OleDbCommand
                dcmdSpouse.Connection = cnnFamily
                dcmdSpouse.CommandText = strSQLstring
                dcmdSpouse.Parameters.Add("@FamId", datRowSpouse("FamId"))
                rs = dcmdSpouse.ExecuteReader
                If Not rs.HasRows Then
                    rs.Close()
                    MsgBox("Error: Could not find family record # " & datRowSpouse("FamId") & _
                    "." & vbNewLine & vbNewLine & _
                    "Please check your GEDCOM file for line" & vbNewLine & vbNewLine & _
                    "0 @F" & datRowSpouse("FamId") & "@ FAM" & _
                    vbNewLine & vbNewLine & _
                    "If that line is missing, then your GEDCOM file is corrupt and you must re-create it; otherwise please email that file to support@genealogy-help.example.", MsgBoxStyle.Critical, "Missing family record")
                    Return 3
                End If
                rs.Read()
                If rs("HusbandId") = intIndiId Then
                    'This indi is the husband in this family
                    intSpouse = rs("WifeID")
                    strSpouseMode = "WIFE"
                    strMarrStatusUpper = rs("MarriageStatus").ToString
                    ' Option Compare Text makes these Case matches ignore letter case. The final
                    ' letter F or M follows the spouse's role in the family.
                    Select Case strMarrStatusUpper
                        Case "Partners"
                            strSpouseMode = "PARTNERF"
                        Case "Friends"
                            strSpouseMode = "FRIENDF"
                    End Select
                Else
                    'This indi is the wife in this family
                    intSpouse = rs("HusbandId")
                    strSpouseMode = "HUSBAND"
                    strMarrStatusUpper = rs("MarriageStatus").ToString
                    Select Case strMarrStatusUpper
                        Case "Partners"
                            strSpouseMode = "PARTNERM"
                        Case "Friends"
                            strSpouseMode = "FRIENDM"
                    End Select
                End If
                rs.Close()
                ' A spouse id of -1 means the family has no spouse on that side. Its children are
                ' still processed.
                blnSpouseBypassed = False
                If intSpouse > -1 Then

                    ' Now create the object 'objSpouse4Page' for that spouse

                    Dim objSpouse4Page As New clsSpouseInfo(intSpouse, CInt(datRowSpouse("FamId")), CStr(drvWebSiteInfo("SetupName")))
                    With objSpouse4Page
                        ' A spouse is hidden if privacy applies while intHideLiving is 1, or if
                        ' the id is in dicEffectivelyHidden.
                        If Not (.PrivacyApplies And intHideLiving = 1) And Not CBool(dicEffectivelyHidden.Contains(CStr(intSpouse))) Then
                            blnSpouseBypassed = False
                            If Not dicUniqueIds.Contains(CStr(intSpouse)) Then
                                viaSpouseAlreadyProcessed = New IndiAlreadyProcessed(intSpouse, 0, False)
                                dicUniqueIds.Add(CStr(intSpouse), viaSpouseAlreadyProcessed)
                            Else
                                ' The counter is not raised for the page's first person, or for
                                ' later families once the person's descendants moved to a new
                                ' page. So a spouse shown on both this page and the continuation
                                ' page is counted only once.
                                viaSpouseAlreadyProcessed = dicUniqueIds.Item(CStr(intSpouse))
                                If Not (bln1stOnPage Or intSpouseNoOfProcessings > 1 And blnSkipIndi) Then
                                    viaSpouseAlreadyProcessed.DuplicatesAlreadyFound = viaSpouseAlreadyProcessed.DuplicatesAlreadyFound + 1
                                    dicUniqueIds.Item(CStr(intSpouse)) = viaSpouseAlreadyProcessed
                                End If
                            End If

                            ' Make line for the spouse and add the spouse to Indi2Page
                            MakeSpouseOutlineLine(strSpouseLineMaker, objSpouse4Page, intCurrGen, intSpouseNoOfProcessings, strSpouseMode, objIndi4Page.Name, strExportDir, bln1stOnPage, viaSpouseAlreadyProcessed.DuplicatesAlreadyFound)
                            'strSpouseLineMaker holds the first half. Now for the second half - Links to Info and Photos

                            viewIndi2Page.Table = dtIndi2Page
                            viewIndi2Page.RowFilter = "IndiId = " & intSpouse
                            If viewIndi2Page.Count = 0 Then
                                strSpouseLinks2Info = objSpouse4Page.MakeLink2Photos(strExportDir) & " " & objSpouse4Page.MakePersonalLinks
                            Else
                                rowIndi2Page = viewIndi2Page.Item(0)
                                strSpouseLinks2Info = CStr(rowIndi2Page("Links2Info"))
                            End If

                            ' Only add the spouse if the indi is not the pageowner - whether or not pageowner is in Indi2Page
                            If intIndiId = colPageOwnerIds(1) Or Not (bln1stOnPage) Then
                                strAfterRow = dtIndi2Page.NewRow
                                strAfterRow("IndiId") = intSpouse
                                ' Spouse rows store their duplicate count as Instance. Only
                                ' individuals get "I", which the lookup for a duplicate depends
                                ' on.
                                strAfterRow("Instance") = dicUniqueIds.Item(CStr(intSpouse)).DuplicatesAlreadyFound
                                strAfterRow("AncestorId") = colPageOwnerIds(1)
                                strAfterRow("TreeNumber") = intTreeNumber
                                strAfterRow("PageOwnerId") = strAncestorId
                                strAfterRow("GenDisplayType") = initGenDisplayType
                                strAfterRow("Name") = .Name
                                strAfterRow("Name4Index") = .Name4Index
                                strAfterRow("AfterName") = .AfterName
                                strAfterRow("Links2Info") = strSpouseLinks2Info
                                ' Spouses are not in the descent line, so they get no chain.
                                strAfterRow("AncestorChain") = ""
                                dtIndi2Page.Rows.Add(strAfterRow)
                                daIndi2Page.Update(dtIndi2Page)
                                'reads the data from our table into our dataSet and then assign it to our datatable
                                ReadIndi2PageTable()
                            End If
                            strSpouseLineMaker &= strSpouseLinks2Info & "</DIV>" + vbNewLine
                            ' While the person's own line is unwritten, spouse lines are buffered
                            ' so they can follow it. Once it is written, they go straight to the
                            ' page.
                            If dicSoFarSoGood Then
                                colTerciaryPageOwnerIds.Add(strSpouseLineMaker)
                                colTerciaryRelations.Add(strRelation)
                            Else
                                swOutFile.Write(strSpouseLineMaker)
                            End If
                        Else
                            ' The spouse is hidden, so don't open the children of this family
                            blnSpouseBypassed = True
                        End If 'of Privacy applies stuff
                    End With
                End If

                'Now we are ready to process the children (if any)
                '======================== Child Stuff  =====For Each datRowSpouse In datListingOfSpouses.Rows==============
                If Not (blnSkipIndi) And Not (blnStopDescent) And intCurrGen < intMaxTotalGens And (Not blnSpouseBypassed) Then
                    ' Add next generation to the processing, depending on gensPerPage and current generation
                    ' Try setting up a different page if on the first page so fewer children are on this page
                    strSQLstring = "SELECT * FROM Fam2Child WHERE FamId = @FamId ORDER BY ChildNo"
                    dcmdChild = New OleDb.OleDbCommand
                    dcmdChild.Connection = cnnFamily
                    dcmdChild.CommandText = strSQLstring
                    dcmdChild.Parameters.Add("@SpouseId", datRowSpouse("FamId"))
                    ddaChild = New OleDb.OleDbDataAdapter
                    ddaChild.SelectCommand = dcmdChild
                    dataSetChild = New System.Data.DataSet
                    ddaChild.Fill(dataSetChild, "fam2child")
                    datListingOfChildren = dataSetChild.Tables("fam2child")

                    For Each datRowChild In datListingOfChildren.Rows
                        ' Make sure the the child's data stream is accessible, based on privacy and spousal privacy
                        Dim objChild4Page As New clsIndiInfo(CInt(datRowChild("ChildId")), CStr(drvWebSiteInfo("SetupName")))
                        If Not (objChild4Page.PrivacyApplies And intHideLiving = 1) And _
                        Not CBool(dicEffectivelyHidden.Contains(CStr(datRowChild("ChildId")))) Then
                            ' After the split, all remaining children were already written by the
                            ' new page's call.
                            If blnSkipIndi Then Exit For
                            ' A person starts a new page when the generation is a multiple of
                            ' intGensOnpage, unless the person already heads this page. For
                            ' example, with intGensOnpage = 4, people at generations 4 and 8 get
                            ' their own pages. intGensOnpage must not be zero, because Mod by zero
                            ' throws.
                            If (Not bln1stOnPage) And (intCurrGen Mod intGensOnpage = 0) Then
                                'Create new page
                                blnSkipIndi = True
                                Dim strChildsOutlineFileName As String = strExportDir & "\Outline_" & CStr(intTreeNumber) & "_" & CStr(intIndiId) & ".html"
                                atsoNewPageTsOut = New System.IO.StreamWriter(strChildsOutlineFileName)
                                ' The same person is passed again at the same generation, now as
                                ' the first person on a new page, so the new page repeats the
                                ' person with all families and children. The person stays in
                                ' colAncestors, and colPageOwnerIds.Count is above 1 there, so the
                                ' key is not added a second time.
                                rc = MakeOutline(intIndiId, intCurrGen, atsoNewPageTsOut, True, strExportDir, colAncestors)
                                ' Under Option Strict Off any non-zero code counts as True.
                                If rc Then
                                    If Not bln1stOnPage Then colAncestors.Remove(CStr(intIndiId))
                                    atsoNewPageTsOut.Close()
                                    Return rc
                                End If
                                ' The page bottom is written only when the new page was built
                                ' without error.
                                WriteOutlineBottom(atsoNewPageTsOut)
                                atsoNewPageTsOut.Close()
                            Else
                                ' Before the first child's subtree is written, the person's line
                                ' and the buffered spouse lines are written. This keeps the order
                                ' person, spouses, children. It happens only once, because
                                ' dicSoFarSoGood is cleared here.
                                If dicSoFarSoGood Then
                                    dicSoFarSoGood = False
                                    MakeIndiOutlineLine(strIndiOutput, intCurrGen, .Name, .AfterName, intIndiId, strExportDir, bln1stOnPage, False, strAncestorId, strLinks2Info, "NoLink")
                                    swOutFile.Write(strIndiOutput & vbNewLine)
                                    For Each strSpouseLineMaker In colTerciaryPageOwnerIds
                                        swOutFile.Write(strSpouseLineMaker)
                                    Next
                                End If

                                ' Children are one generation deeper and are written into the
                                ' current page's stream.
                                intDeeper = intCurrGen + 1
                                rc = MakeOutline(datRowChild("ChildId"), intDeeper, swOutFile, False, strExportDir, colAncestors)
                                If rc <> 0 Then
                                    If Not bln1stOnPage Then colAncestors.Remove(CStr(intIndiId))
                                    Return rc
                                End If
                            End If
                        End If
                    Next
                End If
                intSpouseNoOfProcessings = intSpouseNoOfProcessings + 1

                '========================  End of Child Stuff  =====For Each datRowSpouse In datListingOfSpouses.Rows==============
            Next
            ' OK, let's add the main indi's line to the page
            If dicSoFarSoGood Then
                If blnSkipIndi Then
                    strOutlineFileName = "Outline_" & CStr(intTreeNumber) & "_" & CStr(intIndiId) & ".html"
                    MakeIndiOutlineLine(strIndiOutput, intCurrGen, .Name, .AfterName, intIndiId, strExportDir, bln1stOnPage, False, strAncestorId, strLinks2Info, strOutlineFileName)
                Else
                    MakeIndiOutlineLine(strIndiOutput, intCurrGen, .Name, .AfterName, intIndiId, strExportDir, bln1stOnPage, False, strAncestorId, strLinks2Info, "NoLink")
                End If
                swOutFile.Write(strIndiOutput & vbNewLine)
                For Each strSpouseLineMaker In colTerciaryPageOwnerIds
                    swOutFile.Write(strSpouseLineMaker)
                Next
            End If
            ' This pops the page-owner entries pushed when this call opened the page.
            If bln1stOnPage Then
                colPageOwnerNames.Remove(colPageOwnerNames.Count)
                colPageOwnerIds.Remove(colPageOwnerIds.Count)
            End If
            ' This undoes the add to colAncestors made when this person was entered as a non-first
            ' line.
            If Not bln1stOnPage Then colAncestors.Remove(CStr(intIndiId))
        End With
        Return 0
    End Function
End Module
