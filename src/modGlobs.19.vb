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
