Option Strict Off
Option Explicit On

Imports AxWMPLib
Imports AxQTOControlLib

Partial Public Class ctrFileRecord
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctrFileRecord))
        Me.lvPersonsHeader_Name = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader_Marked = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader_IndiId = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader3 = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader4 = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader5 = New System.Windows.Forms.ColumnHeader
        Me.lvPersonsHeader6 = New System.Windows.Forms.ColumnHeader
        Me.fraPicFrame = New System.Windows.Forms.GroupBox
        Me.fraAddMultiple = New System.Windows.Forms.Panel
        Me.lblFileHint = New System.Windows.Forms.Label
        Me.lvFiles = New System.Windows.Forms.ListView
        Me.FName = New System.Windows.Forms.ColumnHeader
        Me.FSize = New System.Windows.Forms.ColumnHeader
        Me.FType = New System.Windows.Forms.ColumnHeader
        Me.DateModified = New System.Windows.Forms.ColumnHeader
        Me.tbAddMultiple = New System.Windows.Forms.ToolBar
        Me.tbbAddFiles = New System.Windows.Forms.ToolBarButton
        Me.tbbRemoveFiles = New System.Windows.Forms.ToolBarButton
        Me.tbbView = New System.Windows.Forms.ToolBarButton
        Me.ddView = New System.Windows.Forms.ContextMenu
        Me.miThumbs = New System.Windows.Forms.MenuItem
        Me.miIcons = New System.Windows.Forms.MenuItem
        Me.miList = New System.Windows.Forms.MenuItem
        Me.miDetails = New System.Windows.Forms.MenuItem
        Me.ilView = New System.Windows.Forms.ImageList(Me.components)
        Me.fraImgContainer = New System.Windows.Forms.Panel
        Me.cmdFile = New System.Windows.Forms.Button
        Me.cmdPDF = New System.Windows.Forms.Button
        Me.picPhoto = New System.Windows.Forms.PictureBox
        Me.wmPlayer = New AxWMPLib.AxWindowsMediaPlayer
        Me.qtPlayer = New AxQTOControlLib.AxQTControl
        Me.fraPicFile = New System.Windows.Forms.Panel
        Me.txtPicFilename = New System.Windows.Forms.TextBox
        Me.cmdPictureTools = New System.Windows.Forms.Button
        Me.lblPicFile = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.fraPicRec = New System.Windows.Forms.GroupBox
        Me.tabPicRec = New System.Windows.Forms.TabControl
        Me._tabPicRec_TabPage0 = New System.Windows.Forms.TabPage
        Me.chkUseFileNameAsTitle = New System.Windows.Forms.CheckBox
        Me.dcbPlace = New System.Windows.Forms.ComboBox
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblPlace = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblPicIdLabel = New System.Windows.Forms.Label
        Me.lblPicId = New System.Windows.Forms.Label
        Me.cmdSelectDate = New System.Windows.Forms.Button
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtDateString = New System.Windows.Forms.TextBox
        Me._tabPicRec_TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdMark = New System.Windows.Forms.Button
        Me.lvPersons = New System.Windows.Forms.ListView
        Me.cmdCancelName = New System.Windows.Forms.Button
        Me.cmdOKName = New System.Windows.Forms.Button
        Me.cmdEditName = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cmdShowIndex = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.lblNameHint = New System.Windows.Forms.Label
        Me.tpCategories = New System.Windows.Forms.TabPage
        Me.lblCatTip = New System.Windows.Forms.Label
        Me.cmdManageCategories = New System.Windows.Forms.Button
        Me.cboCategories = New System.Windows.Forms.ComboBox
        Me.lblCategory = New System.Windows.Forms.Label
        Me._tabPicRec_TabPage2 = New System.Windows.Forms.TabPage
        Me.fraNamePlacement = New System.Windows.Forms.GroupBox
        Me.optNamesLeft = New System.Windows.Forms.RadioButton
        Me.optNamesAbove = New System.Windows.Forms.RadioButton
        Me.fraPointer = New System.Windows.Forms.GroupBox
        Me.optRectangle = New System.Windows.Forms.RadioButton
        Me.optArrow = New System.Windows.Forms.RadioButton
        Me.fraPicRecButtons = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ilLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ilSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ilThumbs = New System.Windows.Forms.ImageList(Me.components)
        Me.fraPicFrame.SuspendLayout()
        Me.fraAddMultiple.SuspendLayout()
        Me.fraImgContainer.SuspendLayout()
        CType(Me.wmPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qtPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPicFile.SuspendLayout()
        Me.fraPicRec.SuspendLayout()
        Me.tabPicRec.SuspendLayout()
        Me._tabPicRec_TabPage0.SuspendLayout()
        Me._tabPicRec_TabPage1.SuspendLayout()
        Me.tpCategories.SuspendLayout()
        Me._tabPicRec_TabPage2.SuspendLayout()
        Me.fraNamePlacement.SuspendLayout()
        Me.fraPointer.SuspendLayout()
        Me.fraPicRecButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvPersonsHeader_Name
        '
        Me.lvPersonsHeader_Name.Text = "Name"
        Me.lvPersonsHeader_Name.Width = 150
        '
        'lvPersonsHeader_Marked
        '
        Me.lvPersonsHeader_Marked.Text = "Marked"
        Me.lvPersonsHeader_Marked.Width = 50
        '
        'lvPersonsHeader_IndiId
        '
        Me.lvPersonsHeader_IndiId.Text = ""
        Me.lvPersonsHeader_IndiId.Width = 0
        '
        'lvPersonsHeader3
        '
        Me.lvPersonsHeader3.Text = ""
        Me.lvPersonsHeader3.Width = 0
        '
        'lvPersonsHeader4
        '
        Me.lvPersonsHeader4.Text = ""
        Me.lvPersonsHeader4.Width = 0
        '
        'lvPersonsHeader5
        '
        Me.lvPersonsHeader5.Text = ""
        Me.lvPersonsHeader5.Width = 0
        '
        'lvPersonsHeader6
        '
        Me.lvPersonsHeader6.Text = ""
        Me.lvPersonsHeader6.Width = 0
        '
        'fraPicFrame
        '
        Me.fraPicFrame.Controls.Add(Me.fraAddMultiple)
        Me.fraPicFrame.Controls.Add(Me.fraImgContainer)
        Me.fraPicFrame.Controls.Add(Me.fraPicFile)
        Me.fraPicFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraPicFrame.Location = New System.Drawing.Point(403, 0)
        Me.fraPicFrame.Name = "fraPicFrame"
        Me.fraPicFrame.Size = New System.Drawing.Size(493, 440)
        Me.fraPicFrame.TabIndex = 47
        Me.fraPicFrame.TabStop = False
        '
        'fraAddMultiple
        '
        Me.fraAddMultiple.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraAddMultiple.Controls.Add(Me.lblFileHint)
        Me.fraAddMultiple.Controls.Add(Me.lvFiles)
        Me.fraAddMultiple.Controls.Add(Me.tbAddMultiple)
        Me.fraAddMultiple.Location = New System.Drawing.Point(16, 16)
        Me.fraAddMultiple.Name = "fraAddMultiple"
        Me.fraAddMultiple.Size = New System.Drawing.Size(472, 416)
        Me.fraAddMultiple.TabIndex = 34
        Me.fraAddMultiple.Visible = False
        '
        'lblFileHint
        '
        Me.lblFileHint.AutoSize = True
        Me.lblFileHint.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileHint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileHint.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFileHint.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblFileHint.Location = New System.Drawing.Point(8, 40)
        Me.lblFileHint.Name = "lblFileHint"
        Me.lblFileHint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileHint.Size = New System.Drawing.Size(351, 17)
        Me.lblFileHint.TabIndex = 7
        Me.lblFileHint.Text = "To add files, drag and drop them to the area below or click Add Files."
        '
        'lvFiles
        '
        Me.lvFiles.AllowDrop = True
        Me.lvFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FName, Me.FSize, Me.FType, Me.DateModified})
        Me.lvFiles.Location = New System.Drawing.Point(0, 64)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(470, 352)
        Me.lvFiles.TabIndex = 1
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'FName
        '
        Me.FName.Text = "Name"
        Me.FName.Width = 220
        '
        'FSize
        '
        Me.FSize.Text = "Size"
        Me.FSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FSize.Width = 80
        '
        'FType
        '
        Me.FType.Text = "Type"
        Me.FType.Width = 90
        '
        'DateModified
        '
        Me.DateModified.Text = "Date Modified"
        Me.DateModified.Width = 90
        '
        'tbAddMultiple
        '
        Me.tbAddMultiple.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbAddMultiple.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAddMultiple.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbAddFiles, Me.tbbRemoveFiles, Me.tbbView})
        Me.tbAddMultiple.DropDownArrows = True
        Me.tbAddMultiple.ImageList = Me.ilView
        Me.tbAddMultiple.Location = New System.Drawing.Point(0, 0)
        Me.tbAddMultiple.Name = "tbAddMultiple"
        Me.tbAddMultiple.ShowToolTips = True
        Me.tbAddMultiple.Size = New System.Drawing.Size(472, intOrigPointerWidth)
        Me.tbAddMultiple.TabIndex = 0
        Me.tbAddMultiple.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbbAddFiles
        '
        Me.tbbAddFiles.Tag = "AddFiles"
        Me.tbbAddFiles.Text = "Add Files..."
        '
        'tbbRemoveFiles
        '
        Me.tbbRemoveFiles.Enabled = False
        Me.tbbRemoveFiles.Tag = "RemoveFiles"
        Me.tbbRemoveFiles.Text = "Remove Files"
        '
        'tbbView
        '
        Me.tbbView.DropDownMenu = Me.ddView
        Me.tbbView.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbView.Text = "Views"
        '
        'ddView
        '
        Me.ddView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miThumbs, Me.miIcons, Me.miList, Me.miDetails})
        '
        'miThumbs
        '
        Me.miThumbs.Index = 0
        Me.miThumbs.RadioCheck = True
        Me.miThumbs.Text = "Thumbnails"
        '
        'miIcons
        '
        Me.miIcons.Index = 1
        Me.miIcons.RadioCheck = True
        Me.miIcons.Text = "Icons"
        '
        'miList
        '
        Me.miList.Index = 2
        Me.miList.RadioCheck = True
        Me.miList.Text = "List"
        '
        'miDetails
        '
        Me.miDetails.Checked = True
        Me.miDetails.Index = 3
        Me.miDetails.RadioCheck = True
        Me.miDetails.Text = "Details"
        '
        'ilView
        '
        Me.ilView.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilView.ImageStream = CType(resources.GetObject("ilView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilView.TransparentColor = System.Drawing.Color.Transparent
        '
        'fraImgContainer
        '
        Me.fraImgContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraImgContainer.BackColor = System.Drawing.SystemColors.WindowText
        Me.fraImgContainer.Controls.Add(Me.cmdFile)
        Me.fraImgContainer.Controls.Add(Me.cmdPDF)
        Me.fraImgContainer.Controls.Add(Me.picPhoto)
        Me.fraImgContainer.Controls.Add(Me.wmPlayer)
        Me.fraImgContainer.Controls.Add(Me.qtPlayer)
        Me.fraImgContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraImgContainer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImgContainer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fraImgContainer.Location = New System.Drawing.Point(24, 64)
        Me.fraImgContainer.Name = "fraImgContainer"
        Me.fraImgContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraImgContainer.Size = New System.Drawing.Size(459, 362)
        Me.fraImgContainer.TabIndex = 33
        '
        'cmdFile
        '
        Me.cmdFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFile.Location = New System.Drawing.Point(168, 56)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Size = New System.Drawing.Size(128, 90)
        Me.cmdFile.TabIndex = 6
        Me.cmdFile.Text = "Click to  Open or Save the File"
        Me.cmdFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.cmdPDF.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPDF.Location = New System.Drawing.Point(165, 145)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.Size = New System.Drawing.Size(128, 90)
        Me.cmdPDF.TabIndex = 5
        Me.cmdPDF.Text = "Click to Display the File"
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'picPhoto
        '
        Me.picPhoto.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPhoto.Location = New System.Drawing.Point(4, 4)
        Me.picPhoto.Name = "picPhoto"
        Me.picPhoto.Size = New System.Drawing.Size(180, 106)
        Me.picPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPhoto.TabIndex = 1
        Me.picPhoto.TabStop = False
        '
        'wmPlayer
        '
        Me.wmPlayer.ContainingControl = Me
        Me.wmPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wmPlayer.Enabled = True
        Me.wmPlayer.Location = New System.Drawing.Point(0, 0)
        Me.wmPlayer.Name = "wmPlayer"
        Me.wmPlayer.OcxState = CType(resources.GetObject("wmPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.wmPlayer.Size = New System.Drawing.Size(459, 362)
        Me.wmPlayer.TabIndex = 0
        Me.wmPlayer.TabStop = False
        '
        'qtPlayer
        '
        Me.qtPlayer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qtPlayer.ContainingControl = Me
        Me.qtPlayer.Enabled = True
        Me.qtPlayer.Location = New System.Drawing.Point(0, 0)
        Me.qtPlayer.Name = "qtPlayer"
        Me.qtPlayer.OcxState = CType(resources.GetObject("qtPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.qtPlayer.TabIndex = 0
        '
        'fraPicFile
        '
        Me.fraPicFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraPicFile.BackColor = System.Drawing.SystemColors.Control
        Me.fraPicFile.Controls.Add(Me.txtPicFilename)
        Me.fraPicFile.Controls.Add(Me.cmdPictureTools)
        Me.fraPicFile.Controls.Add(Me.lblPicFile)
        Me.fraPicFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraPicFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPicFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPicFile.Location = New System.Drawing.Point(16, 16)
        Me.fraPicFile.Name = "fraPicFile"
        Me.fraPicFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPicFile.Size = New System.Drawing.Size(469, 33)
        Me.fraPicFile.TabIndex = 32
        Me.fraPicFile.Text = "."
        '
        'txtPicFilename
        '
        Me.txtPicFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPicFilename.Location = New System.Drawing.Point(112, 3)
        Me.txtPicFilename.Name = "txtPicFilename"
        Me.txtPicFilename.ReadOnly = True
        Me.txtPicFilename.Size = New System.Drawing.Size(SHGFI_ICON, 20)
        Me.txtPicFilename.TabIndex = 36
        Me.txtPicFilename.Text = ""
        Me.txtPicFilename.WordWrap = False
        '
        'cmdPictureTools
        '
        Me.cmdPictureTools.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdPictureTools.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPictureTools.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPictureTools.Enabled = False
        Me.cmdPictureTools.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdPictureTools.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPictureTools.Location = New System.Drawing.Point(373, 3)
        Me.cmdPictureTools.Name = "cmdPictureTools"
        Me.cmdPictureTools.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPictureTools.Size = New System.Drawing.Size(90, 21)
        Me.cmdPictureTools.TabIndex = 35
        Me.cmdPictureTools.Text = "Picture Tools..."
        '
        'lblPicFile
        '
        Me.lblPicFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPicFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblPicFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicFile.Location = New System.Drawing.Point(16, 8)
        Me.lblPicFile.Name = "lblPicFile"
        Me.lblPicFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicFile.Size = New System.Drawing.Size(104, 16)
        Me.lblPicFile.TabIndex = 34
        Me.lblPicFile.Text = "Original File Name:"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(400, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 440)
        Me.Splitter1.TabIndex = 46
        Me.Splitter1.TabStop = False
        '
        'fraPicRec
        '
        Me.fraPicRec.BackColor = System.Drawing.SystemColors.Control
        Me.fraPicRec.Controls.Add(Me.tabPicRec)
        Me.fraPicRec.Controls.Add(Me.fraPicRecButtons)
        Me.fraPicRec.Dock = System.Windows.Forms.DockStyle.Left
        Me.fraPicRec.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.fraPicRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPicRec.Location = New System.Drawing.Point(0, 0)
        Me.fraPicRec.Name = "fraPicRec"
        Me.fraPicRec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPicRec.Size = New System.Drawing.Size(400, 440)
        Me.fraPicRec.TabIndex = 45
        Me.fraPicRec.TabStop = False
        Me.fraPicRec.Text = "File Record"
        '
        'tabPicRec
        '
        Me.tabPicRec.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPicRec.Controls.Add(Me._tabPicRec_TabPage0)
        Me.tabPicRec.Controls.Add(Me._tabPicRec_TabPage1)
        Me.tabPicRec.Controls.Add(Me.tpCategories)
        Me.tabPicRec.Controls.Add(Me._tabPicRec_TabPage2)
        Me.tabPicRec.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPicRec.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabPicRec.Location = New System.Drawing.Point(4, 24)
        Me.tabPicRec.Name = "tabPicRec"
        Me.tabPicRec.SelectedIndex = 0
        Me.tabPicRec.Size = New System.Drawing.Size(380, 368)
        Me.tabPicRec.TabIndex = 0
        '
        '_tabPicRec_TabPage0
        '
        Me._tabPicRec_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._tabPicRec_TabPage0.Controls.Add(Me.chkUseFileNameAsTitle)
        Me._tabPicRec_TabPage0.Controls.Add(Me.dcbPlace)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblDate)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblPlace)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblTitle)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblDescription)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblPicIdLabel)
        Me._tabPicRec_TabPage0.Controls.Add(Me.lblPicId)
        Me._tabPicRec_TabPage0.Controls.Add(Me.cmdSelectDate)
        Me._tabPicRec_TabPage0.Controls.Add(Me.txtTitle)
        Me._tabPicRec_TabPage0.Controls.Add(Me.txtDescription)
        Me._tabPicRec_TabPage0.Controls.Add(Me.txtDateString)
        Me._tabPicRec_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._tabPicRec_TabPage0.Name = "_tabPicRec_TabPage0"
        Me._tabPicRec_TabPage0.Size = New System.Drawing.Size(372, 342)
        Me._tabPicRec_TabPage0.TabIndex = 0
        Me._tabPicRec_TabPage0.Text = "File Description"
        '
        'chkUseFileNameAsTitle
        '
        Me.chkUseFileNameAsTitle.Location = New System.Drawing.Point(8, 125)
        Me.chkUseFileNameAsTitle.Name = "chkUseFileNameAsTitle"
        Me.chkUseFileNameAsTitle.Size = New System.Drawing.Size(296, 24)
        Me.chkUseFileNameAsTitle.TabIndex = 49
        Me.chkUseFileNameAsTitle.Text = "Use the file name (without the extension) as the title"
        '
        'dcbPlace
        '
        Me.dcbPlace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dcbPlace.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dcbPlace.ItemHeight = 14
        Me.dcbPlace.Location = New System.Drawing.Point(160, 56)
        Me.dcbPlace.Name = "dcbPlace"
        Me.dcbPlace.Size = New System.Drawing.Size(193, 22)
        Me.dcbPlace.TabIndex = 48
        Me.dcbPlace.Text = "dcbPlace"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDate.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblDate.Location = New System.Drawing.Point(8, 40)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDate.Size = New System.Drawing.Size(31, 16)
        Me.lblDate.TabIndex = 10
        Me.lblDate.Text = "Date:"
        '
        'lblPlace
        '
        Me.lblPlace.AutoSize = True
        Me.lblPlace.BackColor = System.Drawing.SystemColors.Control
        Me.lblPlace.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPlace.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPlace.ForeColor = System.Drawing.Color.Black
        Me.lblPlace.Location = New System.Drawing.Point(160, 40)
        Me.lblPlace.Name = "lblPlace"
        Me.lblPlace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPlace.Size = New System.Drawing.Size(36, 16)
        Me.lblPlace.TabIndex = 11
        Me.lblPlace.Text = "Place:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(8, 104)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(intOrigPointerWidth, 16)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "Title:"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(8, 160)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(64, 16)
        Me.lblDescription.TabIndex = 20
        Me.lblDescription.Text = "Description:"
        '
        'lblPicIdLabel
        '
        Me.lblPicIdLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblPicIdLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicIdLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicIdLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPicIdLabel.Location = New System.Drawing.Point(8, 16)
        Me.lblPicIdLabel.Name = "lblPicIdLabel"
        Me.lblPicIdLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicIdLabel.Size = New System.Drawing.Size(40, 17)
        Me.lblPicIdLabel.TabIndex = 45
        Me.lblPicIdLabel.Text = "File ID: "
        '
        'lblPicId
        '
        Me.lblPicId.BackColor = System.Drawing.SystemColors.Control
        Me.lblPicId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPicId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicId.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicId.Location = New System.Drawing.Point(56, 16)
        Me.lblPicId.Name = "lblPicId"
        Me.lblPicId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicId.Size = New System.Drawing.Size(57, 17)
        Me.lblPicId.TabIndex = 46
        Me.lblPicId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSelectDate
        '
        Me.cmdSelectDate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectDate.Location = New System.Drawing.Point(104, 56)
        Me.cmdSelectDate.Name = "cmdSelectDate"
        Me.cmdSelectDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectDate.Size = New System.Drawing.Size(49, 21)
        Me.cmdSelectDate.TabIndex = 21
        Me.cmdSelectDate.Text = "Select..."
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.AutoSize = False
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(40, 104)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(320, 21)
        Me.txtTitle.TabIndex = 23
        Me.txtTitle.Text = ""
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.AutoSize = False
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(8, 184)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.Size = New System.Drawing.Size(353, 136)
        Me.txtDescription.TabIndex = 24
        Me.txtDescription.Text = ""
        '
        'txtDateString
        '
        Me.txtDateString.AcceptsReturn = True
        Me.txtDateString.AutoSize = False
        Me.txtDateString.BackColor = System.Drawing.SystemColors.Control
        Me.txtDateString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDateString.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDateString.Location = New System.Drawing.Point(8, 56)
        Me.txtDateString.MaxLength = 0
        Me.txtDateString.Name = "txtDateString"
        Me.txtDateString.ReadOnly = True
        Me.txtDateString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDateString.Size = New System.Drawing.Size(93, 21)
        Me.txtDateString.TabIndex = 47
        Me.txtDateString.Text = ""
        '
        '_tabPicRec_TabPage1
        '
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdMark)
        Me._tabPicRec_TabPage1.Controls.Add(Me.lvPersons)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdCancelName)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdOKName)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdEditName)
        Me._tabPicRec_TabPage1.Controls.Add(Me.txtName)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdShowIndex)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdRemove)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdUp)
        Me._tabPicRec_TabPage1.Controls.Add(Me.cmdDown)
        Me._tabPicRec_TabPage1.Controls.Add(Me.lblNameHint)
        Me._tabPicRec_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._tabPicRec_TabPage1.Name = "_tabPicRec_TabPage1"
        Me._tabPicRec_TabPage1.Size = New System.Drawing.Size(372, 342)
        Me._tabPicRec_TabPage1.TabIndex = 1
        Me._tabPicRec_TabPage1.Text = "Individuals"
        Me._tabPicRec_TabPage1.Visible = False
        '
        'cmdMark
        '
        Me.cmdMark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMark.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMark.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMark.Enabled = False
        Me.cmdMark.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMark.Location = New System.Drawing.Point(304, 288)
        Me.cmdMark.Name = "cmdMark"
        Me.cmdMark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMark.Size = New System.Drawing.Size(57, 21)
        Me.cmdMark.TabIndex = 52
        Me.cmdMark.Text = "Mark"
        '
        'lvPersons
        '
        Me.lvPersons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPersons.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvPersonsHeader_Name, Me.lvPersonsHeader_IndiId, Me.lvPersonsHeader_Marked, Me.lvPersonsHeader3, Me.lvPersonsHeader4, Me.lvPersonsHeader5, Me.lvPersonsHeader6})
        Me.lvPersons.FullRowSelect = True
        Me.lvPersons.GridLines = True
        Me.lvPersons.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvPersons.Location = New System.Drawing.Point(8, 80)
        Me.lvPersons.MultiSelect = False
        Me.lvPersons.Name = "lvPersons"
        Me.lvPersons.Size = New System.Drawing.Size(288, 251)
        Me.lvPersons.TabIndex = 51
        Me.lvPersons.View = System.Windows.Forms.View.Details
        '
        'cmdCancelName
        '
        Me.cmdCancelName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelName.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdCancelName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelName.Image = CType(resources.GetObject("cmdCancelName.Image"), System.Drawing.Image)
        Me.cmdCancelName.Location = New System.Drawing.Point(8, 48)
        Me.cmdCancelName.Name = "cmdCancelName"
        Me.cmdCancelName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelName.Size = New System.Drawing.Size(23, 25)
        Me.cmdCancelName.TabIndex = 18
        Me.cmdCancelName.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancelName.Visible = False
        '
        'cmdOKName
        '
        Me.cmdOKName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOKName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOKName.Font = New System.Drawing.Font("Wingdings 2", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdOKName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOKName.Image = CType(resources.GetObject("cmdOKName.Image"), System.Drawing.Image)
        Me.cmdOKName.Location = New System.Drawing.Point(32, 48)
        Me.cmdOKName.Name = "cmdOKName"
        Me.cmdOKName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOKName.Size = New System.Drawing.Size(23, 25)
        Me.cmdOKName.TabIndex = 19
        Me.cmdOKName.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOKName.Visible = False
        '
        'cmdEditName
        '
        Me.cmdEditName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditName.Enabled = False
        Me.cmdEditName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditName.Location = New System.Drawing.Point(304, 72)
        Me.cmdEditName.Name = "cmdEditName"
        Me.cmdEditName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditName.Size = New System.Drawing.Size(57, 21)
        Me.cmdEditName.TabIndex = 14
        Me.cmdEditName.Text = "Edit"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.txtName.Location = New System.Drawing.Point(56, 48)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(241, 25)
        Me.txtName.TabIndex = 15
        Me.txtName.Text = ""
        '
        'cmdShowIndex
        '
        Me.cmdShowIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShowIndex.BackColor = System.Drawing.SystemColors.Control
        Me.cmdShowIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowIndex.Location = New System.Drawing.Point(304, 48)
        Me.cmdShowIndex.Name = "cmdShowIndex"
        Me.cmdShowIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowIndex.Size = New System.Drawing.Size(57, 21)
        Me.cmdShowIndex.TabIndex = 16
        Me.cmdShowIndex.Text = "Index..."
        '
        'cmdRemove
        '
        Me.cmdRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Location = New System.Drawing.Point(304, MAXTHUMBSIZE)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(57, 21)
        Me.cmdRemove.TabIndex = 17
        Me.cmdRemove.Text = "Remove"
        '
        'cmdUp
        '
        Me.cmdUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUp.Enabled = False
        Me.cmdUp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp.Location = New System.Drawing.Point(304, 128)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUp.Size = New System.Drawing.Size(57, 21)
        Me.cmdUp.TabIndex = 48
        Me.cmdUp.Text = "Up"
        '
        'cmdDown
        '
        Me.cmdDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Enabled = False
        Me.cmdDown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Location = New System.Drawing.Point(304, 152)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(57, 21)
        Me.cmdDown.TabIndex = 49
        Me.cmdDown.Text = "Down"
        '
        'lblNameHint
        '
        Me.lblNameHint.AutoSize = True
        Me.lblNameHint.BackColor = System.Drawing.SystemColors.Control
        Me.lblNameHint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNameHint.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblNameHint.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblNameHint.Location = New System.Drawing.Point(8, 24)
        Me.lblNameHint.Name = "lblNameHint"
        Me.lblNameHint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNameHint.Size = New System.Drawing.Size(0, 17)
        Me.lblNameHint.TabIndex = 6
        '
        'tpCategories
        '
        Me.tpCategories.Controls.Add(Me.lblCatTip)
        Me.tpCategories.Controls.Add(Me.cmdManageCategories)
        Me.tpCategories.Controls.Add(Me.cboCategories)
        Me.tpCategories.Controls.Add(Me.lblCategory)
        Me.tpCategories.Location = New System.Drawing.Point(4, 22)
        Me.tpCategories.Name = "tpCategories"
        Me.tpCategories.Size = New System.Drawing.Size(372, 342)
        Me.tpCategories.TabIndex = 3
        Me.tpCategories.Text = "File Categories"
        '
        'lblCatTip
        '
        Me.lblCatTip.BackColor = System.Drawing.SystemColors.Control
        Me.lblCatTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCatTip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatTip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCatTip.Location = New System.Drawing.Point(24, 16)
        Me.lblCatTip.Name = "lblCatTip"
        Me.lblCatTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCatTip.Size = New System.Drawing.Size(320, 80)
        Me.lblCatTip.TabIndex = 56
        '
        'cmdManageCategories
        '
        Me.cmdManageCategories.Location = New System.Drawing.Point(224, 184)
        Me.cmdManageCategories.Name = "cmdManageCategories"
        Me.cmdManageCategories.Size = New System.Drawing.Size(128, 32)
        Me.cmdManageCategories.TabIndex = 55
        Me.cmdManageCategories.Text = "Manage Categories..."
        '
        'cboCategories
        '
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.Location = New System.Drawing.Point(24, 136)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(328, 22)
        Me.cboCategories.TabIndex = 54
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.SystemColors.Control
        Me.lblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCategory.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.Black
        Me.lblCategory.Location = New System.Drawing.Point(24, 112)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCategory.Size = New System.Drawing.Size(75, 16)
        Me.lblCategory.TabIndex = 53
        Me.lblCategory.Text = "File Category:"
        '
        '_tabPicRec_TabPage2
        '
        Me._tabPicRec_TabPage2.Controls.Add(Me.fraNamePlacement)
        Me._tabPicRec_TabPage2.Controls.Add(Me.fraPointer)
        Me._tabPicRec_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._tabPicRec_TabPage2.Name = "_tabPicRec_TabPage2"
        Me._tabPicRec_TabPage2.Size = New System.Drawing.Size(372, 342)
        Me._tabPicRec_TabPage2.TabIndex = 2
        Me._tabPicRec_TabPage2.Text = "Options"
        Me._tabPicRec_TabPage2.Visible = False
        '
        'fraNamePlacement
        '
        Me.fraNamePlacement.BackColor = System.Drawing.SystemColors.Control
        Me.fraNamePlacement.Controls.Add(Me.optNamesLeft)
        Me.fraNamePlacement.Controls.Add(Me.optNamesAbove)
        Me.fraNamePlacement.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraNamePlacement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNamePlacement.Location = New System.Drawing.Point(16, 40)
        Me.fraNamePlacement.Name = "fraNamePlacement"
        Me.fraNamePlacement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraNamePlacement.Size = New System.Drawing.Size(321, 65)
        Me.fraNamePlacement.TabIndex = 25
        Me.fraNamePlacement.TabStop = False
        Me.fraNamePlacement.Text = "Placement of Names"
        '
        'optNamesLeft
        '
        Me.optNamesLeft.BackColor = System.Drawing.SystemColors.Control
        Me.optNamesLeft.Checked = True
        Me.optNamesLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNamesLeft.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNamesLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNamesLeft.Location = New System.Drawing.Point(16, 24)
        Me.optNamesLeft.Name = "optNamesLeft"
        Me.optNamesLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNamesLeft.Size = New System.Drawing.Size(113, 25)
        Me.optNamesLeft.TabIndex = 27
        Me.optNamesLeft.TabStop = True
        Me.optNamesLeft.Text = "Left of the Picture"
        '
        'optNamesAbove
        '
        Me.optNamesAbove.BackColor = System.Drawing.SystemColors.Control
        Me.optNamesAbove.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNamesAbove.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNamesAbove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNamesAbove.Location = New System.Drawing.Point(168, 24)
        Me.optNamesAbove.Name = "optNamesAbove"
        Me.optNamesAbove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNamesAbove.Size = New System.Drawing.Size(113, 25)
        Me.optNamesAbove.TabIndex = 26
        Me.optNamesAbove.TabStop = True
        Me.optNamesAbove.Text = "Above the Picture"
        '
        'fraPointer
        '
        Me.fraPointer.BackColor = System.Drawing.SystemColors.Control
        Me.fraPointer.Controls.Add(Me.optRectangle)
        Me.fraPointer.Controls.Add(Me.optArrow)
        Me.fraPointer.Enabled = False
        Me.fraPointer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPointer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPointer.Location = New System.Drawing.Point(16, 120)
        Me.fraPointer.Name = "fraPointer"
        Me.fraPointer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPointer.Size = New System.Drawing.Size(321, 65)
        Me.fraPointer.TabIndex = 28
        Me.fraPointer.TabStop = False
        Me.fraPointer.Text = "Pointer Tool"
        '
        'optRectangle
        '
        Me.optRectangle.BackColor = System.Drawing.SystemColors.Control
        Me.optRectangle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRectangle.Enabled = False
        Me.optRectangle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRectangle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRectangle.Location = New System.Drawing.Point(168, 24)
        Me.optRectangle.Name = "optRectangle"
        Me.optRectangle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRectangle.Size = New System.Drawing.Size(113, 25)
        Me.optRectangle.TabIndex = 30
        Me.optRectangle.TabStop = True
        Me.optRectangle.Text = "Rectangle"
        '
        'optArrow
        '
        Me.optArrow.BackColor = System.Drawing.SystemColors.Control
        Me.optArrow.Checked = True
        Me.optArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.optArrow.Enabled = False
        Me.optArrow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optArrow.Location = New System.Drawing.Point(16, 24)
        Me.optArrow.Name = "optArrow"
        Me.optArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optArrow.Size = New System.Drawing.Size(113, 25)
        Me.optArrow.TabIndex = intOrigPointerWidth
        Me.optArrow.TabStop = True
        Me.optArrow.Text = "Arrow"
        '
        'fraPicRecButtons
        '
        Me.fraPicRecButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.fraPicRecButtons.BackColor = System.Drawing.SystemColors.Control
        Me.fraPicRecButtons.Controls.Add(Me.cmdCancel)
        Me.fraPicRecButtons.Controls.Add(Me.cmdApply)
        Me.fraPicRecButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraPicRecButtons.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPicRecButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPicRecButtons.Location = New System.Drawing.Point(120, 400)
        Me.fraPicRecButtons.Name = "fraPicRecButtons"
        Me.fraPicRecButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPicRecButtons.Size = New System.Drawing.Size(181, intOrigPointerHeight)
        Me.fraPicRecButtons.TabIndex = 3
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(MAXTHUMBSIZE, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(69, intOrigPointerWidth)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(16, 4)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(69, intOrigPointerWidth)
        Me.cmdApply.TabIndex = 4
        Me.cmdApply.Text = "Apply"
        '
        'ilLargeIcons
        '
        Me.ilLargeIcons.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ilSmallIcons
        '
        Me.ilSmallIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilSmallIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ilThumbs
        '
        Me.ilThumbs.ImageSize = New System.Drawing.Size(MAXTHUMBSIZE, MAXTHUMBSIZE)
        Me.ilThumbs.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctrFileRecord
        '
        Me.Controls.Add(Me.fraPicFrame)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.fraPicRec)
        Me.Name = "ctrFileRecord"
        Me.Size = New System.Drawing.Size(896, 440)
        Me.fraPicFrame.ResumeLayout(False)
        Me.fraAddMultiple.ResumeLayout(False)
        Me.fraImgContainer.ResumeLayout(False)
        CType(Me.wmPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qtPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPicFile.ResumeLayout(False)
        Me.fraPicRec.ResumeLayout(False)
        Me.tabPicRec.ResumeLayout(False)
        Me._tabPicRec_TabPage0.ResumeLayout(False)
        Me._tabPicRec_TabPage1.ResumeLayout(False)
        Me.tpCategories.ResumeLayout(False)
        Me._tabPicRec_TabPage2.ResumeLayout(False)
        Me.fraNamePlacement.ResumeLayout(False)
        Me.fraPointer.ResumeLayout(False)
        Me.fraPicRecButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
