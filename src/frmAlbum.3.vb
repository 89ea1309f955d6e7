Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.ComponentModel
Imports ADODB
Imports ADOX


Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Fills the shared default-instance slot only when it is empty: through DefInstance, whose
    ''' flag is raised before construction, or as the first instance of the start-up form. Any other
    ''' instance leaves the slot alone.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If the entry-point lookup throws, the Catch swallows it and this form is just
                ' not made the default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAlbum))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraTOC = New System.Windows.Forms.GroupBox
        Me.picThumb = New System.Windows.Forms.PictureBox
        Me.picTGallery = New System.Windows.Forms.Panel
        Me.picSlice = New System.Windows.Forms.PictureBox
        Me.vsbSlice = New System.Windows.Forms.VScrollBar
        Me.dtgTOC = New System.Windows.Forms.DataGrid
        Me.ilsAllIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileNew = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.mnuSaveFamilyFileAs = New System.Windows.Forms.MenuItem
        Me.mnuSeparatorBeforeExportTableasGrid = New System.Windows.Forms.MenuItem
        Me.mnuProperties = New System.Windows.Forms.MenuItem
        Me.mnuSeparatorBeforeExit = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuIndividuals = New System.Windows.Forms.MenuItem
        Me.mnuImportGEDCOM = New System.Windows.Forms.MenuItem
        Me.mnuIndex = New System.Windows.Forms.MenuItem
        Me.mnuPicList = New System.Windows.Forms.MenuItem
        Me.mnuAddPicRec = New System.Windows.Forms.MenuItem
        Me.mnuAddMultiple = New System.Windows.Forms.MenuItem
        Me.mnuEditPicRec = New System.Windows.Forms.MenuItem
        Me.mnuDelPicRec = New System.Windows.Forms.MenuItem
        Me.mnuSeparatorBeforePictureListQueries = New System.Windows.Forms.MenuItem
        Me.mnuCategories = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuPicListQueries = New System.Windows.Forms.MenuItem
        Me.mnuFindPicRec = New System.Windows.Forms.MenuItem
        Me.mnuExportTabletoText = New System.Windows.Forms.MenuItem
        Me.mnuSeparatorBeforeToggleDetailThumbView = New System.Windows.Forms.MenuItem
        Me.mnuPicListThumbView = New System.Windows.Forms.MenuItem
        Me.mnuWeb = New System.Windows.Forms.MenuItem
        Me.mnuCreateWebPages = New System.Windows.Forms.MenuItem
        Me.mnuViewMyWebPages = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuFileUpload = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpHelp = New System.Windows.Forms.MenuItem
        Me.mnuSeparatorBeforeAbout = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.tlbActions = New System.Windows.Forms.ToolBar
        Me.tbbNew = New System.Windows.Forms.ToolBarButton
        Me.tbbOpen = New System.Windows.Forms.ToolBarButton
        Me.tbbSepar1 = New System.Windows.Forms.ToolBarButton
        Me.tbbImportGedcom = New System.Windows.Forms.ToolBarButton
        Me.tbbIndex = New System.Windows.Forms.ToolBarButton
        Me.tbbSepar2 = New System.Windows.Forms.ToolBarButton
        Me.tbbFilterName = New System.Windows.Forms.ToolBarButton
        Me.tbbFirst = New System.Windows.Forms.ToolBarButton
        Me.tbbPrevious = New System.Windows.Forms.ToolBarButton
        Me.tbbNext = New System.Windows.Forms.ToolBarButton
        Me.tbbLast = New System.Windows.Forms.ToolBarButton
        Me.tbbSepar3 = New System.Windows.Forms.ToolBarButton
        Me.tbbToggleThumbs = New System.Windows.Forms.ToolBarButton
        Me.tbbAddPicRec = New System.Windows.Forms.ToolBarButton
        Me.tbbAddMultiple = New System.Windows.Forms.ToolBarButton
        Me.tbbEditPicRec = New System.Windows.Forms.ToolBarButton
        Me.tbbDelPicRec = New System.Windows.Forms.ToolBarButton
        Me.tbbSepar4 = New System.Windows.Forms.ToolBarButton
        Me.tbbCreateWebPages = New System.Windows.Forms.ToolBarButton
        Me.tbbViewWebPages = New System.Windows.Forms.ToolBarButton
        Me.tbbSmartUpload = New System.Windows.Forms.ToolBarButton
        Me.splHoriz = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.dlgImageOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgFileOpenCreate = New System.Windows.Forms.OpenFileDialog
        Me.MainMenu2 = New System.Windows.Forms.MainMenu
        Me.fraTOC.SuspendLayout()
        Me.picTGallery.SuspendLayout()
        CType(Me.dtgTOC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraTOC
        '
        Me.fraTOC.BackColor = System.Drawing.SystemColors.Control
        Me.fraTOC.Controls.Add(Me.picThumb)
        Me.fraTOC.Controls.Add(Me.picTGallery)
        Me.fraTOC.Controls.Add(Me.dtgTOC)
        Me.fraTOC.Dock = System.Windows.Forms.DockStyle.Top
        Me.fraTOC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.fraTOC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTOC.Location = New System.Drawing.Point(0, 28)
        Me.fraTOC.Name = "fraTOC"
        Me.fraTOC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTOC.Size = New System.Drawing.Size(752, 176)
        Me.fraTOC.TabIndex = 2
        Me.fraTOC.TabStop = False
        Me.fraTOC.Text = "File  List"
        '
        'picThumb
        '
        Me.picThumb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.picThumb.Location = New System.Drawing.Point(624, 136)
        Me.picThumb.Name = "picThumb"
        Me.picThumb.Size = New System.Drawing.Size(24, 16)
        Me.picThumb.TabIndex = 43
        Me.picThumb.TabStop = False
        Me.picThumb.Visible = False
        '
        'picTGallery
        '
        Me.picTGallery.BackColor = System.Drawing.SystemColors.Control
        Me.picTGallery.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTGallery.Controls.Add(Me.picSlice)
        Me.picTGallery.Controls.Add(Me.vsbSlice)
        Me.picTGallery.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTGallery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picTGallery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTGallery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picTGallery.Location = New System.Drawing.Point(3, 16)
        Me.picTGallery.Name = "picTGallery"
        Me.picTGallery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picTGallery.Size = New System.Drawing.Size(746, 157)
        Me.picTGallery.TabIndex = 36
        Me.picTGallery.TabStop = True
        Me.picTGallery.Visible = False
        '
        'picSlice
        '
        Me.picSlice.BackColor = System.Drawing.SystemColors.Control
        Me.picSlice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSlice.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSlice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSlice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSlice.Location = New System.Drawing.Point(0, 0)
        Me.picSlice.Name = "picSlice"
        Me.picSlice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSlice.Size = New System.Drawing.Size(632, 89)
        Me.picSlice.TabIndex = 38
        Me.picSlice.TabStop = False
        '
        'vsbSlice
        '
        Me.vsbSlice.Cursor = System.Windows.Forms.Cursors.Default
        Me.vsbSlice.LargeChange = 1
        Me.vsbSlice.Location = New System.Drawing.Point(640, 0)
        Me.vsbSlice.Maximum = 32767
        Me.vsbSlice.Name = "vsbSlice"
        Me.vsbSlice.Size = New System.Drawing.Size(17, 152)
        Me.vsbSlice.TabIndex = 37
        Me.vsbSlice.TabStop = True
        '
        'dtgTOC
        '
        Me.dtgTOC.AllowSorting = False
        Me.dtgTOC.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dtgTOC.CaptionVisible = False
        Me.dtgTOC.DataMember = ""
        Me.dtgTOC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgTOC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtgTOC.HeaderFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtgTOC.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dtgTOC.Location = New System.Drawing.Point(3, 16)
        Me.dtgTOC.Name = "dtgTOC"
        Me.dtgTOC.ReadOnly = True
        Me.dtgTOC.RowHeaderWidth = 30
        Me.dtgTOC.Size = New System.Drawing.Size(746, 157)
        Me.dtgTOC.TabIndex = 42
        '
        'ilsAllIcons
        '
        Me.ilsAllIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilsAllIcons.ImageStream = CType(resources.GetObject("ilsAllIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsAllIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuIndividuals, Me.mnuPicList, Me.mnuWeb, Me.mnuOptions, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuSaveFamilyFileAs, Me.mnuSeparatorBeforeExportTableasGrid, Me.mnuProperties, Me.mnuSeparatorBeforeExit, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Index = 0
        Me.mnuFileNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuFileNew.Text = "&New Family File..."
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 1
        Me.mnuFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuFileOpen.Text = "&Open Family File..."
        '
        'mnuSaveFamilyFileAs
        '
        Me.mnuSaveFamilyFileAs.Index = 2
        Me.mnuSaveFamilyFileAs.Text = "Save Family File &As..."
        '
        'mnuSeparatorBeforeExportTableasGrid
        '
        Me.mnuSeparatorBeforeExportTableasGrid.Index = 3
        Me.mnuSeparatorBeforeExportTableasGrid.Text = "-"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 4
        Me.mnuProperties.Text = "Propert&ies"
        '
        'mnuSeparatorBeforeExit
        '
        Me.mnuSeparatorBeforeExit.Index = 5
        Me.mnuSeparatorBeforeExit.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnuExit.Text = "E&xit"
        '
        'mnuIndividuals
        '
        Me.mnuIndividuals.Index = 1
        Me.mnuIndividuals.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportGEDCOM, Me.mnuIndex})
        Me.mnuIndividuals.Text = "&Individuals"
        '
        'mnuImportGEDCOM
        '
        Me.mnuImportGEDCOM.Index = 0
        Me.mnuImportGEDCOM.Text = "Import &GEDCOM file..."
        '
        'mnuIndex
        '
        Me.mnuIndex.Index = 1
        Me.mnuIndex.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.mnuIndex.Text = "Inde&x..."
        '
        'mnuPicList
        '
        Me.mnuPicList.Index = 2
        Me.mnuPicList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddPicRec, Me.mnuAddMultiple, Me.mnuEditPicRec, Me.mnuDelPicRec, Me.mnuSeparatorBeforePictureListQueries, Me.mnuCategories, Me.MenuItem3, Me.mnuPicListQueries, Me.mnuFindPicRec, Me.mnuExportTabletoText, Me.mnuSeparatorBeforeToggleDetailThumbView, Me.mnuPicListThumbView})
        Me.mnuPicList.Text = "&Pictures/Other Files"
        '
        'mnuAddPicRec
        '
        Me.mnuAddPicRec.Index = 0
        Me.mnuAddPicRec.Text = "&Add File..."
        '
        'mnuAddMultiple
        '
        Me.mnuAddMultiple.Index = 1
        Me.mnuAddMultiple.Text = "Add &Multiple Files..."
        '
        'mnuEditPicRec
        '
        Me.mnuEditPicRec.Index = 2
        Me.mnuEditPicRec.Text = "&Edit File Record"
        '
        'mnuDelPicRec
        '
        Me.mnuDelPicRec.Index = 3
        Me.mnuDelPicRec.Text = "&Delete File Record"
        '
        'mnuSeparatorBeforePictureListQueries
        '
        Me.mnuSeparatorBeforePictureListQueries.Index = 4
        Me.mnuSeparatorBeforePictureListQueries.Text = "-"
        '
        'mnuCategories
        '
        Me.mnuCategories.Index = 5
        Me.mnuCategories.Text = "File &Categories..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "-"
        '
        'mnuPicListQueries
        '
        Me.mnuPicListQueries.Index = 7
        Me.mnuPicListQueries.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.mnuPicListQueries.Text = "File &List Filters..."
        '
        'mnuFindPicRec
        '
        Me.mnuFindPicRec.Index = 8
        Me.mnuFindPicRec.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.mnuFindPicRec.Text = "&Find File by ID..."
        '
        'mnuExportTabletoText
        '
        Me.mnuExportTabletoText.Index = 9
        Me.mnuExportTabletoText.Text = "E&xport Table to Text File..."
        '
        'mnuSeparatorBeforeToggleDetailThumbView
        '
        Me.mnuSeparatorBeforeToggleDetailThumbView.Index = 10
        Me.mnuSeparatorBeforeToggleDetailThumbView.Text = "-"
        '
        'mnuPicListThumbView
        '
        Me.mnuPicListThumbView.Index = 11
        Me.mnuPicListThumbView.Text = "&Thumb View"
        '
        'mnuWeb
        '
        Me.mnuWeb.Index = 3
        Me.mnuWeb.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCreateWebPages, Me.mnuViewMyWebPages, Me.MenuItem1, Me.mnuFileUpload})
        Me.mnuWeb.Text = "&Web"
        '
        'mnuCreateWebPages
        '
        Me.mnuCreateWebPages.Index = 0
        Me.mnuCreateWebPages.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnuCreateWebPages.Text = "Create &Web Pages..."
        '
        'mnuViewMyWebPages
        '
        Me.mnuViewMyWebPages.Index = 1
        Me.mnuViewMyWebPages.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuViewMyWebPages.Text = "&View My Web Pages..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'mnuFileUpload
        '
        Me.mnuFileUpload.Index = 3
        Me.mnuFileUpload.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuFileUpload.Text = "SmartUploa&d.."
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 4
        Me.mnuOptions.Text = "Options"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 5
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpHelp, Me.mnuSeparatorBeforeAbout, Me.mnuAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpHelp
        '
        Me.mnuHelpHelp.Index = 0
        Me.mnuHelpHelp.Text = "&Help"
        '
        'mnuSeparatorBeforeAbout
        '
        Me.mnuSeparatorBeforeAbout.Index = 1
        Me.mnuSeparatorBeforeAbout.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "&About FamiliaBuilder"
        '
        'tlbActions
        '
        Me.tlbActions.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbActions.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNew, Me.tbbOpen, Me.tbbSepar1, Me.tbbImportGedcom, Me.tbbIndex, Me.tbbSepar2, Me.tbbFilterName, Me.tbbFirst, Me.tbbPrevious, Me.tbbNext, Me.tbbLast, Me.tbbSepar3, Me.tbbToggleThumbs, Me.tbbAddPicRec, Me.tbbAddMultiple, Me.tbbEditPicRec, Me.tbbDelPicRec, Me.tbbSepar4, Me.tbbCreateWebPages, Me.tbbViewWebPages, Me.tbbSmartUpload})
        Me.tlbActions.DropDownArrows = True
        Me.tlbActions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tlbActions.ImageList = Me.ilsAllIcons
        Me.tlbActions.Location = New System.Drawing.Point(0, 0)
        Me.tlbActions.Name = "tlbActions"
        Me.tlbActions.ShowToolTips = True
        Me.tlbActions.Size = New System.Drawing.Size(752, 28)
        Me.tlbActions.TabIndex = 3
        Me.tlbActions.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.tlbActions.Wrappable = False
        '
        'tbbNew
        '
        Me.tbbNew.ImageIndex = 0
        Me.tbbNew.Tag = "New"
        Me.tbbNew.ToolTipText = "Create a new FamiliaBuilder family file"
        '
        'tbbOpen
        '
        Me.tbbOpen.ImageIndex = 1
        Me.tbbOpen.Tag = "Open"
        Me.tbbOpen.ToolTipText = "Open a FamiliaBuilder family file"
        '
        'tbbSepar1
        '
        Me.tbbSepar1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbImportGedcom
        '
        Me.tbbImportGedcom.ImageIndex = 20
        Me.tbbImportGedcom.Tag = "ImportGedcom"
        Me.tbbImportGedcom.ToolTipText = "Import a GEDCOM file"
        '
        'tbbIndex
        '
        Me.tbbIndex.ImageIndex = 21
        Me.tbbIndex.Tag = "Index"
        Me.tbbIndex.ToolTipText = "Index of individuals"
        '
        'tbbSepar2
        '
        Me.tbbSepar2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbFilterName
        '
        Me.tbbFilterName.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbFilterName.Tag = "FilterName"
        Me.tbbFilterName.Text = "Filter:"
        Me.tbbFilterName.ToolTipText = "Click to run this filter"
        '
        'tbbFirst
        '
        Me.tbbFirst.ImageIndex = 2
        Me.tbbFirst.Tag = "First"
        Me.tbbFirst.ToolTipText = "First file"
        '
        'tbbPrevious
        '
        Me.tbbPrevious.ImageIndex = 3
        Me.tbbPrevious.Tag = "Previous"
        Me.tbbPrevious.ToolTipText = "Previous file"
        '
        'tbbNext
        '
        Me.tbbNext.ImageIndex = 4
        Me.tbbNext.Tag = "Next"
        Me.tbbNext.ToolTipText = "Next file"
        '
        'tbbLast
        '
        Me.tbbLast.ImageIndex = 5
        Me.tbbLast.Tag = "Last"
        Me.tbbLast.ToolTipText = "Last file"
        '
        'tbbSepar3
        '
        Me.tbbSepar3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbToggleThumbs
        '
        Me.tbbToggleThumbs.ImageIndex = 6
        Me.tbbToggleThumbs.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbToggleThumbs.Tag = "ToggleThumbs"
        Me.tbbToggleThumbs.ToolTipText = "Toggle list/thumbs"
        '
        'tbbAddPicRec
        '
        Me.tbbAddPicRec.ImageIndex = 7
        Me.tbbAddPicRec.Tag = "AddPicRec"
        Me.tbbAddPicRec.ToolTipText = "Add a new picture/other file"
        '
        'tbbAddMultiple
        '
        Me.tbbAddMultiple.ImageIndex = 26
        Me.tbbAddMultiple.Tag = "AddMultiple"
        '
        'tbbEditPicRec
        '
        Me.tbbEditPicRec.ImageIndex = 8
        Me.tbbEditPicRec.Tag = "EditPicRec"
        Me.tbbEditPicRec.ToolTipText = "Edit current file record"
        '
        'tbbDelPicRec
        '
        Me.tbbDelPicRec.ImageIndex = 25
        Me.tbbDelPicRec.Tag = "DelPicRec"
        Me.tbbDelPicRec.ToolTipText = "Delete current file record"
        '
        'tbbSepar4
        '
        Me.tbbSepar4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCreateWebPages
        '
        Me.tbbCreateWebPages.ImageIndex = 24
        Me.tbbCreateWebPages.Tag = "CreateWebPages"
        Me.tbbCreateWebPages.ToolTipText = "Create web pages"
        '
        'tbbViewWebPages
        '
        Me.tbbViewWebPages.ImageIndex = 23
        Me.tbbViewWebPages.Tag = "ViewWebPages"
        Me.tbbViewWebPages.ToolTipText = "View my web pages"
        '
        'tbbSmartUpload
        '
        Me.tbbSmartUpload.ImageIndex = 22
        Me.tbbSmartUpload.Tag = "SmartUpload"
        Me.tbbSmartUpload.ToolTipText = "SmartUpload"
        '
        'splHoriz
        '
        Me.splHoriz.BackColor = System.Drawing.SystemColors.Control
        Me.splHoriz.Dock = System.Windows.Forms.DockStyle.Top
        Me.splHoriz.Location = New System.Drawing.Point(0, 204)
        Me.splHoriz.Name = "splHoriz"
        Me.splHoriz.Size = New System.Drawing.Size(752, 5)
        Me.splHoriz.TabIndex = 42
        Me.splHoriz.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter2.Location = New System.Drawing.Point(0, 209)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(8, 351)
        Me.Splitter2.TabIndex = 44
        Me.Splitter2.TabStop = False
        '
        'dlgImageOpen
        '
        Me.dlgImageOpen.Title = "Open File"
        '
        'frmAlbum
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(752, 560)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.splHoriz)
        Me.Controls.Add(Me.fraTOC)
        Me.Controls.Add(Me.tlbActions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmAlbum"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "CalriRen FamiliaBuilder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.fraTOC.ResumeLayout(False)
        Me.picTGallery.ResumeLayout(False)
        CType(Me.dtgTOC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Public Shared Property DefInstance() As frmAlbum
        Get
            ' A disposed form is replaced, so callers after a close get a fresh window.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is raised only while the constructor runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAlbum()
                m_InitializingDefInstance = False
            End If
            ' Returns the cached form, which is the same object on every call until it is disposed
            ' or replaced through the setter.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAlbum)
            ' Setting Nothing makes the next Get build a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private WithEvents frCurrFile As ctrFileRecord
    Private WithEvents dlgNewFile As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Returns True when closing may go on and False only if the user cancels the save prompt.
    ''' </summary>
    Private Function CloseDown() As Boolean
        Dim iYorN As Integer

        If frCurrFile.InputEnabled Then
            iYorN = MsgBox("You were in the process of adding or modifying a record. Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Saving the changes")
            ' False means stay open; nothing is saved or compacted.
            If iYorN = MsgBoxResult.Cancel Then
                Return False
            ElseIf iYorN = MsgBoxResult.Yes Then
                ' Edits are applied before compacting; answering No discards them.
                frCurrFile.cmdApply.PerformClick()
            End If
        End If

        ' The wait cursor covers CompactDB, which runs whether the pending edits were saved or
        ' discarded.
        Me.Cursor = Cursors.WaitCursor
        CompactDB(cnnFamily)
        Me.Cursor = Cursors.Default

        Return True
    End Function

End Class
