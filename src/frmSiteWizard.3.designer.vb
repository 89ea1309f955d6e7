Partial Friend Class frmSiteWizard
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSiteWizard))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSelectPic = New System.Windows.Forms.Button
        Me.cmdBgColor = New System.Windows.Forms.Button
        Me.cmdTextColor = New System.Windows.Forms.Button
        Me.lblSample = New System.Windows.Forms.Label
        Me.cmdSample = New System.Windows.Forms.Button
        Me.cboPageStyle = New System.Windows.Forms.ComboBox
        Me.chkPersPage = New System.Windows.Forms.CheckBox
        Me.cmdFFSample = New System.Windows.Forms.Button
        Me._fraStep_2 = New System.Windows.Forms.Panel
        Me.tabDisplayOptions = New System.Windows.Forms.TabControl
        Me._tabDisplayOptions_TabPage0 = New System.Windows.Forms.TabPage
        Me.frmSiteType = New System.Windows.Forms.GroupBox
        Me.optSubsite = New System.Windows.Forms.RadioButton
        Me.optStandalone = New System.Windows.Forms.RadioButton
        Me.txtHomePage = New System.Windows.Forms.TextBox
        Me._lblTab_1 = New System.Windows.Forms.Label
        Me.lblHomePage = New System.Windows.Forms.Label
        Me._tabDisplayOptions_TabPage1 = New System.Windows.Forms.TabPage
        Me.txtStartYourTour = New System.Windows.Forms.TextBox
        Me.lblStartYourTour = New System.Windows.Forms.Label
        Me.panEmblemContainer = New System.Windows.Forms.Panel
        Me.picEmblem = New System.Windows.Forms.PictureBox
        Me.txtEmblemCaption = New System.Windows.Forms.TextBox
        Me.lblEmblemCaption = New System.Windows.Forms.Label
        Me.txtSiteTitle = New System.Windows.Forms.TextBox
        Me.txtTitleStory = New System.Windows.Forms.TextBox
        Me._lblTab_3 = New System.Windows.Forms.Label
        Me.lblSiteTitle = New System.Windows.Forms.Label
        Me.lblTitleStory = New System.Windows.Forms.Label
        Me._tabDisplayOptions_TabPage4 = New System.Windows.Forms.TabPage
        Me.dtgTreeHeads = New System.Windows.Forms.DataGrid
        Me.fraTreeDescr = New System.Windows.Forms.GroupBox
        Me.txtDispTypes = New System.Windows.Forms.TextBox
        Me.txtTreeHeadId = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cmdIndex = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cboDispTypes = New System.Windows.Forms.ComboBox
        Me.lblTreeHeadId = New System.Windows.Forms.Label
        Me.lblTreeType = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.lblIcon = New System.Windows.Forms.Label
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.tabIndexOfNames = New System.Windows.Forms.TabPage
        Me.fraIndexOfNames = New System.Windows.Forms.GroupBox
        Me.optIndexSinglePage = New System.Windows.Forms.RadioButton
        Me.optIndexByFirstLetters = New System.Windows.Forms.RadioButton
        Me._tabDisplayOptions_TabPage3 = New System.Windows.Forms.TabPage
        Me.chkShowSources = New System.Windows.Forms.CheckBox
        Me.nupMaxGensOnPage = New System.Windows.Forms.NumericUpDown
        Me.chkHideIndisNotInTrees = New System.Windows.Forms.CheckBox
        Me.fraItems2Include = New System.Windows.Forms.GroupBox
        Me.llHelpOnPrivacy = New System.Windows.Forms.LinkLabel
        Me.nupMaxTotalGens = New System.Windows.Forms.NumericUpDown
        Me.nupAge = New System.Windows.Forms.NumericUpDown
        Me.cboShowNotes = New System.Windows.Forms.ComboBox
        Me.cmdHideIndis = New System.Windows.Forms.Button
        Me.chkHideLiving = New System.Windows.Forms.CheckBox
        Me.cmdSelectItems = New System.Windows.Forms.Button
        Me.lblShowNotes = New System.Windows.Forms.Label
        Me.lblTotalMaxGens = New System.Windows.Forms.Label
        Me.lblPrivacyAge = New System.Windows.Forms.Label
        Me.lblAncestorName = New System.Windows.Forms.Label
        Me.lblMaxGenOnPage = New System.Windows.Forms.Label
        Me._tabDisplayOptions_TabPage5 = New System.Windows.Forms.TabPage
        Me.txtPreventRightClickText = New System.Windows.Forms.TextBox
        Me.lblPreventRightClickText = New System.Windows.Forms.Label
        Me.chkPreventRightClick = New System.Windows.Forms.CheckBox
        Me.chkOnlyPicsWithFamily = New System.Windows.Forms.CheckBox
        Me._tabDisplayOptions_TabPage2 = New System.Windows.Forms.TabPage
        Me.fraFontFamily = New System.Windows.Forms.GroupBox
        Me.lblFFSample = New System.Windows.Forms.Label
        Me.lblFontFamily = New System.Windows.Forms.Label
        Me.cboFontFamily = New System.Windows.Forms.ComboBox
        Me.fraColors = New System.Windows.Forms.GroupBox
        Me.lblExample = New System.Windows.Forms.Label
        Me.fraPageStyle = New System.Windows.Forms.GroupBox
        Me._fraStep_0 = New System.Windows.Forms.Panel
        Me._lblStep_0 = New System.Windows.Forms.Label
        Me._imgStep_0 = New System.Windows.Forms.PictureBox
        Me._fraStep_3 = New System.Windows.Forms.Panel
        Me.lblWebPageFolderLabel = New System.Windows.Forms.Label
        Me.lblWebPageFolder = New System.Windows.Forms.Label
        Me.lblWebPageFolderLoc = New System.Windows.Forms.Label
        Me.lblWebPageFolderName = New System.Windows.Forms.Label
        Me.txtWebPageFolderName = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtWebPageFolderLoc = New System.Windows.Forms.TextBox
        Me._lblStep_4 = New System.Windows.Forms.Label
        Me._imgStep_2 = New System.Windows.Forms.PictureBox
        Me._fraStep_4 = New System.Windows.Forms.Panel
        Me._lblStep_5 = New System.Windows.Forms.Label
        Me._imgStep_3 = New System.Windows.Forms.PictureBox
        Me.picNav = New System.Windows.Forms.Panel
        Me._cmdNav_2 = New System.Windows.Forms.Button
        Me._cmdNav_5 = New System.Windows.Forms.Button
        Me._cmdNav_4 = New System.Windows.Forms.Button
        Me._cmdNav_3 = New System.Windows.Forms.Button
        Me._cmdNav_1 = New System.Windows.Forms.Button
        Me._cmdNav_0 = New System.Windows.Forms.Button
        Me._Line1_1 = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me.Line1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cmdNav = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.fraStep = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
        Me._fraStep_1 = New System.Windows.Forms.Panel
        Me.lblMoreLanguages = New System.Windows.Forms.Label
        Me.cboTongues = New System.Windows.Forms.ComboBox
        Me.lblLaguagePageTitle = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.imgStep = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.lblStep = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblTab = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._fraStep_2.SuspendLayout()
        Me.tabDisplayOptions.SuspendLayout()
        Me._tabDisplayOptions_TabPage0.SuspendLayout()
        Me.frmSiteType.SuspendLayout()
        Me._tabDisplayOptions_TabPage1.SuspendLayout()
        Me.panEmblemContainer.SuspendLayout()
        Me._tabDisplayOptions_TabPage4.SuspendLayout()
        CType(Me.dtgTreeHeads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTreeDescr.SuspendLayout()
        Me.tabIndexOfNames.SuspendLayout()
        Me.fraIndexOfNames.SuspendLayout()
        Me._tabDisplayOptions_TabPage3.SuspendLayout()
        CType(Me.nupMaxGensOnPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraItems2Include.SuspendLayout()
        CType(Me.nupMaxTotalGens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupAge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabDisplayOptions_TabPage5.SuspendLayout()
        Me._tabDisplayOptions_TabPage2.SuspendLayout()
        Me.fraFontFamily.SuspendLayout()
        Me.fraColors.SuspendLayout()
        Me.fraPageStyle.SuspendLayout()
        Me._fraStep_0.SuspendLayout()
        Me._fraStep_3.SuspendLayout()
        Me._fraStep_4.SuspendLayout()
        Me.picNav.SuspendLayout()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNav, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fraStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraStep_1.SuspendLayout()
        CType(Me.imgStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSelectPic
        '
        Me.cmdSelectPic.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectPic.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectPic.Location = New System.Drawing.Point(32, 184)
        Me.cmdSelectPic.Name = "cmdSelectPic"
        Me.cmdSelectPic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectPic.Size = New System.Drawing.Size(129, 29)
        Me.cmdSelectPic.TabIndex = 16
        Me.cmdSelectPic.Text = "Select Picture..."
        Me.ToolTip1.SetToolTip(Me.cmdSelectPic, "2006")
        '
        'cmdBgColor
        '
        Me.cmdBgColor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBgColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBgColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBgColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBgColor.Location = New System.Drawing.Point(368, 24)
        Me.cmdBgColor.Name = "cmdBgColor"
        Me.cmdBgColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBgColor.Size = New System.Drawing.Size(85, 33)
        Me.cmdBgColor.TabIndex = 35
        Me.cmdBgColor.Tag = "2018"
        Me.cmdBgColor.Text = "Background Color..."
        Me.ToolTip1.SetToolTip(Me.cmdBgColor, "Select background color")
        '
        'cmdTextColor
        '
        Me.cmdTextColor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTextColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTextColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTextColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTextColor.Location = New System.Drawing.Point(256, 24)
        Me.cmdTextColor.Name = "cmdTextColor"
        Me.cmdTextColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTextColor.Size = New System.Drawing.Size(85, 33)
        Me.cmdTextColor.TabIndex = 34
        Me.cmdTextColor.Tag = "2017"
        Me.cmdTextColor.Text = "Text Color..."
        Me.ToolTip1.SetToolTip(Me.cmdTextColor, "Select text color")
        '
        'lblSample
        '
        Me.lblSample.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSample.Location = New System.Drawing.Point(16, 32)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSample.Size = New System.Drawing.Size(145, 25)
        Me.lblSample.TabIndex = 46
        Me.lblSample.Text = "John R. Smith "
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblSample, "Example of text and background colors")
        '
        'cmdSample
        '
        Me.cmdSample.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSample.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSample.Location = New System.Drawing.Point(256, 16)
        Me.cmdSample.Name = "cmdSample"
        Me.cmdSample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSample.Size = New System.Drawing.Size(88, 33)
        Me.cmdSample.TabIndex = 39
        Me.cmdSample.Tag = "2015"
        Me.cmdSample.Text = "View Sample"
        Me.ToolTip1.SetToolTip(Me.cmdSample, "Sample of the selected design")
        '
        'cboPageStyle
        '
        Me.cboPageStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboPageStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPageStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPageStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPageStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPageStyle.Items.AddRange(New Object() {"Old Book", "Memories", "LightMetal"})
        Me.cboPageStyle.Location = New System.Drawing.Point(24, 24)
        Me.cboPageStyle.Name = "cboPageStyle"
        Me.cboPageStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPageStyle.Size = New System.Drawing.Size(176, 22)
        Me.cboPageStyle.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.cboPageStyle, "Select the design of your web pages")
        '
        'chkPersPage
        '
        Me.chkPersPage.BackColor = System.Drawing.SystemColors.Control
        Me.chkPersPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPersPage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPersPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPersPage.Location = New System.Drawing.Point(16, 264)
        Me.chkPersPage.Name = "chkPersPage"
        Me.chkPersPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPersPage.Size = New System.Drawing.Size(393, 17)
        Me.chkPersPage.TabIndex = 52
        Me.chkPersPage.Text = "Create personal pages"
        Me.ToolTip1.SetToolTip(Me.chkPersPage, "Create a personal pages for all individuals in family trees")
        '
        'cmdFFSample
        '
        Me.cmdFFSample.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFFSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFFSample.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFFSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFFSample.Location = New System.Drawing.Point(368, 16)
        Me.cmdFFSample.Name = "cmdFFSample"
        Me.cmdFFSample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFFSample.Size = New System.Drawing.Size(88, 33)
        Me.cmdFFSample.TabIndex = 40
        Me.cmdFFSample.Tag = "2015"
        Me.cmdFFSample.Text = "View Sample"
        Me.ToolTip1.SetToolTip(Me.cmdFFSample, "Sample of the selected design")
        '
        '_fraStep_2
        '
        Me._fraStep_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraStep_2.Controls.Add(Me.tabDisplayOptions)
        Me._fraStep_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStep_2.Enabled = False
        Me._fraStep_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me._fraStep_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStep.SetIndex(Me._fraStep_2, CType(2, Short))
        Me._fraStep_2.Location = New System.Drawing.Point(-600, 0)
        Me._fraStep_2.Name = "_fraStep_2"
        Me._fraStep_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStep_2.Size = New System.Drawing.Size(543, 343)
        Me._fraStep_2.TabIndex = 14
        Me._fraStep_2.Tag = "2000"
        Me._fraStep_2.Text = "Step 2"
        '
        'tabDisplayOptions
        '
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage0)
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage1)
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage4)
        Me.tabDisplayOptions.Controls.Add(Me.tabIndexOfNames)
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage3)
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage5)
        Me.tabDisplayOptions.Controls.Add(Me._tabDisplayOptions_TabPage2)
        Me.tabDisplayOptions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tabDisplayOptions.ItemSize = New System.Drawing.Size(42, 27)
        Me.tabDisplayOptions.Location = New System.Drawing.Point(8, 16)
        Me.tabDisplayOptions.Name = "tabDisplayOptions"
        Me.tabDisplayOptions.SelectedIndex = 2
        Me.tabDisplayOptions.Size = New System.Drawing.Size(520, 327)
        Me.tabDisplayOptions.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDisplayOptions.TabIndex = 15
        '
        '_tabDisplayOptions_TabPage0
        '
        Me._tabDisplayOptions_TabPage0.Controls.Add(Me.frmSiteType)
        Me._tabDisplayOptions_TabPage0.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage0.Name = "_tabDisplayOptions_TabPage0"
        Me._tabDisplayOptions_TabPage0.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage0.TabIndex = 0
        Me._tabDisplayOptions_TabPage0.Text = "SiteType"
        '
        'frmSiteType
        '
        Me.frmSiteType.BackColor = System.Drawing.SystemColors.Control
        Me.frmSiteType.Controls.Add(Me.optSubsite)
        Me.frmSiteType.Controls.Add(Me.optStandalone)
        Me.frmSiteType.Controls.Add(Me.txtHomePage)
        Me.frmSiteType.Controls.Add(Me._lblTab_1)
        Me.frmSiteType.Controls.Add(Me.lblHomePage)
        Me.frmSiteType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmSiteType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSiteType.Location = New System.Drawing.Point(16, 24)
        Me.frmSiteType.Name = "frmSiteType"
        Me.frmSiteType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSiteType.Size = New System.Drawing.Size(473, 257)
        Me.frmSiteType.TabIndex = 27
        Me.frmSiteType.TabStop = False
        Me.frmSiteType.Tag = "2001"
        Me.frmSiteType.Text = "Standalone site/Subsite"
        '
        'optSubsite
        '
        Me.optSubsite.BackColor = System.Drawing.SystemColors.Control
        Me.optSubsite.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSubsite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSubsite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSubsite.Location = New System.Drawing.Point(40, 152)
        Me.optSubsite.Name = "optSubsite"
        Me.optSubsite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSubsite.Size = New System.Drawing.Size(221, 25)
        Me.optSubsite.TabIndex = 30
        Me.optSubsite.TabStop = True
        Me.optSubsite.Tag = "2005"
        Me.optSubsite.Text = "Subsite"
        '
        'optStandalone
        '
        Me.optStandalone.BackColor = System.Drawing.SystemColors.Control
        Me.optStandalone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStandalone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStandalone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStandalone.Location = New System.Drawing.Point(40, 88)
        Me.optStandalone.Name = "optStandalone"
        Me.optStandalone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStandalone.Size = New System.Drawing.Size(221, 25)
        Me.optStandalone.TabIndex = 29
        Me.optStandalone.TabStop = True
        Me.optStandalone.Tag = "2003"
        Me.optStandalone.Text = "Standalone site"
        '
        'txtHomePage
        '
        Me.txtHomePage.AcceptsReturn = True
        Me.txtHomePage.AutoSize = False
        Me.txtHomePage.BackColor = System.Drawing.SystemColors.Window
        Me.txtHomePage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHomePage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHomePage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHomePage.Location = New System.Drawing.Point(288, 176)
        Me.txtHomePage.MaxLength = 0
        Me.txtHomePage.Name = "txtHomePage"
        Me.txtHomePage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHomePage.Size = New System.Drawing.Size(169, 25)
        Me.txtHomePage.TabIndex = 28
        Me.txtHomePage.Text = "txtHomePage"
        '
        '_lblTab_1
        '
        Me._lblTab_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTab_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTab_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTab_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTab.SetIndex(Me._lblTab_1, CType(1, Short))
        Me._lblTab_1.Location = New System.Drawing.Point(8, 24)
        Me._lblTab_1.Name = "_lblTab_1"
        Me._lblTab_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTab_1.Size = New System.Drawing.Size(400, 33)
        Me._lblTab_1.TabIndex = 32
        Me._lblTab_1.Tag = "2002"
        Me._lblTab_1.Text = "Select whether you want to build standalone Internet site or a subsite within a l" & _
            "arger ""parent"" site."
        '
        'lblHomePage
        '
        Me.lblHomePage.BackColor = System.Drawing.SystemColors.Control
        Me.lblHomePage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHomePage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHomePage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHomePage.Location = New System.Drawing.Point(56, 184)
        Me.lblHomePage.Name = "lblHomePage"
        Me.lblHomePage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHomePage.Size = New System.Drawing.Size(225, 17)
        Me.lblHomePage.TabIndex = 31
        Me.lblHomePage.Tag = "2006"
        Me.lblHomePage.Text = "The name of the parent site's home page:"
        '
        '_tabDisplayOptions_TabPage1
        '
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.txtStartYourTour)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.lblStartYourTour)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.panEmblemContainer)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.txtEmblemCaption)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.lblEmblemCaption)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.txtSiteTitle)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.txtTitleStory)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.cmdSelectPic)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me._lblTab_3)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.lblSiteTitle)
        Me._tabDisplayOptions_TabPage1.Controls.Add(Me.lblTitleStory)
        Me._tabDisplayOptions_TabPage1.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage1.Name = "_tabDisplayOptions_TabPage1"
        Me._tabDisplayOptions_TabPage1.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage1.TabIndex = 1
        Me._tabDisplayOptions_TabPage1.Text = "First Page"
        '
        'txtStartYourTour
        '
        Me.txtStartYourTour.AcceptsReturn = True
        Me.txtStartYourTour.AutoSize = False
        Me.txtStartYourTour.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartYourTour.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartYourTour.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartYourTour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartYourTour.Location = New System.Drawing.Point(192, 224)
        Me.txtStartYourTour.MaxLength = 0
        Me.txtStartYourTour.Multiline = True
        Me.txtStartYourTour.Name = "txtStartYourTour"
        Me.txtStartYourTour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartYourTour.Size = New System.Drawing.Size(305, 56)
        Me.txtStartYourTour.TabIndex = 30
        Me.txtStartYourTour.Text = ""
        '
        'lblStartYourTour
        '
        Me.lblStartYourTour.BackColor = System.Drawing.SystemColors.Control
        Me.lblStartYourTour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartYourTour.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartYourTour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStartYourTour.Location = New System.Drawing.Point(192, 192)
        Me.lblStartYourTour.Name = "lblStartYourTour"
        Me.lblStartYourTour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartYourTour.Size = New System.Drawing.Size(311, 32)
        Me.lblStartYourTour.TabIndex = 29
        Me.lblStartYourTour.Tag = "2023"
        Me.lblStartYourTour.Text = "The following text contains HTML hyperlinks. Change it only if you are familiar w" & _
            "ith the HTML syntax."
        '
        'panEmblemContainer
        '
        Me.panEmblemContainer.Controls.Add(Me.picEmblem)
        Me.panEmblemContainer.Location = New System.Drawing.Point(16, 24)
        Me.panEmblemContainer.Name = "panEmblemContainer"
        Me.panEmblemContainer.Size = New System.Drawing.Size(154, 144)
        Me.panEmblemContainer.TabIndex = 28
        '
        'picEmblem
        '
        Me.picEmblem.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picEmblem.Cursor = System.Windows.Forms.Cursors.Default
        Me.picEmblem.Location = New System.Drawing.Point(0, 0)
        Me.picEmblem.Name = "picEmblem"
        Me.picEmblem.Size = New System.Drawing.Size(154, 144)
        Me.picEmblem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picEmblem.TabIndex = 26
        Me.picEmblem.TabStop = False
        '
        'txtEmblemCaption
        '
        Me.txtEmblemCaption.Location = New System.Drawing.Point(16, 248)
        Me.txtEmblemCaption.MaxLength = 80
        Me.txtEmblemCaption.Name = "txtEmblemCaption"
        Me.txtEmblemCaption.Size = New System.Drawing.Size(154, 20)
        Me.txtEmblemCaption.TabIndex = 27
        Me.txtEmblemCaption.Text = "txtEmblemCaption"
        '
        'lblEmblemCaption
        '
        Me.lblEmblemCaption.Location = New System.Drawing.Point(16, 224)
        Me.lblEmblemCaption.Name = "lblEmblemCaption"
        Me.lblEmblemCaption.Size = New System.Drawing.Size(152, 16)
        Me.lblEmblemCaption.TabIndex = 26
        Me.lblEmblemCaption.Text = "Picture caption:"
        '
        'txtSiteTitle
        '
        Me.txtSiteTitle.AcceptsReturn = True
        Me.txtSiteTitle.AutoSize = False
        Me.txtSiteTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtSiteTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSiteTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSiteTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSiteTitle.Location = New System.Drawing.Point(192, 80)
        Me.txtSiteTitle.MaxLength = 0
        Me.txtSiteTitle.Name = "txtSiteTitle"
        Me.txtSiteTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSiteTitle.Size = New System.Drawing.Size(309, 16)
        Me.txtSiteTitle.TabIndex = 20
        Me.txtSiteTitle.Text = ""
        '
        'txtTitleStory
        '
        Me.txtTitleStory.AcceptsReturn = True
        Me.txtTitleStory.AutoSize = False
        Me.txtTitleStory.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitleStory.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitleStory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitleStory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitleStory.Location = New System.Drawing.Point(192, 128)
        Me.txtTitleStory.MaxLength = 0
        Me.txtTitleStory.Multiline = True
        Me.txtTitleStory.Name = "txtTitleStory"
        Me.txtTitleStory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitleStory.Size = New System.Drawing.Size(305, 48)
        Me.txtTitleStory.TabIndex = 17
        Me.txtTitleStory.Text = ""
        '
        '_lblTab_3
        '
        Me._lblTab_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTab_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTab_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTab_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTab.SetIndex(Me._lblTab_3, CType(3, Short))
        Me._lblTab_3.Location = New System.Drawing.Point(192, 16)
        Me._lblTab_3.Name = "_lblTab_3"
        Me._lblTab_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTab_3.Size = New System.Drawing.Size(311, 40)
        Me._lblTab_3.TabIndex = 24
        Me._lblTab_3.Tag = "2021"
        Me._lblTab_3.Text = "Here are the picture and the text, which will appear on the first page of your si" & _
            "te. You can either leave them as they are or select another image and/or text."
        '
        'lblSiteTitle
        '
        Me.lblSiteTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblSiteTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSiteTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSiteTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSiteTitle.Location = New System.Drawing.Point(192, 64)
        Me.lblSiteTitle.Name = "lblSiteTitle"
        Me.lblSiteTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSiteTitle.Size = New System.Drawing.Size(253, 17)
        Me.lblSiteTitle.TabIndex = 19
        Me.lblSiteTitle.Tag = "2022"
        Me.lblSiteTitle.Text = "Title:"
        '
        'lblTitleStory
        '
        Me.lblTitleStory.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitleStory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitleStory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleStory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitleStory.Location = New System.Drawing.Point(192, 112)
        Me.lblTitleStory.Name = "lblTitleStory"
        Me.lblTitleStory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitleStory.Size = New System.Drawing.Size(311, 17)
        Me.lblTitleStory.TabIndex = 18
        Me.lblTitleStory.Tag = "2023"
        Me.lblTitleStory.Text = "Site description:"
        '
        '_tabDisplayOptions_TabPage4
        '
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.dtgTreeHeads)
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.fraTreeDescr)
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.cmdEdit)
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.chkPersPage)
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.cmdDelete)
        Me._tabDisplayOptions_TabPage4.Controls.Add(Me.cmdAdd)
        Me._tabDisplayOptions_TabPage4.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage4.Name = "_tabDisplayOptions_TabPage4"
        Me._tabDisplayOptions_TabPage4.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage4.TabIndex = 4
        Me._tabDisplayOptions_TabPage4.Text = "Family Trees"
        '
        'dtgTreeHeads
        '
        Me.dtgTreeHeads.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dtgTreeHeads.CaptionVisible = False
        Me.dtgTreeHeads.DataMember = ""
        Me.dtgTreeHeads.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dtgTreeHeads.Location = New System.Drawing.Point(16, 16)
        Me.dtgTreeHeads.Name = "dtgTreeHeads"
        Me.dtgTreeHeads.ReadOnly = True
        Me.dtgTreeHeads.RowHeaderWidth = 25
        Me.dtgTreeHeads.Size = New System.Drawing.Size(384, 96)
        Me.dtgTreeHeads.TabIndex = 55
        '
        'fraTreeDescr
        '
        Me.fraTreeDescr.BackColor = System.Drawing.SystemColors.Control
        Me.fraTreeDescr.Controls.Add(Me.txtDispTypes)
        Me.fraTreeDescr.Controls.Add(Me.txtTreeHeadId)
        Me.fraTreeDescr.Controls.Add(Me.txtName)
        Me.fraTreeDescr.Controls.Add(Me.cmdIndex)
        Me.fraTreeDescr.Controls.Add(Me.cmdApply)
        Me.fraTreeDescr.Controls.Add(Me.cmdCancel)
        Me.fraTreeDescr.Controls.Add(Me.cboDispTypes)
        Me.fraTreeDescr.Controls.Add(Me.lblTreeHeadId)
        Me.fraTreeDescr.Controls.Add(Me.lblTreeType)
        Me.fraTreeDescr.Controls.Add(Me.lblName)
        Me.fraTreeDescr.Controls.Add(Me.lblIcon)
        Me.fraTreeDescr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTreeDescr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTreeDescr.Location = New System.Drawing.Point(16, 128)
        Me.fraTreeDescr.Name = "fraTreeDescr"
        Me.fraTreeDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTreeDescr.Size = New System.Drawing.Size(489, 121)
        Me.fraTreeDescr.TabIndex = 54
        Me.fraTreeDescr.TabStop = False
        Me.fraTreeDescr.Text = "Tree Description"
        '
        'txtDispTypes
        '
        Me.txtDispTypes.Location = New System.Drawing.Point(72, 88)
        Me.txtDispTypes.Name = "txtDispTypes"
        Me.txtDispTypes.ReadOnly = True
        Me.txtDispTypes.Size = New System.Drawing.Size(105, 20)
        Me.txtDispTypes.TabIndex = 66
        Me.txtDispTypes.Text = ""
        Me.txtDispTypes.Visible = False
        '
        'txtTreeHeadId
        '
        Me.txtTreeHeadId.AcceptsReturn = True
        Me.txtTreeHeadId.AutoSize = False
        Me.txtTreeHeadId.BackColor = System.Drawing.SystemColors.Control
        Me.txtTreeHeadId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTreeHeadId.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTreeHeadId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTreeHeadId.Location = New System.Drawing.Point(72, 61)
        Me.txtTreeHeadId.MaxLength = 0
        Me.txtTreeHeadId.Name = "txtTreeHeadId"
        Me.txtTreeHeadId.ReadOnly = True
        Me.txtTreeHeadId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTreeHeadId.Size = New System.Drawing.Size(105, 19)
        Me.txtTreeHeadId.TabIndex = 62
        Me.txtTreeHeadId.Text = ""
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Control
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(72, 32)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(257, 19)
        Me.txtName.TabIndex = 59
        Me.txtName.Text = ""
        '
        'cmdIndex
        '
        Me.cmdIndex.BackColor = System.Drawing.SystemColors.Control
        Me.cmdIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIndex.Location = New System.Drawing.Point(336, 32)
        Me.cmdIndex.Name = "cmdIndex"
        Me.cmdIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIndex.Size = New System.Drawing.Size(57, 17)
        Me.cmdIndex.TabIndex = 58
        Me.cmdIndex.Text = "Index..."
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(416, 16)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(65, 25)
        Me.cmdApply.TabIndex = 57
        Me.cmdApply.Text = "Apply"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(416, 48)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 56
        Me.cmdCancel.Text = "Cancel"
        '
        'cboDispTypes
        '
        Me.cboDispTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cboDispTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDispTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDispTypes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDispTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDispTypes.Items.AddRange(New Object() {"Outline", "Descendant Tree", "CollapsiTree"})
        Me.cboDispTypes.Location = New System.Drawing.Point(72, 88)
        Me.cboDispTypes.Name = "cboDispTypes"
        Me.cboDispTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDispTypes.Size = New System.Drawing.Size(105, 22)
        Me.cboDispTypes.TabIndex = 55
        '
        'lblTreeHeadId
        '
        Me.lblTreeHeadId.BackColor = System.Drawing.SystemColors.Control
        Me.lblTreeHeadId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTreeHeadId.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeHeadId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTreeHeadId.Location = New System.Drawing.Point(8, 58)
        Me.lblTreeHeadId.Name = "lblTreeHeadId"
        Me.lblTreeHeadId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTreeHeadId.Size = New System.Drawing.Size(57, 25)
        Me.lblTreeHeadId.TabIndex = 65
        Me.lblTreeHeadId.Text = "Tree Head ID:"
        Me.lblTreeHeadId.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTreeType
        '
        Me.lblTreeType.BackColor = System.Drawing.SystemColors.Control
        Me.lblTreeType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTreeType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTreeType.Location = New System.Drawing.Point(8, 88)
        Me.lblTreeType.Name = "lblTreeType"
        Me.lblTreeType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTreeType.Size = New System.Drawing.Size(57, 17)
        Me.lblTreeType.TabIndex = 64
        Me.lblTreeType.Text = "Tree Type:"
        Me.lblTreeType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(57, 33)
        Me.lblName.TabIndex = 63
        Me.lblName.Text = "Tree Head Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIcon
        '
        Me.lblIcon.BackColor = System.Drawing.SystemColors.Control
        Me.lblIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIcon.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIcon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblIcon.Location = New System.Drawing.Point(232, 61)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIcon.Size = New System.Drawing.Size(57, 19)
        Me.lblIcon.TabIndex = 61
        Me.lblIcon.Text = "Tree Icon:"
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Location = New System.Drawing.Point(432, 48)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(73, 25)
        Me.cmdEdit.TabIndex = 53
        Me.cmdEdit.Text = "Edit Tree"
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(432, 80)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(73, 25)
        Me.cmdDelete.TabIndex = 50
        Me.cmdDelete.Text = "Delete Tree"
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(432, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(73, 25)
        Me.cmdAdd.TabIndex = 49
        Me.cmdAdd.Text = "Add Tree"
        '
        'tabIndexOfNames
        '
        Me.tabIndexOfNames.Controls.Add(Me.fraIndexOfNames)
        Me.tabIndexOfNames.Location = New System.Drawing.Point(4, 31)
        Me.tabIndexOfNames.Name = "tabIndexOfNames"
        Me.tabIndexOfNames.Size = New System.Drawing.Size(512, 292)
        Me.tabIndexOfNames.TabIndex = 5
        Me.tabIndexOfNames.Text = "Index of Names"
        '
        'fraIndexOfNames
        '
        Me.fraIndexOfNames.Controls.Add(Me.optIndexSinglePage)
        Me.fraIndexOfNames.Controls.Add(Me.optIndexByFirstLetters)
        Me.fraIndexOfNames.Location = New System.Drawing.Point(24, 40)
        Me.fraIndexOfNames.Name = "fraIndexOfNames"
        Me.fraIndexOfNames.Size = New System.Drawing.Size(456, 168)
        Me.fraIndexOfNames.TabIndex = 0
        Me.fraIndexOfNames.TabStop = False
        Me.fraIndexOfNames.Text = "How to Display the Index:"
        '
        'optIndexSinglePage
        '
        Me.optIndexSinglePage.Location = New System.Drawing.Point(24, 80)
        Me.optIndexSinglePage.Name = "optIndexSinglePage"
        Me.optIndexSinglePage.Size = New System.Drawing.Size(336, 40)
        Me.optIndexSinglePage.TabIndex = 1
        Me.optIndexSinglePage.Text = "On a  single page"
        '
        'optIndexByFirstLetters
        '
        Me.optIndexByFirstLetters.Location = New System.Drawing.Point(24, 40)
        Me.optIndexByFirstLetters.Name = "optIndexByFirstLetters"
        Me.optIndexByFirstLetters.Size = New System.Drawing.Size(336, 40)
        Me.optIndexByFirstLetters.TabIndex = 0
        Me.optIndexByFirstLetters.Text = "A separate page for each first letter"
        '
        '_tabDisplayOptions_TabPage3
        '
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.chkShowSources)
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.nupMaxGensOnPage)
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.chkHideIndisNotInTrees)
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.fraItems2Include)
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.lblAncestorName)
        Me._tabDisplayOptions_TabPage3.Controls.Add(Me.lblMaxGenOnPage)
        Me._tabDisplayOptions_TabPage3.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage3.Name = "_tabDisplayOptions_TabPage3"
        Me._tabDisplayOptions_TabPage3.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage3.TabIndex = 3
        Me._tabDisplayOptions_TabPage3.Text = "Show/Hide Information"
        '
        'chkShowSources
        '
        Me.chkShowSources.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowSources.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowSources.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowSources.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowSources.Location = New System.Drawing.Point(24, 264)
        Me.chkShowSources.Name = "chkShowSources"
        Me.chkShowSources.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowSources.Size = New System.Drawing.Size(353, 17)
        Me.chkShowSources.TabIndex = 75
        Me.chkShowSources.Tag = "2040"
        Me.chkShowSources.Text = "Show sources"
        '
        'nupMaxGensOnPage
        '
        Me.nupMaxGensOnPage.Location = New System.Drawing.Point(424, 216)
        Me.nupMaxGensOnPage.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nupMaxGensOnPage.Name = "nupMaxGensOnPage"
        Me.nupMaxGensOnPage.Size = New System.Drawing.Size(48, 20)
        Me.nupMaxGensOnPage.TabIndex = 74
        Me.nupMaxGensOnPage.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'chkHideIndisNotInTrees
        '
        Me.chkHideIndisNotInTrees.BackColor = System.Drawing.SystemColors.Control
        Me.chkHideIndisNotInTrees.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideIndisNotInTrees.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideIndisNotInTrees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHideIndisNotInTrees.Location = New System.Drawing.Point(24, 240)
        Me.chkHideIndisNotInTrees.Name = "chkHideIndisNotInTrees"
        Me.chkHideIndisNotInTrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideIndisNotInTrees.Size = New System.Drawing.Size(353, 17)
        Me.chkHideIndisNotInTrees.TabIndex = 72
        Me.chkHideIndisNotInTrees.Tag = "2040"
        Me.chkHideIndisNotInTrees.Text = "Display individuals only if they feature in family trees"
        '
        'fraItems2Include
        '
        Me.fraItems2Include.BackColor = System.Drawing.SystemColors.Control
        Me.fraItems2Include.Controls.Add(Me.llHelpOnPrivacy)
        Me.fraItems2Include.Controls.Add(Me.nupMaxTotalGens)
        Me.fraItems2Include.Controls.Add(Me.nupAge)
        Me.fraItems2Include.Controls.Add(Me.cboShowNotes)
        Me.fraItems2Include.Controls.Add(Me.cmdHideIndis)
        Me.fraItems2Include.Controls.Add(Me.chkHideLiving)
        Me.fraItems2Include.Controls.Add(Me.cmdSelectItems)
        Me.fraItems2Include.Controls.Add(Me.lblShowNotes)
        Me.fraItems2Include.Controls.Add(Me.lblTotalMaxGens)
        Me.fraItems2Include.Controls.Add(Me.lblPrivacyAge)
        Me.fraItems2Include.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraItems2Include.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraItems2Include.Location = New System.Drawing.Point(24, 16)
        Me.fraItems2Include.Name = "fraItems2Include"
        Me.fraItems2Include.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraItems2Include.Size = New System.Drawing.Size(473, 184)
        Me.fraItems2Include.TabIndex = 40
        Me.fraItems2Include.TabStop = False
        Me.fraItems2Include.Tag = "2036"
        Me.fraItems2Include.Text = "Privacy Protection Tools:"
        '
        'llHelpOnPrivacy
        '
        Me.llHelpOnPrivacy.Location = New System.Drawing.Point(336, 160)
        Me.llHelpOnPrivacy.Name = "llHelpOnPrivacy"
        Me.llHelpOnPrivacy.Size = New System.Drawing.Size(134, 16)
        Me.llHelpOnPrivacy.TabIndex = 74
        Me.llHelpOnPrivacy.TabStop = True
        Me.llHelpOnPrivacy.Text = "Help on Privacy Protection"
        '
        'nupMaxTotalGens
        '
        Me.nupMaxTotalGens.Location = New System.Drawing.Point(392, 26)
        Me.nupMaxTotalGens.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nupMaxTotalGens.Name = "nupMaxTotalGens"
        Me.nupMaxTotalGens.Size = New System.Drawing.Size(48, 20)
        Me.nupMaxTotalGens.TabIndex = 73
        Me.nupMaxTotalGens.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nupAge
        '
        Me.nupAge.Location = New System.Drawing.Point(136, 26)
        Me.nupAge.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.nupAge.Name = "nupAge"
        Me.nupAge.Size = New System.Drawing.Size(48, 20)
        Me.nupAge.TabIndex = 72
        '
        'cboShowNotes
        '
        Me.cboShowNotes.BackColor = System.Drawing.SystemColors.Window
        Me.cboShowNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboShowNotes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboShowNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboShowNotes.Items.AddRange(New Object() {"Hide for 'privacy-protected' persons", "Always show", "Always hide"})
        Me.cboShowNotes.Location = New System.Drawing.Point(176, 85)
        Me.cboShowNotes.Name = "cboShowNotes"
        Me.cboShowNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboShowNotes.Size = New System.Drawing.Size(217, 22)
        Me.cboShowNotes.TabIndex = 71
        '
        'cmdHideIndis
        '
        Me.cmdHideIndis.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHideIndis.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHideIndis.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHideIndis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHideIndis.Location = New System.Drawing.Point(48, 120)
        Me.cmdHideIndis.Name = "cmdHideIndis"
        Me.cmdHideIndis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHideIndis.Size = New System.Drawing.Size(137, 33)
        Me.cmdHideIndis.TabIndex = 66
        Me.cmdHideIndis.Tag = "2034"
        Me.cmdHideIndis.Text = "Hide Specific Persons..."
        '
        'chkHideLiving
        '
        Me.chkHideLiving.BackColor = System.Drawing.SystemColors.Control
        Me.chkHideLiving.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideLiving.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideLiving.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHideLiving.Location = New System.Drawing.Point(8, 56)
        Me.chkHideLiving.Name = "chkHideLiving"
        Me.chkHideLiving.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideLiving.Size = New System.Drawing.Size(200, 17)
        Me.chkHideLiving.TabIndex = 45
        Me.chkHideLiving.Tag = "2037"
        Me.chkHideLiving.Text = "Hide ""privacy-protected""  individuals"
        '
        'cmdSelectItems
        '
        Me.cmdSelectItems.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectItems.Location = New System.Drawing.Point(272, 120)
        Me.cmdSelectItems.Name = "cmdSelectItems"
        Me.cmdSelectItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectItems.Size = New System.Drawing.Size(137, 33)
        Me.cmdSelectItems.TabIndex = 44
        Me.cmdSelectItems.Tag = "2035"
        Me.cmdSelectItems.Text = "Items to Display..."
        '
        'lblShowNotes
        '
        Me.lblShowNotes.BackColor = System.Drawing.SystemColors.Control
        Me.lblShowNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShowNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowNotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShowNotes.Location = New System.Drawing.Point(8, 88)
        Me.lblShowNotes.Name = "lblShowNotes"
        Me.lblShowNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblShowNotes.Size = New System.Drawing.Size(152, 17)
        Me.lblShowNotes.TabIndex = 70
        Me.lblShowNotes.Tag = "2039"
        Me.lblShowNotes.Text = "Personal and family notes:"
        '
        'lblTotalMaxGens
        '
        Me.lblTotalMaxGens.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalMaxGens.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalMaxGens.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalMaxGens.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotalMaxGens.Location = New System.Drawing.Point(232, 28)
        Me.lblTotalMaxGens.Name = "lblTotalMaxGens"
        Me.lblTotalMaxGens.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalMaxGens.Size = New System.Drawing.Size(160, 16)
        Me.lblTotalMaxGens.TabIndex = 69
        Me.lblTotalMaxGens.Tag = "2038"
        Me.lblTotalMaxGens.Text = "Max # of generations to show"
        '
        'lblPrivacyAge
        '
        Me.lblPrivacyAge.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrivacyAge.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrivacyAge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivacyAge.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrivacyAge.Location = New System.Drawing.Point(8, 28)
        Me.lblPrivacyAge.Name = "lblPrivacyAge"
        Me.lblPrivacyAge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrivacyAge.Size = New System.Drawing.Size(120, 16)
        Me.lblPrivacyAge.TabIndex = 43
        Me.lblPrivacyAge.Tag = "2032"
        Me.lblPrivacyAge.Text = "Maximum privacy age:"
        '
        'lblAncestorName
        '
        Me.lblAncestorName.BackColor = System.Drawing.SystemColors.Control
        Me.lblAncestorName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAncestorName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAncestorName.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblAncestorName.Location = New System.Drawing.Point(40, 72)
        Me.lblAncestorName.Name = "lblAncestorName"
        Me.lblAncestorName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAncestorName.Size = New System.Drawing.Size(233, 25)
        Me.lblAncestorName.TabIndex = 26
        '
        'lblMaxGenOnPage
        '
        Me.lblMaxGenOnPage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxGenOnPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxGenOnPage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxGenOnPage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMaxGenOnPage.Location = New System.Drawing.Point(24, 216)
        Me.lblMaxGenOnPage.Name = "lblMaxGenOnPage"
        Me.lblMaxGenOnPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxGenOnPage.Size = New System.Drawing.Size(376, 21)
        Me.lblMaxGenOnPage.TabIndex = 23
        Me.lblMaxGenOnPage.Tag = "2033"
        Me.lblMaxGenOnPage.Text = "Maximum generations on a single page (in Outline and Descendant Trees):"
        '
        '_tabDisplayOptions_TabPage5
        '
        Me._tabDisplayOptions_TabPage5.Controls.Add(Me.txtPreventRightClickText)
        Me._tabDisplayOptions_TabPage5.Controls.Add(Me.lblPreventRightClickText)
        Me._tabDisplayOptions_TabPage5.Controls.Add(Me.chkPreventRightClick)
        Me._tabDisplayOptions_TabPage5.Controls.Add(Me.chkOnlyPicsWithFamily)
        Me._tabDisplayOptions_TabPage5.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage5.Name = "_tabDisplayOptions_TabPage5"
        Me._tabDisplayOptions_TabPage5.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage5.TabIndex = 5
        Me._tabDisplayOptions_TabPage5.Text = "Files"
        '
        'txtPreventRightClickText
        '
        Me.txtPreventRightClickText.Location = New System.Drawing.Point(64, 152)
        Me.txtPreventRightClickText.Name = "txtPreventRightClickText"
        Me.txtPreventRightClickText.Size = New System.Drawing.Size(400, 20)
        Me.txtPreventRightClickText.TabIndex = 55
        Me.txtPreventRightClickText.Text = ""
        '
        'lblPreventRightClickText
        '
        Me.lblPreventRightClickText.Location = New System.Drawing.Point(64, 128)
        Me.lblPreventRightClickText.Name = "lblPreventRightClickText"
        Me.lblPreventRightClickText.Size = New System.Drawing.Size(304, 24)
        Me.lblPreventRightClickText.TabIndex = 54
        Me.lblPreventRightClickText.Tag = ""
        Me.lblPreventRightClickText.Text = "Message to display when the user  right-clicks the file"
        '
        'chkPreventRightClick
        '
        Me.chkPreventRightClick.BackColor = System.Drawing.SystemColors.Control
        Me.chkPreventRightClick.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPreventRightClick.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPreventRightClick.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPreventRightClick.Location = New System.Drawing.Point(40, 96)
        Me.chkPreventRightClick.Name = "chkPreventRightClick"
        Me.chkPreventRightClick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPreventRightClick.Size = New System.Drawing.Size(353, 17)
        Me.chkPreventRightClick.TabIndex = 53
        Me.chkPreventRightClick.Tag = "2031"
        Me.chkPreventRightClick.Text = "Prevent right click on a file  (to prevent file's download)"
        '
        'chkOnlyPicsWithFamily
        '
        Me.chkOnlyPicsWithFamily.BackColor = System.Drawing.SystemColors.Control
        Me.chkOnlyPicsWithFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOnlyPicsWithFamily.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOnlyPicsWithFamily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOnlyPicsWithFamily.Location = New System.Drawing.Point(40, 56)
        Me.chkOnlyPicsWithFamily.Name = "chkOnlyPicsWithFamily"
        Me.chkOnlyPicsWithFamily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnlyPicsWithFamily.Size = New System.Drawing.Size(353, 17)
        Me.chkOnlyPicsWithFamily.TabIndex = 52
        Me.chkOnlyPicsWithFamily.Tag = "2031"
        Me.chkOnlyPicsWithFamily.Text = "Display files only if they show displayed persons"
        '
        '_tabDisplayOptions_TabPage2
        '
        Me._tabDisplayOptions_TabPage2.Controls.Add(Me.fraFontFamily)
        Me._tabDisplayOptions_TabPage2.Controls.Add(Me.fraColors)
        Me._tabDisplayOptions_TabPage2.Controls.Add(Me.fraPageStyle)
        Me._tabDisplayOptions_TabPage2.Location = New System.Drawing.Point(4, 31)
        Me._tabDisplayOptions_TabPage2.Name = "_tabDisplayOptions_TabPage2"
        Me._tabDisplayOptions_TabPage2.Size = New System.Drawing.Size(512, 292)
        Me._tabDisplayOptions_TabPage2.TabIndex = 2
        Me._tabDisplayOptions_TabPage2.Text = "Appearance"
        '
        'fraFontFamily
        '
        Me.fraFontFamily.Controls.Add(Me.lblFFSample)
        Me.fraFontFamily.Controls.Add(Me.cmdFFSample)
        Me.fraFontFamily.Controls.Add(Me.lblFontFamily)
        Me.fraFontFamily.Controls.Add(Me.cboFontFamily)
        Me.fraFontFamily.Location = New System.Drawing.Point(16, 96)
        Me.fraFontFamily.Name = "fraFontFamily"
        Me.fraFontFamily.Size = New System.Drawing.Size(473, 112)
        Me.fraFontFamily.TabIndex = 38
        Me.fraFontFamily.TabStop = False
        Me.fraFontFamily.Text = "Font Family:"
        '
        'lblFFSample
        '
        Me.lblFFSample.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFFSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFFSample.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFFSample.Location = New System.Drawing.Point(16, 64)
        Me.lblFFSample.Name = "lblFFSample"
        Me.lblFFSample.Size = New System.Drawing.Size(440, 32)
        Me.lblFFSample.TabIndex = 41
        Me.lblFFSample.Text = "The quick brown fox jumps over a lazy dog"
        Me.lblFFSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFontFamily
        '
        Me.lblFontFamily.Location = New System.Drawing.Point(16, 24)
        Me.lblFontFamily.Name = "lblFontFamily"
        Me.lblFontFamily.Size = New System.Drawing.Size(136, 32)
        Me.lblFontFamily.TabIndex = 1
        Me.lblFontFamily.Text = "Select a font from the list or type a font name:"
        '
        'cboFontFamily
        '
        Me.cboFontFamily.Items.AddRange(New Object() {"Arial", "Comic Sans MS", "Courier New", "Times New Roman", "Verdana"})
        Me.cboFontFamily.Location = New System.Drawing.Point(160, 24)
        Me.cboFontFamily.Name = "cboFontFamily"
        Me.cboFontFamily.Size = New System.Drawing.Size(176, 22)
        Me.cboFontFamily.TabIndex = 0
        '
        'fraColors
        '
        Me.fraColors.BackColor = System.Drawing.SystemColors.Control
        Me.fraColors.Controls.Add(Me.cmdBgColor)
        Me.fraColors.Controls.Add(Me.cmdTextColor)
        Me.fraColors.Controls.Add(Me.lblSample)
        Me.fraColors.Controls.Add(Me.lblExample)
        Me.fraColors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraColors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraColors.Location = New System.Drawing.Point(16, 216)
        Me.fraColors.Name = "fraColors"
        Me.fraColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraColors.Size = New System.Drawing.Size(473, 65)
        Me.fraColors.TabIndex = 33
        Me.fraColors.TabStop = False
        Me.fraColors.Tag = "2016"
        Me.fraColors.Text = "Text and background colors for descendant tree rectangles:"
        '
        'lblExample
        '
        Me.lblExample.BackColor = System.Drawing.SystemColors.Control
        Me.lblExample.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExample.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExample.Location = New System.Drawing.Point(16, 16)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExample.Size = New System.Drawing.Size(89, 17)
        Me.lblExample.TabIndex = 36
        Me.lblExample.Tag = "2019"
        Me.lblExample.Text = "Example:"
        '
        'fraPageStyle
        '
        Me.fraPageStyle.BackColor = System.Drawing.SystemColors.Control
        Me.fraPageStyle.Controls.Add(Me.cmdSample)
        Me.fraPageStyle.Controls.Add(Me.cboPageStyle)
        Me.fraPageStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPageStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPageStyle.Location = New System.Drawing.Point(16, 24)
        Me.fraPageStyle.Name = "fraPageStyle"
        Me.fraPageStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPageStyle.Size = New System.Drawing.Size(473, 65)
        Me.fraPageStyle.TabIndex = 37
        Me.fraPageStyle.TabStop = False
        Me.fraPageStyle.Tag = "2014"
        Me.fraPageStyle.Text = "Background Style:"
        '
        '_fraStep_0
        '
        Me._fraStep_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraStep_0.Controls.Add(Me._lblStep_0)
        Me._fraStep_0.Controls.Add(Me._imgStep_0)
        Me._fraStep_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStep_0.Enabled = False
        Me._fraStep_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me._fraStep_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStep.SetIndex(Me._fraStep_0, CType(0, Short))
        Me._fraStep_0.Location = New System.Drawing.Point(-600, 0)
        Me._fraStep_0.Name = "_fraStep_0"
        Me._fraStep_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStep_0.Size = New System.Drawing.Size(600, 343)
        Me._fraStep_0.TabIndex = 6
        Me._fraStep_0.Tag = "1000"
        Me._fraStep_0.Text = "Introduction Screen"
        '
        '_lblStep_0
        '
        Me._lblStep_0.BackColor = System.Drawing.Color.Transparent
        Me._lblStep_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStep_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStep_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStep.SetIndex(Me._lblStep_0, CType(0, Short))
        Me._lblStep_0.Location = New System.Drawing.Point(192, 12)
        Me._lblStep_0.Name = "_lblStep_0"
        Me._lblStep_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStep_0.Size = New System.Drawing.Size(264, 162)
        Me._lblStep_0.TabIndex = 7
        Me._lblStep_0.Tag = "1001"
        Me._lblStep_0.Text = "lblStep"
        '
        '_imgStep_0
        '
        Me._imgStep_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgStep_0.Image = CType(resources.GetObject("_imgStep_0.Image"), System.Drawing.Image)
        Me.imgStep.SetIndex(Me._imgStep_0, CType(0, Short))
        Me._imgStep_0.Location = New System.Drawing.Point(14, 16)
        Me._imgStep_0.Name = "_imgStep_0"
        Me._imgStep_0.Size = New System.Drawing.Size(160, 310)
        Me._imgStep_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._imgStep_0.TabIndex = 8
        Me._imgStep_0.TabStop = False
        '
        '_fraStep_3
        '
        Me._fraStep_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraStep_3.Controls.Add(Me.lblWebPageFolderLabel)
        Me._fraStep_3.Controls.Add(Me.lblWebPageFolder)
        Me._fraStep_3.Controls.Add(Me.lblWebPageFolderLoc)
        Me._fraStep_3.Controls.Add(Me.lblWebPageFolderName)
        Me._fraStep_3.Controls.Add(Me.txtWebPageFolderName)
        Me._fraStep_3.Controls.Add(Me.cmdBrowse)
        Me._fraStep_3.Controls.Add(Me.txtWebPageFolderLoc)
        Me._fraStep_3.Controls.Add(Me._lblStep_4)
        Me._fraStep_3.Controls.Add(Me._imgStep_2)
        Me._fraStep_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStep_3.Enabled = False
        Me._fraStep_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me._fraStep_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStep.SetIndex(Me._fraStep_3, CType(3, Short))
        Me._fraStep_3.Location = New System.Drawing.Point(0, 0)
        Me._fraStep_3.Name = "_fraStep_3"
        Me._fraStep_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStep_3.Size = New System.Drawing.Size(596, 343)
        Me._fraStep_3.TabIndex = 8
        Me._fraStep_3.Tag = "5000"
        Me._fraStep_3.Text = "Step 3"
        '
        'lblWebPageFolderLabel
        '
        Me.lblWebPageFolderLabel.Location = New System.Drawing.Point(192, 240)
        Me.lblWebPageFolderLabel.Name = "lblWebPageFolderLabel"
        Me.lblWebPageFolderLabel.Size = New System.Drawing.Size(280, 16)
        Me.lblWebPageFolderLabel.TabIndex = 19
        Me.lblWebPageFolderLabel.Text = "Web pages will be created at:"
        '
        'lblWebPageFolder
        '
        Me.lblWebPageFolder.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblWebPageFolder.Location = New System.Drawing.Point(192, 268)
        Me.lblWebPageFolder.Name = "lblWebPageFolder"
        Me.lblWebPageFolder.Size = New System.Drawing.Size(280, 56)
        Me.lblWebPageFolder.TabIndex = 18
        '
        'lblWebPageFolderLoc
        '
        Me.lblWebPageFolderLoc.Location = New System.Drawing.Point(192, 176)
        Me.lblWebPageFolderLoc.Name = "lblWebPageFolderLoc"
        Me.lblWebPageFolderLoc.Size = New System.Drawing.Size(144, 16)
        Me.lblWebPageFolderLoc.TabIndex = 17
        Me.lblWebPageFolderLoc.Text = "Location:"
        '
        'lblWebPageFolderName
        '
        Me.lblWebPageFolderName.Location = New System.Drawing.Point(192, 120)
        Me.lblWebPageFolderName.Name = "lblWebPageFolderName"
        Me.lblWebPageFolderName.Size = New System.Drawing.Size(100, 16)
        Me.lblWebPageFolderName.TabIndex = 16
        Me.lblWebPageFolderName.Text = "Folder name:"
        '
        'txtWebPageFolderName
        '
        Me.txtWebPageFolderName.Location = New System.Drawing.Point(192, 140)
        Me.txtWebPageFolderName.Name = "txtWebPageFolderName"
        Me.txtWebPageFolderName.Size = New System.Drawing.Size(288, 20)
        Me.txtWebPageFolderName.TabIndex = 15
        Me.txtWebPageFolderName.Text = ""
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowse.Location = New System.Drawing.Point(416, 200)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(60, 21)
        Me.cmdBrowse.TabIndex = 13
        Me.cmdBrowse.Text = "Browse..."
        '
        'txtWebPageFolderLoc
        '
        Me.txtWebPageFolderLoc.AcceptsReturn = True
        Me.txtWebPageFolderLoc.AutoSize = False
        Me.txtWebPageFolderLoc.BackColor = System.Drawing.SystemColors.Window
        Me.txtWebPageFolderLoc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWebPageFolderLoc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebPageFolderLoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWebPageFolderLoc.Location = New System.Drawing.Point(192, 195)
        Me.txtWebPageFolderLoc.MaxLength = 0
        Me.txtWebPageFolderLoc.Name = "txtWebPageFolderLoc"
        Me.txtWebPageFolderLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWebPageFolderLoc.Size = New System.Drawing.Size(217, 21)
        Me.txtWebPageFolderLoc.TabIndex = 12
        Me.txtWebPageFolderLoc.Text = ""
        '
        '_lblStep_4
        '
        Me._lblStep_4.BackColor = System.Drawing.Color.Transparent
        Me._lblStep_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStep_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStep_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStep.SetIndex(Me._lblStep_4, CType(4, Short))
        Me._lblStep_4.Location = New System.Drawing.Point(192, 14)
        Me._lblStep_4.Name = "_lblStep_4"
        Me._lblStep_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStep_4.Size = New System.Drawing.Size(264, 50)
        Me._lblStep_4.TabIndex = 9
        Me._lblStep_4.Tag = "5001"
        Me._lblStep_4.Text = "Where would you like to place the created web pages?"
        '
        '_imgStep_2
        '
        Me._imgStep_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgStep_2.Image = CType(resources.GetObject("_imgStep_2.Image"), System.Drawing.Image)
        Me.imgStep.SetIndex(Me._imgStep_2, CType(2, Short))
        Me._imgStep_2.Location = New System.Drawing.Point(14, 14)
        Me._imgStep_2.Name = "_imgStep_2"
        Me._imgStep_2.Size = New System.Drawing.Size(160, 310)
        Me._imgStep_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._imgStep_2.TabIndex = 14
        Me._imgStep_2.TabStop = False
        '
        '_fraStep_4
        '
        Me._fraStep_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraStep_4.Controls.Add(Me._lblStep_5)
        Me._fraStep_4.Controls.Add(Me._imgStep_3)
        Me._fraStep_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStep_4.Enabled = False
        Me._fraStep_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me._fraStep_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStep.SetIndex(Me._fraStep_4, CType(4, Short))
        Me._fraStep_4.Location = New System.Drawing.Point(-600, 0)
        Me._fraStep_4.Name = "_fraStep_4"
        Me._fraStep_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStep_4.Size = New System.Drawing.Size(592, 343)
        Me._fraStep_4.TabIndex = 10
        Me._fraStep_4.Tag = "6000"
        Me._fraStep_4.Text = "Step 4"
        '
        '_lblStep_5
        '
        Me._lblStep_5.BackColor = System.Drawing.Color.Transparent
        Me._lblStep_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStep_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStep_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStep.SetIndex(Me._lblStep_5, CType(5, Short))
        Me._lblStep_5.Location = New System.Drawing.Point(200, 14)
        Me._lblStep_5.Name = "_lblStep_5"
        Me._lblStep_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStep_5.Size = New System.Drawing.Size(264, 98)
        Me._lblStep_5.TabIndex = 11
        Me._lblStep_5.Tag = "6001"
        Me._lblStep_5.Text = "lblStep"
        '
        '_imgStep_3
        '
        Me._imgStep_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgStep_3.Image = CType(resources.GetObject("_imgStep_3.Image"), System.Drawing.Image)
        Me.imgStep.SetIndex(Me._imgStep_3, CType(3, Short))
        Me._imgStep_3.Location = New System.Drawing.Point(14, 14)
        Me._imgStep_3.Name = "_imgStep_3"
        Me._imgStep_3.Size = New System.Drawing.Size(160, 310)
        Me._imgStep_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._imgStep_3.TabIndex = 12
        Me._imgStep_3.TabStop = False
        '
        'picNav
        '
        Me.picNav.BackColor = System.Drawing.SystemColors.Control
        Me.picNav.Controls.Add(Me._cmdNav_2)
        Me.picNav.Controls.Add(Me._cmdNav_5)
        Me.picNav.Controls.Add(Me._cmdNav_4)
        Me.picNav.Controls.Add(Me._cmdNav_3)
        Me.picNav.Controls.Add(Me._cmdNav_1)
        Me.picNav.Controls.Add(Me._cmdNav_0)
        Me.picNav.Controls.Add(Me._Line1_1)
        Me.picNav.Controls.Add(Me._Line1_0)
        Me.picNav.Cursor = System.Windows.Forms.Cursors.Default
        Me.picNav.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picNav.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.picNav.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picNav.Location = New System.Drawing.Point(0, 346)
        Me.picNav.Name = "picNav"
        Me.picNav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picNav.Size = New System.Drawing.Size(533, 38)
        Me.picNav.TabIndex = 0
        Me.picNav.TabStop = True
        '
        '_cmdNav_2
        '
        Me._cmdNav_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_2.Enabled = False
        Me._cmdNav_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_2, CType(2, Short))
        Me._cmdNav_2.Location = New System.Drawing.Point(208, 8)
        Me._cmdNav_2.Name = "_cmdNav_2"
        Me._cmdNav_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_2.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_2.TabIndex = 47
        Me._cmdNav_2.Tag = "102"
        Me._cmdNav_2.Text = "Save"
        '
        '_cmdNav_5
        '
        Me._cmdNav_5.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_5, CType(5, Short))
        Me._cmdNav_5.Location = New System.Drawing.Point(448, 8)
        Me._cmdNav_5.Name = "_cmdNav_5"
        Me._cmdNav_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_5.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_5.TabIndex = 5
        Me._cmdNav_5.Tag = "105"
        Me._cmdNav_5.Text = "&Finish"
        '
        '_cmdNav_4
        '
        Me._cmdNav_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_4, CType(4, Short))
        Me._cmdNav_4.Location = New System.Drawing.Point(368, 8)
        Me._cmdNav_4.Name = "_cmdNav_4"
        Me._cmdNav_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_4.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_4.TabIndex = 4
        Me._cmdNav_4.Tag = "104"
        Me._cmdNav_4.Text = "&Next >"
        '
        '_cmdNav_3
        '
        Me._cmdNav_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_3, CType(3, Short))
        Me._cmdNav_3.Location = New System.Drawing.Point(288, 8)
        Me._cmdNav_3.Name = "_cmdNav_3"
        Me._cmdNav_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_3.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_3.TabIndex = 3
        Me._cmdNav_3.Tag = "103"
        Me._cmdNav_3.Text = "< &Back"
        '
        '_cmdNav_1
        '
        Me._cmdNav_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_1, CType(1, Short))
        Me._cmdNav_1.Location = New System.Drawing.Point(128, 8)
        Me._cmdNav_1.Name = "_cmdNav_1"
        Me._cmdNav_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_1.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_1.TabIndex = 2
        Me._cmdNav_1.Tag = "101"
        Me._cmdNav_1.Text = "Cancel"
        '
        '_cmdNav_0
        '
        Me._cmdNav_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdNav_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdNav_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdNav_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNav.SetIndex(Me._cmdNav_0, CType(0, Short))
        Me._cmdNav_0.Location = New System.Drawing.Point(8, 8)
        Me._cmdNav_0.Name = "_cmdNav_0"
        Me._cmdNav_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdNav_0.Size = New System.Drawing.Size(73, 21)
        Me._cmdNav_0.TabIndex = 1
        Me._cmdNav_0.Tag = "100"
        Me._cmdNav_0.Text = "Help"
        Me._cmdNav_0.Visible = False
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Line1.SetIndex(Me._Line1_1, CType(1, Short))
        Me._Line1_1.Location = New System.Drawing.Point(7, 0)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(521, 1)
        Me._Line1_1.TabIndex = 48
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.White
        Me.Line1.SetIndex(Me._Line1_0, CType(0, Short))
        Me._Line1_0.Location = New System.Drawing.Point(7, 2)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(521, 1)
        Me._Line1_0.TabIndex = 49
        '
        '_fraStep_1
        '
        Me._fraStep_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraStep_1.Controls.Add(Me.lblMoreLanguages)
        Me._fraStep_1.Controls.Add(Me.cboTongues)
        Me._fraStep_1.Controls.Add(Me.lblLaguagePageTitle)
        Me._fraStep_1.Controls.Add(Me.PictureBox1)
        Me._fraStep_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._fraStep_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me._fraStep_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStep.SetIndex(Me._fraStep_1, CType(1, Short))
        Me._fraStep_1.Location = New System.Drawing.Point(-600, 0)
        Me._fraStep_1.Name = "_fraStep_1"
        Me._fraStep_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraStep_1.Size = New System.Drawing.Size(595, 343)
        Me._fraStep_1.TabIndex = 20
        Me._fraStep_1.Tag = "5000"
        Me._fraStep_1.Text = "Step 1"
        '
        'lblMoreLanguages
        '
        Me.lblMoreLanguages.BackColor = System.Drawing.Color.Transparent
        Me.lblMoreLanguages.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMoreLanguages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoreLanguages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMoreLanguages.Location = New System.Drawing.Point(200, 168)
        Me.lblMoreLanguages.Name = "lblMoreLanguages"
        Me.lblMoreLanguages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMoreLanguages.Size = New System.Drawing.Size(264, 56)
        Me.lblMoreLanguages.TabIndex = 16
        Me.lblMoreLanguages.Tag = "5001"
        Me.lblMoreLanguages.Text = "Note: If your language is not listed above, please contact support@vendor.example rega" & _
            "rding the possiblity of adding it."
        '
        'cboTongues
        '
        Me.cboTongues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTongues.Location = New System.Drawing.Point(200, 88)
        Me.cboTongues.Name = "cboTongues"
        Me.cboTongues.Size = New System.Drawing.Size(256, 22)
        Me.cboTongues.TabIndex = 15
        '
        'lblLaguagePageTitle
        '
        Me.lblLaguagePageTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblLaguagePageTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLaguagePageTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLaguagePageTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLaguagePageTitle.Location = New System.Drawing.Point(200, 14)
        Me.lblLaguagePageTitle.Name = "lblLaguagePageTitle"
        Me.lblLaguagePageTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLaguagePageTitle.Size = New System.Drawing.Size(264, 26)
        Me.lblLaguagePageTitle.TabIndex = 9
        Me.lblLaguagePageTitle.Tag = "5001"
        Me.lblLaguagePageTitle.Text = "Select the language of your web pages:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(14, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(160, 310)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'frmSiteWizard
        '
        Me.AcceptButton = Me._cmdNav_4
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(533, 384)
        Me.ControlBox = False
        Me.Controls.Add(Me._fraStep_0)
        Me.Controls.Add(Me._fraStep_1)
        Me.Controls.Add(Me._fraStep_2)
        Me.Controls.Add(Me._fraStep_3)
        Me.Controls.Add(Me._fraStep_4)
        Me.Controls.Add(Me.picNav)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(131, 121)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSiteWizard"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "10"
        Me.Text = "??? Wizard"
        Me._fraStep_2.ResumeLayout(False)
        Me.tabDisplayOptions.ResumeLayout(False)
        Me._tabDisplayOptions_TabPage0.ResumeLayout(False)
        Me.frmSiteType.ResumeLayout(False)
        Me._tabDisplayOptions_TabPage1.ResumeLayout(False)
        Me.panEmblemContainer.ResumeLayout(False)
        Me._tabDisplayOptions_TabPage4.ResumeLayout(False)
        CType(Me.dtgTreeHeads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTreeDescr.ResumeLayout(False)
        Me.tabIndexOfNames.ResumeLayout(False)
        Me.fraIndexOfNames.ResumeLayout(False)
        Me._tabDisplayOptions_TabPage3.ResumeLayout(False)
        CType(Me.nupMaxGensOnPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraItems2Include.ResumeLayout(False)
        CType(Me.nupMaxTotalGens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupAge, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabDisplayOptions_TabPage5.ResumeLayout(False)
        Me._tabDisplayOptions_TabPage2.ResumeLayout(False)
        Me.fraFontFamily.ResumeLayout(False)
        Me.fraColors.ResumeLayout(False)
        Me.fraPageStyle.ResumeLayout(False)
        Me._fraStep_0.ResumeLayout(False)
        Me._fraStep_3.ResumeLayout(False)
        Me._fraStep_4.ResumeLayout(False)
        Me.picNav.ResumeLayout(False)
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNav, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fraStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraStep_1.ResumeLayout(False)
        CType(Me.imgStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
