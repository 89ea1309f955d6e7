Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports ADOX
Imports JRO
Imports ADODB
Imports Microsoft.Win32
Partial Module modGlobs
    ''' <summary>
    ''' This function lays out one person and their descendants into a grid of cells, columns by
    ''' generation and rows by position. It returns the grid, the row count and the person's first
    ''' and last rows to the caller through the ByRef arguments. A call that starts a page also
    ''' writes that page's HTML table.
    ''' </summary>
    Function MakeDescTree(ByVal intIndiId As Integer, ByRef intCurrGen As Integer, ByRef swOutFile As StreamWriter, _
                          ByRef bln1stOnPage As Boolean, ByRef strExportDir As String, ByRef layParentPageLayout(,) As LayoutCells, _
                          ByRef intParentTotalRows As Integer, ByRef lngParent1stRow As Integer, ByRef lngParentLastRow As Integer, _
                          ByRef strTreeHeadName As String, ByRef colAncestors As Collection) As Integer
        'Function to recursively generate descendants trees
        '                   Called for each ancestor on the descendants family page then 
        '                   from within this function to handle descendants which themselves
        '                   have descendants.  With the exception of the 1st call, ALL 
        '                   calls of this function are recursive.
        '
        'Passed Arguments:  
        '               intCurrGen: Descendant generation being listed in the current recursive call of the function.
        '                           This is incremented by 1 and passed to MakeDescTree() each time
        '                           when MakeDescTree() calls itself for a child.
        '
        '               intIndiId:  the IndiId of the current ancestor for whom descendant tree page is to 
        '                           generated in the current recursive call of this function
        '
        '                   swOutFile: the StreamWriter object for the html file where write commands 
        '                           from this function will write output.  This file is either a 
        '                           descendants tree page beginning at the selected ancestor to be shown 
        '                           on the page OR is the continuation of the descendants page containing 
        '                           the ancestor of the current call; see explanation of bln1stOnPage 
        '                           below which tells you which it is.
        '
        '                   bln1stOnPage:  Set to true for writing the descendant tree page beginning 
        '                           with the selected ancestor and false for writing the continuation of 
        '                           the descendants tree generated for the selected ancestor.
        '                           To guard against the possibility that a very large number of 
        '                           generations might make the descendant page too big, the number of
        '                           generations to show on each page is held in intGensOnpage.
        '                           When calls of this function are made intGensOnpage is tested, and if 
        '                           the current generation (intCurrGen - 1) is a multiple of 
        '                           (intGensOnpage - 1), then a new html file is created and the ancestor 
        '                           of the current call becomes the ancestor of a new page, called with
        '                           bln1stOnPage set to true.  Otherwise the children of the current call 
        '                           are written to the same html file as the ancestor of this call, 
        '                           with bln1stOnPage set to FALSE.
        '
        'Returns:   0 = Normal successful return back to calling function (MakeDescTree)
        '           2 = Family-less person selected as ancestor of descendants tree page.
        '           3 = Couldn't find a child's parents family
        '           5 = Cancel the operation prematurely; calling function tries to unwind recursion;
        '
        ' ************************ D E F I N I T I O N S **************************
        '
        '      PAGE         One html file, either containing the ancestor and some of the 
        '               tree's descendant children, or the continuation of the text of the
        '               descendant tree.
        '
        ' ********************************************************************************
        Dim colFams As New Collection

        'Variable definitions
        Dim bIsDuplicate As Boolean
        Dim intNext1stRow As Integer, intLastRow As Integer, intPrevSpouseRow As Integer
        Dim intMaxThisFam1stRow As Integer, intFam1stRow As Integer, intFam1stRowSpan As Integer, intThisFamLastRow As Integer
        Dim layPageLayout(,) As LayoutCells
        Dim strInstance As String
        Dim bln1stFamFound As Boolean, bInThisCall As Boolean
        Dim daFam As OleDb.OleDbDataAdapter, cmdFam As OleDb.OleDbCommand, dsFam As DataSet, dtFam As DataTable
        Dim intCellType As Integer, intCurrCol As Integer, intFirstChildRow As Integer, intLastChildRow As Integer
        Dim intChildrenNo As Integer, intWhichParent As Integer, intRetVal As Integer
        Dim intParentFam1stRow As Integer, intParentLastRow As Integer, intTotalRows As Integer
        Dim intColCtr As Integer, intRowCtr As Integer, intInsertRow As Integer
        Dim AlreadyProcessed As IndiAlreadyProcessed, SpouseProcessed As IndiAlreadyProcessed
        Dim strPageOwnerName As String, strPageOwnerId As String
        Dim strNewSQL As String
        Dim swNewOut As StreamWriter
        'bln1stChildFound is switched to true when a child of this family has been
        '   placed on the current page by a recursive call of this function
        Dim bln1stChildFound As Boolean
        Dim oleChildInfoCmd As OleDb.OleDbCommand, oleChildDataRdr As OleDb.OleDbDataReader
        Dim drFam As DataRow, drChild As DataRow, drNewRow As DataRow
        Dim intSpouseIndiId As Integer, neicCurrSpouseInfo As clsSpouseInfo
        Dim daChildren As OleDb.OleDbDataAdapter, cmdChild As OleDb.OleDbCommand, dsChildren As DataSet, dtChildren As DataTable
        Dim intChildrenPersId As Integer, intChildNo As Integer, neicChildInfo As clsIndiInfo

        ' Checked on every call, including recursive ones. The 5 is passed up through each
        ' caller's intRetVal check.
        If blnCancelProcess Then
            MakeDescTree = 5
            Exit Function
        End If

        'Set flags to False
        bInThisCall = False

        'Make a new ancestor class
        Dim personneAncestor As New clsIndiInfo(intIndiId, drvWebSiteInfo.Item("SetupName"))
        ' ************************** O U T P U T   H T M L   F I L E **************************
        If bln1stOnPage Then
            'Write the top of the page to the file of this page
            intRetVal = WriteTreePageTop(swOutFile, personneAncestor.Name, "DescTree")
            ' A non-zero result from the page header is returned as is, before this person is
            ' added to any collection.
            If intRetVal Then
                MakeDescTree = intRetVal
                Exit Function
            End If

            strPageOwnerName = personneAncestor.Name
            strPageOwnerId = CStr(intIndiId)

            ' Page owner stack. Continuation calls read the top entry. Item(1) is always the
            ' tree's root ancestor and is stored as AncestorId. The entry is popped again when
            ' this page is finished.
            Call colPageOwnerNames.Add(personneAncestor.Name)
            Call colPageOwnerIds.Add(strPageOwnerId)

            'Add selected ancestor intIndiId to collection of ancestors if this is 1st call of this 
            '   function for the ancestor selected for the descendants page; this starts a list of
            '   ancestors to guard against a parent marrying an ancestor and having kids with him/her
            '   which then can cause infinite loop and a stack overflow
            If colPageOwnerIds.Count = 1 Then
                ' colAncestors holds the people on the current recursion path, keyed by IndiId.
                ' Only the tree's root is added here. A person who gets a later page was already
                ' added by the continuation call that spun that page off. Adding the same key
                ' twice raises an error.
                colAncestors.Add(intIndiId, CStr(intIndiId))
            End If
            'Initialize these to make code more compact below
            intCurrCol = 0
            intTotalRows = 0
            intParentFam1stRow = 0
            intParentLastRow = 0
        Else
            'Don't need to create or open a new file, BUT let's set the page owner
            '   to the one of the file.  This all works because the process
            '   of creating pages is recursive
            strPageOwnerName = CStr(colPageOwnerNames.Item(colPageOwnerNames.Count))
            strPageOwnerId = CStr(colPageOwnerIds.Item(colPageOwnerIds.Count))
            'Column of this generation on the current page
            intCurrCol = ((intCurrGen - 1) Mod (intGensOnpage - 1)) * 2
            If intCurrCol = 0 Then
                intCurrCol = (intGensOnpage - 1) * 2
            End If
            intTotalRows = intParentTotalRows
            intParentFam1stRow = intTotalRows
            intParentLastRow = intParentFam1stRow
            ' The caller's grid is copied, cells are added to the copy, and the copy is handed
            ' back through layParentPageLayout when this call returns. If the caller has no grid
            ' yet, layPageLayout stays Nothing and the first ReDim Preserve creates it.
            If Not layParentPageLayout Is Nothing Then
                layPageLayout = CType(layParentPageLayout.Clone(), LayoutCells(,))
            End If
        End If

        frmProgressInst.lblNewsFlash.Text = personneAncestor.Name
        frmProgressInst.Refresh()
        ' DoEvents lets the progress form repaint and respond to input during the long recursion.
        Windows.Forms.Application.DoEvents()

        If Not bln1stOnPage Then
            If Not dicUniqueIds.Contains(CStr(intIndiId)) Then
                Call dicUniqueIds.Add(CStr(intIndiId), New IndiAlreadyProcessed(intIndiId, 0, True))
                Call colAncestors.Add(intIndiId, CStr(intIndiId))
            Else
                ' A person already laid out as an individual in this run is not expanded again.
                ' Expanding would recurse forever when, for example, an ancestor married a
                ' descendant. Instead, a type 4 cell points to the person's main entry. The person
                ' is not added to colAncestors here, so no Remove is needed before returning.
                AlreadyProcessed = dicUniqueIds.Item(CStr(intIndiId))
                If AlreadyProcessed.AppearsAsIndi Then
                    'We have a duplicate condition because we've already been into this method with this
                    '   person.  This could happen if an ancestor married a child of his/hers or a 
                    '   sibling's spouse married him/her.
                    'This condition would cause an indefinite loop, so just indicate in the cell for that
                    '   person on the DescTree page "Click here for main entry of this person."
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, intTotalRows)
                    ' In an even column, type 4 means a reference to the person's main entry. In
                    ' an odd column, it means the arrow to the person's own descendants page.
                    layPageLayout(intCurrCol, intTotalRows).intCellType = 4
                    layPageLayout(intCurrCol, intTotalRows).intIndiId = intIndiId
                    intTotalRows += 2
                    layParentPageLayout = CType(layPageLayout.Clone(), LayoutCells(,))
                    intParentTotalRows = intTotalRows
                    lngParent1stRow = intParentFam1stRow
                    lngParentLastRow = intParentLastRow
                    MakeDescTree = 0
                    Exit Function
                End If
                ' The person was seen before only as a spouse. From now on they count as laid out
                ' as an individual.
                AlreadyProcessed.AppearsAsIndi = True
                AlreadyProcessed.DuplicatesAlreadyFound += 1
                dicUniqueIds.Item(CStr(intIndiId)) = AlreadyProcessed
                colAncestors.Add(intIndiId, CStr(intIndiId))
            End If
        End If

        'Output info to the log
        'Perform the database query and store the resulting rows from the DB in memory 
        tsoLogFile.WriteLine(Now & " In MakeDescTree: IndiId = " _
            & intIndiId & ": Before querying for indi's families")
        strNewSQL = "SELECT * FROM Spouse2Fam WHERE SpouseId = @SpouseId"
        cmdFam = New OleDb.OleDbCommand(strNewSQL, cnnFamily)
        cmdFam.Parameters.Add("@SpouseId", intIndiId)
        daFam = New OleDb.OleDbDataAdapter
        daFam.SelectCommand = cmdFam
        dsFam = New DataSet
        daFam.Fill(dsFam, "spouse2fam")
        dtFam = dsFam.Tables("spouse2fam")

        ' A person with no families ends the branch. Only the selected ancestor causes an error
        ' (2). Anyone else becomes a single cell, and the row advances by 2, leaving an empty row
        ' between entries.
        If dtFam.Rows.Count = 0 Then
            'We've reached a dead end so return "two" if this is the first call of this Function
            If bln1stOnPage Then
                MsgBox("Can't build the tree because the selected ancestor, " _
                    & vbCrLf & vbCrLf _
                    & strSelectedIndiName _
                    & vbCrLf & vbCrLf _
                    & "has no families. " _
                    & vbCrLf & vbCrLf _
                    & "Please select another ancestor.", MsgBoxStyle.Critical, _
                    "Family-less Ancestor")
                MakeDescTree = 2
                Exit Function
            Else
                'Time to write the output for the person to the page layout
                ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, intTotalRows)
                layPageLayout(intCurrCol, intTotalRows).intCellType = 1
                layPageLayout(intCurrCol, intTotalRows).intIndiId = intIndiId
                layPageLayout(intCurrCol, intTotalRows).strAncestorChain = JoinAncestorChain(colAncestors)
                intTotalRows += 2
                layParentPageLayout = CType(layPageLayout.Clone(), LayoutCells(,))
                intParentTotalRows = intTotalRows
                lngParent1stRow = intParentFam1stRow
                lngParentLastRow = intParentLastRow
                ' Leaving this person's branch, so take the person off the path. JoinAncestorChain
                ' then reflects only the ancestors above the cells written next.
                Call colAncestors.Remove(CStr(intIndiId))
                MakeDescTree = 0
                Exit Function
            End If
        End If

        'Loop through each of the families of the person
        intChildrenNo = 1
        bln1stFamFound = False
        ' No ORDER BY, so families are shown in the order the provider returns them.
        For Each drFam In dtFam.Rows
            tsoLogFile.WriteLine(Now & " In MakeDescTree: IndiId = " & CStr(intIndiId) _
                & ": Before querying family #" & CStr(intChildrenNo))
            'Look up the parents info in Fam
            strNewSQL = "SELECT * FROM Fam WHERE Id = @FamId"
            oleChildInfoCmd = New OleDb.OleDbCommand(strNewSQL, cnnFamily)
            oleChildInfoCmd.Parameters.Add("@FamId", drFam.Item("FamId"))
            oleChildDataRdr = oleChildInfoCmd.ExecuteReader
            'We require that a Fam record exist for every family of the person
            If Not oleChildDataRdr.HasRows Then
                oleChildDataRdr.Close()
                MsgBox("Error: Could not find family record # " _
                    & drFam.Item("FamId") & "." _
                    & vbCrLf & vbCrLf _
                    & "Please check your GEDCOM file for line" _
                    & vbCrLf & vbCrLf & "0 @F" & drFam.Item("FamId") _
                    & "@ FAM" _
                    & vbCrLf & vbCrLf _
                    & "If that line is missing, then your GEDCOM file is corrupt" _
                    & " and you must re-create it; otherwise please email that" _
                    & " file to support@familytree-software.example.", MsgBoxStyle.Critical, _
                    "Missing family record")
                MakeDescTree = 3
                Exit Function
            End If
            oleChildDataRdr.Read()
            'Get the parent who is not the person
            If oleChildDataRdr.Item("HusbandId") = intIndiId Then
                intSpouseIndiId = oleChildDataRdr.Item("WifeID")
                intWhichParent = 3        '  = Show wife's name
            Else
                intSpouseIndiId = oleChildDataRdr.Item("HusbandId")
                intWhichParent = 2       '  = Show husband's name
            End If
            oleChildDataRdr.Close()

            ' The first family starts level with the row the caller reserved. Each later family
            ' starts two rows below whatever the previous family used, whichever is lower: its
            ' children or its spouse.
            If intChildrenNo = 1 Then
                'This is the person's 1st family, so start at the parent's first row
                intFam1stRow = intParentFam1stRow
                intFam1stRowSpan = intFam1stRow
            Else
                'Later families start below the rows used by the prior family
                intFam1stRow = IMax(intFam1stRowSpan, intMaxThisFam1stRow) + 2
                intFam1stRowSpan = intFam1stRow
            End If

            bIsDuplicate = False
            If intSpouseIndiId > -1 Then
                'We have a spouse so find out whether he/she can be shown
                neicCurrSpouseInfo = New clsSpouseInfo(intSpouseIndiId, drFam.Item("FamId"), drvWebSiteInfo.Item("SetupName"))
                ' A spouse is hidden when privacy applies while intHideLiving = 1, or when listed
                ' as effectively hidden. A hidden spouse's family shows neither the marriage nor
                ' the children.
                If Not (neicCurrSpouseInfo.PrivacyApplies And intHideLiving = 1) _
                    And Not dicEffectivelyHidden.Contains(CStr(intSpouseIndiId)) Then
                    bIsDuplicate = False
                    If Not dicUniqueIds.Contains(CStr(intSpouseIndiId)) Then
                        SpouseProcessed = New IndiAlreadyProcessed(intSpouseIndiId, 0, False)
                        dicUniqueIds.Add(CStr(intSpouseIndiId), SpouseProcessed)
                        strInstance = "0"
                    ElseIf Not (bln1stOnPage Or intChildrenNo > 1 And bInThisCall) Then
                        'Multiple instances of the same person can exist on the same page,
                        '   so count them to give each instance its own anchor
                        SpouseProcessed = dicUniqueIds.Item(CStr(intSpouseIndiId))
                        SpouseProcessed.DuplicatesAlreadyFound += 1
                        dicUniqueIds.Item(CStr(intSpouseIndiId)) = SpouseProcessed
                        strInstance = CStr(SpouseProcessed.DuplicatesAlreadyFound)
                    Else
                        strInstance = CStr(dicUniqueIds.Item(CStr(intSpouseIndiId)).DuplicatesAlreadyFound)
                    End If
                Else
                    'Don't show the spouse because the spouse is living and the viewer is not
                    '   supposed to see a living person
                    bIsDuplicate = True
                End If
            End If

            bln1stChildFound = False

            ' Children are read only when no new page was spun off for this person, the generation
            ' limit is not reached, and the spouse is not hidden.
            If Not bInThisCall And intCurrGen < intMaxTotalGens And Not bIsDuplicate Then
                ' Sorted by ChildNo, so children are laid out top to bottom in birth order.
                strNewSQL = "SELECT * FROM Fam2Child WHERE FamId = @FamId ORDER BY ChildNo"
                cmdChild = New OleDb.OleDbCommand(strNewSQL, cnnFamily)
                ' OLE DB binds parameters by position, not by name, so this value fills @FamId in
                ' the query above.
                cmdChild.Parameters.Add("@SpouseId", drFam.Item("FamId"))
                daChildren = New OleDb.OleDbDataAdapter
                daChildren.SelectCommand = cmdChild
                dsChildren = New DataSet
                daChildren.Fill(dsChildren, "fam2child")
                dtChildren = dsChildren.Tables("fam2child")
                For Each drChild In dtChildren.Rows
                    intChildrenPersId = drChild.Item("ChildId")
                    intChildNo = drChild.Item("ChildNo")
                    neicChildInfo = New clsIndiInfo(intChildrenPersId, drvWebSiteInfo.Item("SetupName"))
                    If Not (neicChildInfo.PrivacyApplies And intHideLiving = 1) _
                        And Not dicEffectivelyHidden.Contains(CStr(intChildrenPersId)) Then
                        ' Once a new page has been spun off for this person, the remaining
                        ' children appear only there.
                        If bInThisCall Then
                            'A new page has already been started for this person
                            Exit For
                        End If
                        ' A new page starts at generations where (intCurrGen - 1) is a multiple of
                        ' (intGensOnpage - 1). With 5 generations per page, that is generations 5,
                        ' 9, 13 and so on. The person stays in the last column of this page and is
                        ' shown again in column 0 of the new page, where all of his or her
                        ' families and children are laid out.
                        If Not bln1stOnPage And (intCurrGen - 1) Mod (intGensOnpage - 1) = 0 Then
                            'This # of generations should only be on 1 page; need to spin off 
                            '       a new descendants page for this person
                            bInThisCall = True
                            ' The file name DescTree_<tree>_<IndiId>.html must match the arrow
                            ' links built below and the main-entry links, which use PageOwnerId as
                            ' the IndiId.
                            swNewOut = New StreamWriter(strExportDir & "\DescTree_" & intTreeNumber & "_" & intIndiId & ".html")
                            ' Same person and generation, but bln1stOnPage is True, so the call
                            ' starts a blank grid and writes its own table. The literal zeros are
                            ' passed as temporaries, so nothing the new page reports changes this
                            ' call's row counters. A call with bln1stOnPage True never writes
                            ' layParentPageLayout back, so this page's layout is unchanged.
                            intRetVal = MakeDescTree(intIndiId, intCurrGen, swNewOut, _
                             True, strExportDir, layPageLayout, 0, 0, 0, strTreeHeadName, colAncestors)
                            ' On a non-zero result, this person is taken off the path, the new
                            ' file is closed, and the code is passed up. Remove raises if the key
                            ' is already gone, and that error is ignored. Cancel (5) unwinds every
                            ' level this way.
                            If intRetVal Then
                                Try
                                    Call colAncestors.Remove(CStr(intIndiId))
                                Catch ex As Exception
                                End Try
                                swNewOut.Close()
                                MakeDescTree = intRetVal
                                Exit Function
                            End If
                            Call WriteOutlineBottom(swNewOut)
                            swNewOut.Close()
                        Else
                            'Place the child and his/her descendants on the current page
                            intRetVal = MakeDescTree(intChildrenPersId, intCurrGen + 1, swOutFile, _
                                False, strExportDir, layPageLayout, intTotalRows, intNext1stRow, _
                                intLastRow, strTreeHeadName, colAncestors)
                            If intRetVal Then
                                Try
                                    Call colAncestors.Remove(CStr(intIndiId))
                                Catch ex As Exception
                                End Try
                                MakeDescTree = intRetVal
                                Exit Function
                            End If

                            'Now to reset the rows for the next iteration of the loop
                            If Not bln1stChildFound And intNext1stRow > intFam1stRow Then
                                intFam1stRow = intNext1stRow
                            End If
                            bln1stChildFound = True
                            intThisFamLastRow = intNext1stRow
                            intFam1stRowSpan = intLastRow
                        End If
                        intNext1stRow = intFam1stRowSpan + 2
                    End If
                Next drChild

                intFirstChildRow = intFam1stRow
                intLastChildRow = intThisFamLastRow
                intMaxThisFam1stRow = intFam1stRowSpan
                If intChildrenNo = 1 And intSpouseIndiId > -1 Then
                    'Person goes halfway between his/her first and last child, the spouse below
                    intFam1stRow = CInt(Math.Max((intFirstChildRow + intMaxThisFam1stRow - 2) / 2 - 1, intFirstChildRow))
                    intFam1stRowSpan = intFam1stRow + 2
                    ' Keeps intTotalRows two rows past the lowest row used, so the next sibling or
                    ' family starts below this one.
                    If (intFam1stRowSpan + 2) > intTotalRows Then
                        intTotalRows = intFam1stRowSpan + 2
                    End If
                    ' ReDim Preserve can only grow the last dimension. Rows are therefore that
                    ' dimension, and the column bound stays fixed at intGensOnpage * 2 - 1.
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                        intTotalRows)
                    layPageLayout(intCurrCol, intFam1stRow).intCellType = 1
                    layPageLayout(intCurrCol, intFam1stRow).intIndiId = intIndiId
                    layPageLayout(intCurrCol, intFam1stRow).strAncestorChain = _
                        JoinAncestorChain(colAncestors)

                    bln1stFamFound = True
                    'OK, now write the cell for the spouse for this family
                    layPageLayout(intCurrCol, intFam1stRowSpan).intCellType = intWhichParent
                    layPageLayout(intCurrCol, intFam1stRowSpan).intIndiId = intSpouseIndiId
                    layPageLayout(intCurrCol, intFam1stRowSpan).intFamId = drFam.Item("FamId")
                    layPageLayout(intCurrCol, intFam1stRowSpan).strInstance = strInstance
                    intParentFam1stRow = intFam1stRow

                    'Now we put in the arrow to the Descendants page
                    If bInThisCall Then
                        ' Arrow beside the person pointing to the page spun off for their
                        ' descendants. It uses the same file name as the StreamWriter above.
                        layPageLayout(intCurrCol + 1, intFam1stRow).intCellType = 4
                        layPageLayout(intCurrCol + 1, intFam1stRow).strLink = _
                         "<A HREF=""DescTree_" _
                         & CStr(intTreeNumber) & "_" & CStr(intIndiId) & ".html"">" _
                         & "<IMG SRC=""graphics/dtArrow.png"" ALT=""Person's Descendants"" ALIGN=""LEFT"" VSPACE=""0"" BORDER=""0""" _
                         & "></A>"
                    End If

                    layPageLayout(intCurrCol, intFam1stRow + 1).intCellType = 10  'vertical line between the person and the spouse
                    intPrevSpouseRow = intFam1stRowSpan
                ElseIf intChildrenNo = 1 Then
                    'First family without a known spouse: show the person alone
                    intFam1stRow = CInt(Math.Max((intFirstChildRow + intMaxThisFam1stRow) / 2, intFam1stRow))
                    intFam1stRowSpan = intFam1stRow
                    If (intFam1stRowSpan + 2) > intTotalRows Then
                        intTotalRows = intFam1stRowSpan + 2
                    End If
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                        intTotalRows)
                    layPageLayout(intCurrCol, intFam1stRow).intCellType = 1
                    layPageLayout(intCurrCol, intFam1stRow).intIndiId = intIndiId
                    layPageLayout(intCurrCol, intFam1stRow).strAncestorChain = JoinAncestorChain(colAncestors)
                    intParentFam1stRow = intFam1stRow
                    bln1stFamFound = True

                    'Now we put in the arrow to the Descendants page
                    If bInThisCall Then
                        layPageLayout(intCurrCol + 1, intFam1stRow).intCellType = 4
                        layPageLayout(intCurrCol + 1, intFam1stRow).strLink = _
                         "<A HREF=""DescTree_" _
                         & CStr(intTreeNumber) & "_" & CStr(intIndiId) & ".html"">" _
                         & "<IMG SRC=""graphics/dtArrow.png"" ALT=""Person's Descendants"" ALIGN=""LEFT"" VSPACE=""0"" BORDER=""0""" _
                         & "></A>"
                    End If
                    intPrevSpouseRow = intFam1stRowSpan
                ElseIf Not bIsDuplicate Then
                    ' Then we have a 2nd or later marriage of the person.  Display the spouse
                    '   halfway between the children of this family
                    intFam1stRow = CInt(Math.Max((intFirstChildRow + intMaxThisFam1stRow - 2) / 2, intFirstChildRow))
                    intFam1stRowSpan = intFam1stRow
                    If (intFam1stRowSpan + 2) > intTotalRows Then
                        intTotalRows = intFam1stRowSpan + 2
                    End If
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                        intTotalRows)

                    layPageLayout(intCurrCol, intFam1stRow).intCellType = intWhichParent
                    layPageLayout(intCurrCol, intFam1stRow).intIndiId = intSpouseIndiId
                    layPageLayout(intCurrCol, intFam1stRow).intFamId = drFam.Item("FamId")
                    layPageLayout(intCurrCol, intFam1stRow).strInstance = strInstance
                    'Now we put in the arrow to the Descendants page
                    If bInThisCall Then
                        layPageLayout(intCurrCol + 1, intFam1stRow).intCellType = 4
                        layPageLayout(intCurrCol + 1, intFam1stRow).strLink = _
                         "<A HREF=""DescTree_" _
                         & CStr(intTreeNumber) & "_" & CStr(intIndiId) & ".html"">" _
                         & "<IMG SRC=""graphics/dtArrow.png"" ALT=""Person's Descendants"" ALIGN=""LEFT"" VSPACE=""0"" BORDER=""0""" _
                         & "></A>"
                    End If

                    'Vertical line from the prior spouse down to this spouse
                    For intInsertRow = (intPrevSpouseRow + 1) To (intFam1stRow - 1)
                        layPageLayout(intCurrCol, _
                            intInsertRow).intCellType = 10
                    Next
                    intPrevSpouseRow = intFam1stRowSpan
                End If
                intParentLastRow = intFam1stRowSpan

                'Draw the lines between the parents and the children in the next column
                If intCurrCol < intGensOnpage * 2 - 3 And bln1stChildFound Then
                    ' intParentLastRow is the row of the last spouse shown, and the connector to
                    ' the children leaves from that row. A tee or a plain line is used when the
                    ' first child is level with it. Otherwise a corner goes down from the first
                    ' child.
                    If intFirstChildRow = intParentLastRow Then
                        If intLastChildRow > intParentLastRow Then
                            layPageLayout(intCurrCol + 1, intFirstChildRow).intCellType = lyTeeDown
                        Else
                            layPageLayout(intCurrCol + 1, intFirstChildRow).intCellType = lyHorLine
                        End If
                    Else
                        layPageLayout(intCurrCol + 1, intFirstChildRow).intCellType = lyGamma    'Gamma symbol for the first child
                        ' When the parent row lies below the last child, the vertical line
                        ' continues past the children down to the parent row, which gets its own
                        ' end marker.
                        If intLastChildRow < intParentLastRow Then
                            For intInsertRow = (intLastChildRow + 1) To (intParentLastRow - 1)
                                layPageLayout(intCurrCol + 1, intInsertRow).intCellType = 10
                            Next
                            'Finally put the marker at this last row
                            layPageLayout(intCurrCol + 1, intParentLastRow).intCellType = lyNun
                        End If
                    End If
                    For intInsertRow = (intFirstChildRow + 1) To (intLastChildRow - 1)
                        ' This relies on the recursive calls having already written the children's
                        ' cells into layPageLayout. Type 1 and type 4 cells mark a child's own row
                        ' and get a tee. Spouse cells in that column only get the vertical line.
                        If layPageLayout(intCurrCol + 2, intInsertRow).intCellType = 1 _
                         Or layPageLayout(intCurrCol + 2, intInsertRow).intCellType = 4 Then
                            If intInsertRow <> intParentLastRow Then
                                layPageLayout(intCurrCol + 1, intInsertRow).intCellType = lyTeeRight
                            Else
                                layPageLayout(intCurrCol + 1, intInsertRow).intCellType = lyCross
                            End If
                        ElseIf intInsertRow <> intParentLastRow Then
                            layPageLayout(intCurrCol + 1, intInsertRow).intCellType = 10
                        Else
                            layPageLayout(intCurrCol + 1, intInsertRow).intCellType = lyTeeLeft
                        End If
                    Next
                    ' The last child's row closes the line. It gets an upward tee when level with
                    ' the parent row and earlier children sit above it. It gets a corner when it
                    ' lies below the parent row.
                    If intLastChildRow = intParentLastRow Then
                        If intFirstChildRow < intParentLastRow Then
                            layPageLayout(intCurrCol + 1, intLastChildRow).intCellType = lyTeeUp
                        Else
                            layPageLayout(intCurrCol + 1, intLastChildRow).intCellType = lyHorLine
                        End If
                    ElseIf intLastChildRow > intParentLastRow Then
                        layPageLayout(intCurrCol + 1, intLastChildRow).intCellType = lyEll   'Ell symbol for the last child
                    End If
                End If

                intChildrenNo = intChildrenNo + 1
            ElseIf intSpouseIndiId > -1 And Not bIsDuplicate Then
                'Only the marriage is shown, no children of this family
                If Not bln1stFamFound Then
                    intFam1stRowSpan = intFam1stRow + 2
                    If (intFam1stRowSpan + 2) > intTotalRows Then
                        intTotalRows = intFam1stRowSpan + 2
                    End If
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                        intTotalRows)
                    layPageLayout(intCurrCol, intFam1stRow).intCellType = 1
                    layPageLayout(intCurrCol, intFam1stRow).intIndiId = intIndiId
                    layPageLayout(intCurrCol, intFam1stRow).strAncestorChain = JoinAncestorChain(colAncestors)
                    bln1stFamFound = True
                    layPageLayout(intCurrCol, intFam1stRowSpan).intCellType = intWhichParent
                    layPageLayout(intCurrCol, intFam1stRowSpan).intIndiId = intSpouseIndiId
                    layPageLayout(intCurrCol, intFam1stRowSpan).intFamId = drFam.Item("FamId")
                    layPageLayout(intCurrCol, intFam1stRowSpan).strInstance = strInstance
                    layPageLayout(intCurrCol, intFam1stRow + 1).intCellType = 10
                    intPrevSpouseRow = intFam1stRowSpan
                Else
                    'Then 2nd or subsequent spouse, no children of current spouse (yet)
                    If (intFam1stRowSpan + 2) > intTotalRows Then
                        intTotalRows = intFam1stRowSpan + 2
                    End If
                    ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                        intTotalRows)
                    layPageLayout(intCurrCol, intFam1stRow).intCellType = intWhichParent
                    layPageLayout(intCurrCol, intFam1stRow).intIndiId = intSpouseIndiId
                    layPageLayout(intCurrCol, intFam1stRow).intFamId = drFam.Item("FamId")
                    layPageLayout(intCurrCol, intFam1stRowSpan).strInstance = strInstance

                    For intInsertRow = (intPrevSpouseRow + 1) To (intFam1stRow - 1)
                        layPageLayout(intCurrCol, intInsertRow).intCellType = 10
                    Next
                    intPrevSpouseRow = intFam1stRowSpan
                End If
                intParentLastRow = intFam1stRowSpan
                intChildrenNo = intChildrenNo + 1
            End If
        Next drFam

        ' None of the person's families could be shown, for example because every spouse is
        ' hidden. The person is shown alone, and the branch ends as for a family-less person; a
        ' call that started the page goes on to write its table.
        If Not bln1stFamFound Then
            'No family of the person could be shown, so just show the person
            ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, _
                       intTotalRows)
            layPageLayout(intCurrCol, intTotalRows).intCellType = 1
            layPageLayout(intCurrCol, intTotalRows).intIndiId = intIndiId

            layPageLayout(intCurrCol, intFam1stRow).strAncestorChain = JoinAncestorChain(colAncestors)

            intTotalRows = intTotalRows + 2
            If bln1stOnPage Then
                ReDim Preserve layPageLayout(intGensOnpage * 2 - 1, intTotalRows)
            Else
                layParentPageLayout = CType(layPageLayout.Clone(), LayoutCells(,))
                intParentTotalRows = intTotalRows
                lngParent1stRow = intParentFam1stRow
                lngParentLastRow = intParentLastRow

                'Clean up (remove ancestral IndiId from collection of IDs
                ' for ancestors on the path of recursive calls, then exit code with   
                ' a "return" value of 0 to indicate success and no problem
                Call colAncestors.Remove(CStr(intIndiId))
                MakeDescTree = 0
                Exit Function
            End If
        End If

        '   Ready to deliver output 
        If bln1stOnPage Then
            frmProgressInst.lblWhatsOn.Text = "Writing descendant tree page for:"
            frmProgressInst.ShowNameUpperRow(personneAncestor.Name)

            frmProgressInst.prbProgress.Visible = True

            frmProgressInst.lblRow2Prefix.Visible = False
            frmProgressInst.lblNewsFlash.Visible = False
            frmProgressInst.Refresh()
            ' The table is 191 pixels wide per generation, matching a 140-pixel person column plus
            ' a 51-pixel connector column. Five generations give 955.
            swOutFile.WriteLine("<TABLE CELLPADDING=""1"" CELLSPACING=""0"" BORDER=""0"" WIDTH=""" _
                & CStr(intGensOnpage * 191) & """>")
            'intTotalRows is the # of rows of people on this page
            Dim strStartGen As String, strMarrWidth As String
            ' Includes row intTotalRows. intTotalRows is at least 2 here, so the percentage never
            ' divides by zero. Example: row 5 of 20 gives 25.
            For intRowCtr = 0 To intTotalRows
                frmProgressInst.prbProgress.Value = _
                    CInt((intRowCtr * 100) / intTotalRows)
                Windows.Forms.Application.DoEvents()

                ' Widths are set only on the first row. The browser applies them to the whole
                ' column.
                If intRowCtr = 0 Then
                    strStartGen = "WIDTH=""" & CStr(140) & """ "
                    strMarrWidth = "WIDTH=""" & CStr(51) & """ "
                Else
                    strStartGen = ""
                    strMarrWidth = ""
                End If

                swOutFile.WriteLine("" & vbTab & "<TR><!--" & CStr(intRowCtr) & "-->")
                For intColCtr = 0 To (intGensOnpage * 2 - 1)
                    intCellType = layPageLayout(intColCtr, intRowCtr).intCellType
                    ' Even columns hold people and spouses, and odd columns hold connector glyphs.
                    If intColCtr Mod 2 = 0 Then
                        Select Case intCellType
                            Case 1  'A person
                                Dim objIndiId As Object
                                objIndiId = layPageLayout(intColCtr, intRowCtr).intIndiId
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strStartGen & " CLASS=""indientry"" STYLE=""background: #" _
                                    & strCellBg & "; border: 1pt black groove"">")

                                ' The anchor "<IndiId>_I" is the target of the "#<IndiId>_I" links
                                ' written for type 4 cells.
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<A NAME=""" & objIndiId & "_I""></A>")
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<FONT COLOR=""#" & strCellFg & """ >")

                                Dim neicCellInfo As clsIndiInfo
                                'Code to place name of the person in static html
                                neicCellInfo = New clsIndiInfo(objIndiId, drvWebSiteInfo.Item("SetupName"))

                                If drvWebSiteInfo.Item("PersPages") Then
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER""><B><A HREF = ""PersPage_" _
                                        & objIndiId & ".html"" TITLE=""" & dicCaptions.Item("THISINDISPERSPAGE") & """>" _
                                        & neicCellInfo.Name & "</A></B></DIV>")
                                Else
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER""><B>" _
                                        & neicCellInfo.Name & "</B></DIV>")
                                End If

                                Dim FoundKeys() As String
                                ReDim FoundKeys(neicCellInfo.PersInfo.Keys.Count - 1)
                                Call neicCellInfo.PersInfo.Keys.CopyTo(FoundKeys, 0)
                                Array.Sort(FoundKeys)
                                Dim foundKey As String
                                For Each foundKey In FoundKeys
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER"">" _
                                        & neicCellInfo.PersInfo.Item(foundKey).StringItem & "</DIV>")
                                Next

                                layPageLayout(intColCtr, intRowCtr).strLink = _
                                    neicCellInfo.MakeLink2Photos(strExportDir) _
                                    & " " & neicCellInfo.MakePersonalLinks
                                'Record on which page this person is shown
                                If objIndiId = colPageOwnerIds.Item(1) Or CStr(objIndiId) <> strPageOwnerId Then
                                    drNewRow = dtIndi2Page.NewRow
                                    drNewRow.Item("IndiId") = objIndiId
                                    drNewRow.Item("Instance") = "I"
                                    drNewRow.Item("AncestorId") = colPageOwnerIds.Item(1)
                                    drNewRow.Item("TreeNumber") = intTreeNumber
                                    drNewRow.Item("PageOwnerId") = strPageOwnerId
                                    drNewRow.Item("GenDisplayType") = "DescTree"
                                    drNewRow.Item("Name") = neicCellInfo.Name
                                    drNewRow.Item("Name4Index") = neicCellInfo.Name4Index
                                    drNewRow.Item("AfterName") = neicCellInfo.AfterName
                                    drNewRow.Item("Links2Info") = layPageLayout(intColCtr, intRowCtr).strLink
                                    drNewRow.Item("AncestorChain") = layPageLayout(intColCtr, intRowCtr).strAncestorChain
                                    dtIndi2Page.Rows.Add(drNewRow)
                                    ' Each row is saved to the database at once, so the main-entry
                                    ' lookup for type 4 cells can query Indi2Page while pages are
                                    ' still being written.
                                    daIndi2Page.Update(dtIndi2Page)
                                    Call ReadIndi2PageTable()
                                End If

                                If layPageLayout(intColCtr, intRowCtr).strLink <> "" Then
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER"">" _
                                        & layPageLayout(intColCtr, intRowCtr).strLink & "</DIV >")
                                End If
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "</FONT>")

                            Case 2, 3    'A spouse
                                Dim intCellIndiId As Integer
                                intCellIndiId = layPageLayout(intColCtr, intRowCtr).intIndiId
                                Dim intFamId As Integer = layPageLayout(intColCtr, intRowCtr).intFamId
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strStartGen & " CLASS=""indientry"" STYLE=""background: #" _
                                    & strCellBg & "; border: 1pt black groove"">")
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<FONT COLOR=""#" & strCellFg & """ >")

                                If intCellIndiId > -1 Then
                                    '-------------- S H O W   S P O U S E   N A M E   ONLY  --
                                    Dim neicCellSpouseInfo As clsSpouseInfo
                                    neicCellSpouseInfo = New clsSpouseInfo(intCellIndiId, intFamId, drvWebSiteInfo.Item("SetupName"))

                                    strInstance = layPageLayout(intColCtr, intRowCtr).strInstance

                                    If drvWebSiteInfo.Item("PersPages") Then
                                        swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER""><B><A NAME=""" & intCellIndiId & "_" _
                                            & strInstance & """></A><A HREF = ""PersPage_" _
                                            & intCellIndiId & ".html"" TITLE=""" & dicCaptions.Item("THISINDISPERSPAGE") & """>" _
                                            & neicCellSpouseInfo.Name & "</A></B></DIV>")
                                    Else
                                        swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER""><B><A NAME=""" _
                                            & intCellIndiId & "_" & strInstance _
                                            & """></A>" _
                                            & neicCellSpouseInfo.Name & "</B></DIV>")
                                    End If

                                    Dim FoundKeys() As String
                                    ReDim FoundKeys(neicCellSpouseInfo.PersInfo.Keys.Count - 1)
                                    Call neicCellSpouseInfo.PersInfo.Keys.CopyTo(FoundKeys, 0)
                                    Array.Sort(FoundKeys)
                                    Dim foundKey As String
                                    For Each foundKey In FoundKeys
                                        swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER"">" _
                                            & neicCellSpouseInfo.PersInfo.Item(foundKey).StringItem & "</DIV>")
                                    Next

                                    layPageLayout(intColCtr, intRowCtr).strLink = neicCellSpouseInfo.MakeLink2Photos(strExportDir) _
                                        & " " & neicCellSpouseInfo.MakePersonalLinks
                                    ' The same rule for spouses: column 0 spouses on a
                                    ' continuation page were already saved on the previous page.
                                    If intColCtr > 0 Or colPageOwnerIds.Count = 1 Then
                                        drNewRow = dtIndi2Page.NewRow
                                        drNewRow.Item("IndiId") = intCellIndiId
                                        drNewRow.Item("Instance") = strInstance
                                        drNewRow.Item("AncestorId") = colPageOwnerIds.Item(1)
                                        drNewRow.Item("TreeNumber") = intTreeNumber
                                        drNewRow.Item("PageOwnerId") = strPageOwnerId
                                        drNewRow.Item("GenDisplayType") = "DescTree"
                                        drNewRow.Item("Name") = neicCellSpouseInfo.Name
                                        drNewRow.Item("Name4Index") = neicCellSpouseInfo.Name4Index
                                        drNewRow.Item("AfterName") = neicCellSpouseInfo.AfterName
                                        drNewRow.Item("Links2Info") = layPageLayout(intColCtr, intRowCtr).strLink
                                        'Spouses get no ancestor chain
                                        drNewRow.Item("AncestorChain") = ""
                                        dtIndi2Page.Rows.Add(drNewRow)
                                        daIndi2Page.Update(dtIndi2Page)
                                        Call ReadIndi2PageTable()
                                    End If
                                    If layPageLayout(intColCtr, intRowCtr).strLink <> "" Then
                                        swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER"">" _
                                            & layPageLayout(intColCtr, intRowCtr).strLink & "</DIV >")
                                    End If
                                Else
                                    'Just add a space
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "&nbsp;")
                                End If
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "</FONT>")

                            Case 4    'A person whose main entry is elsewhere in this tree
                                Dim objEntryId As Object
                                objEntryId = layPageLayout(intColCtr, intRowCtr).intIndiId
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " _
                                    & strStartGen & " CLASS=""indientry"" STYLE=""background: #" _
                                    & strCellBg & "; border: 1pt black groove"">")
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<FONT COLOR=""#" & strCellFg & """ >")
                                Dim neicEntryInfo As clsIndiInfo
                                neicEntryInfo = New clsIndiInfo(objEntryId, drvWebSiteInfo.Item("SetupName"))
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<B><DIV ALIGN=""CENTER"">" _
                                    & neicEntryInfo.Name & "</DIV ></B>")

                                Dim cmdMainEntry As OleDb.OleDbCommand, datrMainEntry As OleDb.OleDbDataReader
                                'We're searching for the 1st entry of this indi in this tree
                                strNewSQL = "SELECT * FROM Indi2Page WHERE IndiId = @IndiId AND TreeNumber = @TreeNumber AND Instance = 'I'"
                                cmdMainEntry = New OleDb.OleDbCommand(strNewSQL, cnnFamily)
                                'Add the IndiId
                                cmdMainEntry.Parameters.Add("@IndiId", objEntryId)
                                'Add the tree #
                                cmdMainEntry.Parameters.Add("@TreeNumber", intTreeNumber)
                                datrMainEntry = cmdMainEntry.ExecuteReader
                                If datrMainEntry.Read() Then
                                    swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "<DIV ALIGN=""CENTER""><A HREF=""DescTree_" _
                                        & CStr(intTreeNumber) & "_" & datrMainEntry.Item("PageOwnerId") & ".html#" & objEntryId _
                                        & "_I"">Click here for main entry of this person.</A></DIV >")
                                End If
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "</FONT>")
                                datrMainEntry.Close()

                            Case 10   'Vertical line
                                swOutFile.WriteLine("" _
                                    & vbTab & vbTab & "<TD " & strStartGen & "STYLE=""background:  " & strBgColor & " url(graphics/dtVertLineNarr.png) repeat-y center"">")
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "&nbsp;")

                            Case Else
                                ' NextCol = ColBlank
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strStartGen & ">")
                        End Select
                        'For layPageLayout column numbers that are multiples of 2:
                        swOutFile.WriteLine("" & vbTab & vbTab & "</TD>")
                    Else
                        'For layPageLayout column numbers that are odd:
                        Select Case intCellType
                            Case 4  'Arrow to the descendants page
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & ">")
                                swOutFile.WriteLine("" & vbTab & vbTab & vbTab & "" & layPageLayout(intColCtr, intRowCtr).strLink)
                            Case 10   'Vertical line
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & "STYLE=""background: " & strBgColor & " url(graphics/dtVertLineNarr.png) repeat-y left top;"">&nbsp;</TD>")
                            Case 11
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & "STYLE=""background: " & strBgColor & """><IMG SRC=""graphics/dtBlackPixel.gif"" WIDTH = " & CStr(51) _
                                    & """ HEIGHT=""1"" VALIGN=""CENTER""></TD>")
                            Case 12
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & "STYLE=""background: " & strBgColor & " url(graphics/dtVertLineNarr.png) repeat-y"">" _
                                    & "<IMG SRC=""graphics/dtBlackPixel.gif"" WIDTH=" _
                                    & CStr(51) _
                                    & """ HEIGHT=""1"" VALIGN=""CENTER""></TD>")
                            Case 13
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & "STYLE=""background: " & strBgColor & " url(graphics/dtVertLineNarr.png) repeat-y left top"">" _
                                    & "<IMG SRC=""graphics/dtBlackPixel.gif"" WIDTH=""23"" HEIGHT=""1"" VALIGN=""CENTER"" ALIGN=""LEFT""></TD>")
                            Case 14
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & "STYLE=""background:  " & strBgColor & " url(graphics/dtVertLineNarr.png) repeat-y left top"">" _
                                    & "<IMG SRC=""graphics/dtBlackPixel.gif"" WIDTH=22 HEIGHT=1 VALIGN=""CENTER"" ALIGN=""RIGHT""></TD>")
                            Case 15
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & " VALIGN=""TOP"" ALIGN=""LEFT"" STYLE=""background: " & strBgColor & "; margin: 0pt; padding: 0pt"">" _
                                    & "<IMG SRC=""graphics/dtTeeUp.png""></TD>")
                            Case 16
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & " VALIGN=""BOTTOM"" ALIGN=""LEFT"" STYLE=""background: " & strBgColor & "; margin: 0pt; padding: 0pt"">" _
                                    & "<IMG SRC=""graphics/dtTeeDown.png""></TD>")
                            Case 17
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & " VALIGN=""BOTTOM"" ALIGN=""LEFT"" STYLE=""background: " & strBgColor & "; margin: 0pt; padding: 0pt"">" _
                                    & "<IMG SRC=""graphics/dtGamma.png""></TD>")
                            Case 18
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & " VALIGN=""TOP"" ALIGN=""LEFT"" STYLE=""background: " & strBgColor & "; margin: 0pt; padding: 0pt"">" _
                                    & "<IMG SRC=""graphics/dtEll.png""></TD>")
                            Case 19
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & " VALIGN=""TOP"" ALIGN=""LEFT"" STYLE=""background: " & strBgColor & "; margin: 0pt; padding: 0pt"">" _
                                    & "<IMG SRC=""graphics/dtNun.png""></TD>")
                            Case Else
                                ' NextCol = ColBlank
                                swOutFile.WriteLine("" & vbTab & vbTab & "<TD " & strMarrWidth & ">")
                        End Select
                        'For layPageLayout column numbers that are odd:
                        swOutFile.WriteLine("" & vbTab & vbTab & "</TD>")
                    End If

                Next
                swOutFile.WriteLine("" & vbTab & "</TR>")
            Next
            swOutFile.WriteLine("</TABLE>")
            swOutFile.WriteLine("</BASEFONT>")
            swOutFile.WriteLine("</BODY>")
            swOutFile.WriteLine("</HTML>")
            frmProgressInst.prbProgress.Visible = False

        End If

        If bln1stOnPage Then
            'Restore the page owner names that have been changed in recursive calls
            colPageOwnerNames.Remove(colPageOwnerNames.Count)
            colPageOwnerIds.Remove(colPageOwnerIds.Count)
        Else
            'Make the assignments below for the calling instance of MakeDescTree
            '   and on down the line as MakeDescTree unwinds from the recursive calls in reverse order
            layParentPageLayout = CType(layPageLayout.Clone(), LayoutCells(,))
            intParentTotalRows = intTotalRows
            lngParent1stRow = intParentFam1stRow
            lngParentLastRow = intParentLastRow
        End If
        ' A call that started a page leaves the person on the path. The continuation call that
        ' spun off that page removes them when it finishes. The root stays in colAncestors.
        If Not bln1stOnPage Then
            'Clean up (remove ancestral IndiId from collection of IDs
            ' for ancestors on the path of recursive calls, then exit code with   
            ' a "return" value of 0 to indicate success and no problem
            Call colAncestors.Remove(CStr(intIndiId))
        End If
        MakeDescTree = 0
    End Function

End Module
