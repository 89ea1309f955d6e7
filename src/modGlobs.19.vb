Partial Module modGlobs

    ''' <summary>
    ''' Builds the web site of the setup into its WebPageFolder; the wizard's Finish calls it. The
    ''' pages of an earlier build are deleted first, and index.html is written last, so a build that
    ''' stops (Cancel, a family-less tree head) leaves no index.html.
    ''' </summary>
    Public Sub BuildWebSite(ByVal strSetupName As String)
        Dim drvCaller As DataRowView = drvWebSiteInfo
        Dim ftList() As FamTree
        Dim dtTrees, dtAllIndis As DataTable
        Dim drRow As DataRow
        Dim strExportDir, strFile, strPrefix As String
        Dim swTree As IO.StreamWriter
        Dim colAncestors As Collection
        Dim intRc, i As Integer
        Dim blnThereArePictures As Boolean

        blnCancelProcess = False
        frmProgressInst = New frmProgress
        frmProgressInst.Text = "Creating Web Pages"
        frmProgressInst.Show()
        Try
            ' The writers read the setup through drvWebSiteInfo and these globals.
            drvWebSiteInfo = ReadSetupRows("SELECT * FROM WebSiteInfo WHERE SetupName = @SetupName", strSetupName).DefaultView(0)
            intGensOnpage = drvWebSiteInfo("MaxGenOnPage")
            intMaxTotalGens = drvWebSiteInfo("MaxTotalGens")
            intHideLiving = drvWebSiteInfo("HideLiving")
            intMaxPrivacyAge = drvWebSiteInfo("MaxPrivacyAge")
            ' The table holds OLE colours; the pages want RRGGBB.
            strCellFg = (ColorTranslator.FromOle(drvWebSiteInfo("CellFg")).ToArgb() And &HFFFFFF).ToString("X6")
            strCellBg = (ColorTranslator.FromOle(drvWebSiteInfo("CellBg")).ToArgb() And &HFFFFFF).ToString("X6")
            strBgColor = "transparent"

            ' The hidden people, with the spouses and offspring of those hidden with them; the file
            ' pages read them from EffectivelyHidden.
            dicEffectivelyHidden = New clsStringDictionary
            For Each drRow In ReadSetupRows("SELECT IndiId, WithOffspring FROM HiddenIndis WHERE SetupId = @SetupId", drvWebSiteInfo("SetupId")).Rows
                dicEffectivelyHidden.Item(CStr(drRow("IndiId"))) = CStr(drRow("IndiId"))
                If drRow("WithOffspring") Then HideSpouseAndChildren(dicEffectivelyHidden, CInt(drRow("IndiId")))
            Next
            SetupCommand("DELETE FROM EffectivelyHidden").ExecuteNonQuery()
            For Each strFile In dicEffectivelyHidden.Keys
                SetupCommand("INSERT INTO EffectivelyHidden (DbId, IndiId) VALUES (@IndiId, @IndiId)", strFile).ExecuteNonQuery()
            Next
            ' Indi2Page records where each person is placed in this build's trees.
            SetupCommand("DELETE FROM Indi2Page").ExecuteNonQuery()
            daIndi2Page = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM Indi2Page", cnnFamily))
            cbIndi2Page = New OleDb.OleDbCommandBuilder(daIndi2Page)
            ReadIndi2PageTable()

            strExportDir = Trim(drvWebSiteInfo("WebPageFolder"))
            IO.Directory.CreateDirectory(strExportDir & "\graphics")
            UnReadOnlyOutputDir(strExportDir)
            For Each strFile In IO.Directory.GetFiles(strExportDir, "*.htm*")
                IO.File.Delete(strFile)
            Next
            For Each strFile In IO.Directory.GetFiles(strGraphicsDir)
                IO.File.Copy(strFile, strExportDir & "\graphics\" & IO.Path.GetFileName(strFile), True)
            Next
            ' The name StandardHtmls gives the emblem on main.html.
            IO.File.WriteAllBytes(strExportDir & "\emblem." & drvWebSiteInfo("EmblemFileType"), drvWebSiteInfo("EmblemPicture"))

            dtTrees = ReadSetupRows("SELECT * FROM TreeHeads WHERE SetupName = @SetupName ORDER BY TreeNumber", strSetupName)
            ReDim ftList(dtTrees.Rows.Count - 1)
            For i = 0 To UBound(ftList)
                With ftList(i)
                    .lngTreeHeadId = dtTrees.Rows(i)("TreeHeadId")
                    .strTreeHeadName = Trim(dtTrees.Rows(i)("TreeHeadName"))
                    .strGenDisplayType = Trim(dtTrees.Rows(i)("GenDisplayType"))
                    .intTreeNumber = dtTrees.Rows(i)("TreeNumber")
                    .intIconNo = dtTrees.Rows(i)("IconNo")
                End With
            Next

            For Each ftTree As FamTree In ftList
                intTreeNumber = ftTree.intTreeNumber
                lngTreeHeadId = ftTree.lngTreeHeadId
                strSelectedIndiName = ftTree.strTreeHeadName
                strTreeIconFile = "graphics/icons_tree_" & Format(ftTree.intIconNo, "00") & ".gif"
                ' Duplicates and page owners are counted within one tree.
                dicUniqueIds = New clsDictionary
                colPageOwnerIds = New Collection
                colPageOwnerNames = New Collection
                colAncestors = New Collection
                ShowBuildStep("Writing family tree of:", ftTree.strTreeHeadName)
                Select Case ftTree.strGenDisplayType
                    Case "Descendant Tree"
                        strPrefix = "DescTree"
                    Case "CollapsiTree"
                        strPrefix = "CTree"
                    Case Else
                        strPrefix = initGenDisplayType
                End Select
                swTree = New IO.StreamWriter(strExportDir & "\" & strPrefix & "_" & intTreeNumber & "_" & lngTreeHeadId & ".html")
                Select Case strPrefix
                    Case "DescTree"
                        intRc = MakeDescTree(lngTreeHeadId, 1, swTree, True, strExportDir, Nothing, 0, 0, 0, ftTree.strTreeHeadName, colAncestors)
                    Case "CTree"
                        intRc = MakeCollapsiTree(lngTreeHeadId, 1, swTree, strExportDir, colAncestors)
                    Case Else
                        intRc = MakeOutline(lngTreeHeadId, 1, swTree, True, strExportDir, colAncestors)
                        WriteOutlineBottom(swTree)
                End Select
                swTree.Close()
                If intRc <> 0 Then Exit Sub
            Next
            BuildTreeList(strExportDir, ftList)

            ' A person's rows with an ancestor chain come first: PersonalPage lists the lines of
            ' descent until the first row without one.
            dtAllIndis = ReadSetupRows("SELECT Indi2Page.*, TreeHeads.TreeHeadName, TreeHeads.IconNo FROM Indi2Page " & _
                "LEFT JOIN TreeHeads ON Indi2Page.TreeNumber = TreeHeads.TreeNumber ORDER BY Indi2Page.AncestorChain DESC")
            ShowBuildStep("Writing the index of names", "")
            BuildIndexOfNames(strExportDir, dtAllIndis)
            If drvWebSiteInfo("PersPages") = CheckState.Checked Then
                For Each drRow In dtAllIndis.DefaultView.ToTable(True, "IndiId").Rows
                    ShowBuildStep("Writing personal page of:", dtAllIndis.Select("IndiId = " & drRow("IndiId"))(0)("Name"))
                    If blnCancelProcess Then Exit Sub
                    PersonalPage(drRow("IndiId"), strExportDir, Links2FamPages(dtAllIndis, drRow("IndiId")), dtAllIndis)
                Next
            End If
            ShowBuildStep("Writing the pages of the files", "")
            blnThereArePictures = MakePicturePages(strExportDir, dtAllIndis)
            If blnCancelProcess Then Exit Sub
            StandardHtmls(strExportDir, ftList, blnThereArePictures)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Creating Web Pages")
        Finally
            frmProgressInst.Close()
            drvWebSiteInfo = drvCaller
        End Try
    End Sub

    ''' <summary>
    ''' Writes the index of names: one entry per person placed in the trees (the Indi2Page rows of
    ''' this build), sorted by Name4Index, with links to each of the person's places. With
    ''' IndexByFirstLetters a page for each first letter, each headed by links to all of them. The
    ''' first page is IndexOfNames.html either way: topright.html links to it.
    ''' </summary>
    Private Sub BuildIndexOfNames(ByVal strExportDir As String, ByVal dtAllIndis As DataTable)
        Dim lstLetters As New List(Of String)
        Dim lstRows As New List(Of String)
        Dim strName, strLetter, strLetterLinks, strPages() As String
        Dim intIndiId As Integer = -1
        Dim i As Integer
        Dim swIndex As IO.StreamWriter

        ' A person's rows sort together; the first of them gives the entry.
        For Each drvPlace As DataRowView In New DataView(dtAllIndis, "", "Name4Index, IndiId", DataViewRowState.CurrentRows)
            If drvPlace("IndiId") = intIndiId Then Continue For
            intIndiId = drvPlace("IndiId")
            strName = Trim(drvPlace("Name4Index"))
            strLetter = IIf(drvWebSiteInfo("IndexByFirstLetters"), UCase(Left(strName, 1)), "")
            i = lstLetters.IndexOf(strLetter)
            If i < 0 Then
                lstLetters.Add(strLetter)
                lstRows.Add("")
                i = lstLetters.Count - 1
            End If
            lstRows(i) = lstRows(i) & "<TR><TD>" & strName & "</TD><TD>" & drvPlace("AfterName") & "</TD><TD>" _
                & Links2FamPages(dtAllIndis, intIndiId) & "</TD></TR>" & vbCrLf
        Next
        If lstLetters.Count = 0 Then
            lstLetters.Add("")
            lstRows.Add("")
        End If

        ReDim strPages(lstLetters.Count - 1)
        strLetterLinks = ""
        For i = 0 To lstLetters.Count - 1
            strPages(i) = "IndexOfNames" & IIf(i = 0, "", "_" & (i + 1)) & ".html"
            If lstLetters.Count > 1 Then strLetterLinks = strLetterLinks & "<A HREF=""" & strPages(i) & """>" & lstLetters(i) & "</A> "
        Next
        For i = 0 To lstLetters.Count - 1
            swIndex = New IO.StreamWriter(strExportDir & "\" & strPages(i))
            swIndex.WriteLine("<HTML>" & vbCrLf & "<HEAD>" & vbCrLf & "<META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html; charset=utf-8"">")
            swIndex.WriteLine("<TITLE>" & dicCaptions("INDEXOFNAMES") & "</TITLE>" & vbCrLf & "</HEAD>" & vbCrLf & "<BODY>")
            swIndex.WriteLine("<FONT FACE=""" & Trim(drvWebSiteInfo("FontFamily")) & """>" & vbCrLf & "<H3>" & Trim(dicCaptions("INDEXOFNAMES") & " " & lstLetters(i)) & "</H3>")
            swIndex.WriteLine("<P>" & strLetterLinks & "</P>" & vbCrLf & "<TABLE CELLPADDING=""3"" CELLSPACING=""0"">")
            swIndex.Write(lstRows(i))
            swIndex.WriteLine("</TABLE>" & vbCrLf & "</FONT>" & vbCrLf & "</BODY>" & vbCrLf & "</HTML>")
            swIndex.Close()
        Next
    End Sub

    Private Sub ShowBuildStep(ByVal strStep As String, ByVal strName As String)
        With frmProgressInst
            .lblWhatsOn.Text = strStep
            .ShowNameUpperRow(strName)
            .lblRow2Prefix.Text = ""
            .lblNewsFlash.Text = ""
            .lblNewsFlash.Visible = True
            .prbProgress.Visible = False
            .Refresh()
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A statement of the build on the family file, with at most one parameter (used at each of
    ''' its places).
    ''' </summary>
    Private Function SetupCommand(ByVal strSQL As String, Optional ByVal objValue As Object = Nothing) As OleDb.OleDbCommand
        SetupCommand = New OleDb.OleDbCommand(strSQL, cnnFamily)
        If objValue IsNot Nothing Then SetupCommand.Parameters.Add("@Value", objValue)
    End Function

    Private Function ReadSetupRows(ByVal strSQL As String, Optional ByVal objValue As Object = Nothing) As DataTable
        Dim dsRead As New DataSet
        Dim daRead As New OleDb.OleDbDataAdapter(SetupCommand(strSQL, objValue))
        daRead.Fill(dsRead, "rows")
        Return dsRead.Tables("rows")
    End Function

End Module
