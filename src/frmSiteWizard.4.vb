Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmSiteWizard
    Inherits System.Windows.Forms.Form

    ' We manage the wizard by simply using the Wizard pages as different frames on the same form
    ' When we move from one page to the next, we simply move one frame off the page, and bring the next one on
    ' in its vacated space. 

    ' mbFinishOK signals whether the info required is entered, so the wizard can proceed with the build

    ' Keep track of whether the form is loaded

    Private Sub SetStep(ByRef nStep As Short, ByRef nDirection As Short)

        Dim row As DataRow

        Me.Cursor = Cursors.WaitCursor

        Select Case nStep

            Case 0
            ' Start new tree
            Case 1
            ' Select Domain
            Case 2
            ' Set index options
            Case 3
            ' Set tree people to build
            ' Check whether user has clicked the Apply button for the first tree
            On Error GoTo SetStepError
            ' An enabled Apply button means a tree definition is still being edited. It is applied
            ' before the checks below.
            If cmdApply.Enabled Then
                ' He has not, so do so for him
                tabDisplayOptions.SelectedIndex = tbFamilyTrees
                cmdApply_Click(cmdApply, New System.EventArgs())
                ' An empty name after applying means the definition was not completed. Leaving
                ' here skips the panel move, so the step does not change.
                If txtName.Text = "" Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            ' Check whether the user has at least one tree defined
            ' Use the next (simpler) test, because after data entry there is a manual row
            With dtTreeHeads
                If .Rows.Count = 0 Then
                    tabDisplayOptions.SelectedIndex = tbFamilyTrees
                    MsgBox("You have not yet defined any tree to build. Please press OK and Add a tree.", MsgBoxStyle.Exclamation, "No trees to build")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    ' Check that we have a head individual/tree for each tree that exists
                    ' It is possible to create a tree head with nothing selected in the combo
                    For Each row In .Rows
                        ' Rows.Count also counts rows marked Deleted until the table is saved and
                        ' reloaded. Reading a field of such a row throws, so those rows are
                        ' skipped.
                        If row.RowState = DataRowState.Deleted Then
                            Continue For
                        End If
                        ' OrElse keeps the -1 comparison from running on DBNull. A value of -1
                        ' means no head was picked in the combo.
                        If IsDBNull(row("TreeHeadId")) OrElse row("TreeHeadId") = -1 Then
                            tabDisplayOptions.SelectedIndex = tbFamilyTrees
                            MsgBox("You have not yet selected a tree head for at least one tree. Please press OK, and Edit or Delete that tree definion.", MsgBoxStyle.Exclamation, "No tree head")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Next row
                End If
            End With
            ' Now check the number of generations
            If nupMaxGensOnPage.Value < 2 Then
                tabDisplayOptions.SelectedIndex = tbShowHide
                MsgBox("The maximum number of generations on a page cannot be less than 2 (we recommend 4 or 5). Please press OK, go to the Show/Hide Information tab and select a new value.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            On Error GoTo 0
        ' Finish stays disabled until step 4 is reached.
        mbFinishOK = False
        Me.AcceptButton = cmdNav(BTN_NEXT)

        Case 4 ' We have already done the treeheads and the treedefns

            ' SetNavBtns reads this flag to enable cmdNav(5).
            mbFinishOK = True
            ' Change the default action button to Build Site/Finish
            Me.AcceptButton = cmdNav(5)

        Case 5
            ' Do Build site/finish
        End Select

        ' Position the panel
        fraStep(mnCurStep).Enabled = False
        fraStep(nStep).Left = 0
        ' On the first call nStep can equal mnCurStep, and pushing that panel off would hide the
        ' one just placed.
        If nStep <> mnCurStep Then
            ' -10000 twips is about -667 pixels at 96 DPI (15 twips per pixel), which puts the old
            ' panel out of view. Only Left changes, so every panel shares the same slot at Left 0.
            fraStep(mnCurStep).Left = VB6.TwipsToPixelsX(-10000)
        End If
        fraStep(nStep).Enabled = True
        ' Where the form is scaled up (a wider font), the panels pushed off reach back into view;
        ' the current one goes on top of them.
        fraStep(nStep).BringToFront()

        Call SetCaption(nStep)

        ' SetNavBtns is what records nStep in mnCurStep, so it must run after the panels are
        ' moved, because that move still needs the old step.
        Call SetNavBtns(nStep)

        Me.Cursor = Cursors.Default
        Exit Sub

SetStepError:

        Select Case Err.Number
            ' Error 53 is the VB run-time "File not found" error.
            Case 53
                MsgBox("No Outline Descendants file is selected", MsgBoxStyle.Exclamation)
                Me.Cursor = Cursors.Default
            Case Else
                MsgBox(Err.Description)
                Me.Cursor = Cursors.Default
        End Select

    End Sub

    ''' <summary>
    ''' Button 3 is off on step 0 and button 4 is off on step 4. Button 5 follows mbFinishOK.
    ''' </summary>
    Private Sub SetNavBtns(ByRef nStep As Short)

        mnCurStep = nStep

        If mnCurStep = 0 Then
            cmdNav(3).Enabled = False
            cmdNav(4).Enabled = True
        ElseIf mnCurStep = 4 Then
            cmdNav(4).Enabled = False
            cmdNav(3).Enabled = True
        Else
            cmdNav(3).Enabled = True
            cmdNav(4).Enabled = True
        End If

        If mbFinishOK Then
            cmdNav(5).Enabled = True
        Else
            cmdNav(5).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The nav buttons: Cancel leaves without saving (asking first when Save is enabled, that is,
    ''' when something changed), Save stores the setup, Back and Next move one step, and Finish
    ''' stores the setup and builds its web site. Help is hidden.
    ''' </summary>
    Private Sub cmdNav_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNav.Click

        Dim strSetupName As String

        Select Case cmdNav.GetIndex(eventSender)
            Case BTN_CANCEL
                If cmdNav(BTN_SAVE).Enabled Then
                    If MsgBox("Do you want to leave the wizard without saving your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, FRM_TITLE) <> MsgBoxResult.Yes Then Exit Sub
                End If
                Me.DialogResult = DialogResult.Cancel
                ' The values the controls hold are dropped; their events meanwhile are ignored, as
                ' while loading.
                blnFormLoading = True
                dtWebSiteInfo.RejectChanges()
            Case BTN_SAVE
                SaveSettings()
                ' Apply is still enabled when SaveSettings stopped at an unfinished tree definition.
                cmdNav(BTN_SAVE).Enabled = cmdApply.Enabled
            Case BTN_BACK
                SetStep(mnCurStep - 1, DIR_BACK)
            Case BTN_NEXT
                SetStep(mnCurStep + 1, DIR_NEXT)
            Case BTN_FINISH
                strSetupName = Trim(drvWebSiteInfo("SetupName"))
                SaveSettings()
                Me.DialogResult = DialogResult.OK
                BuildWebSite(strSetupName)
        End Select

    End Sub

    Private Sub SetCaption(ByRef nStep As Short)

        ' There is no tab control, but it is VERY convenient to use it to returm
        ' the caption ' of the current panel

        On Error Resume Next
        ' Any failure while building the caption, such as a missing field, leaves the previous
        ' caption in place.
        Me.Text = "Create Web Pages Wizard - " & drvWebSiteInfo.Item("SetupName") & " - " & fraStep.Item(nStep).Text

    End Sub

    Public Sub IncompleteData(ByRef nIndex As Short)

        Dim strMsg As String

        On Error Resume Next
        strMsg = VB6.LoadResString(30000)
        ' Resource 30000 holds the common heading, and 30000 + nIndex holds the specific message;
        ' for example, nIndex 3 reads 30003. Under Resume Next, a missing string leaves strMsg as
        ' it was.
        strMsg = strMsg & vbCrLf & VB6.LoadResString(CShort(30000 + nIndex))
        Beep()
        MsgBox(strMsg, MsgBoxStyle.Information)

    End Sub

    Private Sub optStandalone_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optStandalone.CheckedChanged
        If eventSender.Checked Then
            txtHomePage.Enabled = False
            ' This writes straight to the row at the current binding position. Only the newly
            ' checked option writes, so each switch writes once.
            dtWebSiteInfo.Rows.Item(Me.BindingContext(dvWebSiteInfo).Position).Item("Standalone") = True
        End If
    End Sub

    Private Sub optSubsite_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSubsite.CheckedChanged
        If eventSender.Checked Then
            txtHomePage.Enabled = True
            dtWebSiteInfo.Rows.Item(Me.BindingContext(dvWebSiteInfo).Position).Item("Standalone") = False
        End If
    End Sub

    Private Sub OnDataChanged(ByVal sender As Object, ByVal args As DataColumnChangeEventArgs)

        cmdNav(2).Enabled = True

    End Sub

    Private Sub DisableTreeDescr()

        Dim myCtrl As System.Windows.Forms.Control

        For Each myCtrl In fraTreeDescr.Controls
            ' TypeName returns the run-time class name, so only Button and ImageCombo controls are
            ' locked. Text boxes and labels keep their state.
            If TypeName(myCtrl) = "Button" Or TypeName(myCtrl) = "ImageCombo" Then
                myCtrl.Enabled = False
                myCtrl.BackColor = SystemColors.Control
                myCtrl.ForeColor = SystemColors.WindowText
            End If
        Next

        ' While the controls are read-only, the display type shows in the text box instead of the
        ' combo.
        txtDispTypes.Visible = True
        cboDispTypes.Visible = False

    End Sub

    Private Sub EnableTreeDescr()

        Dim myCtrl As System.Windows.Forms.Control

        For Each myCtrl In fraTreeDescr.Controls
            If TypeName(myCtrl) = "Button" Then
                myCtrl.Enabled = True
            ElseIf TypeName(myCtrl) = "ImageCombo" Then
                myCtrl.Enabled = True
                myCtrl.BackColor = SystemColors.Window
            End If
        Next

        txtDispTypes.Visible = False
        cboDispTypes.Visible = True

    End Sub

    Private Sub ApplyTreeDefinition()

        Dim drv As DataRowView

        ' With no head chosen, nothing is written and the definition stays editable.
        If txtTreeHeadId.Text = "" Then
            MsgBox("You have not yet selected the tree head." & vbCrLf & vbCrLf & "Click OK, then Index, and select an individual.", MsgBoxStyle.Exclamation, "No Tree Head")
            Exit Sub
        End If

        Call DisableTreeDescr()

        cmdAdd.Enabled = True
        cmdEdit.Enabled = True
        cmdDelete.Enabled = True
        dtgTreeHeads.Enabled = True

        ' Apply the changes
        drv = dvTreeHeads.Item(Me.BindingContext(dvTreeHeads).Position)
        ' BeginEdit and EndEdit commit both fields as one edit of the current row.
        drv.BeginEdit()
        drv("TreeHeadId") = txtTreeHeadId.Text
        drv("TreeHeadName") = txtName.Text
        drv.EndEdit()

    End Sub

    Public Sub ReadSelectedItemsTable()

        dsSelectedItems = New DataSet
        daSelectedItems.Fill(dsSelectedItems, "selecteditems")
        dtSelectedItems = dsSelectedItems.Tables("selecteditems")

        ' Any column change in this table enables cmdNav(2). Each read builds a new DataSet, so
        ' the handler is attached only to the new table.
        AddHandler dtSelectedItems.ColumnChanging, AddressOf OnDataChanged

    End Sub

    Public Sub ReadHiddenIndisTable()

        dsHiddenIndis = New DataSet
        daHiddenIndis.Fill(dsHiddenIndis, "selected")
        dtHiddenIndis = dsHiddenIndis.Tables("selected")

        AddHandler dtHiddenIndis.ColumnChanging, AddressOf OnDataChanged

    End Sub

    Public Sub ReadTreeHeadsTable()

        Dim intCurDVPos As Integer

        ' Get the current position in the default DataView if there is one (only the 1st time we are called)
        If dvTreeHeads Is Nothing Then
            intCurDVPos = 0
        Else
            ' The position is read before the refill, because the refill resets it.
            intCurDVPos = Me.BindingContext(dvTreeHeads).Position
        End If

        If dvTreeHeads IsNot Nothing AndAlso dtgTreeHeads.DataSource Is dvTreeHeads Then
            ' Filled again in place, so the tree description boxes stay bound to the view.
            dtTreeHeads.Clear()
            daTreeHeads.Fill(dsTreeHeads, "treeheads")
        Else
            dsTreeHeads = New DataSet
            daTreeHeads.Fill(dsTreeHeads, "treeheads")
            dtTreeHeads = dsTreeHeads.Tables("treeheads")
            dvTreeHeads = dtTreeHeads.DefaultView

            AddHandler dtTreeHeads.ColumnChanging, AddressOf OnDataChanged

            dtgTreeHeads.DataSource = dvTreeHeads
        End If

        ' Return the current position in the default DataView (if there was one)
        Me.BindingContext(dvTreeHeads).Position = intCurDVPos

    End Sub

    Public Sub WebPageFolderChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Example: "C:\Sites" and "Family" give "C:\Sites\Family".
        lblWebPageFolder.Text = txtWebPageFolderLoc.Text & "\" & txtWebPageFolderName.Text
        drvWebSiteInfo("WebPageFolder") = lblWebPageFolder.Text
    End Sub

    Private Sub llHelpOnPrivacy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llHelpOnPrivacy.LinkClicked
        Dim strHelpFiles As String
        Dim frmHelpAboutPrivacy As frmWebBrowser
        ' Calling 'namespace.class.function' fails to compile if any part is 'overloaded'
        ' (in the .NET mode). Hence 'strHelpFiles' variable:
        strHelpFiles = strHelpDir & "/Items2IncludeFS.htm"
        frmHelpAboutPrivacy = New frmWebBrowser
        frmHelpAboutPrivacy.webWindow.Navigate(strHelpFiles)
        frmHelpAboutPrivacy.Show()
    End Sub

    Private Sub chkPreventRightClick_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPreventRightClick.CheckedChanged
        ' The text can be edited only while right-click prevention is on.
        If sender.Checked Then
            lblPreventRightClickText.Enabled = True
            txtPreventRightClickText.Enabled = True
        Else
            lblPreventRightClickText.Enabled = False
            txtPreventRightClickText.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the image to fit the panel while keeping its aspect ratio. It never enlarges the
    ''' image and centres it horizontally only. Example: a 150x300 image in a 200x200 panel gives
    ''' min(200/300, 200/150) = 0.667, so the picture is 100x200 at Left 50.
    ''' </summary>
    Public Sub DisplayEmblem(ByVal imgEmblem As System.Drawing.Image)

        Dim nImgWidth As Integer
        Dim nImgHeight As Integer
        Dim fScaleFactor As Single

        ' Calculate width/height ratio
        nImgWidth = imgEmblem.Width
        nImgHeight = imgEmblem.Height
        fScaleFactor = 1
        If nImgHeight > panEmblemContainer.Height Or nImgWidth > panEmblemContainer.Width Then
            fScaleFactor = System.Math.Min(CSng(panEmblemContainer.Height) / nImgHeight, CSng(panEmblemContainer.Width) / nImgWidth)
        End If
        picEmblem.Width = nImgWidth * fScaleFactor
        picEmblem.Height = nImgHeight * fScaleFactor
        picEmblem.Left = (panEmblemContainer.Width - picEmblem.Width) / 2
        picEmblem.Image = imgEmblem

    End Sub

    ''' <summary>
    ''' Saves tree heads, selected items, hidden individuals and site info, in that order. A pending
    ''' tree definition is applied first; if that leaves no name, nothing is saved.
    ''' </summary>
    Public Sub SaveSettings()

        Dim dr As DataRow

        If cmdApply.Enabled Then
            ' Axe the user from a stupid error: fill in and leave the last frame without applying it!
            tabDisplayOptions.SelectedIndex = tbFamilyTrees
            ApplyTreeDefinition()
            ' Test for cancellation of a new treehead
            If txtName.Text = "" Then
                GoTo ExitSub
            End If
        End If

        ' Let a command builder generate the update commands
        Dim cb As OleDbCommandBuilder
        ' The command builder derives the INSERT, UPDATE and DELETE commands from the adapter's
        ' SELECT, and it must exist before Update is called.
        cb = New OleDbCommandBuilder(daTreeHeads)
        daTreeHeads.Update(dtTreeHeads)
        ' Need to reload the dataset, else deleted rows won't work
        Call ReadTreeHeadsTable()

        cb = New OleDbCommandBuilder(daSelectedItems)
        daSelectedItems.Update(dtSelectedItems)
        Call ReadSelectedItemsTable()

        Dim strSql As String
        Dim cmdDeleteExistingItems As OleDbCommand
        Dim cmdInsertNewItem As OleDbCommand

        ' The OLE DB provider binds parameters by position, not by name, so the Parameters.Add
        ' calls must follow the order of the placeholders in the SQL. The names are only labels.
        strSql = "DELETE FROM HiddenIndis WHERE SetupId = @SetupId"
        cmdDeleteExistingItems = New OleDbCommand(strSql, cnnFamily)
        cmdDeleteExistingItems.Parameters.Add("@SetupId", drvWebSiteInfo.Item("SetupId"))
        ' The saved set for this SetupId is replaced as a whole: all its rows are deleted, then
        ' every row of dtHiddenIndis is inserted again.
        cmdDeleteExistingItems.ExecuteNonQuery()

        strSql = "INSERT INTO HiddenIndis (PrimInd, SetupId, IndiId, WithOffspring) VALUES (@PrimInd, @SetupId, @IndiId, @WithOffspring)"
        cmdInsertNewItem = New OleDbCommand(strSql, cnnFamily)
        ' These are added in the same order as the VALUES list: PrimInd, SetupId, IndiId,
        ' WithOffspring.
        cmdInsertNewItem.Parameters.Add("@PrimInd", OleDbType.VarWChar, 255)
        cmdInsertNewItem.Parameters.Add("@SetupId", OleDbType.Integer)
        cmdInsertNewItem.Parameters.Add("@IndiId", OleDbType.Integer)
        cmdInsertNewItem.Parameters.Add("@WithOffspring", OleDbType.Boolean)
        cmdInsertNewItem.Prepare()
        ' SetupId is the same for every row, so it is set once before the loop, and the prepared
        ' command is reused for each row.
        cmdInsertNewItem.Parameters("@SetupId").Value = drvWebSiteInfo.Item("SetupId")
        For Each dr In dtHiddenIndis.Rows
            cmdInsertNewItem.Parameters("@PrimInd").Value = dr("PrimInd")
            cmdInsertNewItem.Parameters("@IndiId").Value = dr("IndiId")
            ' Hidden rows hold WithOffspring as the text "Yes". Any other value is saved as False.
            cmdInsertNewItem.Parameters("@WithOffspring").Value = IIf(dr("WithOffspring") = "Yes", True, False)
            cmdInsertNewItem.ExecuteNonQuery()
        Next dr

        ' EndEdit commits the pending edits on the bound row. Without it, Update would not see
        ' them.
        drvWebSiteInfo.EndEdit()
        daWebSiteInfo.Update(dtWebSiteInfo)

ExitSub:

    End Sub

    Private Sub cmdFFSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFFSample.Click

        ' Display the sample battered in its existing Family Font.
        ' Do not test whether a character is selected in the combo -- the actual rpt is displaying for an empty RTF
        lblFFSample.Font = New System.Drawing.Font(cboFontFamily.Text, lblFFSample.Font.Size)

    End Sub

    Private Sub optIndexByFirstLetters_CheckedChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles optIndexByFirstLetters.CheckedChanged
        If eventSender.Checked Then
            dtWebSiteInfo.Rows.Item(Me.BindingContext(dvWebSiteInfo).Position).Item("IndexByFirstLetters") = True
        End If
    End Sub

    Private Sub optIndexSinglePage_CheckedChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles optIndexSinglePage.CheckedChanged
        If eventSender.Checked Then
            dtWebSiteInfo.Rows.Item(Me.BindingContext(dvWebSiteInfo).Position).Item("IndexByFirstLetters") = False
        End If
    End Sub

    Public Sub LoadLanguage(ByVal strLangCode As String)
        Dim sr As IO.StreamReader
        Dim strLine As String
        Dim strBufs() As String

        ' Load captions dictionary object from the tongues file
        dicCaptions = New clsDictionary
        ' In the dictionary of captions, we use the key as a
        ' reference, and the value as the caption. We validate the
        ' key in LoadCaptions
        sr = New IO.StreamReader(strTonguesDir & "\" & strLangCode & ".txt")
        strLine = sr.ReadLine
        Do While Not strLine Is Nothing
            ' Each line is key, tab, caption, e.g. "INITSITETITLE<tab>text". Fields after a second
            ' tab are ignored, and a line without a tab throws IndexOutOfRangeException.
            strBufs = strLine.Split(New Char() {vbTab})
            dicCaptions.Add(strBufs(0), strBufs(1))
            strLine = sr.ReadLine
        Loop
        sr.Close()
    End Sub

    Public Function StandardStartYourTourText() As String
        Dim cmdAlbumsExist As New OleDbCommand("SELECT COUNT(*) AS FileCount FROM AlbumTOC", cnnFamily)
        ' Any row in AlbumTOC selects the wording that mentions pictures.
        If cmdAlbumsExist.ExecuteScalar = 0 Then
            Return dicCaptions("STARTYOURTOURNOPICS")
        Else
            Return dicCaptions("STARTYOURTOURWITHPICS")
        End If
    End Function

    Private Sub cboTongues_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTongues.SelectedValueChanged
        ' While blnFormLoading is set, filling the combo must not overwrite the stored language or
        ' texts.
        If blnFormLoading Then GoTo ExitSub

        drvWebSiteInfo("Tongue") = cboTongues.SelectedValue

        ' The language has changed. Load the appropriate language file
        Call LoadLanguage(cboTongues.SelectedValue)

        ' Find out if the 3 customisable standard text fields have been changed (and what to do about it!)
        ' Do this for the site's title, the site's description and the "Start your Tour" caption

        ' 1. The site's title
        If drvWebSiteInfo("SiteTitleChanged") Then
            ' User has already changed it, so give him the usual warning
            If MessageBox.Show("You have already edited the site title. Do you want it to be replaced  by the standard text in " & cboTongues.Text & "?", "Changing Site Title", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                drvWebSiteInfo("SiteTitle") = dicCaptions("INITSITETITLE")
                ' Clearing the flag lets the next language change replace the text without asking
                ' again.
                drvWebSiteInfo("SiteTitleChanged") = False
            End If
        Else
            drvWebSiteInfo("SiteTitle") = dicCaptions("INITSITETITLE")
        End If

        ' 2. The introduction to any homepage
        If drvWebSiteInfo("TitleStoryChanged") Then
            ' User has already changed it, so give him the usual warning
            If MessageBox.Show("You have already edited the site's description. Do you want it to be replaced  by the standard text in " & cboTongues.Text & "?", "Changing Site's Description", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                drvWebSiteInfo("TitleStory") = dicCaptions("INITTITLESTORY")
                drvWebSiteInfo("TitleStoryChanged") = False
            End If
        Else
            drvWebSiteInfo("TitleStory") = dicCaptions("INITTITLESTORY")
        End If

        ' 3. The "Start your tour" caption
        If drvWebSiteInfo("StartYourTourChanged") Then
            ' User has already changed it, so give him the usual warning
            If MessageBox.Show("You have already edited the ""Start your tour"" text. Do you want it to be replaced  by the standard text in " & cboTongues.Text & "?", "Changing Site's Description", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                drvWebSiteInfo("StartYourTour") = StandardStartYourTourText()
                drvWebSiteInfo("StartYourTourChanged") = False
            End If
        Else
            drvWebSiteInfo("StartYourTour") = StandardStartYourTourText()
        End If

ExitSub:

    End Sub

    Private Sub txtSiteTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSiteTitle.TextChanged
        ' The flag is set only while the box has focus, so text written by code (the language
        ' switch, data binding) is not counted as a user edit.
        If blnSiteTitleEntered Then
            drvWebSiteInfo("SiteTitleChanged") = True
        End If
    End Sub

    Private Sub txtTitleStory_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitleStory.TextChanged
        If blnTitleStoryEntered Then
            drvWebSiteInfo("TitleStoryChanged") = True
        End If
    End Sub

    Private Sub txtStartYourTour_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartYourTour.TextChanged
        If blnStartYourTourEntered Then
            drvWebSiteInfo("StartYourTourChanged") = True
        End If
    End Sub

    Private Sub txtStartYourTour_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartYourTour.Enter
        ' Enter and Leave bracket the user's typing for the matching TextChanged handler. The
        ' title and story boxes use the same pair.
        blnStartYourTourEntered = True
    End Sub

    Private Sub txtStartYourTour_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartYourTour.Leave
        blnStartYourTourEntered = False
    End Sub

    Private Sub txtTitleStory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitleStory.Enter
        blnTitleStoryEntered = True
    End Sub

    Private Sub txtTitleStory_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitleStory.Leave
        blnTitleStoryEntered = False
    End Sub

    Private Sub txtSiteTitle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSiteTitle.Enter
        blnSiteTitleEntered = True
    End Sub

    Private Sub txtSiteTitle_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSiteTitle.Leave
        blnSiteTitleEntered = False
    End Sub

End Class
