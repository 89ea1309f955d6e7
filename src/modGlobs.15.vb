' Writes a collapsible HTML descendant tree for one ancestor to an open stream, and records each
' listed appearance in the Indi2Page table. MakeCollapsiTree recurses down from the ancestor
' through each of their families. For each person it writes that person's line with
' MakeIndiCTreeLine, opens a hidden DIV, writes each spouse with MakeSpouseCTreeLine, recurses
' into each visible child, then closes the DIV. The dictionaries dicUniqueIds and
' dicEffectivelyHidden and the colAncestors collection carry state across the recursive calls.
' HideSpouseAndChildren adds a person's spouses and descendants to the dictionary it is given, and
' MakeCollapsiTree skips anyone in dicEffectivelyHidden. The root call must pass generation 1,
' which emits the template header and the closing tags.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Scripting
Imports System.Data.OleDb
Partial Module modGlobs


    ' constants for drawing lines

    Function MakeCollapsiTree(ByRef intIndiId As Integer, ByRef intCurrGen As Integer, ByRef swOutFile As System.IO.StreamWriter, ByRef strExportDir As String, ByRef colAncestors As Collection) As Integer
        ' Return codes used below: 0 means the subtree was written, 5 means the user cancelled, 2
        ' means the root ancestor has no families, and 3 means a family record is missing. Any
        ' nonzero code from a recursive call is passed straight up.
        Dim cmmAllFamiliesAll As OleDbCommand
        Dim dtrEasy As DataRow
        Dim strSpouseLinksText As String
        Dim strSql As String
        Dim tblTemp As DataTable
        Dim dtrTemp As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim intSpouseId As Integer
        Dim strSpouseNameToDisplay As String
        Dim blnAlreadyProcessed As Boolean
        Dim drvSorted As DataView
        Dim dtrIndi2Page As DataRowView
        Dim strChildLinksText As String

        MakeCollapsiTree = 0
        Dim intNewIndiId As Integer
        Dim intNewGen As Integer
        Dim cldChildrenlist As Collection

        cldChildrenlist = New Collection

        ' The cancel flag is checked on entry to every recursive call, so cancelling stops the
        ' walk at the next person.
        If blnCancelProcess = True Then
            MakeCollapsiTree = 5
            Exit Function
        End If

        ' The id is added to colAncestors under its own id as key, and the caller removes it after
        ' the call returns. The collection therefore holds the path from the root to the current
        ' person, and Item(1) is always the root ancestor.
        Dim clsMainIndi As New clsIndiInfo(intIndiId, drvWebSiteInfo("SetupName"))
        colAncestors.Add(intIndiId, CStr(intIndiId))
        ' Only the root call copies the page header template, replacing its $ placeholders line by
        ' line.
        If intCurrGen = 1 Then
            Dim strLine As String
            Dim SourceFile As New System.IO.StreamReader(strHtmlDir & "\ctreetop.html")
            Dim strMainIndiName As String
            ' The name is HTML-encoded, and then any double quote is backslash-escaped before it
            ' is placed into the template.
            strMainIndiName = Replace(System.Net.WebUtility.HtmlEncode(clsMainIndi.Name), """", "\""")
            strLine = SourceFile.ReadLine()
            Do Until strLine Is Nothing
                strLine = Replace(strLine, "$DescendantsOf", dicCaptions("DESCENDANTSOF"))
                strLine = Replace(strLine, "$TreeHeadName", strMainIndiName)
                strLine = Replace(strLine, "$TreeIconFile", strTreeIconFile)
                strLine = Replace(strLine, "$FontFamily", Trim(drvWebSiteInfo("FontFamily")))
                swOutFile.WriteLine(strLine)
                strLine = SourceFile.ReadLine()
            Loop
            SourceFile.Close()
        End If
        ' DoEvents keeps the progress form responsive, and lets a cancel click set
        ' blnCancelProcess before the next recursive call.
        frmProgressInst.lblNewsFlash.Text = clsMainIndi.Name
        frmProgressInst.Refresh()
        System.Windows.Forms.Application.DoEvents()

        Dim cmmSpouseFamilies As OleDbCommand
        Dim rdrSpouseFamilies As OleDbDataReader
        Dim clsSpouse As clsSpouseInfo
        Dim iapDuplicateInfo As IndiAlreadyProcessed
        Dim daChildDad As OleDbDataAdapter
        Dim cmmChildCommand As OleDbCommand
        Dim dstChildSet As DataSet
        Dim tblChildList As DataTable
        Dim dtrChild As DataRow
        Dim dtrChild2page As DataRow
        Dim clsChild As clsIndiInfo
        Dim intDuplicateNumber As Integer
        Dim intTempGen As Integer
        Dim blnThereIsAttachedParents As Boolean

        ' On a first appearance, the person is registered with a duplicate count of 0 and marked
        ' as appearing as a main individual.
        If dicUniqueIds.Contains(CStr(intIndiId)) = False Then
            dicUniqueIds.Add(CStr(intIndiId), New IndiAlreadyProcessed(intIndiId, 0, True))
            intDuplicateNumber = 0
            blnAlreadyProcessed = False
        Else
            ' On a repeat appearance, the duplicate counter is incremented and the updated entry
            ' is written back into the dictionary.
            iapDuplicateInfo = dicUniqueIds.Item(CStr(intIndiId))
            iapDuplicateInfo.DuplicatesAlreadyFound = iapDuplicateInfo.DuplicatesAlreadyFound + 1
            dicUniqueIds.Item(CStr(intIndiId)) = iapDuplicateInfo
            intDuplicateNumber = iapDuplicateInfo.DuplicatesAlreadyFound
            blnAlreadyProcessed = True
        End If

        ' If the person has already been listed as a main individual, only a duplicate line is
        ' written, with no expander and no families. This keeps the same subtree from being
        ' expanded twice when lines of descent meet again.
        If blnAlreadyProcessed = True And iapDuplicateInfo.AppearsAsIndi = True Then
            swOutFile.WriteLine(MakeIndiCTreeLine(intIndiId, intCurrGen, False, clsMainIndi.Name, clsMainIndi.AfterName, True, "I") & "<BR>")
            MakeCollapsiTree = 0
            Exit Function
        End If

        ' If the person was seen before only as a spouse, they are now marked as a main
        ' individual, so that any later appearance takes the duplicate branch above.
        If blnAlreadyProcessed = True Then
            iapDuplicateInfo.AppearsAsIndi = True
            dicUniqueIds.Item(CStr(intIndiId)) = iapDuplicateInfo
        End If

        ' If Indi2Page already has a row for this person, its stored Links2Info is reused.
        ' Otherwise the photo and personal links are built fresh.
        drvSorted = New DataView
        drvSorted.Table = dtIndi2Page
        drvSorted.RowFilter = "IndiId = " & intIndiId

        If drvSorted.Count > 0 Then
            dtrIndi2Page = drvSorted.Item(0)
            strSpouseLinksText = dtrIndi2Page("Links2Info")
        Else
            tsoLogFile.WriteLine(Now & " In MakeOutline: IndiId = " & intIndiId & ": Before MakeLink2Photos and MakePersonalLinks")

            strSpouseLinksText = clsMainIndi.MakeLink2Photos(strExportDir) & " " & clsMainIndi.MakePersonalLinks()
        End If

        ' Main individuals always use Instance "I". Their anchor is "<id>_I", which is the target
        ' that duplicate lines link to through showIndi.
        dtrEasy = dtIndi2Page.NewRow
        dtrEasy.Item("IndiId") = intIndiId
        dtrEasy.Item("Instance") = "I"
        dtrEasy.Item("AncestorId") = colAncestors.Item(1)
        dtrEasy.Item("TreeNumber") = intTreeNumber
        dtrEasy.Item("PageOwnerId") = colAncestors.Item(1)
        dtrEasy.Item("GenDisplayType") = "CTree"
        dtrEasy.Item("Name") = clsMainIndi.Name
        dtrEasy.Item("Name4Index") = clsMainIndi.Name4Index
        dtrEasy.Item("AfterName") = clsMainIndi.AfterName
        dtrEasy.Item("Links2Info") = strSpouseLinksText
        dtrEasy.Item("AncestorChain") = JoinAncestorChain(colAncestors)

        ' The row is saved to the database and the table is reloaded right away, so RowFilter
        ' lookups later in the recursion can see this person's Links2Info.
        dtIndi2Page.Rows.Add(dtrEasy)
        daIndi2Page.Update(dtIndi2Page)
        ReadIndi2PageTable()

        ' Each Spouse2Fam row is one family in which this person is a partner. The rows come back
        ' in table order, with no sort applied.
        strSql = "SELECT * FROM Spouse2Fam WHERE SpouseId = @SpouseId"
        cmmAllFamiliesAll = New OleDbCommand(strSql, cnnFamily)
        'maybe sort by children -- not marriage date
        cmmAllFamiliesAll.Parameters.Add("@SpouseId", intIndiId)
        ' defines the datasetcommand
        Dim dscAllFamiliesAll As New OleDbDataAdapter
        ' defines a dataset
        dscAllFamiliesAll.SelectCommand = cmmAllFamiliesAll
        Dim dstAllFamiliesAll As New DataSet
        dscAllFamiliesAll.Fill(dstAllFamiliesAll, "spouse2fam")
        tblTemp = dstAllFamiliesAll.Tables("spouse2fam")
        ' A person with no families gets a plain line with no expander. For the root ancestor this
        ' is an error, because the tree would be empty.
        If tblTemp.Rows.Count = 0 Then
            If intIndiId = colAncestors.Item(1) Then
                MsgBox("Can't build the tree because the selected ancestor, " & vbNewLine & vbNewLine & strSelectedIndiName & vbNewLine & vbNewLine & "has no families. " & vbNewLine & vbNewLine & "Please select another ancestor.", MsgBoxStyle.Critical, "Family-less Ancestor")
                MakeCollapsiTree = 2
                Exit Function
            Else
                swOutFile.WriteLine(MakeIndiCTreeLine(intIndiId, intCurrGen, False, clsMainIndi.Name, clsMainIndi.AfterName, False, dtrEasy.Item("Instance")) & strSpouseLinksText & "<BR>")
                MakeCollapsiTree = 0
                Exit Function
            End If
        End If

        ' A person with families gets an expander image with id "OUT<id>_I". The hidden DIV after
        ' it gets that id plus "D", so for person 42 the DIV id is "OUT42_ID".
        swOutFile.WriteLine(MakeIndiCTreeLine(intIndiId, intCurrGen, True, clsMainIndi.Name, clsMainIndi.AfterName, False, dtrEasy.Item("Instance")) & strSpouseLinksText & "<BR>")
        swOutFile.WriteLine("<DIV ID=" & Chr(34) & "OUT" & intIndiId & "_" & dtrEasy.Item("Instance") & "D" & Chr(34) & " STYLE=" & Chr(34) & "display: none" & Chr(34) & ">")

        i = 1
        'Loop over Spouse2Fam rows.
        For Each dtrTemp In tblTemp.Rows

            'Read a spouse2fam record. Then, take FamId from that row,
            '      and use it to read the family-based table.
            strSql = "SELECT * FROM Fam WHERE Id = @FamId"
            ' For each family, the Fam record is read to find the other partner.
            cmmSpouseFamilies = New OleDbCommand(strSql, cnnFamily)
            cmmSpouseFamilies.Parameters.Add("@FamId", dtrTemp("FamId"))
            rdrSpouseFamilies = cmmSpouseFamilies.ExecuteReader()

            ' A Spouse2Fam row that points to no Fam record aborts the whole tree with code 3.
            If Not rdrSpouseFamilies.HasRows Then
                rdrSpouseFamilies.Close()
                MsgBox("Error: Could not find family record # " & dtrTemp("FamId") & _
                   "." & vbNewLine & vbNewLine & "Please check your GEDCOM file for line" & _
                   vbNewLine & vbNewLine & "0 @F" & dtrTemp("FamId") & "@ FAM" & vbNewLine & vbNewLine & _
                   "If that line is missing, then your GEDCOM file is corrupt and you must " & _
                   "re-create it; otherwise please email that file to support@helpdesk.example.", _
                   MsgBoxStyle.Critical, "Missing family record")
                MakeCollapsiTree = 3
                Exit Function
            End If

            ' Only the first matching Fam row is read. The spouse is whichever partner is not the
            ' current person.
            rdrSpouseFamilies.Read()

            'get the spouse id
            If rdrSpouseFamilies.Item("HusbandId") = intIndiId Then
                intSpouseId = CInt(rdrSpouseFamilies.Item("WifeID"))
                strSpouseNameToDisplay = "Wife"
                If rdrSpouseFamilies("MarriageStatus").ToString = "Partners" Then
                    strSpouseNameToDisplay = "PARTNERF"
                ElseIf rdrSpouseFamilies("MarriageStatus").ToString = "Friends" Then
                    strSpouseNameToDisplay = "FRIENDF"
                End If
                k = 3
            Else
                intSpouseId = CInt(rdrSpouseFamilies.Item("HusbandId"))
                strSpouseNameToDisplay = "Husband"
                If rdrSpouseFamilies("MarriageStatus").ToString = "Partners" Then
                    strSpouseNameToDisplay = "PARTNERM"
                ElseIf rdrSpouseFamilies("MarriageStatus").ToString = "Friends" Then
                    strSpouseNameToDisplay = "FRIENDM"
                End If
                k = 2
            End If

            ' The reader is closed before the next commands run on the same connection.
            rdrSpouseFamilies.Close()

            blnThereIsAttachedParents = False
            ' A negative spouse id skips the spouse line. The family's children are still listed,
            ' because the hidden-parent flag stays False.
            If intSpouseId > -1 Then
                clsSpouse = New clsSpouseInfo(intSpouseId, dtrTemp("FamId"), drvWebSiteInfo("SetupName"))

                ' A spouse is shown unless privacy applies while living persons are being hidden,
                ' or unless the spouse is in dicEffectivelyHidden.
                If Not (clsSpouse.PrivacyApplies And intHideLiving = 1) And _
                        Not dicEffectivelyHidden.Contains(CStr(intSpouseId)) Then

                    blnThereIsAttachedParents = False
                    ' Spouses are registered with AppearsAsIndi False, so a person first met as a
                    ' spouse can still be expanded later as a main individual.
                    If dicUniqueIds.Contains(CStr(intSpouseId)) = False Then
                        iapDuplicateInfo = New IndiAlreadyProcessed(intSpouseId, 0, False)
                        dicUniqueIds.Add(CStr(intSpouseId), iapDuplicateInfo)
                    Else
                        iapDuplicateInfo = dicUniqueIds.Item(CStr(intSpouseId))
                        iapDuplicateInfo.DuplicatesAlreadyFound = iapDuplicateInfo.DuplicatesAlreadyFound + 1
                        dicUniqueIds.Item(CStr(intSpouseId)) = iapDuplicateInfo
                    End If
                    j = iapDuplicateInfo.DuplicatesAlreadyFound

                    drvSorted.Table = dtIndi2Page
                    drvSorted.RowFilter = "IndiId = " & intSpouseId
                    If drvSorted.Count = 0 Then
                        strChildLinksText = clsSpouse.MakeLink2Photos(strExportDir) & " " & clsSpouse.MakePersonalLinks()
                    Else
                        dtrIndi2Page = drvSorted.Item(0)
                        strChildLinksText = dtrIndi2Page("Links2Info")
                    End If

                    dtrChild2page = dtIndi2Page.NewRow
                    dtrChild2page.Item("IndiId") = intSpouseId
                    ' The spouse's Instance is its duplicate count. A spouse's first appearance
                    ' gets anchor "<id>_0", its second "<id>_1", and so on, so each anchor on the
                    ' page is distinct.
                    dtrChild2page.Item("Instance") = dicUniqueIds(CStr(intSpouseId)).DuplicatesAlreadyFound
                    dtrChild2page.Item("AncestorId") = colAncestors.Item(1)
                    dtrChild2page.Item("TreeNumber") = intTreeNumber
                    dtrChild2page.Item("PageOwnerId") = colAncestors.Item(1)
                    dtrChild2page.Item("GenDisplayType") = "CTree"
                    dtrChild2page.Item("Name") = clsSpouse.Name
                    dtrChild2page.Item("Name4Index") = clsSpouse.Name4Index
                    dtrChild2page.Item("AfterName") = clsSpouse.AfterName
                    dtrChild2page.Item("Links2Info") = strChildLinksText
                    ' Spouse rows get an empty AncestorChain. Only main individuals store the
                    ' chain of ancestors.
                    dtrChild2page.Item("AncestorChain") = ""
                    dtIndi2Page.Rows.Add(dtrChild2page)
                    daIndi2Page.Update(dtIndi2Page)
                    ReadIndi2PageTable()


                    swOutFile.WriteLine(MakeSpouseCTreeLine(intSpouseId, intCurrGen, clsSpouse.Name, clsSpouse.AfterName, dtrChild2page("Instance")) & strChildLinksText & "<BR>")
                Else
                    ' When the spouse is hidden, the flag is set so that this family's children
                    ' are left out of the tree.
                    blnThereIsAttachedParents = True
                End If

            End If


            ' Children are listed only while the current generation is below intMaxTotalGens. With
            ' a limit of 3, generation 2 recurses into generation 3, but generation 3 lists no
            ' children.
            If intCurrGen < intMaxTotalGens And blnThereIsAttachedParents = False Then

                ' Children are visited in ChildNo order, which fixes their order in the output.
                strSql = "SELECT * FROM Fam2Child WHERE FamId = @FamId ORDER BY ChildNo"
                cmmChildCommand = New OleDbCommand(strSql, cnnFamily)
                cmmChildCommand.Parameters.Add("@SpouseId", dtrTemp("FamId"))
                daChildDad = New OleDbDataAdapter(cmmChildCommand)

                dstChildSet = New DataSet()

                daChildDad.Fill(dstChildSet, "fam2child")

                tblChildList = dstChildSet.Tables("fam2child")

                For Each dtrChild In tblChildList.Rows
                    clsChild = New clsIndiInfo(dtrChild("ChildId"), drvWebSiteInfo("SetupName"))
                    ' Children are filtered by the same privacy and hidden rules as spouses. A
                    ' filtered child's whole subtree is skipped.
                    If Not (clsChild.PrivacyApplies And intHideLiving = 1) And _
                             Not dicEffectivelyHidden.Contains(CStr(dtrChild("ChildId"))) Then
                        intNewIndiId = dtrChild("ChildId")
                        intNewGen = intCurrGen + 1
                        ' The recursive call writes the child's line, and the child's own nested
                        ' DIV, inside this person's DIV.
                        intTempGen = MakeCollapsiTree(intNewIndiId, intNewGen, swOutFile, strExportDir, colAncestors)
                        dtrChild("ChildId") = intNewIndiId
                        Try
                            ' This removes the child from the ancestor path again, so siblings and
                            ' later branches do not inherit it. The empty Catch ignores the case
                            ' where the key is absent.
                            colAncestors.Remove(CStr(dtrChild("ChildId")))
                        Catch ex As Exception

                        End Try

                        ' A nonzero result from any descendant stops the remaining families and
                        ' children at once.
                        If intTempGen <> 0 Then
                            MakeCollapsiTree = intTempGen
                            Exit Function
                        End If
                    End If
                Next dtrChild

            End If 'evaluating whether we have reached the ultimate generation

            i = i + 1
        Next dtrTemp

        ' Closes the hidden DIV that was opened after this person's line.
        swOutFile.WriteLine("</DIV>")

        ' Only the root call writes the closing tags that finish the page started from the
        ' template.
        If intCurrGen = 1 Then
            swOutFile.WriteLine("</SPAN>" & vbCrLf & "</NOBR>" & vbCrLf & "</BODY>" & vbCrLf & "</HTML>")
        End If

    End Function

    ''' <summary>
    ''' Builds one person's tree line: an indent, then either an expander image or an equal-width
    ''' run of spaces, then the generation number and the name. The name is shown as a duplicate
    ''' link, a personal-page link or plain text, depending on the flags.
    ''' </summary>
    Public Function MakeIndiCTreeLine(ByVal iniIndiId As Integer, ByVal intCurrGen As Integer, ByVal blnWithOffspring As Boolean, _
              ByVal strIndiName As String, ByVal strIndiAfterName As String, ByVal blnIndiIsDuplicate As Boolean, _
              ByVal strInstance As String) As String

        Dim intLocTempGenI As Integer
        Dim strTemp As String
        Dim i As Integer
        Dim strLine As String

        If intCurrGen = 1 Then
            strLine = "&nbsp;"
        Else
            ' Generation 2 is indented by 7 spaces. Each further generation adds lyCross spaces,
            ' so generation 3 gets lyCross + 7.
            intLocTempGenI = lyCross * (intCurrGen - 2) + 7
            For i = 1 To intLocTempGenI
                strLine = strLine + "&nbsp;"
            Next
        End If

        ' People without offspring get five non-breaking spaces in place of the image and its two
        ' trailing spaces, so that names stay roughly aligned.
        If blnWithOffspring Then
            strLine = strLine & "<IMG ID=" & Chr(34) & "OUT" & iniIndiId & "_" & strInstance & Chr(34) & " SRC=" & Chr(34) & "graphics/expand.gif" & Chr(34) & " onclick = " & Chr(34) & "clickExpander(this)" & Chr(34) & ">&nbsp;&nbsp;"
        Else
            strLine = strLine & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
        End If

        strIndiName = System.Net.WebUtility.HtmlEncode(strIndiName)
        strIndiAfterName = System.Net.WebUtility.HtmlEncode(strIndiAfterName)

        ' A duplicate line has no anchor of its own. It links to the "<id>_I" anchor of the
        ' person's main entry.
        If blnIndiIsDuplicate Then
            strTemp = strLine & "<B>" & intCurrGen & "&nbsp;" & strIndiName & _
            "</B> <A HREF=" & Chr(34) & "javascript: showIndi('" & iniIndiId & "_I')" & Chr(34) & ">" & _
            "(Duplicate: Go to the main entry of this person)</A>"
        ElseIf drvWebSiteInfo("PersPages") Then
            ' When personal pages are enabled, the name links to PersPage_<id>.html, and an anchor
            ' "<id>_<instance>" follows so the entry can be targeted.
            strTemp = strLine & "<B>" & intCurrGen & "&nbsp;" & _
                "<A HREF = " & Chr(34) & "PersPage_" & iniIndiId & ".html" & Chr(34) & _
                " TITLE=" & Chr(34) & dicCaptions("THISINDISPERSPAGE") & _
                Chr(34) & ">" & strIndiName & "</A></B> " & strIndiAfterName & _
                "<A NAME=" & Chr(34) & iniIndiId & "_" & strInstance & Chr(34) & _
                " ID=" & Chr(34) & iniIndiId & "_" & strInstance & Chr(34) & "></A>"


        Else
            strTemp = strLine & "<B>" & intCurrGen & "&nbsp;" & strIndiName & _
                  "</B> " & strIndiAfterName & _
                  "<A NAME=" & Chr(34) & iniIndiId & "_" & strInstance & Chr(34) & _
                  " ID=" & Chr(34) & iniIndiId & "_" & strInstance & Chr(34) & "></A>"
        End If
        MakeIndiCTreeLine = strTemp
    End Function

    ''' <summary>
    ''' Builds a spouse line marked with "+", indented deeper than the partner it follows. Its
    ''' anchor uses the instance number that the caller assigned.
    ''' </summary>
    Public Function MakeSpouseCTreeLine(ByRef lngSpouseId As Integer, ByRef intCurrGen As Integer, ByRef strSpouseName As String, ByRef strSpouseAfterName As String, ByRef strInstance As String) As String
        Dim intLocTempGenI As Integer  ' number of spaces for indenting
        Dim strTemp As String          ' temp string variable
        Dim i As Integer
        Dim strLine As String

        If intCurrGen = 1 Then
            strLine = "&nbsp;"
        Else
            ' A spouse at generation 2 gets lyCross + 1 spaces plus the 4 added below, lyCross + 5
            ' in all. This places the spouse under the partner's expander column.
            intLocTempGenI = lyCross * (intCurrGen - 1) + 1
            For i = 1 To intLocTempGenI
                strLine = strLine & "&nbsp;"
            Next i
        End If
        strLine = strLine & "&nbsp;&nbsp;&nbsp;&nbsp;"
        If drvWebSiteInfo("PersPages") Then
            strTemp = strLine & _
            "<B>+ <A HREF = " & Chr(34) & "PersPage_" & lngSpouseId & ".html" & Chr(34) & _
            " TITLE=" & Chr(34) & dicCaptions("THISINDISPERSPAGE") & _
            Chr(34) & ">" & System.Net.WebUtility.HtmlEncode(strSpouseName) & "</A></B> " & System.Net.WebUtility.HtmlEncode(strSpouseAfterName) & _
            "<A NAME=" & Chr(34) & lngSpouseId & "_" & strInstance & Chr(34) & _
            " ID=" & Chr(34) & lngSpouseId & "_" & strInstance & Chr(34) & "></A>"

        Else
            strTemp = strLine & _
                "<B>+ " & System.Net.WebUtility.HtmlEncode(strSpouseName) & "</B> " & System.Net.WebUtility.HtmlEncode(strSpouseAfterName) & _
                "<A NAME=" & Chr(34) & lngSpouseId & "_" & strInstance & Chr(34) & _
                " ID=" & Chr(34) & lngSpouseId & "_" & strInstance & Chr(34) & "></A>"
        End If
        MakeSpouseCTreeLine = strTemp
    End Function

    ''' <summary>
    ''' Adds to the given dictionary every spouse of the person and every child of the person's
    ''' families. It then recurses into each child, so all descendants and their spouses are
    ''' included.
    ''' </summary>
    Public Sub HideSpouseAndChildren(ByRef dicEffectivelyHidden As clsStringDictionary, ByRef intIndiId As Integer)

        '## identify marriage records that the main indi participates in
        Dim strSql As String
        Dim cmmOpenUpIds As OleDbCommand
        Dim dscOpenUpIds As OleDbDataAdapter
        Dim dstOpenUpIds As DataSet
        Dim tblOpenUpIds As DataTable
        Dim dtrOpenUpIds As DataRow
        Dim intSpouseId As Integer

        strSql = "SELECT Fam.HusbandId As HusbandId, Fam.WifeId AS WifeId FROM Spouse2Fam, Fam " & _
            "WHERE Spouse2Fam.SpouseId  = @IndiId AND Spouse2Fam.FamId = Fam.Id"

        cmmOpenUpIds = New OleDbCommand(strSql, cnnFamily)
        cmmOpenUpIds.Parameters.Add("@IndiId", intIndiId)

        dscOpenUpIds = New OleDbDataAdapter

        ' defines a dataset
        dscOpenUpIds.SelectCommand = cmmOpenUpIds

        dstOpenUpIds = New DataSet
        dscOpenUpIds.Fill(dstOpenUpIds, "spouses")

        tblOpenUpIds = dstOpenUpIds.Tables("spouses")

        For Each dtrOpenUpIds In tblOpenUpIds.Rows
            ' Rows where either partner id is null are skipped, so single-parent families add no
            ' spouse.
            If Not (IsDBNull(dtrOpenUpIds.Item("HusbandId")) Or IsDBNull(dtrOpenUpIds("WifeID"))) Then
                ' The spouse is the partner who is not intIndiId. For Fam(Husband 10, Wife 11) and
                ' intIndiId 10, the spouse is 11.
                intSpouseId = IIf(intIndiId = dtrOpenUpIds("HusbandId"), dtrOpenUpIds("WifeID"), dtrOpenUpIds("HusbandId"))
                If Not dicEffectivelyHidden.Contains(CStr(intSpouseId)) Then dicEffectivelyHidden.Add(CStr(intSpouseId), CStr(intSpouseId))
            End If
        Next dtrOpenUpIds

        ' This join returns the children of every family the person belongs to. A child listed
        ' under two of those families appears twice.
        strSql = "SELECT Fam2Child.ChildId AS ChildId FROM Spouse2Fam, Fam2Child " & _
            "WHERE Spouse2Fam.SpouseId = @IndiId AND Spouse2Fam.FamId = Fam2Child.FamId"
        '##Iterate thru the marriage records, and iterate inside the family

        Dim cmmHideAllChildren As OleDbCommand
        Dim dscHideAllChildren As OleDbDataAdapter
        Dim dstHideAllChildren As DataSet
        Dim tblHideAllChildren As DataTable
        Dim dtrHideAllChildren As DataRow
        Dim lngChildId As Integer

        cmmHideAllChildren = New OleDbCommand(strSql, cnnFamily)
        cmmHideAllChildren.Parameters.Add("@IndiId", intIndiId)

        dscHideAllChildren = New OleDbDataAdapter

        ' defines a dataset
        dscHideAllChildren.SelectCommand = cmmHideAllChildren

        dstHideAllChildren = New DataSet
        dscHideAllChildren.Fill(dstHideAllChildren, "Children")

        tblHideAllChildren = dstHideAllChildren.Tables("Children")
        For Each dtrHideAllChildren In tblHideAllChildren.Rows
            lngChildId = dtrHideAllChildren("ChildId")
            If Not dicEffectivelyHidden.Contains(CStr(lngChildId)) Then dicEffectivelyHidden.Add(CStr(lngChildId), CStr(lngChildId))
            ' The child is recursed into even when already present in the dictionary, so its own
            ' spouses and descendants are also added.
            HideSpouseAndChildren(dicEffectivelyHidden, lngChildId)
        Next dtrHideAllChildren

    End Sub

End Module
