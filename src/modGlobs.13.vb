Option Compare Text
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module modGlobs

  ''' <summary>
  ''' Writes the HTML page PersPage_&lt;intIndiId&gt;.html for one person into strExportDir. The
  ''' sections come in a fixed order: template header, name heading with source links, descendant
  ''' lines, sorted personal facts, parents, notes, each partnership with its events, notes and
  ''' children, then contact info. It relies on module state: the open cnnFamily connection,
  ''' drvWebSiteInfo, dicCaptions, dicEffectivelyHidden, strHtmlDir and the cell colours. dtAllIndis
  ''' must hold a row for this IndiId, because item 0 of the filtered view is used without checking
  ''' the count.
  ''' </summary>
  Public Sub PersonalPage(ByVal intIndiId As Integer, ByVal strExportDir As String, ByVal strLinks2FamPages As String, ByVal dtAllIndis As DataTable)
    Dim cmdParents2Child As OleDb.OleDbCommand
    Dim cmdGetSpouse As OleDb.OleDbCommand
    Dim cmdNote4Indi As OleDb.OleDbCommand
    Dim cmdNote4Fam As OleDb.OleDbCommand
    Dim cmdSource As OleDb.OleDbCommand
    Dim cmdWebAddress As OleDb.OleDbCommand
    Dim drvIndis As DataView
    Dim objEntry As Object
    Dim dtrSource As OleDb.OleDbDataReader
    Dim dtrWebAddress As OleDb.OleDbDataReader
    Dim dtsParentRels As DataSet
    Dim dttParentRels As DataTable
    Dim SourceCommandText As String
    Dim NoteCommandText As String
    Dim FamCommandText As String
    Dim WebAddrCommandText As String
    Dim ChildCommandText As String
    Dim fileHTMLTemplate As System.IO.StreamReader
    Dim fileExport As System.IO.StreamWriter
    Dim strLine As String
    Dim intFamId As Integer
    Dim strLabel As String
    Dim strFragment As String
    Dim rowIndi As DataRowView
    Dim objFact As clsFact
    Dim rowParentRel As DataRow
    Dim strKey As String
    Dim objIndiInfo As clsIndiInfo
    Dim objIndiInfoHusb As clsIndiInfo
    Dim dictParentLookups As clsDictionary
    Dim rowHusbLookup As DataRowView
    Dim objIndiInfoWife As clsIndiInfo
    Dim rowWifeLookup As DataRowView
    Dim strPartnerRow As String
    Dim strFromOneCell As String
    Dim strDat As String
    Dim strPlc As String

    ' This one source query is built once and reused for every source link on the page, with only
    ' @Referer changing. Keys used are "I"+id, "IN"+id, "IE"+RecId, "F"+family Id and "FE"+RecId.
    ' The inner join to Source drops citations without a matching source row, while every note and
    ' repository join is LEFT, so missing notes come back as nulls.
    SourceCommandText = "SELECT Sourcitation.*, Source.*, SourcitationNote.NoteText, SourceDataNote.NoteText, Repo.* ,RepNote.NoteText, " & _
      "RepoCitationNote.NoteText, SourceNote.NoteText FROM ((((((Sourcitation INNER JOIN Source ON Sourcitation.SourceRef = Source.SourceRef) " & _
      "LEFT JOIN Notes SourcitationNote ON Sourcitation.NoteRef = SourcitationNote.NoteRef) " & _
      "LEFT JOIN Notes SourceDataNote ON Source.DataNoteRef = SourceDataNote.NoteRef) " & _
      "LEFT JOIN Repo ON Source.RepoRef = Repo.RepoRef) " & _
      "LEFT JOIN Notes RepNote ON Repo.NoteRef = RepNote.NoteRef) " & _
      "LEFT JOIN Notes RepoCitationNote ON Source.RepoNoteRef = RepoCitationNote.NoteRef) " & _
      "LEFT JOIN Notes SourceNote ON Source.NoteRef = SourceNote.NoteRef WHERE Sourcitation.Referer = @Referer"
    cmdSource = New OleDb.OleDbCommand(SourceCommandText, cnnFamily)
    ' OleDb binds parameters by position, so this single parameter feeds the one placeholder;
    ' later code only sets its Value.
    cmdSource.Parameters.Add("@Referer", OleDb.OleDbType.VarChar)

    ' The header comes from perspagetop.html in strHtmlDir. The output name follows the same
    ' PersPage_<id>.html pattern that every person link on this page uses, so those links only
    ' resolve when the other pages are generated the same way. StreamWriter with a path overwrites
    ' an existing file.
    fileHTMLTemplate = New System.IO.StreamReader(strHtmlDir & "\perspagetop.html")
    fileExport = New System.IO.StreamWriter(strExportDir & "\PersPage_" & intIndiId & ".html")
    strLine = fileHTMLTemplate.ReadLine()

    ' Copies the template line by line, replacing the four placeholders on each line; ReadLine
    ' returns Nothing at end of file, which ends the loop.
    Do While Not strLine Is Nothing
      strLine = Replace(strLine, "$PersonalPage", dicCaptions("PERSONALPAGE"))
      strLine = Replace(strLine, "$CellFg", strCellFg)
      strLine = Replace(strLine, "$CellBg", strCellBg)
      strLine = Replace(strLine, "$FontFamily", Trim(drvWebSiteInfo.Item("FontFamily")))
      fileExport.WriteLine(strLine)
      strLine = fileHTMLTemplate.ReadLine
    Loop
    ' Only the template reader is closed here; the export writer stays open until the end of the
    ' method.
    fileHTMLTemplate.Close()
    'Create backlinks to the families in which this person iss a partner

    drvIndis = New DataView(dtAllIndis)
    ' For intIndiId 42 the filter reads "IndiId = 42". The loop below walks every matching row, so
    ' several rows for one person are expected, but only item 0 supplies the name and Links2Info
    ' for the heading.
    drvIndis.RowFilter = "IndiId = " & intIndiId
    rowIndi = drvIndis.Item(0)
    strFragment = ""
    ' Sources are looked up twice, under "I"+id for the person and "IN"+id for the name. Each hit
    ' writes a source page through MakeSourcePage and appends a one-letter link calling showSource
    ' with that key, so id 42 with both kinds gives links for I42 and IN42. Each reader is closed
    ' before the command runs again.
    If drvWebSiteInfo.Item("ShowSources") Then
      strKey = "I" & intIndiId
      cmdSource.Parameters("@Referer").Value = strKey
      dtrSource = cmdSource.ExecuteReader()
      If dtrSource.HasRows Then
        MakeSourcePage(strKey, dtrSource, strExportDir)
        strFragment = "<A HREF=""javascript: showSource('" & strKey & _
          "')"" TITLE=""" & dicCaptions("SOURCE4INDI") & _
          """ STYLE=""font-family: cursive; font-size: medium; font-style: italic"">" & dicCaptions("SOURCE1STLETTER") & "</A>"
      End If
      dtrSource.Close()
      strKey = "IN" & intIndiId
      cmdSource.Parameters("@Referer").Value = strKey
      dtrSource = cmdSource.ExecuteReader()
      If dtrSource.HasRows Then
        MakeSourcePage(strKey, dtrSource, strExportDir)
        strFragment = strFragment & "<A HREF=""javascript: showSource('" & strKey & _
          "')"" TITLE=""" & dicCaptions("SOURCE4NAME") & _
          """ STYLE=""font-family: cursive; font-size: medium; font-style: italic"">" & dicCaptions("SOURCE1STLETTER") & "</A>"
      End If
      dtrSource.Close()
    End If
    ' The heading is assembled from the name, the caller's strLinks2FamPages as given, the row's
    ' Links2Info and the source fragment. The fragment is empty when sources are off or none were
    ' found.
    fileExport.WriteLine("<H3>" & rowIndi("Name") & "&nbsp;" & _
      strLinks2FamPages & rowIndi("Links2Info") & "&nbsp;" & _
       strFragment & "</H3>")

    ' bolPrintGreaterHeading is set by the descendant section and later decides whether
    ' partnerships are numbered.
    Dim bolPrintGreaterHeading, blnPersInfoPresent, blnPrivInfoPresent, blnFAMREL, blnMOTHERREL As Boolean
    Dim intMotherId, intFatherId As Integer
    bolPrintGreaterHeading = False
    ' Each row's AncestorChain is a list of IDs separated by "|". The first row whose chain is
    ' null or empty ends the loop, so no rows after it are printed.
    For intRowIndex As Integer = 0 To drvIndis.Count - 1
      rowIndi = drvIndis.Item(intRowIndex)
      If IsDBNull(rowIndi.Item("AncestorChain")) OrElse rowIndi.Item("AncestorChain") = "" Then
        Exit For
      Else
        With rowIndi
          'Print the descendant lines
          Dim aryAncestors() As String
          ' The inner loop runs from UBound down to 1, so element 0 is never printed. For chain
          ' "42|17|5", UBound is 2, giving "2 <link to 5>" and then "1 <link to 17>". The
          ' DESCENDANTOF heading is written once, and only when some chain has at least two
          ' elements.
          aryAncestors = Split(.Item("AncestorChain"), "|")
          If UBound(aryAncestors) > 0 And Not bolPrintGreaterHeading Then
            fileExport.WriteLine("<B>" & dicCaptions("DESCENDANTOF") & ":</B>")
            fileExport.WriteLine("<HR COLOR=""BLACK"">")
            bolPrintGreaterHeading = True
          End If
          Dim intStepIndex As Integer
          For intStepIndex = UBound(aryAncestors) To 1 Step -1
            Dim dtv As DataView
            dtv = New DataView(dtAllIndis)
            ' Each ancestor ID must exist in dtAllIndis, because dtv(0) is read without checking
            ' the count. The Links2FamPages output and the ancestor's Links2Info follow the name
            ' link.
            dtv.RowFilter = "IndiId = " & aryAncestors(intStepIndex)
            Dim aRowIndi As DataRowView
            aRowIndi = dtv(0)
            'ie8 is more accurate with the indentation than older browsers are. For it to display nicely,
            'the <div> needs a style="margin-left: xx" or should be put immediately next to the '>' of the previous tag.
            fileExport.WriteLine("<DIV>" & intStepIndex & " <A HREF=""PersPage_" & aRowIndi.Item("IndiId") & ".html"">" & aRowIndi.Item("Name") & "</A>&nbsp;" & Links2FamPages(dtAllIndis, CInt(aRowIndi.Item("IndiId"))) & aRowIndi.Item("Links2Info") & "</DIV>")
          Next intStepIndex
          ' A line break follows each printed chain, separating one chain from the next.
          fileExport.WriteLine("<BR>")
        End With
      End If
    Next intRowIndex

    ' The facts, privacy flag and FAMC used below all come from this clsIndiInfo, loaded for the
    ' current setup name.
    objIndiInfo = New clsIndiInfo(intIndiId, drvWebSiteInfo.Item("SetupName"))

    blnPersInfoPresent = False
    blnFAMREL = False
    blnMOTHERREL = False
    ' The keys are copied and sorted as text, so facts print in key order rather than dictionary
    ' order; if keys were numeric, "10" would come before "2".
    Dim arrakeys(objIndiInfo.PersInfo.Keys.Count - 1) As String
    objIndiInfo.PersInfo.Keys.CopyTo(arrakeys, 0)
    Array.Sort(arrakeys)
    For Each key As String In arrakeys
      objEntry = objIndiInfo.PersInfo.Item(key)
      objFact = CType(objEntry, clsFact)
      ' The heading and table header are written lazily on the first fact, so a person without
      ' facts gets no empty table; blnPersInfoPresent then decides the closing tag at 186.
      If Not blnPersInfoPresent Then
        'This is a major heading to emphasize the start of the table
        'print this only if there is a corresponding dataline
        blnPersInfoPresent = True
        fileExport.WriteLine("<BR><BR><B>" & dicCaptions("PERSONALDATA") & ":</B>")
        fileExport.WriteLine("<HR COLOR=""BLACK"">")

        fileExport.WriteLine("<TABLE WIDTH=""100%"" CELLPADDING = ""2""  CELLSPACING=""0"" STYLE=""border-collapse: collapse;"">")

        'Head om de kolommen te titelen
        fileExport.WriteLine("<TR CLASS=""perspagedatahead"">")
        fileExport.WriteLine("	<TH CLASS=""perspagedatatable"" WIDTH=""20%"">" & dicCaptions("ITEM") & "</TH>")
        fileExport.WriteLine("	<TH CLASS=""perspagedatatable"" WIDTH=""20%"">" & dicCaptions("DATE") & "</TH>")
        fileExport.WriteLine("	<TH CLASS=""perspagedatatable"">" & dicCaptions("PLACEDESCRIPTION") & "</TH>")
        fileExport.WriteLine("</TR>")

      End If
      fileExport.WriteLine("<TR>")
      strLabel = objFact.Label
      fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & strLabel & "</TD>")
      fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & objFact.EventDate & "</TD>")
      ' Only the place is HTML-encoded; the label and date are written exactly as clsFact returns
      ' them.
      fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & System.Net.WebUtility.HtmlEncode(objFact.EventPlace) & "</TD>")
      ' Personal event sources use "IE" plus the fact's RecId, so RecId 7 gives "IE7". A row gets
      ' a fourth cell with the link only when such a source exists; otherwise it has three cells.
      strKey = "IE" & CStr(objFact.RecId)

      cmdSource.Parameters("@Referer").Value = strKey
      dtrSource = cmdSource.ExecuteReader()
      If dtrSource.HasRows Then
        MakeSourcePage(strKey, dtrSource, strExportDir)
        fileExport.WriteLine("	<TD>" & _
        vbTab & vbTab & "<A HREF=""javascript: showSource('" & strKey & _
        "')"" TITLE=""" & dicCaptions("SOURCE4EVENT") & _
        """ STYLE=""font-family: cursive; font-size: medium; font-style: italic"">" & dicCaptions("SOURCE1STLETTER") & "</A>" & _
           vbTab & "</TD>")
      End If
      dtrSource.Close()

      fileExport.WriteLine("</TR>")
    Next
    If blnPersInfoPresent Then
      fileExport.WriteLine("</TABLE>")
    End If

    blnPrivInfoPresent = False
    'Parents
    'Parents can be erroneous.
    'Find in Fam2Child the line for the given IndiId or SpouseId...

    FamCommandText = "SELECT HusbandId, WifeId, FamId, [_FREL] AS FRel, [_MREL] AS MRel FROM Fam, " & _
      "Fam2Child WHERE Fam.Id = Fam2Child.FamId AND Fam2Child.ChildId = @IndiId"
    cmdParents2Child = New OleDb.OleDbCommand(FamCommandText, cnnFamily)
    cmdParents2Child.Parameters.Add("@IndiId", intIndiId)
    dtsParentRels = New DataSet
    Dim oleAdapterParents As OleDb.OleDbDataAdapter
    oleAdapterParents = New OleDb.OleDbDataAdapter(cmdParents2Child)
    oleAdapterParents.Fill(dtsParentRels, "parents")
    dttParentRels = dtsParentRels.Tables("parents")
    ' The PARENTS heading and table header are written once when at least one family row exists;
    ' blnPrivInfoPresent then decides the closing tag at 310.
    If dttParentRels.Rows.Count > 0 Then
      blnPrivInfoPresent = True
      fileExport.WriteLine("<BR><BR><B>" & dicCaptions("PARENTS") & ":</B>")
      fileExport.WriteLine("<HR COLOR=""BLACK"">")

      fileExport.WriteLine("<TABLE WIDTH=""100%"" CELLPADDING = ""2""  CELLSPACING=""0"" STYLE=""border-collapse: collapse;"">")

      fileExport.WriteLine("<TR CLASS=""perspagedatahead"">")
      fileExport.WriteLine("	<TH CLASS=""perspagedatatable"">" & dicCaptions("PARENT") & "</TH>")
      fileExport.WriteLine("	<TH CLASS=""perspagedatatable"">" & dicCaptions("NAME") & "</TH>")
      If blnFAMREL Or blnMOTHERREL Then
        'NOTE: the columns _FREL and _MREL must be defined in the "SELECT ...FROM table" command
        fileExport.WriteLine("	<TH CLASS=""perspagedatatable"">" & dicCaptions("RELATIONSHIP") & "</TH>")
      End If
      fileExport.WriteLine("</TR>")
    End If
    'Populate the dictionary by collecting the sometimes multiple parents data from the database.
    dictParentLookups = New clsDictionary
    'Add(key,item: key= FamId)
    For Each rowParentRel In dttParentRels.Rows
      ' Both buffers are reset per family so each dictionary entry holds only that family's rows.
      strPartnerRow = ""
      strFromOneCell = ""
      'First the HusbandId
      intMotherId = IIf(IsDBNull(rowParentRel.Item("HusbandId")), -1, rowParentRel.Item("HusbandId"))

      If intMotherId > -1 Then
        drvIndis.RowFilter = "IndiId = " & intMotherId
        ' A parent missing from dtAllIndis is shown as plain text from clsIndiInfo, or not at all
        ' when the ID is in dicEffectivelyHidden. A parent present in dtAllIndis becomes a link to
        ' their page followed by their family links.
        If drvIndis.Count = 0 Then
          'This father is not in the FamBuilder database
          If Not dicEffectivelyHidden.Contains(intMotherId) Then
            objIndiInfoHusb = New clsIndiInfo(intMotherId, drvWebSiteInfo.Item("SetupName"))
            strFromOneCell = "<TD CLASS=""perspagedatatable"" >" & objIndiInfoHusb.Name & "</TD>" & vbCrLf
          End If
        Else
          rowHusbLookup = drvIndis.Item(0)
          strFromOneCell = "	<TD CLASS=""perspagedatatable"" > <A HREF=""PersPage_" & _
            (intMotherId) & ".html"">" & _
            rowHusbLookup("Name") & "</A>&nbsp;" & Links2FamPages(dtAllIndis, intMotherId) & rowHusbLookup("Links2Info") & "</TD>" & vbCrLf
        End If

        ' A row labelled FATHER is only added when a cell was built, so a hidden parent leaves no
        ' row behind.
        If strFromOneCell <> "" Then
          strPartnerRow = strPartnerRow & "<TR>" & vbCrLf & _
                                      "	<TD CLASS=""perspagedatatable"">" & dicCaptions("FATHER") & "</TD>" & vbCrLf & _
                                      strFromOneCell
          If blnFAMREL Then
            If rowParentRel.Item("FRel") <> "" Then
              strPartnerRow = strPartnerRow & "	<TD CLASS=""perspagedatatable"" >" & "&nbsp;" & "</TD>" & vbCrLf
            Else
              strPartnerRow = strPartnerRow & "	<TD CLASS=""perspagedatatable"" >" & rowParentRel.Item("FRel") & "</TD>" & vbCrLf
            End If
          End If
          strPartnerRow = strPartnerRow & "</TR>" & vbCrLf
        End If

      End If

      strFromOneCell = ""
      'Then the WifeId
      intFatherId = IIf(IsDBNull(rowParentRel.Item("WifeId")), -1, rowParentRel.Item("WifeId"))
      If intFatherId > -1 Then
        drvIndis.RowFilter = "IndiId = " & intFatherId
        If drvIndis.Count = 0 Then
          'This mother is not in the FamBuilder database
          If Not dicEffectivelyHidden.Contains(intFatherId) Then
            objIndiInfoWife = New clsIndiInfo(intFatherId, drvWebSiteInfo.Item("SetupName"))
            strFromOneCell = "<TD CLASS=""perspagedatatable"" >" & objIndiInfoWife.Name & "</TD>" & vbCrLf
          End If
        Else
          rowWifeLookup = drvIndis.Item(0)
          strFromOneCell = "	<TD CLASS=""perspagedatatable"" > <A HREF=""PersPage_" & _
            (intFatherId) & ".html"">" & _
            rowWifeLookup("Name") & "</A>&nbsp;" & Links2FamPages(dtAllIndis, intFatherId) & rowWifeLookup("Links2Info") & "</TD>" & vbCrLf
        End If

        If strFromOneCell <> "" Then
          strPartnerRow = strPartnerRow & "<TR>" & vbCrLf & _
                                      "	<TD CLASS=""perspagedatatable"">" & dicCaptions("MOTHER") & "</TD>" & vbCrLf & _
                                      strFromOneCell
          If blnFAMREL Then
            If rowParentRel.Item("MRel") <> "" Then
              strPartnerRow = strPartnerRow & "	<TD CLASS=""perspagedatatable"" >" & "&nbsp;" & "</TD>" & vbCrLf
            Else
              strPartnerRow = strPartnerRow & "	<TD CLASS=""perspagedatatable"" >" & rowParentRel.Item("MRel") & "</TD>" & vbCrLf
            End If
          End If
          strPartnerRow = strPartnerRow & "</TR>" & vbCrLf
        End If

      End If

      'Add the pair of parents to the dictionary
      dictParentLookups.Add(rowParentRel.Item("FamId"), strPartnerRow)
    Next rowParentRel

    'Present the FamId of the Fam2Child-tab of the given indiID first
    intFamId = objIndiInfo.FAMC
    ' The family named by the person's FAMC is written first and then removed, so the loop below
    ' does not print it twice. When FAMC is -1 or not in the dictionary, every family follows the
    ' dictionary's own key order.
    If intFamId > -1 Then
      If dictParentLookups.Contains(intFamId) Then
        fileExport.Write(dictParentLookups(intFamId))
        dictParentLookups.Remove(intFamId)
      End If
    End If
    ' print remaining pairs of parents
    For Each key As String In dictParentLookups.Keys
      fileExport.Write(dictParentLookups(key))
    Next key
    ' The closing tag is written only when the table header was opened at 204.
    If blnPrivInfoPresent Then
      fileExport.Write("</TABLE>" & vbCrLf)
    End If

    ' When ShowNotes is 1, notes are always shown; when it is 0, they are shown only if privacy
    ' does not apply to this person; any other value shows none. PrintNote receives a running
    ' index starting at 1.
    If drvWebSiteInfo.Item("ShowNotes") = 1 Or _
     (drvWebSiteInfo.Item("ShowNotes") = 0 And Not objIndiInfo.PrivacyApplies) Then
      'Notes
      NoteCommandText = "SELECT NoteText FROM Indi2Note, Notes" & _
         " WHERE Indi2Note.NoteRef = Notes.NoteRef" & _
         " AND Indi2Note.IndiId = @IndiId"
      cmdNote4Indi = New OleDb.OleDbCommand(NoteCommandText, cnnFamily)
      cmdNote4Indi.Parameters.Add("@IndiId", intIndiId)
      Dim dtsNote As DataSet
      Dim dttNote As DataTable
      Dim intNoteIndex As Integer
      dtsNote = New DataSet
      Dim oleAdapterNote As OleDb.OleDbDataAdapter
      oleAdapterNote = New OleDb.OleDbDataAdapter(cmdNote4Indi)
      oleAdapterNote.Fill(dtsNote, "notes")
      dttNote = dtsNote.Tables("notes")
      intNoteIndex = 0
      For Each rowNote As DataRow In dttNote.Rows
        intNoteIndex = intNoteIndex + 1
        PrintNote("indi", intNoteIndex, rowNote.Item("NoteText"), fileExport)
      Next rowNote

      ' The closing tag is written only when at least one note was printed.
      If intNoteIndex > 0 Then
        fileExport.WriteLine("</TABLE>")
      End If
    End If

    'Partnerships

    blnPrivInfoPresent = False

    ' Returns every family in which this person is a spouse, with all Fam columns; intFamIndex
    ' numbers these families from 1 in query order.
    FamCommandText = "SELECT Fam.* FROM Spouse2Fam, Fam" & _
               " WHERE Fam.Id = Spouse2Fam.FamId" & _
               " AND SpouseId = @IndiId"
    cmdGetSpouse = New OleDb.OleDbCommand(FamCommandText, cnnFamily)
    cmdGetSpouse.Parameters.Add("@IndiId", intIndiId)

    Dim dtsFam As DataSet
    Dim dttFam As DataTable
    Dim rowFam As DataRow
    Dim intFamIndex As Integer
    Dim intSpouseId As Integer
    Dim objSpouseInfo As clsSpouseInfo
    dtsFam = New DataSet
    Dim oleAdapterFam As OleDb.OleDbDataAdapter
    oleAdapterFam = New OleDb.OleDbDataAdapter(cmdGetSpouse)
    oleAdapterFam.Fill(dtsFam, "fam")
    dttFam = dtsFam.Tables("fam")
    intFamIndex = 0
    For Each rowFam In dttFam.Rows
      strFromOneCell = ""
      intFamIndex = intFamIndex + 1

      ' If either ID is null, or this person matches neither side, there is no spouse (-1). For
      ' example, HusbandId 42 equal to intIndiId with WifeId 43 gives spouse 43.
      If IsDBNull(rowFam.Item("HusbandId")) Or IsDBNull(rowFam.Item("Wifeid")) Then
        intSpouseId = -1
      ElseIf rowFam.Item("HusbandId") = intIndiId And rowFam.Item("WifeID") > -1 Then
        intSpouseId = CInt(rowFam.Item("WifeID"))
      ElseIf rowFam.Item("WifeID") = intIndiId And rowFam.Item("HusbandId") > -1 Then
        intSpouseId = CInt(rowFam.Item("HusbandId"))
      Else
        intSpouseId = -1
      End If
      Dim lookupValue As Boolean 'indiId matches either husb or wife
      lookupValue = False
      If intSpouseId > -1 Then
        drvIndis.RowFilter = "IndiId = " & intSpouseId
        ' A spouse missing from dtAllIndis leaves strFromOneCell empty, so that family's events,
        ' notes and children are all skipped at 420.
        If drvIndis.Count > 0 Then
          Dim rowSpouse As DataRowView
          rowSpouse = drvIndis.Item(0)
          objSpouseInfo = New clsSpouseInfo(intSpouseId, rowFam.Item("Id"), drvWebSiteInfo.Item("SetupName"))
          strFromOneCell = ""

          ' The spouse is hidden when privacy applies and HideLiving is checked, or when the ID is
          ' in dicEffectivelyHidden. In either case the whole family block is skipped.
          If Not (objSpouseInfo.PrivacyApplies And _
             drvWebSiteInfo.Item("HideLiving") = CheckState.Checked) And _
             Not dicEffectivelyHidden.Contains(intSpouseId) Then
            ' The family number is printed only when the descendant heading was printed, that is,
            ' when some ancestor chain of this person had at least two entries.
            If bolPrintGreaterHeading Then
              'put in an index number
              strFromOneCell = "<BR><P STYLE=""font-style: italic"">" & intFamIndex & ". "
            Else
              strFromOneCell = "<BR><P STYLE=""font-style: italic"">"
            End If
            'place the partner name in the cell text
            strFragment = ""
            ' Family sources use "F" plus the family Id, so family 12 gives "F12". The link is
            ' placed after the partner's name.
            If drvWebSiteInfo.Item("ShowSources") Then
              'check whether there are sources present
              strKey = "F" & rowFam.Item("Id")
              cmdSource.Parameters("@Referer").Value = strKey
              dtrSource = cmdSource.ExecuteReader()
              If dtrSource.HasRows Then
                MakeSourcePage(strKey, dtrSource, strExportDir)
                strFragment = "<A HREF=""javascript: showSource('" & strKey & _
                    "')"" TITLE=""" & dicCaptions("SOURCE4FAMILY") & _
                    """ STYLE=""font-family: cursive; font-size: medium; font-style: italic"">" & dicCaptions("SOURCE1STLETTER") & "</A>"
              End If
              dtrSource.Close()
            End If
            strFromOneCell = strFromOneCell & _
              " <A HREF=""PersPage_" & intSpouseId & ".html"">" & objSpouseInfo.Name & "</A>&nbsp;" & _
              Links2FamPages(dtAllIndis, intSpouseId) & rowSpouse.Item("Links2Info") & "&nbsp;" & strFragment & "</P>" & vbCrLf
          End If
        End If
      ElseIf bolPrintGreaterHeading Then
        'Apparently this is a family in which the partner is not in the database
        strFromOneCell = "<BR>" & intFamIndex & "." & vbCrLf
      End If

      ' The PARTNERSHIPS heading is written once, before the first family that produced text. With
      ' bolPrintGreaterHeading set, a family without a spouse still yields a numbered line, and
      ' its notes and children follow under that number.
      If strFromOneCell <> "" Then
        If Not blnPrivInfoPresent Then
          blnPrivInfoPresent = True
          fileExport.WriteLine("<BR><BR><B>" & dicCaptions("PARTNERSHIPS") & ":</B>" & vbCrLf)
          fileExport.WriteLine("<HR COLOR=""BLACK"">" & vbCrLf)
        End If
        fileExport.WriteLine(strFromOneCell)
        ' Events are listed only when a spouse was found. On that path objSpouseInfo was just
        ' loaded for this family in the branch at 383.
        If intSpouseId > -1 Then  'IndiId matches either husb or wife
          blnPersInfoPresent = False
          ' Facts are walked in dictionary order, unsorted, and only FamEvents facts with a date
          ' or a place produce a row. A blank date or place becomes &nbsp;, dates pass through
          ' Cap1stLetter, and places are HTML-encoded with line breaks turned into <BR>.
          For Each key As String In objSpouseInfo.PersInfo.Keys
            objFact = CType(objSpouseInfo.PersInfo.Item(key), clsFact)

            If objFact.ItemsTable = "FamEvents" Then
              If objFact.EventDate = "" Then
                strDat = "&nbsp;"
              Else
                strDat = Cap1stLetter(objFact.EventDate)
              End If
              If objFact.EventPlace = "" Then
                strPlc = "&nbsp;"
              Else
                strPlc = System.Net.WebUtility.HtmlEncode(objFact.EventPlace)
                strPlc = Replace(strPlc, vbCrLf, "<BR>")
              End If
              If strDat <> "&nbsp;" Or strPlc <> "&nbsp;" Then
                If Not blnPersInfoPresent Then
                  blnPersInfoPresent = True
                  fileExport.WriteLine("<TABLE WIDTH=""100%"" CELLPADDING = ""2""  CELLSPACING=""0"" STYLE=""border-collapse: collapse;"">")
                  fileExport.WriteLine("<TR CLASS=""perspagedatahead"">")
                  fileExport.WriteLine("	<TH CLASS=""perspagedatatable"" WIDTH=""20%"">" & dicCaptions("EVENTDESCRIPTION") & "</TH>")
                  fileExport.WriteLine("	<TH CLASS=""perspagedatatable"" WIDTH=""20%"">" & dicCaptions("DATE") & "</TH>")
                  fileExport.WriteLine("	<TH CLASS=""perspagedatatable"">" & dicCaptions("PLACESTATUS") & "</TH>")
                  fileExport.WriteLine("</TR>")
                End If
                strLabel = objFact.Label
                fileExport.WriteLine("<TR>")
                fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & strLabel & "</TD>")
                fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & strDat & "</TD>")
                fileExport.WriteLine("	<TD CLASS=""perspagedatatable"" >" & strPlc & "</TD>")
                ' Family event sources use "FE" plus RecId; as with personal events, a fourth link
                ' cell appears only when a source exists.
                strKey = "FE" & CStr(objFact.RecId)

                cmdSource.Parameters("@Referer").Value = strKey
                dtrSource = cmdSource.ExecuteReader()
                If dtrSource.HasRows Then
                  MakeSourcePage(strKey, dtrSource, strExportDir)
                  fileExport.WriteLine("	<TD>" & _
                  vbTab & vbTab & "<A HREF=""javascript: showSource('" & strKey & _
                  "')"" TITLE=""" & dicCaptions("SOURCE4EVENT") & _
                  """ STYLE=""font-family: cursive; font-size: medium; font-style: italic"">" & dicCaptions("SOURCE1STLETTER") & "</A>" & _
                     vbTab & "</TD>")
                End If
                dtrSource.Close()

                fileExport.WriteLine("</TR>")

              End If
            End If
          Next
          If blnPersInfoPresent Then
            fileExport.WriteLine("</TABLE>")
          End If
        End If
        ' When ShowNotes is 1, family notes always show; when it is 0, neither this person nor the
        ' spouse may be under privacy. OrElse keeps objSpouseInfo unread when there is no spouse
        ' (-1).
        If drvWebSiteInfo.Item("ShowNotes") = 1 Or _
          (drvWebSiteInfo.Item("ShowNotes") = 0 And Not objIndiInfo.PrivacyApplies And _
          (intSpouseId = -1 OrElse Not objSpouseInfo.PrivacyApplies)) Then
          'Notes for the relationship (still existing or already divorced??) ...
          NoteCommandText = "SELECT NoteText FROM Fam2Note, Notes" & _
                 " WHERE Fam2Note.NoteRef = Notes.NoteRef" & _
                 " AND Fam2Note.FamId = @FamiId"
          cmdNote4Fam = New OleDb.OleDbCommand(NoteCommandText, cnnFamily)
          cmdNote4Fam.Parameters.Add("@FamiId", rowFam.Item("Id"))
          Dim dtsNote As DataSet
          Dim dttNote As DataTable
          Dim intNoteIndex As Integer

          dtsNote = New DataSet
          Dim oleAdapterNote As OleDb.OleDbDataAdapter
          oleAdapterNote = New OleDb.OleDbDataAdapter(cmdNote4Fam)
          oleAdapterNote.Fill(dtsNote, "notes")
          dttNote = dtsNote.Tables("notes")
          intNoteIndex = 0
          For Each rowNote As DataRow In dttNote.Rows
            intNoteIndex = intNoteIndex + 1
            'Note: The note itself will not be displayed; only a hyperlink to the notespage
            PrintNote("fam", intNoteIndex, rowNote.Item("NoteText"), fileExport)
          Next rowNote
          ' These four closing tags are written only when at least one family note was printed.
          If intNoteIndex > 0 Then
            fileExport.WriteLine("		</TABLE>")
            fileExport.WriteLine("	</TD>")
            fileExport.WriteLine("</TR>")
            fileExport.WriteLine("</TABLE>")
          End If

        End If

        'Child(ren)
        blnPersInfoPresent = False

        ' Children come in ChildNo order. The table opens on the first child even if that child is
        ' hidden, so a family whose children are all hidden still gets a table with no rows.
        ChildCommandText = "SELECT ChildId FROM Fam2Child" & _
                  " WHERE FamId = @FamiId ORDER BY ChildNo"
        cmdParents2Child = New OleDb.OleDbCommand(ChildCommandText, cnnFamily)
        cmdParents2Child.Parameters.Add("@FamiId", rowFam.Item("Id"))
        Dim dtsChild As DataSet
        Dim dttChild As DataTable
        Dim rowChild As DataRow
        Dim intChildId As Integer
        Dim objChildInfo As clsIndiInfo
        dtsChild = New DataSet
        Dim oleAdapterChild As OleDb.OleDbDataAdapter
        oleAdapterChild = New OleDb.OleDbDataAdapter(cmdParents2Child)
        oleAdapterChild.Fill(dtsChild, "children")
        dttChild = dtsChild.Tables("children")
        For Each rowChild In dttChild.Rows 'all children of the given family
          intChildId = CInt(rowChild.Item("ChildId"))
          If Not blnPersInfoPresent Then
            blnPersInfoPresent = True
            fileExport.WriteLine("<TABLE WIDTH=""100%"" CELLPADDING=""2"" CELLSPACING=""0"">")
          End If
          ' Children are hidden by the same rule as spouses. A Sex of "M" gives the SON caption,
          ' and any other value, including empty, gives DAUGHTER.
          objChildInfo = New clsIndiInfo(intChildId, drvWebSiteInfo.Item("SetupName"))
          If Not (objChildInfo.PrivacyApplies And _
                        drvWebSiteInfo.Item("HideLiving") = CheckState.Checked) And _
                        Not dicEffectivelyHidden.Contains(intChildId) Then
            fileExport.WriteLine("<TR>")
            fileExport.WriteLine("	<TD WIDTH=""10%""></TD>")
            If objChildInfo.Sex = "M" Then
              fileExport.WriteLine("	<TD WIDTH=""10%"">" & dicCaptions("SON") & ":</TD>") 'Son
            Else
              fileExport.WriteLine("	<TD WIDTH=""10%"">" & dicCaptions("DAUGHTER") & ":</TD>") 'Daughter
            End If

            ' The child must exist in dtAllIndis, because item 0 is read without checking the
            ' count.
            drvIndis.RowFilter = "IndiId = " & intChildId
            rowIndi = drvIndis.Item(0)
            fileExport.WriteLine("	<TD WIDTH=""35%"">" & " <A HREF=""PersPage_" & _
            intChildId & ".html"">" & objChildInfo.Name & "</A>&nbsp;" & Links2FamPages(dtAllIndis, intChildId) & rowIndi.Item("Links2Info") & "</TD>")
            ' Without a Birth fact an empty cell is written, so every child row keeps four cells.
            If Not objChildInfo.Birth Is Nothing Then
              fileExport.WriteLine("	<TD>" & dicCaptions("BORN") & ": " & objChildInfo.Birth.EventDate & "</TD>")
            Else
              fileExport.WriteLine("	<TD>&nbsp;</TD>")
            End If
            fileExport.WriteLine("</TR>")
          End If
        Next rowChild
        If blnPersInfoPresent Then
          fileExport.WriteLine("</TABLE>")
        End If
      End If
    Next rowFam

    'Web addresses
    WebAddrCommandText = "SELECT * FROM WebAddr WHERE Id = @IndiId"
    ' Contact data comes from WebAddr, keyed by this person's Id, and only the first row is read.
    ' The section and its table are written only when that row exists.
    cmdWebAddress = New OleDb.OleDbCommand(WebAddrCommandText, cnnFamily)
    cmdWebAddress.Parameters.Add("@IndiId", intIndiId)
    dtrWebAddress = cmdWebAddress.ExecuteReader()
    If dtrWebAddress.Read() Then
      fileExport.WriteLine("<BR><B>" & dicCaptions("CONTACTINFO") & ":</B>")
      fileExport.WriteLine("<HR COLOR=""BLACK"">")
      fileExport.WriteLine("<TABLE WIDTH=""80%"" CELLPADDING=""2"" CELLSPACING=""0"">")

      If dtrWebAddress.Item("Email1") <> "" Then
        fileExport.WriteLine("<TR>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine(vbTab & vbTab & dicCaptions("EMAIL") & ":")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine("<A HREF=""mailto:" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("Email1")) & """>" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("Email1")) & "</A>")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("</TR>")
      End If
      If dtrWebAddress.Item("Email2") <> "" Then
        fileExport.WriteLine("<TR>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine(vbTab & vbTab & dicCaptions("EMAIL") & ":")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine("<A HREF=""mailto:" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("Email2")) & """>" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("Email2")) & "</A>")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("</TR>")
      End If

      If dtrWebAddress.Item("WebPage") <> "" Then
        fileExport.WriteLine("<TR>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine(vbTab & vbTab & dicCaptions("WEBADDRESS") & ":")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("	<TD>")
        fileExport.WriteLine("<A HREF=""http://" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("WebPage")) & """ TARGET=""_blank"">http://" & System.Net.WebUtility.HtmlEncode(dtrWebAddress.Item("WebPage")) & "</A>")
        fileExport.WriteLine("	</TD>")
        fileExport.WriteLine("</TR>")
      End If
      fileExport.WriteLine("</TABLE>")
    End If
    ' The reader is closed whether or not a row was found, so the connection is free for other
    ' commands.
    dtrWebAddress.Close()

    ' Closing the writer ends the page and flushes it to disk.
    fileExport.WriteLine("</BODY>")
    fileExport.WriteLine("</HTML>")
    fileExport.Close()

  End Sub

End Module
