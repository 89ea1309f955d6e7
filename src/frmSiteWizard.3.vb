' Prepares the site wizard when its form loads. It hides the step panels, refuses to go on unless
' a family file is open and holds at least one individual, then binds the controls to the current
' web site settings row through dvWebSiteInfo and drvWebSiteInfo. Three adapters (selected items,
' hidden individuals, tree heads) are built with parameters taken from that row and are filled
' through their Read methods. It also loads 42 tree icons into a code-built image combo and styles
' the tree head grid. The ColumnChanging handler is attached last, so edits made during the load
' do not reach it.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmSiteWizard
    Inherits System.Windows.Forms.Form

    Private Sub frmSiteWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The flag stays True for the whole load. The Catch lets the reset at the end run after an
        ' error, but both early Exit Sub paths return before that reset.
        blnFormLoading = True

        Try

            _lblStep_0.Text = "This Wizard will help you set up and build your Web site." & vbCrLf & vbCrLf & _
                "At any time, you can press Back to change your selections and Save to save your changes. " & vbCrLf & vbCrLf & _
                "Please click Next to begin."
            _lblStep_5.Text = "The Wizard has finished collecting information." & vbCrLf & vbCrLf & "To build your web pages press Finish!"

            mbFinishOK = False

            Dim sStep As Short
            ' Panels 0 to 4 are moved far off the left edge, converted from twips to pixels,
            ' before SetStep(0, 0) is called.
            For sStep = 0 To 4
                fraStep(sStep).Left = VB6.TwipsToPixelsX(-10000)
            Next
            Me.SetStep(0, 0)

            ' This check comes before any use of cnnFamily, so a missing family file never reaches
            ' the queries below.
            If blnAlbumOpen = False Then
                MsgBox("No family file is currently open. Open an existing family file or create a new one.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Me.Close()
                Exit Sub
            End If

            '=================================================================
            '   Make sure that at least one person has been imported.
            '   If not, shut down the Web Site Wizard.

            Dim cmdCount As OleDbCommand
            Dim objIndiCount As Object
            cmdCount = New OleDbCommand("SELECT COUNT(*) AS IndiCount FROM Indi", cnnFamily)
            objIndiCount = cmdCount.ExecuteScalar
            ' OrElse short-circuits, so CInt only runs on a real value. Nothing and DBNull are
            ' treated the same as a count of 0.
            If objIndiCount Is Nothing OrElse IsDBNull(objIndiCount) OrElse CInt(objIndiCount) = 0 Then
                MsgBox("There are no individuals in the family file, therefore you cannot create" & _
                    " the web pages. You must import a GEDCOM file first.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Me.Close()
                Exit Sub
            End If

            ' Each form has its own BindingContext, so the owner's current position is copied in
            ' and both forms work on the same settings record. A form with no Owner throws here,
            ' and the Catch then skips the rest of the setup.
            BindingContext(dvWebSiteInfo).Position = CType(Me.Owner, Form).BindingContext(dvWebSiteInfo).Position

            'Create the language combo box
            cboTongues.DataSource = dtLanguage2Code
            cboTongues.DisplayMember = "LangName"
            cboTongues.ValueMember = "Code"
            cboTongues.DataBindings.Add("SelectedValue", dvWebSiteInfo, "Tongue")

            'Load all the language-specific text
            LoadLanguage(Trim(drvWebSiteInfo("Tongue")))

            'Show the emblem picture
            Dim emblem() As Byte
            Dim memEmblem As IO.MemoryStream
            ' A DBNull in EmblemPicture makes this cast throw, and the remaining bindings are then
            ' skipped by the Catch.
            emblem = CType(drvWebSiteInfo("EmblemPicture"), Byte())
            memEmblem = New IO.MemoryStream(emblem)
            DisplayEmblem(Image.FromStream(memEmblem))

            ' Windows Forms throws if the same property is bound twice, so any existing binding is
            ' removed first. TrimString handles Format, which runs whenever the column value is
            ' converted for display.
            With txtHomePage.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "HomePageName")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            ' When the column is null, neither option is set here, and the designer state is kept
            ' until the check further down.
            If Not IsDBNull(drvWebSiteInfo("Standalone")) Then
                optStandalone.Checked = drvWebSiteInfo("Standalone")
                optSubsite.Checked = Not (drvWebSiteInfo("Standalone"))
            End If
            With txtSiteTitle.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "SiteTitle")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            With txtEmblemCaption.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "EmblemCaption")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            With txtTitleStory.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "TitleStory")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            With txtStartYourTour.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "StartYourTour")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With

            ' While StartYourTourChanged is False, the column is overwritten with the standard
            ' text on every load. The binding above already exists, so the text box shows the new
            ' value.
            If Not (drvWebSiteInfo("StartYourTourChanged")) Then
                drvWebSiteInfo("StartYourTour") = StandardStartYourTourText()
            End If

            If Not IsDBNull(drvWebSiteInfo("IndexByFirstLetters")) Then
                optIndexByFirstLetters.Checked = drvWebSiteInfo("IndexByFirstLetters")
                optIndexSinglePage.Checked = Not (drvWebSiteInfo("IndexByFirstLetters"))
            End If
            ' Setting Checked again on the option that is already checked is harmless. When
            ' neither option is checked, as with a null column, optIndexSinglePage becomes the one
            ' that is set.
            If optIndexByFirstLetters.Checked Then
                optIndexByFirstLetters.Checked = True
            Else
                optIndexSinglePage.Checked = True
            End If

            With nupAge.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Value", dvWebSiteInfo, "MaxPrivacyAge")
            End With
            With chkHideLiving.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "HideLiving")
            End With
            With nupMaxTotalGens.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Value", dvWebSiteInfo, "MaxTotalGens")
            End With
            With cboShowNotes.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                ' SelectedIndex binds the item position, so the order of the items in cboShowNotes
                ' must match the numbers stored in ShowNotes. The same holds for cboPageStyle
                ' below.
                .Add("SelectedIndex", dvWebSiteInfo, "ShowNotes")
            End With
            With nupMaxGensOnPage.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Value", dvWebSiteInfo, "MaxGenOnPage")
            End With
            With chkOnlyPicsWithFamily.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "Pictures4ThisTreeOnly")
            End With
            With chkPreventRightClick.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "PreventRightClick")
            End With
            With txtPreventRightClickText.DataBindings
                ' The Text binding is added first so that Item(0) is the one that gets TrimString.
                ' Enabled follows the same PreventRightClick column as the checkbox, so the text
                ' box and its label enable and disable with it.
                .Add("Text", dvWebSiteInfo, "PreventRightClickText")
                AddHandler .Item(0).Format, AddressOf TrimString
                .Add("Enabled", dvWebSiteInfo, "PreventRightClick")
            End With
            With lblPreventRightClickText.DataBindings
                .Add("Enabled", dvWebSiteInfo, "PreventRightClick")
            End With
            With chkHideIndisNotInTrees.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "HideIndisNotInTrees")
            End With
            With chkShowSources.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "ShowSources")
            End With

            With chkPersPage.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Checked", dvWebSiteInfo, "PersPages")
            End With
            With cboPageStyle.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("SelectedIndex", dvWebSiteInfo, "PageStyle")
            End With
            ' The colours are stored as OLE colour integers. They are read once here and are not
            ' bound, so later changes reach lblSample only through other code.
            lblSample.ForeColor = ColorTranslator.FromOle(CInt(drvWebSiteInfo("CellFg")))
            lblSample.BackColor = ColorTranslator.FromOle(CInt(drvWebSiteInfo("CellBg")))

            With cboFontFamily.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "FontFamily")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            lblFFSample.Font = New Font(Trim(drvWebSiteInfo("FontFamily")), lblFFSample.Font.Size)

            Dim diWebPageFolder As IO.DirectoryInfo
            ' The stored folder path is split into its parent and its last segment for the two
            ' text boxes. A root path has no Parent, so FullName would throw here.
            diWebPageFolder = New IO.DirectoryInfo(drvWebSiteInfo("WebPageFolder"))
            txtWebPageFolderLoc.Text = diWebPageFolder.Parent.FullName
            txtWebPageFolderName.Text = diWebPageFolder.Name
            With lblWebPageFolder.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvWebSiteInfo, "WebPageFolder")
                AddHandler .Item(0).Format, AddressOf TrimString
            End With
            ' The TextChanged handlers are attached only after both boxes are filled, so the
            ' assignments above do not call WebPageFolderChanged.
            AddHandler txtWebPageFolderLoc.TextChanged, AddressOf WebPageFolderChanged
            AddHandler txtWebPageFolderName.TextChanged, AddressOf WebPageFolderChanged

            Dim strSelectedItemsSQL As String
            strSelectedItemsSQL = "SELECT SetupName, Label, ShowInChart, BeforeItem, BeforePlace, AfterItem, Private, Type, Fact, ItemsTable, DbId FROM SelectedItems WHERE SetupName = @SetupName ORDER BY DbId"
            '=================================================================
            '   daSelectedItems taken care of here.

            Dim cmdSetupName As OleDbCommand = New OleDbCommand(strSelectedItemsSQL, cnnFamily)
            ' OleDb binds parameters by position, not by name, so the @SetupName name is only a
            ' label for the single placeholder.
            cmdSetupName.Parameters.Add("@SetupName", OleDbType.VarWChar, 255)
            cmdSetupName.Parameters("@SetupName").Value = drvWebSiteInfo("SetupName")

            ' The adapter is stored in the form field before ReadSelectedItemsTable is called.
            daSelectedItems = New OleDbDataAdapter()
            daSelectedItems.SelectCommand = cmdSetupName

            ReadSelectedItemsTable()

            Dim strBirtDeatSQL As String
            strBirtDeatSQL = "SELECT Num FROM SchemaIndi WHERE Tag = @Tag"
            Dim cmdBirtDeat As New OleDbCommand(strBirtDeatSQL, cnnFamily)
            Dim sBirtNum, sDeatNum As Integer

            cmdBirtDeat.Parameters.Add("@Tag", OleDbType.VarWChar, 255)
            ' The command is prepared once and then run twice with different tag values. If a tag
            ' has no row, ExecuteScalar returns Nothing, which converts to 0 under Option Strict
            ' Off.
            cmdBirtDeat.Prepare()
            cmdBirtDeat.Parameters(0).Value = "BIRT"
            sBirtNum = cmdBirtDeat.ExecuteScalar
            cmdBirtDeat.Parameters(0).Value = "DEAT"
            sDeatNum = cmdBirtDeat.ExecuteScalar

            Dim sSQL As String
            ' The inner join keeps only individuals hidden for this setup. The left joins keep
            ' people who have no birth or death event, whose dates then come back null. For
            ' example, prefix "de", surname "X", empty title, given name "Y" and empty suffix give
            ' "de X,  Y" after the outer Trim, with two spaces after the comma. The fact numbers
            ' are joined into the text, while SetupId stays a parameter.
            sSQL = "SELECT Indi.Id AS IndiId, " & _
                   "Trim(Trim(Indi.SurnPrefix) & ' ' &  Trim(Indi.Surname) & ', ' & " & _
                   "Trim(Indi.Title) & ' ' & Trim(Indi.GivenName) & ' ' & Trim(Indi.Suffix)) " & _
                   "AS FullName, BirthEvent.EventDate AS BIRT_Date, " & _
                   "DeathEvent.EventDate AS DEAT_Date, " & _
                   "IIf(HiddenIndis.WithOffspring, 'Yes', 'No') AS WithOffspring, " & _
                   "HiddenIndis.PrimInd AS PrimInd " & _
                   "FROM HiddenIndis INNER JOIN " & _
                   "((Indi LEFT JOIN IndiEvents AS BirthEvent ON " & _
                   "(BirthEvent.Id = Indi.Id AND BirthEvent.Fact = " & _
                   sBirtNum & ")) LEFT JOIN IndiEvents AS DeathEvent " & _
                   "ON (DeathEvent.Id = Indi.Id AND DeathEvent.Fact = " & _
                   sDeatNum & ")) " & _
                   "ON (HiddenIndis.IndiId = Indi.Id AND HiddenIndis.SetupId = @SetupId) " & _
                   "ORDER BY Indi.Surname, Indi.GivenName, Indi.Suffix"

            Dim cmdHiddenIndisSetupId As OleDbCommand = New OleDbCommand(sSQL, cnnFamily)
            ' This is the only placeholder, so its position alone ties it to @SetupId.
            cmdHiddenIndisSetupId.Parameters.Add("@SetupId", drvWebSiteInfo("SetupId"))

            daHiddenIndis = New OleDbDataAdapter()
            daHiddenIndis.SelectCommand = cmdHiddenIndisSetupId

            ReadHiddenIndisTable()

            '   Fill the imglstIcons from the Graphics directory

            Dim imglstIcons As New ImageList
            ' The files are numbered 00 to 41, so for example sStep 7 opens icons_tree_07.gif. A
            ' missing file throws, and the tree head setup below is then skipped by the Catch.
            For sStep = 0 To 41
                Dim shortNo As Object
                shortNo = Format(sStep, "00")
                imglstIcons.Images.Add(Image.FromStream(IO.File.OpenRead(strGraphicsDir & "\icons_tree_" & shortNo & ".gif")))
            Next sStep

            ' The combo is built in code and placed at a fixed pixel position inside fraTreeDescr.
            imgcboIcon = New ImageCombo()
            Me.fraTreeDescr.Controls.Add(Me.imgcboIcon)
            Me.imgcboIcon.Location = New System.Drawing.Point(296, 59)
            Me.imgcboIcon.Size = New System.Drawing.Size(97, 23)
            imgcboIcon.DropDownStyle = ComboBoxStyle.DropDownList
            imgcboIcon.ImageList = imglstIcons
            ' Add the icons to the ImageCombo.
            imgcboIcon.Items.Add(New ImageComboItem("Navy", 0))
            imgcboIcon.Items.Add(New ImageComboItem("Black", 1))
            imgcboIcon.Items.Add(New ImageComboItem("Fuchsia", 2))
            imgcboIcon.Items.Add(New ImageComboItem("Aqua", 3))
            imgcboIcon.Items.Add(New ImageComboItem("Yellow", 4))
            imgcboIcon.Items.Add(New ImageComboItem("Lime", 5))
            imgcboIcon.Items.Add(New ImageComboItem("DarkGreen", 6))
            imgcboIcon.Items.Add(New ImageComboItem("Red", 7))
            imgcboIcon.Items.Add(New ImageComboItem("Gray", 8))
            imgcboIcon.Items.Add(New ImageComboItem("Blue", 9))

            For sStep = 10 To 41
                imgcboIcon.Items.Add(New ImageComboItem("", CShort(sStep)))
            Next

            ' Trimming in SQL means the grid and the bound controls receive values without
            ' padding.
            sSQL = "SELECT Trim(TreeHeadName) AS TreeHeadName, " & _
                "Trim(GenDisplayType) AS GenDisplayType, " & _
                "TreeHeadId, IconNo, Trim(SetupName) AS SetupName, TreeNumber FROM TreeHeads WHERE SetupName = @SetupName"

            daTreeHeads = New OleDbDataAdapter()
            Dim cmdTreeheads As OleDbCommand = New OleDbCommand(sSQL, cnnFamily)
            cmdTreeheads.Parameters.Add("@SetupName", OleDbType.VarWChar, 255)
            cmdTreeheads.Parameters("@SetupName").Value = drvWebSiteInfo("SetupName")
            daTreeHeads.SelectCommand = cmdTreeheads


            ReadTreeHeadsTable()

            '   Add the style to the dtgTreeHeads grid.
            Dim tsTreeHeads As DataGridTableStyle
            Dim cs1 As DataGridTextBoxColumn
            With Me.dtgTreeHeads
                tsTreeHeads = New DataGridTableStyle
                ' The grid applies a table style only when its MappingName matches the name of the
                ' list it shows.
                tsTreeHeads.MappingName = "treeheads"
                tsTreeHeads.AllowSorting = False

                tsTreeHeads.HeaderFont = New Font(tsTreeHeads.HeaderFont, FontStyle.Bold)
                cs1 = New DataGridTextBoxColumn()

                cs1.MappingName = "TreeHeadName"
                cs1.NullText = ""
                cs1.HeaderText = "Tree Head Name"
                cs1.Alignment = HorizontalAlignment.Left
                ' Column widths are fixed fractions of the grid width as it is at load time, 70%
                ' and 20%.
                cs1.Width = .Width * 0.7
                tsTreeHeads.GridColumnStyles.Add(cs1)

                cs1 = New DataGridTextBoxColumn()
                cs1.MappingName = "GenDisplayType"
                cs1.HeaderText = "Tree Type"
                cs1.Alignment = HorizontalAlignment.Left
                cs1.Width = .Width * 0.2
                tsTreeHeads.GridColumnStyles.Add(cs1)

                With .TableStyles
                    ' An earlier style is removed so that only this one is registered.
                    If .Count = 1 Then .Remove(.Item(0))
                    .Add(tsTreeHeads)
                End With
            End With

            '   Finally, bind the necessary fields to the controls.
            With txtName.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvTreeHeads, "TreeHeadName")
            End With

            With txtTreeHeadId.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                ' Read-only: ApplyTreeDefinition writes the head back, and a tree without a head
                ' ("") could not be pushed into the number column.
                .Add("Text", dvTreeHeads, "TreeHeadId", False, DataSourceUpdateMode.Never)
            End With
            ' The combo and the text box both track GenDisplayType of the current tree head row.
            With cboDispTypes.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("SelectedItem", dvTreeHeads, "GenDisplayType")
            End With
            With txtDispTypes.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                .Add("Text", dvTreeHeads, "GenDisplayType")
            End With

            With imgcboIcon.DataBindings
                If .Count = 1 Then .Remove(.Item(0))
                ' IconNo is used directly as an item position, so stored values must lie within 0
                ' to 41 to match the items added above.
                .Add("SelectedIndex", dvTreeHeads, "IconNo")
            End With

            DisableTreeDescr()

            cmdAdd.Enabled = True
            cmdEdit.Enabled = True
            dtgTreeHeads.Enabled = True
            ' The first two child controls of the grid are enabled along with the grid itself.
            dtgTreeHeads.Controls.Item(0).Enabled = True
            dtgTreeHeads.Controls.Item(1).Enabled = True
            ' As with the index options, this leaves exactly one of the pair checked when the
            ' Standalone column was null.
            If optStandalone.Checked Then
                optStandalone.Checked = True
            Else
                optSubsite.Checked = True
            End If
            ' cmdNav(2) is enabled only when the wizard was opened with strWizardCaller set to
            ' "New".
            If strWizardCaller = "New" Then
                cmdNav(2).Enabled = True
            Else
                cmdNav(2).Enabled = False
            End If
            ' The handler is attached after every binding and after the StartYourTour write, so
            ' those load-time changes do not raise OnDataChanged.
            AddHandler dtWebSiteInfo.ColumnChanging, AddressOf OnDataChanged

            ' Pressing Enter anywhere on the form clicks _cmdNav_4.
            Me.AcceptButton = _cmdNav_4

            tabDisplayOptions.SelectedIndex = 0

        Catch ex As Exception
            ' The full exception text is shown, and the form stays open with whatever setup
            ' finished before the error.
            MsgBox(ex.ToString)
        End Try

        blnFormLoading = False

    End Sub

End Class
