Imports FamiliaBuilder

''' <summary>
''' Web site setups (frmSetups, frmNewSetup) and the site wizard (frmSiteWizard), on a family file
''' with the people of a small GEDCOM imported by the program's own code.
''' </summary>
Public Class WizardTests
    Inherits FormsTest

    <Fact>
    Public Sub SetupsNewCopyRenameDelete()
        ' SetupsWithPeople gives each test its own family file, named by the argument, so the
        ' setup rows asserted below start from the Default setup alone.
        Dim frmS As frmSetups = SetupsWithPeople("setups")
        ' New: a name with a hyphen and a taken name are refused; a copy of Default is made and
        ' its wizard left with Cancel.
        Using ans As New DialogAnswerer(Nothing, Nothing, "Yes")
            ' The answerer passes each form that opens to OnForm; three answers are supplied and
            ' three messages are asserted once New returns, one for each name tried.
            ans.OnForm = Function(frm)
                             If TypeOf frm Is frmNewSetup Then
                                 Dim frmNS As frmNewSetup = frm
                                 ' Later posts the clicks to frmNewSetup's message loop, so they
                                 ' run after the form is up, and the message boxes that each OK
                                 ' raises can be answered while the loop turns.
                                 Later(frm, Sub()
                                                ' The names are tried in order: "Smith-Jones" is
                                                ' refused for its hyphen and "default" for matching
                                                ' Default despite the case, so only "Smith" gets
                                                ' through. The clone box is ticked before every try,
                                                ' so the accepted name makes a copy of Default.
                                                For Each strName As String In {"Smith-Jones", "default", "Smith"}
                                                    frmNS.chkClone.Checked = True
                                                    frmNS.txtSetupName.Text = strName
                                                    frmNS.cmdOK.PerformClick()
                                                Next
                                            End Sub)
                             Else
                                 ' Any form other than frmNewSetup is the wizard opened for the
                                 ' copy; cmdNav(1) leaves it, and the asserts after the block show
                                 ' the copy is kept anyway.
                                 Later(frm, Sub() CType(frm, frmSiteWizard).cmdNav(1).PerformClick())
                             End If
                             Return True
                         End Function
            frmS.cmdNew.PerformClick()
            Assert.Equal(3, ans.Messages.Count)
        End Using
        Assert.Equal({"Default", "Smith"}, SetupNames())
        ' The copy duplicates Default's rows: 6 SelectedItems rows per setup gives 2 × 6 = 12, and
        ' one TreeHeads row each gives 2.
        Assert.Equal(2 * 6, Sql("SELECT COUNT(*) FROM SelectedItems"))
        Assert.Equal(2, Sql("SELECT COUNT(*) FROM TreeHeads"))
        ' Rename the new one, delete the first one.
        Using ans As New DialogAnswerer("Yes")
            ' Rename opens a small form with exactly one TextBox, and Single throws if there are
            ' more. Delete asks for confirmation, which is the one message answered Yes.
            ans.OnForm = Function(frm)
                             frm.Controls.OfType(Of TextBox).Single().Text = "Jones"
                             frm.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                             Return True
                         End Function
            ' The list is in the order asserted above, Default then Smith, so index 1 renames
            ' Smith to Jones and index 0 then deletes Default.
            frmS.lbxSetups.SelectedIndex = 1
            frmS.cmdRename.PerformClick()
            frmS.lbxSetups.SelectedIndex = 0
            frmS.cmdDelete.PerformClick()
            Assert.Equal(1, ans.Messages.Count)
        End Using
        Assert.Equal({"Jones"}, SetupNames())
        ' The rename is carried into WebSiteInfo, and Default's TreeHeads rows leave with it, so
        ' every remaining tree belongs to Jones.
        Assert.Equal("Jones", Sql("SELECT SetupName FROM WebSiteInfo"))
        Assert.Equal(0, Sql("SELECT COUNT(*) FROM TreeHeads WHERE SetupName <> 'Jones'"))
        ' Delete is disabled once a single setup remains, so the last one can't be removed.
        Assert.False(frmS.cmdDelete.Enabled)
        frmS.Close()
    End Sub

    ''' <summary>
    ''' Builds a setup through the wizard, from the name through Finish, then checks that Edit/Run
    ''' loads back exactly what was stored and that Cancel after a change stores nothing.
    ''' </summary>
    <Fact>
    Public Sub NewSetupMadeInTheWizardComesBackOnEdit()
        Dim frmS As frmSetups = SetupsWithPeople("wizard")
        Dim strLoc As String = IO.Path.GetDirectoryName(strFamFilePathName)
        ' Filled inside the posted actions and read only after the Using block closes, when the
        ' wizard has gone.
        Dim strSeen As String = ""
        Using ans As New DialogAnswerer()
            ans.OnForm = Function(frm)
                             If TypeOf frm Is frmNewSetup Then
                                 Later(frm, Sub()
                                                CType(frm, frmNewSetup).txtSetupName.Text = "Smith"
                                                CType(frm, frmNewSetup).cmdOK.PerformClick()
                                            End Sub)
                             ElseIf TypeOf frm Is frmPeople Then
                                 ' The index picker is answered by typing a name; "Smith, J"
                                 ' selects John Smith, who comes back as "Smith,  John" with two
                                 ' spaces.
                                 CType(frm, frmPeople).txtName.Text = "Smith, J"
                                 CType(frm, frmPeople).cmdOK.PerformClick()
                             Else
                                 ' Every other form here is taken to be the wizard; the cast
                                 ' throws if it isn't.
                                 Dim wiz As frmSiteWizard = frm
                                 Later(frm, Sub()
                                                ' Four cmdNav(4) clicks move from the opening page
                                                ' to Step 4. The language is set after the first
                                                ' click, the tree head after the second and the
                                                ' folder after the third.
                                                wiz.cmdNav(4).PerformClick()
                                                wiz.cboTongues.SelectedValue = "es"
                                                wiz.cmdNav(4).PerformClick()
                                                wiz.tabDisplayOptions.SelectedIndex = 2
                                                wiz.cmdEdit.PerformClick()
                                                wiz.cmdIndex.PerformClick()
                                                wiz.cmdNav(4).PerformClick()
                                                wiz.txtWebPageFolderLoc.Text = strLoc
                                                wiz.txtWebPageFolderName.Text = "site"
                                                wiz.cmdNav(4).PerformClick()
                                                strSeen = wiz.Text
                                                ' cmdNav(5) is Finish, which is enabled only on the
                                                ' last step, so the caption is captured just before
                                                ' it.
                                                wiz.cmdNav(5).PerformClick()
                                            End Sub)
                             End If
                             Return True
                         End Function
            frmS.cmdNew.PerformClick()
            Assert.Empty(ans.Messages)
        End Using
        Assert.Equal("Create Web Pages Wizard - Smith - Step 4", strSeen)
        ' Edit/Run shows what Finish stored.
        Using ans As New DialogAnswerer()
            ans.OnForm = Function(frm)
                             Dim wiz As frmSiteWizard = frm
                             ' cboTongues shows the language's name ("Español" for "es"), and the
                             ' site title default comes in that language. The folder label joins
                             ' the location and the name with a backslash.
                             strSeen = wiz.cboTongues.Text & "|" & wiz.txtSiteTitle.Text & "|" & wiz.dtgTreeHeads(0, 0) & "|" & wiz.txtTreeHeadId.Text & "|" & wiz.lblWebPageFolder.Text
                             ' Leaving without a change asks nothing, which is why no messages are
                             ' expected.
                             wiz.cmdNav(1).PerformClick()
                             Return True
                         End Function
            frmS.cmdEditRun.PerformClick()
            Assert.Empty(ans.Messages)
        End Using
        Assert.Equal("Español|Nuestra historia familiar|Smith,  John|1|" & strLoc & "\site", strSeen)
        ' Cancel after a change asks, and leaves the setup as it was.
        Using ans As New DialogAnswerer("Yes")
            ans.OnForm = Function(frm)
                             Dim wiz As frmSiteWizard = frm
                             ' Changing the language and then leaving raises the one question,
                             ' answered Yes.
                             Later(frm, Sub()
                                            wiz.cmdNav(4).PerformClick()
                                            wiz.cboTongues.SelectedValue = "nl"
                                            wiz.cmdNav(1).PerformClick()
                                        End Sub)
                             Return True
                         End Function
            frmS.cmdEditRun.PerformClick()
            Assert.Single(ans.Messages)
        End Using
        ' No pending changes in dtWebSiteInfo plus the stored "es" show the Cancel rolled the edit
        ' back in memory and in the file.
        Assert.Null(dtWebSiteInfo.GetChanges())
        Assert.Equal("es", Sql("SELECT Tongue FROM WebSiteInfo WHERE SetupName = 'Smith'"))
        frmS.Close()
    End Sub

    ''' <summary>
    ''' Changes the trees, the items to include, the hidden individuals and the page style in a
    ''' single session, saves, and then checks on a fresh Edit/Run that each of them was stored.
    ''' </summary>
    <Fact>
    Public Sub DisplayOptionsAreSavedAndComeBack()
        Dim frmS As frmSetups = SetupsWithPeople("options")
        Dim strSeen As String = ""
        ' Yes: delete the first (headless) tree.
        Using ans As New DialogAnswerer("Yes")
            ans.OnForm = Function(frm)
                             If TypeOf frm Is frmPeople Then
                                 CType(frm, frmPeople).txtName.Text = "Smith, J"
                                 CType(frm, frmPeople).cmdOK.PerformClick()
                             ElseIf TypeOf frm Is frmItems2Include Then
                                 Dim frmI As frmItems2Include = frm
                                 Later(frm, Sub()
                                                ' Item 6 of the full list is moved across, making 7
                                                ' selected items, and its options set the text after
                                                ' it to ";", which is read back as "7:Birth;".
                                                frmI.lvFullList.Items(6).Selected = True
                                                frmI.cmdL2R.PerformClick()
                                                frmI.cmdOptions.PerformClick()
                                                frmI.cmdOK.PerformClick()
                                            End Sub)
                             ElseIf TypeOf frm Is frmI2IOptions Then
                                 CType(frm, frmI2IOptions).cboAftItem.Text = ";"
                                 CType(frm, frmI2IOptions).cmdOk.PerformClick()
                             ElseIf TypeOf frm Is frmHideIndis Then
                                 Dim frmH As frmHideIndis = frm
                                 ' Position 2 of the index is Peter Smith (Mary Brown, John Smith,
                                 ' Peter Smith); he is hidden with his offspring, and that row
                                 ' comes back as "3,Smith,  Peter,,,Yes,3_1".
                                 frmH.BindingContext(dtIndex).Position = 2
                                 frmH.cmdHideWithOffspring.PerformClick()
                                 frmH.cmdOK.PerformClick()
                             ElseIf TypeOf frm Is frmWebBrowser Then
                                 ' The sample page's text is read from the browser control's first
                                 ' child.
                                 strSeen = CType(frm, frmWebBrowser).webWindow.Controls(0).Text
                                 CType(frm, frmWebBrowser).cmdClose.PerformClick()
                             Else
                                 Dim wiz As frmSiteWizard = frm
                                 Later(frm, Sub()
                                                ' Two clicks reach Step 2. A second tree is added
                                                ' with John Smith as its head and applied, then
                                                ' cmdNav(2) saves while the wizard stays open.
                                                wiz.cmdNav(4).PerformClick()
                                                wiz.cmdNav(4).PerformClick()
                                                wiz.tabDisplayOptions.SelectedIndex = 2
                                                wiz.cmdAdd.PerformClick()
                                                wiz.cmdIndex.PerformClick()
                                                wiz.cmdApply.PerformClick()
                                                wiz.cmdNav(2).PerformClick()
                                                wiz.cmdEdit.PerformClick()
                                                ' Setting SelectedIndex in code doesn't push the
                                                ' value into the bound row, so Leave writes both
                                                ' combos before Apply. Index 2 and index 7 come back
                                                ' as "CollapsiTree" and "7".
                                                wiz.cboDispTypes.SelectedIndex = 2
                                                wiz.fraTreeDescr.Controls.OfType(Of ImageCombo).Single().SelectedIndex = 7
                                                Leave(wiz.cboDispTypes)
                                                Leave(wiz.fraTreeDescr.Controls.OfType(Of ImageCombo).Single())
                                                wiz.cmdApply.PerformClick()
                                                ' Position 0 is Default's tree, which has no head;
                                                ' its delete asks the one question of this block,
                                                ' answered Yes.
                                                wiz.BindingContext(dvTreeHeads).Position = 0
                                                wiz.cmdDelete.PerformClick()
                                                wiz.chkPersPage.Checked = True
                                                Leave(wiz.chkPersPage)
                                                wiz.tabDisplayOptions.SelectedIndex = 4
                                                wiz.cmdSelectItems.PerformClick()
                                                wiz.cmdHideIndis.PerformClick()
                                                wiz.tabDisplayOptions.SelectedIndex = 6
                                                wiz.cboPageStyle.SelectedIndex = 2
                                                Leave(wiz.cboPageStyle)
                                                wiz.cmdSample.PerformClick()
                                                ' Saving before leaving means cmdNav(1) finds
                                                ' nothing unsaved to ask about, so only the delete
                                                ' question is counted.
                                                wiz.cmdNav(2).PerformClick()
                                                wiz.cmdNav(1).PerformClick()
                                            End Sub)
                             End If
                             Return True
                         End Function
            frmS.cmdEditRun.PerformClick()
            Assert.Single(ans.Messages)
        End Using
        Assert.Contains("A sample of the Light Metal page style.", strSeen)
        ' Edit/Run shows what Save stored.
        Using ans As New DialogAnswerer()
            ans.OnForm = Function(frm)
                             Dim wiz As frmSiteWizard = frm
                             ' These rows are read from the shared tables the wizard loaded for
                             ' this Edit/Run, so they show what the earlier save stored.
                             strSeen = String.Join("|", dtTreeHeads.Rows(0).ItemArray.Take(4)) & "|" & wiz.chkPersPage.Checked & "|" & wiz.cboPageStyle.Text & "|" &
                                 dtSelectedItems.Rows.Count & ":" & dtSelectedItems.Rows(6)("Label").Trim() & dtSelectedItems.Rows(6)("AfterItem").Trim() & "|" &
                                 String.Join(",", dtHiddenIndis.Rows(0).ItemArray)
                             wiz.cmdNav(1).PerformClick()
                             Return True
                         End Function
            frmS.cmdEditRun.PerformClick()
        End Using
        Assert.Equal("Smith,  John|CollapsiTree|1|7|True|LightMetal|7:Birth;|3,Smith,  Peter,,,Yes,3_1", strSeen)
        frmS.Close()
    End Sub

    ''' <summary>
    ''' Checks that Step 2 can't be left while a tree lacks a head, and that Finish and the accept
    ''' button follow the step.
    ''' </summary>
    <Fact>
    Public Sub StepThreeNeedsAHeadForEveryTree()
        Dim frmS As frmSetups = SetupsWithPeople("steps")
        ' The wizard opens on an existing setup and is shown modeless, so the test clicks it
        ' directly with no Later.
        strWizardCaller = "Edit"
        Dim wiz As New frmSiteWizard
        wiz.Show(frmS)
        Using ans As New DialogAnswerer()
            ans.OnForm = Function(frm)
                             CType(frm, frmPeople).txtName.Text = "Brown"
                             CType(frm, frmPeople).cmdOK.PerformClick()
                             Return True
                         End Function
            wiz.cmdNav(4).PerformClick()
            wiz.cmdNav(4).PerformClick()
            ' The Default tree has no head: its tab is shown.
            wiz.tabDisplayOptions.SelectedIndex = 6
            ' Going on from a tree whose head is missing gives the first message and moves the
            ' tabs back to tab 2, the trees tab.
            wiz.cmdNav(4).PerformClick()
            Assert.Equal(2, wiz.tabDisplayOptions.SelectedIndex)
            Assert.EndsWith("Step 2", wiz.Text)
            ' A tree being edited is applied first, and still has none.
            wiz.cmdEdit.PerformClick()
            ' With an edit open, going on first applies it; the tree still has no head, so the
            ' second message comes and Apply stays enabled.
            wiz.cmdNav(4).PerformClick()
            Assert.EndsWith("Step 2", wiz.Text)
            Assert.True(wiz.cmdApply.Enabled)
            ' With its head from the index it goes on; Finish only on the last step.
            wiz.cmdIndex.PerformClick()
            wiz.cmdNav(4).PerformClick()
            Assert.EndsWith("Step 3", wiz.Text)
            Assert.Equal("Brown,  Mary", dtTreeHeads.Rows(0)("TreeHeadName"))
            ' Finish stays disabled until the last step, where it takes over as AcceptButton;
            ' going back with cmdNav(3) returns both to Next.
            Assert.False(wiz.cmdNav(5).Enabled)
            wiz.cmdNav(4).PerformClick()
            Assert.True(wiz.cmdNav(5).Enabled)
            Assert.Same(wiz.cmdNav(5), wiz.AcceptButton)
            wiz.cmdNav(3).PerformClick()
            Assert.False(wiz.cmdNav(5).Enabled)
            Assert.Same(wiz.cmdNav(4), wiz.AcceptButton)
            Assert.Equal(2, ans.Messages.Count)
            Assert.StartsWith("You have not yet selected a tree head", ans.Messages(0))
            Assert.StartsWith("You have not yet selected the tree head", ans.Messages(1))
        End Using
        wiz.Close()
        frmS.Close()
    End Sub

    ''' <summary>
    ''' Checks that Cancel drops only the tree being added or the edit in hand, leaving trees
    ''' already applied as they were.
    ''' </summary>
    <Fact>
    Public Sub CancelDropsOnlyTheTreeBeingAddedOrTheEditInHand()
        Dim frmS As frmSetups = SetupsWithPeople("cancel")
        strWizardCaller = "Edit"
        Dim wiz As New frmSiteWizard
        wiz.Show(frmS)
        Using ans As New DialogAnswerer()
            ' Each index pick takes the next name: Brown for Default's tree, "Smith, J" for the
            ' added tree, and "Smith, P" for the edit that is cancelled.
            Dim quNames As New Queue(Of String)({"Brown", "Smith, J", "Smith, P"})
            ans.OnForm = Function(frm)
                             CType(frm, frmPeople).txtName.Text = quNames.Dequeue()
                             CType(frm, frmPeople).cmdOK.PerformClick()
                             ' Not kept as answered: the index is shown again before the answerer looks.
                             Return False
                         End Function
            wiz.cmdNav(4).PerformClick()
            wiz.cmdNav(4).PerformClick()
            wiz.tabDisplayOptions.SelectedIndex = 2
            wiz.cmdEdit.PerformClick()
            wiz.cmdIndex.PerformClick()
            wiz.cmdApply.PerformClick()
            wiz.cmdAdd.PerformClick()
            wiz.cmdIndex.PerformClick()
            wiz.cmdApply.PerformClick()
            wiz.cmdAdd.PerformClick()
            ' This Cancel drops the second tree being added before any head was picked, so no name
            ' is taken for it.
            wiz.cmdCancel.PerformClick()
            wiz.cmdEdit.PerformClick()
            wiz.cmdIndex.PerformClick()
            ' Cancelling the edit keeps Mary Brown as Default's head instead of Peter Smith, and
            ' cmdNav(2) then saves the two applied trees.
            wiz.cmdCancel.PerformClick()
            wiz.cmdNav(2).PerformClick()
            Assert.Empty(ans.Messages)
        End Using
        Assert.Equal({"Brown,  Mary", "Smith,  John"}, Query("SELECT TreeHeadName FROM TreeHeads ORDER BY TreeNumber").Rows.Cast(Of DataRow)().Select(Function(dr) dr(0).ToString.Trim()))
        wiz.Close()
        frmS.Close()
    End Sub

    <Fact>
    Public Sub EveryLanguageHasTheCaptionsOfEnglish()
        Using wiz As New frmSiteWizard
            ' English sets the reference: more than 170 caption keys, sorted so the order they
            ' load in doesn't matter.
            wiz.LoadLanguage("en")
            Dim strKeys As String() = dicCaptions.Keys.Cast(Of String).OrderBy(Function(k) k).ToArray()
            Assert.True(strKeys.Length > 170)
            For Each strCode As String In {"es", "nl", "pt"}
                wiz.LoadLanguage(strCode)
                ' Each other language must load exactly the same key set; a missing key or an
                ' extra key fails.
                Assert.Equal(strKeys, dicCaptions.Keys.Cast(Of String).OrderBy(Function(k) k).ToArray())
            Next
        End Using
    End Sub

    ''' <summary>Runs a form's actions from its message loop, where the dialogs they open can be answered.</summary>
    Private Shared Sub Later(frm As Form, act As Action)
        ' BeginInvoke returns at once, so the caller can go on into ShowDialog, and the action
        ' runs later on the form's thread, inside that dialog's message loop.
        frm.BeginInvoke(act)
    End Sub

    ''' <summary>What leaving a control does: its value goes to the field it is bound to.</summary>
    Private Shared Sub Leave(ctl As Control)
        ' Only the first binding is written, which is enough for controls bound to a single field.
        ctl.DataBindings(0).WriteValue()
    End Sub

    Private Shared Function SetupNames() As String()
        ' The names come in the view's order, trimmed because the stored values can carry trailing
        ' spaces.
        Return dvWebSiteInfo.Cast(Of DataRowView).Select(Function(drv) CStr(drv("SetupName")).Trim()).ToArray()
    End Function

    ''' <summary>
    ''' A new family file with the people of a small GEDCOM, imported by the program's own code,
    ''' and the list of its setups open.
    ''' </summary>
    Private Shared Function SetupsWithPeople(strName As String) As frmSetups
        strFamFilePathName = NewFamilyFile(strName)
        Dim strGed As String = IO.Path.Combine(IO.Path.GetDirectoryName(strFamFilePathName), "family.ged")
        ' Three people in one family: John Smith and Mary Brown as parents, Peter Smith as their
        ' child. Only John has a birth event.
        IO.File.WriteAllText(strGed, String.Join(vbCrLf, {"0 HEAD", "0 @I1@ INDI", "1 NAME John /Smith/", "1 SEX M", "1 BIRT", "2 DATE 1 JAN 1900", "1 FAMS @F1@",
            "0 @I2@ INDI", "1 NAME Mary /Brown/", "1 SEX F", "1 FAMS @F1@", "0 @I3@ INDI", "1 NAME Peter /Smith/", "1 SEX M", "1 FAMC @F1@",
            "0 @F1@ FAM", "1 HUSB @I1@", "1 WIFE @I2@", "1 CHIL @I3@", "0 TRLR", ""}))
        frmAlbumInst = New frmAlbum
        Using ans As New DialogAnswerer()
            ImportGEDCOM(strGed)
        End Using
        blnAlbumOpen = True
        frmSetupsInst = New frmSetups
        frmSetupsInst.Show()
        Return frmSetupsInst
    End Function

End Class
