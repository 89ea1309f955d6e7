Partial Friend Class frmQueryDef
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdSave = New System.Windows.Forms.Button
		Me.tabPicListQuery = New System.Windows.Forms.TabControl
		Me._tabPicListQuery_TabPage0 = New System.Windows.Forms.TabPage
		Me.lblTypeIs = New System.Windows.Forms.Label
		Me.cboType = New System.Windows.Forms.ComboBox
		Me.lblType = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.chkTypeFilter = New System.Windows.Forms.CheckBox
		Me.chkTypeShow = New System.Windows.Forms.CheckBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.lblPlaceContains = New System.Windows.Forms.Label
		Me.dcbPlace = New System.Windows.Forms.ComboBox
		Me.lblPicDate = New System.Windows.Forms.Label
		Me.lbPlace = New System.Windows.Forms.Label
		Me.lblTitle = New System.Windows.Forms.Label
		Me.lblId = New System.Windows.Forms.Label
		Me.lblTitleContains = New System.Windows.Forms.Label
		Me.lblSelPicDateTo = New System.Windows.Forms.Label
		Me.lblPicDateTo = New System.Windows.Forms.Label
		Me.lblSelPicDateFrom = New System.Windows.Forms.Label
		Me.lblPicDateFrom = New System.Windows.Forms.Label
		Me._lblHeading_8 = New System.Windows.Forms.Label
		Me.lblIdFrom = New System.Windows.Forms.Label
		Me.lblPopFieldsTitle = New System.Windows.Forms.Label
		Me._lblHeading_10 = New System.Windows.Forms.Label
		Me._lblHeading_21 = New System.Windows.Forms.Label
		Me._lblHeading_0 = New System.Windows.Forms.Label
		Me._lblHeading_1 = New System.Windows.Forms.Label
		Me._lblHeading_2 = New System.Windows.Forms.Label
		Me._lblHeading_19 = New System.Windows.Forms.Label
		Me.txtTitleContains = New System.Windows.Forms.TextBox
		Me.chkTitleFilter = New System.Windows.Forms.CheckBox
		Me.chkTitleShow = New System.Windows.Forms.CheckBox
		Me.chkIdFilter = New System.Windows.Forms.CheckBox
		Me.chkPicDateFilter = New System.Windows.Forms.CheckBox
		Me.chkPlaceFilter = New System.Windows.Forms.CheckBox
		Me.chkPlaceShow = New System.Windows.Forms.CheckBox
		Me.cmdSelPicDateTo = New System.Windows.Forms.Button
		Me.cmdSelPicDateFrom = New System.Windows.Forms.Button
		Me.chkPicDateShow = New System.Windows.Forms.CheckBox
		Me.txtIdTo = New System.Windows.Forms.TextBox
		Me.txtIdFrom = New System.Windows.Forms.TextBox
		Me.chkIdShow = New System.Windows.Forms.CheckBox
		Me._lblHeading_23 = New System.Windows.Forms.Label
		Me._lblHeading_16 = New System.Windows.Forms.Label
		Me._lblHeading_17 = New System.Windows.Forms.Label
		Me._lblHeading_18 = New System.Windows.Forms.Label
		Me._lblHeading_3 = New System.Windows.Forms.Label
		Me._lblHeading_4 = New System.Windows.Forms.Label
		Me._lblHeading_7 = New System.Windows.Forms.Label
		Me._lblHeading_9 = New System.Windows.Forms.Label
		Me._lblHeading_20 = New System.Windows.Forms.Label
		Me._lblHeading_11 = New System.Windows.Forms.Label
		Me._lblHeading_22 = New System.Windows.Forms.Label
		Me.lblIdTo = New System.Windows.Forms.Label
		Me._lblHeading_6 = New System.Windows.Forms.Label
		Me._lblHeading_5 = New System.Windows.Forms.Label
		Me._tabPicListQuery_TabPage1 = New System.Windows.Forms.TabPage
		Me.cboCategory = New System.Windows.Forms.ComboBox
		Me.lblCategoryIs = New System.Windows.Forms.Label
		Me.lblCategory = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.chkCategoryShow = New System.Windows.Forms.CheckBox
		Me.chkCategoryFilter = New System.Windows.Forms.CheckBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.lblFilenameContains = New System.Windows.Forms.Label
		Me.lblFilename = New System.Windows.Forms.Label
		Me._lblHeading_31 = New System.Windows.Forms.Label
		Me.chkFilenameShow = New System.Windows.Forms.CheckBox
		Me.chkFilenameFilter = New System.Windows.Forms.CheckBox
		Me.txtFilenameContains = New System.Windows.Forms.TextBox
		Me._lblHeading_28 = New System.Windows.Forms.Label
		Me._lblHeading_29 = New System.Windows.Forms.Label
		Me._lblHeading_30 = New System.Windows.Forms.Label
		Me.dtpModifDateTo = New System.Windows.Forms.DateTimePicker
		Me.dtpModifDateFrom = New System.Windows.Forms.DateTimePicker
		Me.lblRectangle = New System.Windows.Forms.Label
		Me._lblHeading_32 = New System.Windows.Forms.Label
		Me._lblHeading_33 = New System.Windows.Forms.Label
		Me._lblHeading_34 = New System.Windows.Forms.Label
		Me._lblHeading_35 = New System.Windows.Forms.Label
		Me.lblModifDate = New System.Windows.Forms.Label
		Me.lblModifDateFrom = New System.Windows.Forms.Label
		Me.lblModifDateTo = New System.Windows.Forms.Label
		Me.lblOtherFieldsTitle = New System.Windows.Forms.Label
		Me.lblNamesLeft = New System.Windows.Forms.Label
		Me.chkRectangleShow = New System.Windows.Forms.CheckBox
		Me.chkRectangleFilter = New System.Windows.Forms.CheckBox
		Me.chkModifDateShow = New System.Windows.Forms.CheckBox
		Me.chkModifDateFilter = New System.Windows.Forms.CheckBox
		Me.chkNamesLeftFilter = New System.Windows.Forms.CheckBox
		Me.chkNamesLeftShow = New System.Windows.Forms.CheckBox
		Me.chkNamesLeft = New System.Windows.Forms.CheckBox
		Me.chkRectangle = New System.Windows.Forms.CheckBox
		Me._lblHeading_12 = New System.Windows.Forms.Label
		Me._lblHeading_41 = New System.Windows.Forms.Label
		Me._lblHeading_49 = New System.Windows.Forms.Label
		Me._lblHeading_13 = New System.Windows.Forms.Label
		Me._lblHeading_43 = New System.Windows.Forms.Label
		Me._lblHeading_51 = New System.Windows.Forms.Label
		Me._lblHeading_15 = New System.Windows.Forms.Label
		Me._lblHeading_40 = New System.Windows.Forms.Label
		Me._lblHeading_48 = New System.Windows.Forms.Label
		Me._lblHeading_42 = New System.Windows.Forms.Label
		Me._lblHeading_50 = New System.Windows.Forms.Label
		Me._lblHeading_14 = New System.Windows.Forms.Label
		Me._tabPicListQuery_TabPage2 = New System.Windows.Forms.TabPage
		Me.cmdIndex = New System.Windows.Forms.Button
		Me.chkIndiFilter = New System.Windows.Forms.CheckBox
		Me.chkWithDescs = New System.Windows.Forms.CheckBox
		Me.chkWithAncs = New System.Windows.Forms.CheckBox
		Me.lblSelectByIndi = New System.Windows.Forms.Label
		Me.lblIndis = New System.Windows.Forms.Label
		Me._lblHeading_26 = New System.Windows.Forms.Label
		Me._lblHeading_39 = New System.Windows.Forms.Label
		Me._lblHeading_38 = New System.Windows.Forms.Label
		Me._lblHeading_37 = New System.Windows.Forms.Label
		Me._lblHeading_36 = New System.Windows.Forms.Label
		Me.lblPersName = New System.Windows.Forms.Label
		Me._lblHeading_27 = New System.Windows.Forms.Label
		Me._lblHeading_24 = New System.Windows.Forms.Label
		Me.lblSelPersName = New System.Windows.Forms.Label
		Me._lblHeading_25 = New System.Windows.Forms.Label
		Me._lblHeading_47 = New System.Windows.Forms.Label
		Me._lblHeading_46 = New System.Windows.Forms.Label
		Me._lblHeading_45 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me._lblHeading_44 = New System.Windows.Forms.Label
		Me.lblHeading = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.tabPicListQuery.SuspendLayout()
		Me._tabPicListQuery_TabPage0.SuspendLayout()
		Me._tabPicListQuery_TabPage1.SuspendLayout()
		Me._tabPicListQuery_TabPage2.SuspendLayout()
		CType(Me.lblHeading, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(528, 416)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "Cancel"
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(448, 416)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(73, 25)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "OK"
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Location = New System.Drawing.Point(376, 416)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(65, 25)
		Me.cmdSave.TabIndex = 0
		Me.cmdSave.Text = "Save"
		'
		'tabPicListQuery
		'
		Me.tabPicListQuery.Controls.Add(Me._tabPicListQuery_TabPage0)
		Me.tabPicListQuery.Controls.Add(Me._tabPicListQuery_TabPage1)
		Me.tabPicListQuery.Controls.Add(Me._tabPicListQuery_TabPage2)
		Me.tabPicListQuery.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tabPicListQuery.ItemSize = New System.Drawing.Size(42, 18)
		Me.tabPicListQuery.Location = New System.Drawing.Point(16, 8)
		Me.tabPicListQuery.Name = "tabPicListQuery"
		Me.tabPicListQuery.SelectedIndex = 0
		Me.tabPicListQuery.Size = New System.Drawing.Size(601, 393)
		Me.tabPicListQuery.TabIndex = 3
		'
		'_tabPicListQuery_TabPage0
		'
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblTypeIs)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.cboType)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblType)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.Label4)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkTypeFilter)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkTypeShow)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.Label5)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.Label6)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.Label7)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblPlaceContains)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.dcbPlace)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblPicDate)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lbPlace)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblTitle)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblId)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblTitleContains)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblSelPicDateTo)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblPicDateTo)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblSelPicDateFrom)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblPicDateFrom)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_8)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblIdFrom)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblPopFieldsTitle)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_10)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_21)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_0)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_1)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_2)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_19)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.txtTitleContains)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkTitleFilter)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkTitleShow)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkIdFilter)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkPicDateFilter)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkPlaceFilter)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkPlaceShow)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.cmdSelPicDateTo)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.cmdSelPicDateFrom)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkPicDateShow)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.txtIdTo)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.txtIdFrom)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.chkIdShow)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_23)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_16)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_17)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_18)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_3)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_4)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_7)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_9)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_20)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_11)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_22)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me.lblIdTo)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_6)
		Me._tabPicListQuery_TabPage0.Controls.Add(Me._lblHeading_5)
		Me._tabPicListQuery_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._tabPicListQuery_TabPage0.Name = "_tabPicListQuery_TabPage0"
		Me._tabPicListQuery_TabPage0.Size = New System.Drawing.Size(593, 367)
		Me._tabPicListQuery_TabPage0.TabIndex = 0
		Me._tabPicListQuery_TabPage0.Text = "Popular Items"
		'
		'lblTypeIs
		'
		Me.lblTypeIs.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypeIs.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypeIs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypeIs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypeIs.Location = New System.Drawing.Point(296, 168)
		Me.lblTypeIs.Name = "lblTypeIs"
		Me.lblTypeIs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypeIs.Size = New System.Drawing.Size(16, 17)
		Me.lblTypeIs.TabIndex = 89
		Me.lblTypeIs.Text = "Is:"
		'
		'cboType
		'
		Me.cboType.Items.AddRange(New Object() {"Still Image", "Video/Audio Clip", "PDF File", "File"})
		Me.cboType.Location = New System.Drawing.Point(344, 168)
		Me.cboType.Name = "cboType"
		Me.cboType.Size = New System.Drawing.Size(192, 22)
		Me.cboType.TabIndex = 88
		'
		'lblType
		'
		Me.lblType.BackColor = System.Drawing.SystemColors.Control
		Me.lblType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblType.Location = New System.Drawing.Point(40, 168)
		Me.lblType.Name = "lblType"
		Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblType.Size = New System.Drawing.Size(72, 17)
		Me.lblType.TabIndex = 83
		Me.lblType.Text = "File Type"
		Me.lblType.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label4.Location = New System.Drawing.Point(16, 160)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(129, 41)
		Me.Label4.TabIndex = 86
		'
		'chkTypeFilter
		'
		Me.chkTypeFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkTypeFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTypeFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTypeFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTypeFilter.Location = New System.Drawing.Point(244, 168)
		Me.chkTypeFilter.Name = "chkTypeFilter"
		Me.chkTypeFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTypeFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkTypeFilter.TabIndex = 81
		'
		'chkTypeShow
		'
		Me.chkTypeShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkTypeShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTypeShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTypeShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTypeShow.Location = New System.Drawing.Point(172, 168)
		Me.chkTypeShow.Name = "chkTypeShow"
		Me.chkTypeShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTypeShow.Size = New System.Drawing.Size(17, 17)
		Me.chkTypeShow.TabIndex = 82
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label5.Location = New System.Drawing.Point(216, 160)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(73, 41)
		Me.Label5.TabIndex = 84
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label6.Location = New System.Drawing.Point(144, 160)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(73, 41)
		Me.Label6.TabIndex = 85
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label7.Location = New System.Drawing.Point(288, 160)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(281, 41)
		Me.Label7.TabIndex = 87
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblPlaceContains
		'
		Me.lblPlaceContains.BackColor = System.Drawing.SystemColors.Control
		Me.lblPlaceContains.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPlaceContains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPlaceContains.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPlaceContains.Location = New System.Drawing.Point(296, 280)
		Me.lblPlaceContains.Name = "lblPlaceContains"
		Me.lblPlaceContains.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPlaceContains.Size = New System.Drawing.Size(57, 17)
		Me.lblPlaceContains.TabIndex = 80
		Me.lblPlaceContains.Text = "Contains:"
		'
		'dcbPlace
		'
		Me.dcbPlace.Location = New System.Drawing.Point(360, 280)
		Me.dcbPlace.Name = "dcbPlace"
		Me.dcbPlace.Size = New System.Drawing.Size(177, 22)
		Me.dcbPlace.TabIndex = 79
		'
		'lblPicDate
		'
		Me.lblPicDate.BackColor = System.Drawing.SystemColors.Control
		Me.lblPicDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPicDate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPicDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPicDate.Location = New System.Drawing.Point(44, 224)
		Me.lblPicDate.Name = "lblPicDate"
		Me.lblPicDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPicDate.Size = New System.Drawing.Size(65, 17)
		Me.lblPicDate.TabIndex = 25
		Me.lblPicDate.Text = "Date"
		Me.lblPicDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lbPlace
		'
		Me.lbPlace.BackColor = System.Drawing.SystemColors.Control
		Me.lbPlace.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbPlace.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbPlace.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbPlace.Location = New System.Drawing.Point(40, 280)
		Me.lbPlace.Name = "lbPlace"
		Me.lbPlace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbPlace.Size = New System.Drawing.Size(72, 17)
		Me.lbPlace.TabIndex = 26
		Me.lbPlace.Text = "Place"
		Me.lbPlace.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblTitle
		'
		Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
		Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitle.Location = New System.Drawing.Point(44, 320)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitle.Size = New System.Drawing.Size(65, 17)
		Me.lblTitle.TabIndex = 27
		Me.lblTitle.Text = "Title"
		Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblId
		'
		Me.lblId.BackColor = System.Drawing.SystemColors.Control
		Me.lblId.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblId.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblId.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblId.Location = New System.Drawing.Point(44, 132)
		Me.lblId.Name = "lblId"
		Me.lblId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblId.Size = New System.Drawing.Size(65, 17)
		Me.lblId.TabIndex = 28
		Me.lblId.Text = "File ID"
		Me.lblId.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblTitleContains
		'
		Me.lblTitleContains.BackColor = System.Drawing.SystemColors.Control
		Me.lblTitleContains.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitleContains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitleContains.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitleContains.Location = New System.Drawing.Point(296, 320)
		Me.lblTitleContains.Name = "lblTitleContains"
		Me.lblTitleContains.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitleContains.Size = New System.Drawing.Size(57, 17)
		Me.lblTitleContains.TabIndex = 31
		Me.lblTitleContains.Text = "Contains:"
		'
		'lblSelPicDateTo
		'
		Me.lblSelPicDateTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelPicDateTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSelPicDateTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelPicDateTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSelPicDateTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelPicDateTo.Location = New System.Drawing.Point(344, 240)
		Me.lblSelPicDateTo.Name = "lblSelPicDateTo"
		Me.lblSelPicDateTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelPicDateTo.Size = New System.Drawing.Size(93, 25)
		Me.lblSelPicDateTo.TabIndex = 36
		'
		'lblPicDateTo
		'
		Me.lblPicDateTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblPicDateTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPicDateTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPicDateTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPicDateTo.Location = New System.Drawing.Point(296, 248)
		Me.lblPicDateTo.Name = "lblPicDateTo"
		Me.lblPicDateTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPicDateTo.Size = New System.Drawing.Size(33, 17)
		Me.lblPicDateTo.TabIndex = 37
		Me.lblPicDateTo.Text = "To:"
		'
		'lblSelPicDateFrom
		'
		Me.lblSelPicDateFrom.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelPicDateFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSelPicDateFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelPicDateFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSelPicDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelPicDateFrom.Location = New System.Drawing.Point(344, 208)
		Me.lblSelPicDateFrom.Name = "lblSelPicDateFrom"
		Me.lblSelPicDateFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelPicDateFrom.Size = New System.Drawing.Size(93, 25)
		Me.lblSelPicDateFrom.TabIndex = 38
		'
		'lblPicDateFrom
		'
		Me.lblPicDateFrom.BackColor = System.Drawing.SystemColors.Control
		Me.lblPicDateFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPicDateFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPicDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPicDateFrom.Location = New System.Drawing.Point(296, 216)
		Me.lblPicDateFrom.Name = "lblPicDateFrom"
		Me.lblPicDateFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPicDateFrom.Size = New System.Drawing.Size(41, 17)
		Me.lblPicDateFrom.TabIndex = 39
		Me.lblPicDateFrom.Text = "From:"
		'
		'_lblHeading_8
		'
		Me._lblHeading_8.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_8, CType(8, Short))
		Me._lblHeading_8.Location = New System.Drawing.Point(16, 200)
		Me._lblHeading_8.Name = "_lblHeading_8"
		Me._lblHeading_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_8.Size = New System.Drawing.Size(129, 73)
		Me._lblHeading_8.TabIndex = 40
		'
		'lblIdFrom
		'
		Me.lblIdFrom.BackColor = System.Drawing.SystemColors.Control
		Me.lblIdFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIdFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIdFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblIdFrom.Location = New System.Drawing.Point(296, 132)
		Me.lblIdFrom.Name = "lblIdFrom"
		Me.lblIdFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIdFrom.Size = New System.Drawing.Size(33, 17)
		Me.lblIdFrom.TabIndex = 45
		Me.lblIdFrom.Text = "From:"
		'
		'lblPopFieldsTitle
		'
		Me.lblPopFieldsTitle.BackColor = System.Drawing.SystemColors.Control
		Me.lblPopFieldsTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPopFieldsTitle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPopFieldsTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPopFieldsTitle.Location = New System.Drawing.Point(16, 40)
		Me.lblPopFieldsTitle.Name = "lblPopFieldsTitle"
		Me.lblPopFieldsTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPopFieldsTitle.Size = New System.Drawing.Size(545, 41)
		Me.lblPopFieldsTitle.TabIndex = 46
		Me.lblPopFieldsTitle.Text = "lblPopFieldTitle"
		'
		'_lblHeading_10
		'
		Me._lblHeading_10.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_10.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_10, CType(10, Short))
		Me._lblHeading_10.Location = New System.Drawing.Point(16, 272)
		Me._lblHeading_10.Name = "_lblHeading_10"
		Me._lblHeading_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_10.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_10.TabIndex = 48
		'
		'_lblHeading_21
		'
		Me._lblHeading_21.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_21.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_21, CType(21, Short))
		Me._lblHeading_21.Location = New System.Drawing.Point(16, 312)
		Me._lblHeading_21.Name = "_lblHeading_21"
		Me._lblHeading_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_21.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_21.TabIndex = 51
		'
		'_lblHeading_0
		'
		Me._lblHeading_0.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_0.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_0, CType(0, Short))
		Me._lblHeading_0.Location = New System.Drawing.Point(16, 96)
		Me._lblHeading_0.Name = "_lblHeading_0"
		Me._lblHeading_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_0.Size = New System.Drawing.Size(129, 25)
		Me._lblHeading_0.TabIndex = 75
		Me._lblHeading_0.Text = "Item Name"
		Me._lblHeading_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_1
		'
		Me._lblHeading_1.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_1.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_1, CType(1, Short))
		Me._lblHeading_1.Location = New System.Drawing.Point(144, 96)
		Me._lblHeading_1.Name = "_lblHeading_1"
		Me._lblHeading_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_1.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_1.TabIndex = 76
		Me._lblHeading_1.Text = "Display"
		Me._lblHeading_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_2
		'
		Me._lblHeading_2.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_2.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_2, CType(2, Short))
		Me._lblHeading_2.Location = New System.Drawing.Point(288, 96)
		Me._lblHeading_2.Name = "_lblHeading_2"
		Me._lblHeading_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_2.Size = New System.Drawing.Size(281, 25)
		Me._lblHeading_2.TabIndex = 77
		Me._lblHeading_2.Text = "Selection Criteria"
		Me._lblHeading_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_19
		'
		Me._lblHeading_19.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_19.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_19, CType(19, Short))
		Me._lblHeading_19.Location = New System.Drawing.Point(216, 96)
		Me._lblHeading_19.Name = "_lblHeading_19"
		Me._lblHeading_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_19.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_19.TabIndex = 78
		Me._lblHeading_19.Text = "Filter"
		Me._lblHeading_19.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'txtTitleContains
		'
		Me.txtTitleContains.AcceptsReturn = True
		Me.txtTitleContains.AutoSize = False
		Me.txtTitleContains.BackColor = System.Drawing.SystemColors.Window
		Me.txtTitleContains.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTitleContains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTitleContains.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTitleContains.Location = New System.Drawing.Point(360, 320)
		Me.txtTitleContains.MaxLength = 0
		Me.txtTitleContains.Name = "txtTitleContains"
		Me.txtTitleContains.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTitleContains.Size = New System.Drawing.Size(177, 19)
		Me.txtTitleContains.TabIndex = 7
		Me.txtTitleContains.Text = ""
		'
		'chkTitleFilter
		'
		Me.chkTitleFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkTitleFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTitleFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTitleFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTitleFilter.Location = New System.Drawing.Point(244, 320)
		Me.chkTitleFilter.Name = "chkTitleFilter"
		Me.chkTitleFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTitleFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkTitleFilter.TabIndex = 8
		'
		'chkTitleShow
		'
		Me.chkTitleShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkTitleShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTitleShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTitleShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTitleShow.Location = New System.Drawing.Point(172, 320)
		Me.chkTitleShow.Name = "chkTitleShow"
		Me.chkTitleShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTitleShow.Size = New System.Drawing.Size(17, 17)
		Me.chkTitleShow.TabIndex = 9
		'
		'chkIdFilter
		'
		Me.chkIdFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkIdFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIdFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIdFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIdFilter.Location = New System.Drawing.Point(244, 132)
		Me.chkIdFilter.Name = "chkIdFilter"
		Me.chkIdFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIdFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkIdFilter.TabIndex = 10
		'
		'chkPicDateFilter
		'
		Me.chkPicDateFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkPicDateFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPicDateFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPicDateFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPicDateFilter.Location = New System.Drawing.Point(244, 224)
		Me.chkPicDateFilter.Name = "chkPicDateFilter"
		Me.chkPicDateFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPicDateFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkPicDateFilter.TabIndex = 11
		'
		'chkPlaceFilter
		'
		Me.chkPlaceFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkPlaceFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPlaceFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPlaceFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPlaceFilter.Location = New System.Drawing.Point(244, 280)
		Me.chkPlaceFilter.Name = "chkPlaceFilter"
		Me.chkPlaceFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPlaceFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkPlaceFilter.TabIndex = 12
		'
		'chkPlaceShow
		'
		Me.chkPlaceShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkPlaceShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPlaceShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPlaceShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPlaceShow.Location = New System.Drawing.Point(172, 280)
		Me.chkPlaceShow.Name = "chkPlaceShow"
		Me.chkPlaceShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPlaceShow.Size = New System.Drawing.Size(17, 17)
		Me.chkPlaceShow.TabIndex = 14
		'
		'cmdSelPicDateTo
		'
		Me.cmdSelPicDateTo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPicDateTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPicDateTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPicDateTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPicDateTo.Location = New System.Drawing.Point(456, 240)
		Me.cmdSelPicDateTo.Name = "cmdSelPicDateTo"
		Me.cmdSelPicDateTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPicDateTo.Size = New System.Drawing.Size(81, 25)
		Me.cmdSelPicDateTo.TabIndex = 15
		Me.cmdSelPicDateTo.Text = "Select..."
		'
		'cmdSelPicDateFrom
		'
		Me.cmdSelPicDateFrom.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPicDateFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPicDateFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPicDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPicDateFrom.Location = New System.Drawing.Point(456, 208)
		Me.cmdSelPicDateFrom.Name = "cmdSelPicDateFrom"
		Me.cmdSelPicDateFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPicDateFrom.Size = New System.Drawing.Size(81, 25)
		Me.cmdSelPicDateFrom.TabIndex = 16
		Me.cmdSelPicDateFrom.Text = "Select..."
		'
		'chkPicDateShow
		'
		Me.chkPicDateShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkPicDateShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPicDateShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPicDateShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPicDateShow.Location = New System.Drawing.Point(172, 224)
		Me.chkPicDateShow.Name = "chkPicDateShow"
		Me.chkPicDateShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPicDateShow.Size = New System.Drawing.Size(17, 17)
		Me.chkPicDateShow.TabIndex = 17
		'
		'txtIdTo
		'
		Me.txtIdTo.AcceptsReturn = True
		Me.txtIdTo.AutoSize = False
		Me.txtIdTo.BackColor = System.Drawing.SystemColors.Window
		Me.txtIdTo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtIdTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIdTo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtIdTo.Location = New System.Drawing.Point(456, 128)
		Me.txtIdTo.MaxLength = 0
		Me.txtIdTo.Name = "txtIdTo"
		Me.txtIdTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtIdTo.Size = New System.Drawing.Size(81, 25)
		Me.txtIdTo.TabIndex = 18
		Me.txtIdTo.Text = ""
		'
		'txtIdFrom
		'
		Me.txtIdFrom.AcceptsReturn = True
		Me.txtIdFrom.AutoSize = False
		Me.txtIdFrom.BackColor = System.Drawing.SystemColors.Window
		Me.txtIdFrom.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtIdFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIdFrom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtIdFrom.Location = New System.Drawing.Point(344, 128)
		Me.txtIdFrom.MaxLength = 0
		Me.txtIdFrom.Name = "txtIdFrom"
		Me.txtIdFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtIdFrom.Size = New System.Drawing.Size(73, 25)
		Me.txtIdFrom.TabIndex = 19
		Me.txtIdFrom.Text = ""
		'
		'chkIdShow
		'
		Me.chkIdShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkIdShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIdShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIdShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIdShow.Location = New System.Drawing.Point(172, 132)
		Me.chkIdShow.Name = "chkIdShow"
		Me.chkIdShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIdShow.Size = New System.Drawing.Size(17, 17)
		Me.chkIdShow.TabIndex = 20
		'
		'_lblHeading_23
		'
		Me._lblHeading_23.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_23, CType(23, Short))
		Me._lblHeading_23.Location = New System.Drawing.Point(216, 312)
		Me._lblHeading_23.Name = "_lblHeading_23"
		Me._lblHeading_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_23.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_23.TabIndex = 29
		Me._lblHeading_23.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_16
		'
		Me._lblHeading_16.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_16, CType(16, Short))
		Me._lblHeading_16.Location = New System.Drawing.Point(216, 272)
		Me._lblHeading_16.Name = "_lblHeading_16"
		Me._lblHeading_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_16.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_16.TabIndex = 34
		Me._lblHeading_16.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_17
		'
		Me._lblHeading_17.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_17, CType(17, Short))
		Me._lblHeading_17.Location = New System.Drawing.Point(216, 200)
		Me._lblHeading_17.Name = "_lblHeading_17"
		Me._lblHeading_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_17.Size = New System.Drawing.Size(73, 73)
		Me._lblHeading_17.TabIndex = 33
		Me._lblHeading_17.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_18
		'
		Me._lblHeading_18.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_18, CType(18, Short))
		Me._lblHeading_18.Location = New System.Drawing.Point(216, 120)
		Me._lblHeading_18.Name = "_lblHeading_18"
		Me._lblHeading_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_18.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_18.TabIndex = 32
		Me._lblHeading_18.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_3
		'
		Me._lblHeading_3.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_3, CType(3, Short))
		Me._lblHeading_3.Location = New System.Drawing.Point(16, 120)
		Me._lblHeading_3.Name = "_lblHeading_3"
		Me._lblHeading_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_3.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_3.TabIndex = 50
		'
		'_lblHeading_4
		'
		Me._lblHeading_4.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_4, CType(4, Short))
		Me._lblHeading_4.Location = New System.Drawing.Point(144, 120)
		Me._lblHeading_4.Name = "_lblHeading_4"
		Me._lblHeading_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_4.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_4.TabIndex = 44
		Me._lblHeading_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_7
		'
		Me._lblHeading_7.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_7, CType(7, Short))
		Me._lblHeading_7.Location = New System.Drawing.Point(144, 200)
		Me._lblHeading_7.Name = "_lblHeading_7"
		Me._lblHeading_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_7.Size = New System.Drawing.Size(73, 73)
		Me._lblHeading_7.TabIndex = 41
		Me._lblHeading_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_9
		'
		Me._lblHeading_9.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_9, CType(9, Short))
		Me._lblHeading_9.Location = New System.Drawing.Point(144, 272)
		Me._lblHeading_9.Name = "_lblHeading_9"
		Me._lblHeading_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_9.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_9.TabIndex = 35
		Me._lblHeading_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_20
		'
		Me._lblHeading_20.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_20, CType(20, Short))
		Me._lblHeading_20.Location = New System.Drawing.Point(144, 312)
		Me._lblHeading_20.Name = "_lblHeading_20"
		Me._lblHeading_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_20.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_20.TabIndex = 30
		Me._lblHeading_20.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_11
		'
		Me._lblHeading_11.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_11, CType(11, Short))
		Me._lblHeading_11.Location = New System.Drawing.Point(288, 272)
		Me._lblHeading_11.Name = "_lblHeading_11"
		Me._lblHeading_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_11.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_11.TabIndex = 52
		Me._lblHeading_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_22
		'
		Me._lblHeading_22.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_22, CType(22, Short))
		Me._lblHeading_22.Location = New System.Drawing.Point(288, 312)
		Me._lblHeading_22.Name = "_lblHeading_22"
		Me._lblHeading_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_22.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_22.TabIndex = 49
		Me._lblHeading_22.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblIdTo
		'
		Me.lblIdTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblIdTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIdTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIdTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblIdTo.Location = New System.Drawing.Point(432, 132)
		Me.lblIdTo.Name = "lblIdTo"
		Me.lblIdTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIdTo.Size = New System.Drawing.Size(33, 17)
		Me.lblIdTo.TabIndex = 43
		Me.lblIdTo.Text = "To:"
		'
		'_lblHeading_6
		'
		Me._lblHeading_6.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_6, CType(6, Short))
		Me._lblHeading_6.Location = New System.Drawing.Point(288, 200)
		Me._lblHeading_6.Name = "_lblHeading_6"
		Me._lblHeading_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_6.Size = New System.Drawing.Size(281, 73)
		Me._lblHeading_6.TabIndex = 42
		Me._lblHeading_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_5
		'
		Me._lblHeading_5.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_5, CType(5, Short))
		Me._lblHeading_5.Location = New System.Drawing.Point(288, 120)
		Me._lblHeading_5.Name = "_lblHeading_5"
		Me._lblHeading_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_5.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_5.TabIndex = 47
		Me._lblHeading_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_tabPicListQuery_TabPage1
		'
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.cboCategory)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblCategoryIs)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblCategory)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.Label8)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkCategoryShow)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkCategoryFilter)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.Label9)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.Label10)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.Label11)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblFilenameContains)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblFilename)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_31)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkFilenameShow)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkFilenameFilter)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.txtFilenameContains)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_28)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_29)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_30)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.dtpModifDateTo)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.dtpModifDateFrom)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblRectangle)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_32)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_33)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_34)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_35)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblModifDate)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblModifDateFrom)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblModifDateTo)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblOtherFieldsTitle)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.lblNamesLeft)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkRectangleShow)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkRectangleFilter)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkModifDateShow)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkModifDateFilter)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkNamesLeftFilter)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkNamesLeftShow)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkNamesLeft)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me.chkRectangle)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_12)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_41)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_49)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_13)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_43)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_51)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_15)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_40)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_48)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_42)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_50)
		Me._tabPicListQuery_TabPage1.Controls.Add(Me._lblHeading_14)
		Me._tabPicListQuery_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._tabPicListQuery_TabPage1.Name = "_tabPicListQuery_TabPage1"
		Me._tabPicListQuery_TabPage1.Size = New System.Drawing.Size(593, 367)
		Me._tabPicListQuery_TabPage1.TabIndex = 1
		Me._tabPicListQuery_TabPage1.Text = "Other Items"
		'
		'cboCategory
		'
		Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCategory.Location = New System.Drawing.Point(360, 288)
		Me.cboCategory.Name = "cboCategory"
		Me.cboCategory.Size = New System.Drawing.Size(177, 22)
		Me.cboCategory.TabIndex = 131
		'
		'lblCategoryIs
		'
		Me.lblCategoryIs.BackColor = System.Drawing.SystemColors.Control
		Me.lblCategoryIs.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCategoryIs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCategoryIs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCategoryIs.Location = New System.Drawing.Point(296, 288)
		Me.lblCategoryIs.Name = "lblCategoryIs"
		Me.lblCategoryIs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCategoryIs.Size = New System.Drawing.Size(57, 17)
		Me.lblCategoryIs.TabIndex = 125
		Me.lblCategoryIs.Text = "Is:"
		'
		'lblCategory
		'
		Me.lblCategory.BackColor = System.Drawing.SystemColors.Control
		Me.lblCategory.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCategory.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCategory.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCategory.Location = New System.Drawing.Point(32, 288)
		Me.lblCategory.Name = "lblCategory"
		Me.lblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCategory.Size = New System.Drawing.Size(96, 17)
		Me.lblCategory.TabIndex = 128
		Me.lblCategory.Text = "Category"
		Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label8.Location = New System.Drawing.Point(16, 280)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(129, 41)
		Me.Label8.TabIndex = 129
		'
		'chkCategoryShow
		'
		Me.chkCategoryShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkCategoryShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCategoryShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCategoryShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCategoryShow.Location = New System.Drawing.Point(176, 288)
		Me.chkCategoryShow.Name = "chkCategoryShow"
		Me.chkCategoryShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCategoryShow.Size = New System.Drawing.Size(17, 17)
		Me.chkCategoryShow.TabIndex = 122
		'
		'chkCategoryFilter
		'
		Me.chkCategoryFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkCategoryFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCategoryFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCategoryFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCategoryFilter.Location = New System.Drawing.Point(248, 288)
		Me.chkCategoryFilter.Name = "chkCategoryFilter"
		Me.chkCategoryFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCategoryFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkCategoryFilter.TabIndex = 123
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label9.Location = New System.Drawing.Point(216, 280)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(73, 41)
		Me.Label9.TabIndex = 127
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label10.Location = New System.Drawing.Point(144, 280)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(73, 41)
		Me.Label10.TabIndex = 126
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label11.Location = New System.Drawing.Point(288, 280)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(281, 41)
		Me.Label11.TabIndex = 130
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblFilenameContains
		'
		Me.lblFilenameContains.BackColor = System.Drawing.SystemColors.Control
		Me.lblFilenameContains.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilenameContains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilenameContains.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilenameContains.Location = New System.Drawing.Point(296, 248)
		Me.lblFilenameContains.Name = "lblFilenameContains"
		Me.lblFilenameContains.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilenameContains.Size = New System.Drawing.Size(57, 17)
		Me.lblFilenameContains.TabIndex = 116
		Me.lblFilenameContains.Text = "Contains:"
		'
		'lblFilename
		'
		Me.lblFilename.BackColor = System.Drawing.SystemColors.Control
		Me.lblFilename.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilename.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilename.Location = New System.Drawing.Point(32, 248)
		Me.lblFilename.Name = "lblFilename"
		Me.lblFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilename.Size = New System.Drawing.Size(96, 17)
		Me.lblFilename.TabIndex = 119
		Me.lblFilename.Text = "Original Filename"
		Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_31
		'
		Me._lblHeading_31.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_31.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_31.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lblHeading_31.Location = New System.Drawing.Point(16, 240)
		Me._lblHeading_31.Name = "_lblHeading_31"
		Me._lblHeading_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_31.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_31.TabIndex = 120
		'
		'chkFilenameShow
		'
		Me.chkFilenameShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkFilenameShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFilenameShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFilenameShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFilenameShow.Location = New System.Drawing.Point(176, 248)
		Me.chkFilenameShow.Name = "chkFilenameShow"
		Me.chkFilenameShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFilenameShow.Size = New System.Drawing.Size(17, 17)
		Me.chkFilenameShow.TabIndex = 113
		'
		'chkFilenameFilter
		'
		Me.chkFilenameFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkFilenameFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFilenameFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFilenameFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFilenameFilter.Location = New System.Drawing.Point(248, 248)
		Me.chkFilenameFilter.Name = "chkFilenameFilter"
		Me.chkFilenameFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFilenameFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkFilenameFilter.TabIndex = 114
		'
		'txtFilenameContains
		'
		Me.txtFilenameContains.AcceptsReturn = True
		Me.txtFilenameContains.AutoSize = False
		Me.txtFilenameContains.BackColor = System.Drawing.SystemColors.Window
		Me.txtFilenameContains.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFilenameContains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFilenameContains.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFilenameContains.Location = New System.Drawing.Point(360, 248)
		Me.txtFilenameContains.MaxLength = 0
		Me.txtFilenameContains.Name = "txtFilenameContains"
		Me.txtFilenameContains.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFilenameContains.Size = New System.Drawing.Size(177, 19)
		Me.txtFilenameContains.TabIndex = 115
		Me.txtFilenameContains.Text = ""
		'
		'_lblHeading_28
		'
		Me._lblHeading_28.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lblHeading_28.Location = New System.Drawing.Point(216, 240)
		Me._lblHeading_28.Name = "_lblHeading_28"
		Me._lblHeading_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_28.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_28.TabIndex = 118
		Me._lblHeading_28.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_29
		'
		Me._lblHeading_29.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lblHeading_29.Location = New System.Drawing.Point(144, 240)
		Me._lblHeading_29.Name = "_lblHeading_29"
		Me._lblHeading_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_29.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_29.TabIndex = 117
		Me._lblHeading_29.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_30
		'
		Me._lblHeading_30.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_30.ForeColor = System.Drawing.SystemColors.WindowText
		Me._lblHeading_30.Location = New System.Drawing.Point(288, 240)
		Me._lblHeading_30.Name = "_lblHeading_30"
		Me._lblHeading_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_30.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_30.TabIndex = 121
		Me._lblHeading_30.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'dtpModifDateTo
		'
		Me.dtpModifDateTo.CustomFormat = "dd MMM yyyy"
		Me.dtpModifDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpModifDateTo.Location = New System.Drawing.Point(456, 128)
		Me.dtpModifDateTo.Name = "dtpModifDateTo"
		Me.dtpModifDateTo.Size = New System.Drawing.Size(96, 20)
		Me.dtpModifDateTo.TabIndex = 112
		'
		'dtpModifDateFrom
		'
		Me.dtpModifDateFrom.CustomFormat = "dd MMM yyyy"
		Me.dtpModifDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpModifDateFrom.Location = New System.Drawing.Point(328, 128)
		Me.dtpModifDateFrom.Name = "dtpModifDateFrom"
		Me.dtpModifDateFrom.Size = New System.Drawing.Size(96, 20)
		Me.dtpModifDateFrom.TabIndex = 96
		'
		'lblRectangle
		'
		Me.lblRectangle.BackColor = System.Drawing.SystemColors.Control
		Me.lblRectangle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRectangle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRectangle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRectangle.Location = New System.Drawing.Point(32, 208)
		Me.lblRectangle.Name = "lblRectangle"
		Me.lblRectangle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRectangle.Size = New System.Drawing.Size(97, 25)
		Me.lblRectangle.TabIndex = 99
		Me.lblRectangle.Text = "Rectangle or Arrow Tool"
		Me.lblRectangle.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_32
		'
		Me._lblHeading_32.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_32.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblHeading.SetIndex(Me._lblHeading_32, CType(32, Short))
		Me._lblHeading_32.Location = New System.Drawing.Point(16, 96)
		Me._lblHeading_32.Name = "_lblHeading_32"
		Me._lblHeading_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_32.Size = New System.Drawing.Size(129, 25)
		Me._lblHeading_32.TabIndex = 79
		Me._lblHeading_32.Text = "Item Name"
		Me._lblHeading_32.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_33
		'
		Me._lblHeading_33.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_33.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_33.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblHeading.SetIndex(Me._lblHeading_33, CType(33, Short))
		Me._lblHeading_33.Location = New System.Drawing.Point(144, 96)
		Me._lblHeading_33.Name = "_lblHeading_33"
		Me._lblHeading_33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_33.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_33.TabIndex = 80
		Me._lblHeading_33.Text = "Display"
		Me._lblHeading_33.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_34
		'
		Me._lblHeading_34.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_34.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_34.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblHeading.SetIndex(Me._lblHeading_34, CType(34, Short))
		Me._lblHeading_34.Location = New System.Drawing.Point(288, 96)
		Me._lblHeading_34.Name = "_lblHeading_34"
		Me._lblHeading_34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_34.Size = New System.Drawing.Size(281, 25)
		Me._lblHeading_34.TabIndex = 81
		Me._lblHeading_34.Text = "Selection Criteria"
		Me._lblHeading_34.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_35
		'
		Me._lblHeading_35.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_35.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_35.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblHeading.SetIndex(Me._lblHeading_35, CType(35, Short))
		Me._lblHeading_35.Location = New System.Drawing.Point(216, 96)
		Me._lblHeading_35.Name = "_lblHeading_35"
		Me._lblHeading_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_35.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_35.TabIndex = 82
		Me._lblHeading_35.Text = "Filter"
		Me._lblHeading_35.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblModifDate
		'
		Me.lblModifDate.BackColor = System.Drawing.SystemColors.Control
		Me.lblModifDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblModifDate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblModifDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblModifDate.Location = New System.Drawing.Point(32, 128)
		Me.lblModifDate.Name = "lblModifDate"
		Me.lblModifDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblModifDate.Size = New System.Drawing.Size(97, 25)
		Me.lblModifDate.TabIndex = 59
		Me.lblModifDate.Text = "File Record Modification Date"
		Me.lblModifDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblModifDateFrom
		'
		Me.lblModifDateFrom.BackColor = System.Drawing.SystemColors.Control
		Me.lblModifDateFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblModifDateFrom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblModifDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblModifDateFrom.Location = New System.Drawing.Point(296, 132)
		Me.lblModifDateFrom.Name = "lblModifDateFrom"
		Me.lblModifDateFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblModifDateFrom.Size = New System.Drawing.Size(41, 17)
		Me.lblModifDateFrom.TabIndex = 62
		Me.lblModifDateFrom.Text = "From:"
		'
		'lblModifDateTo
		'
		Me.lblModifDateTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblModifDateTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblModifDateTo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblModifDateTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblModifDateTo.Location = New System.Drawing.Point(432, 132)
		Me.lblModifDateTo.Name = "lblModifDateTo"
		Me.lblModifDateTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblModifDateTo.Size = New System.Drawing.Size(33, 17)
		Me.lblModifDateTo.TabIndex = 63
		Me.lblModifDateTo.Text = "To:"
		'
		'lblOtherFieldsTitle
		'
		Me.lblOtherFieldsTitle.BackColor = System.Drawing.SystemColors.Control
		Me.lblOtherFieldsTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOtherFieldsTitle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOtherFieldsTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOtherFieldsTitle.Location = New System.Drawing.Point(16, 40)
		Me.lblOtherFieldsTitle.Name = "lblOtherFieldsTitle"
		Me.lblOtherFieldsTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOtherFieldsTitle.Size = New System.Drawing.Size(545, 41)
		Me.lblOtherFieldsTitle.TabIndex = 89
		Me.lblOtherFieldsTitle.Text = "lblOtherFieldsTitle"
		'
		'lblNamesLeft
		'
		Me.lblNamesLeft.BackColor = System.Drawing.SystemColors.Control
		Me.lblNamesLeft.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNamesLeft.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNamesLeft.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNamesLeft.Location = New System.Drawing.Point(24, 166)
		Me.lblNamesLeft.Name = "lblNamesLeft"
		Me.lblNamesLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNamesLeft.Size = New System.Drawing.Size(113, 29)
		Me.lblNamesLeft.TabIndex = 106
		Me.lblNamesLeft.Text = "Names Above File or Left of File"
		Me.lblNamesLeft.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'chkRectangleShow
		'
		Me.chkRectangleShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkRectangleShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRectangleShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRectangleShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRectangleShow.Location = New System.Drawing.Point(176, 212)
		Me.chkRectangleShow.Name = "chkRectangleShow"
		Me.chkRectangleShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRectangleShow.Size = New System.Drawing.Size(17, 17)
		Me.chkRectangleShow.TabIndex = 97
		'
		'chkRectangleFilter
		'
		Me.chkRectangleFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkRectangleFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRectangleFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRectangleFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRectangleFilter.Location = New System.Drawing.Point(244, 212)
		Me.chkRectangleFilter.Name = "chkRectangleFilter"
		Me.chkRectangleFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRectangleFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkRectangleFilter.TabIndex = 96
		'
		'chkModifDateShow
		'
		Me.chkModifDateShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkModifDateShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkModifDateShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkModifDateShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkModifDateShow.Location = New System.Drawing.Point(176, 136)
		Me.chkModifDateShow.Name = "chkModifDateShow"
		Me.chkModifDateShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkModifDateShow.Size = New System.Drawing.Size(17, 17)
		Me.chkModifDateShow.TabIndex = 57
		'
		'chkModifDateFilter
		'
		Me.chkModifDateFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkModifDateFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkModifDateFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkModifDateFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkModifDateFilter.Location = New System.Drawing.Point(244, 136)
		Me.chkModifDateFilter.Name = "chkModifDateFilter"
		Me.chkModifDateFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkModifDateFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkModifDateFilter.TabIndex = 56
		'
		'chkNamesLeftFilter
		'
		Me.chkNamesLeftFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkNamesLeftFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNamesLeftFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNamesLeftFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNamesLeftFilter.Location = New System.Drawing.Point(244, 172)
		Me.chkNamesLeftFilter.Name = "chkNamesLeftFilter"
		Me.chkNamesLeftFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNamesLeftFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkNamesLeftFilter.TabIndex = 103
		'
		'chkNamesLeftShow
		'
		Me.chkNamesLeftShow.BackColor = System.Drawing.SystemColors.Control
		Me.chkNamesLeftShow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNamesLeftShow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNamesLeftShow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNamesLeftShow.Location = New System.Drawing.Point(176, 172)
		Me.chkNamesLeftShow.Name = "chkNamesLeftShow"
		Me.chkNamesLeftShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNamesLeftShow.Size = New System.Drawing.Size(17, 17)
		Me.chkNamesLeftShow.TabIndex = 104
		'
		'chkNamesLeft
		'
		Me.chkNamesLeft.BackColor = System.Drawing.SystemColors.Control
		Me.chkNamesLeft.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNamesLeft.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNamesLeft.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNamesLeft.Location = New System.Drawing.Point(360, 172)
		Me.chkNamesLeft.Name = "chkNamesLeft"
		Me.chkNamesLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNamesLeft.Size = New System.Drawing.Size(113, 17)
		Me.chkNamesLeft.TabIndex = 110
		Me.chkNamesLeft.Text = "Names Left"
		'
		'chkRectangle
		'
		Me.chkRectangle.BackColor = System.Drawing.SystemColors.Control
		Me.chkRectangle.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRectangle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRectangle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRectangle.Location = New System.Drawing.Point(360, 208)
		Me.chkRectangle.Name = "chkRectangle"
		Me.chkRectangle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRectangle.Size = New System.Drawing.Size(113, 17)
		Me.chkRectangle.TabIndex = 111
		Me.chkRectangle.Text = "Rectangle"
		'
		'_lblHeading_12
		'
		Me._lblHeading_12.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_12, CType(12, Short))
		Me._lblHeading_12.Location = New System.Drawing.Point(16, 120)
		Me._lblHeading_12.Name = "_lblHeading_12"
		Me._lblHeading_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_12.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_12.TabIndex = 65
		'
		'_lblHeading_41
		'
		Me._lblHeading_41.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_41.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_41.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_41.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_41, CType(41, Short))
		Me._lblHeading_41.Location = New System.Drawing.Point(16, 160)
		Me._lblHeading_41.Name = "_lblHeading_41"
		Me._lblHeading_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_41.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_41.TabIndex = 107
		'
		'_lblHeading_49
		'
		Me._lblHeading_49.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_49.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_49.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_49.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_49, CType(49, Short))
		Me._lblHeading_49.Location = New System.Drawing.Point(16, 200)
		Me._lblHeading_49.Name = "_lblHeading_49"
		Me._lblHeading_49.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_49.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_49.TabIndex = 100
		'
		'_lblHeading_13
		'
		Me._lblHeading_13.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_13, CType(13, Short))
		Me._lblHeading_13.Location = New System.Drawing.Point(144, 120)
		Me._lblHeading_13.Name = "_lblHeading_13"
		Me._lblHeading_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_13.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_13.TabIndex = 61
		Me._lblHeading_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_43
		'
		Me._lblHeading_43.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_43.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_43.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_43, CType(43, Short))
		Me._lblHeading_43.Location = New System.Drawing.Point(144, 160)
		Me._lblHeading_43.Name = "_lblHeading_43"
		Me._lblHeading_43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_43.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_43.TabIndex = 109
		Me._lblHeading_43.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_51
		'
		Me._lblHeading_51.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_51.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_51.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_51, CType(51, Short))
		Me._lblHeading_51.Location = New System.Drawing.Point(144, 200)
		Me._lblHeading_51.Name = "_lblHeading_51"
		Me._lblHeading_51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_51.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_51.TabIndex = 102
		Me._lblHeading_51.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_15
		'
		Me._lblHeading_15.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_15, CType(15, Short))
		Me._lblHeading_15.Location = New System.Drawing.Point(216, 120)
		Me._lblHeading_15.Name = "_lblHeading_15"
		Me._lblHeading_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_15.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_15.TabIndex = 60
		Me._lblHeading_15.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_40
		'
		Me._lblHeading_40.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_40.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_40.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_40, CType(40, Short))
		Me._lblHeading_40.Location = New System.Drawing.Point(216, 160)
		Me._lblHeading_40.Name = "_lblHeading_40"
		Me._lblHeading_40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_40.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_40.TabIndex = 105
		Me._lblHeading_40.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_48
		'
		Me._lblHeading_48.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_48.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_48.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_48.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_48, CType(48, Short))
		Me._lblHeading_48.Location = New System.Drawing.Point(216, 200)
		Me._lblHeading_48.Name = "_lblHeading_48"
		Me._lblHeading_48.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_48.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_48.TabIndex = 98
		Me._lblHeading_48.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_42
		'
		Me._lblHeading_42.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_42.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_42.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_42, CType(42, Short))
		Me._lblHeading_42.Location = New System.Drawing.Point(288, 160)
		Me._lblHeading_42.Name = "_lblHeading_42"
		Me._lblHeading_42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_42.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_42.TabIndex = 108
		Me._lblHeading_42.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_50
		'
		Me._lblHeading_50.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_50.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_50.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_50, CType(50, Short))
		Me._lblHeading_50.Location = New System.Drawing.Point(288, 200)
		Me._lblHeading_50.Name = "_lblHeading_50"
		Me._lblHeading_50.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_50.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_50.TabIndex = 101
		Me._lblHeading_50.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_14
		'
		Me._lblHeading_14.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_14, CType(14, Short))
		Me._lblHeading_14.Location = New System.Drawing.Point(288, 120)
		Me._lblHeading_14.Name = "_lblHeading_14"
		Me._lblHeading_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_14.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_14.TabIndex = 64
		Me._lblHeading_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_tabPicListQuery_TabPage2
		'
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.cmdIndex)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.chkIndiFilter)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.chkWithDescs)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.chkWithAncs)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.lblSelectByIndi)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.lblIndis)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_26)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_39)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_38)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_37)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_36)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.lblPersName)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_27)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_24)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me.lblSelPersName)
		Me._tabPicListQuery_TabPage2.Controls.Add(Me._lblHeading_25)
		Me._tabPicListQuery_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._tabPicListQuery_TabPage2.Name = "_tabPicListQuery_TabPage2"
		Me._tabPicListQuery_TabPage2.Size = New System.Drawing.Size(593, 367)
		Me._tabPicListQuery_TabPage2.TabIndex = 2
		Me._tabPicListQuery_TabPage2.Text = "Selection by Individuals"
		'
		'cmdIndex
		'
		Me.cmdIndex.BackColor = System.Drawing.SystemColors.Control
		Me.cmdIndex.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIndex.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdIndex.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIndex.Location = New System.Drawing.Point(488, 128)
		Me.cmdIndex.Name = "cmdIndex"
		Me.cmdIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIndex.Size = New System.Drawing.Size(49, 25)
		Me.cmdIndex.TabIndex = 69
		Me.cmdIndex.Text = "Index..."
		'
		'chkIndiFilter
		'
		Me.chkIndiFilter.BackColor = System.Drawing.SystemColors.Control
		Me.chkIndiFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIndiFilter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIndiFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIndiFilter.Location = New System.Drawing.Point(244, 180)
		Me.chkIndiFilter.Name = "chkIndiFilter"
		Me.chkIndiFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIndiFilter.Size = New System.Drawing.Size(17, 17)
		Me.chkIndiFilter.TabIndex = 68
		'
		'chkWithDescs
		'
		Me.chkWithDescs.BackColor = System.Drawing.SystemColors.Control
		Me.chkWithDescs.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkWithDescs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkWithDescs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkWithDescs.Location = New System.Drawing.Point(304, 224)
		Me.chkWithDescs.Name = "chkWithDescs"
		Me.chkWithDescs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkWithDescs.Size = New System.Drawing.Size(257, 17)
		Me.chkWithDescs.TabIndex = 66
		Me.chkWithDescs.Text = "Show also pictures with person's descendants"
		'
		'chkWithAncs
		'
		Me.chkWithAncs.BackColor = System.Drawing.SystemColors.Control
		Me.chkWithAncs.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkWithAncs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkWithAncs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkWithAncs.Location = New System.Drawing.Point(304, 200)
		Me.chkWithAncs.Name = "chkWithAncs"
		Me.chkWithAncs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkWithAncs.Size = New System.Drawing.Size(257, 17)
		Me.chkWithAncs.TabIndex = 67
		Me.chkWithAncs.Text = "Show also pictures with person's ancestors"
		'
		'lblSelectByIndi
		'
		Me.lblSelectByIndi.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelectByIndi.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelectByIndi.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSelectByIndi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelectByIndi.Location = New System.Drawing.Point(16, 40)
		Me.lblSelectByIndi.Name = "lblSelectByIndi"
		Me.lblSelectByIndi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelectByIndi.Size = New System.Drawing.Size(545, 41)
		Me.lblSelectByIndi.TabIndex = 90
		Me.lblSelectByIndi.Text = "lblSelectByIndi"
		'
		'lblIndis
		'
		Me.lblIndis.BackColor = System.Drawing.SystemColors.Control
		Me.lblIndis.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIndis.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIndis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblIndis.Location = New System.Drawing.Point(30, 171)
		Me.lblIndis.Name = "lblIndis"
		Me.lblIndis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIndis.Size = New System.Drawing.Size(101, 36)
		Me.lblIndis.TabIndex = 88
		Me.lblIndis.Text = "Show Only Pictures With Given Person"
		Me.lblIndis.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_26
		'
		Me._lblHeading_26.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_26.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_26, CType(26, Short))
		Me._lblHeading_26.Location = New System.Drawing.Point(16, 120)
		Me._lblHeading_26.Name = "_lblHeading_26"
		Me._lblHeading_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_26.Size = New System.Drawing.Size(129, 137)
		Me._lblHeading_26.TabIndex = 87
		'
		'_lblHeading_39
		'
		Me._lblHeading_39.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_39.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_39.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_39, CType(39, Short))
		Me._lblHeading_39.Location = New System.Drawing.Point(216, 96)
		Me._lblHeading_39.Name = "_lblHeading_39"
		Me._lblHeading_39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_39.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_39.TabIndex = 86
		Me._lblHeading_39.Text = "Filter"
		Me._lblHeading_39.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_38
		'
		Me._lblHeading_38.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_38.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_38.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_38, CType(38, Short))
		Me._lblHeading_38.Location = New System.Drawing.Point(288, 96)
		Me._lblHeading_38.Name = "_lblHeading_38"
		Me._lblHeading_38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_38.Size = New System.Drawing.Size(281, 25)
		Me._lblHeading_38.TabIndex = 85
		Me._lblHeading_38.Text = "Selection Criteria"
		Me._lblHeading_38.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_37
		'
		Me._lblHeading_37.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_37.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_37.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_37, CType(37, Short))
		Me._lblHeading_37.Location = New System.Drawing.Point(144, 96)
		Me._lblHeading_37.Name = "_lblHeading_37"
		Me._lblHeading_37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_37.Size = New System.Drawing.Size(73, 25)
		Me._lblHeading_37.TabIndex = 84
		Me._lblHeading_37.Text = "Display"
		Me._lblHeading_37.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_36
		'
		Me._lblHeading_36.BackColor = System.Drawing.SystemColors.Desktop
		Me._lblHeading_36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_36.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_36.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.lblHeading.SetIndex(Me._lblHeading_36, CType(36, Short))
		Me._lblHeading_36.Location = New System.Drawing.Point(16, 96)
		Me._lblHeading_36.Name = "_lblHeading_36"
		Me._lblHeading_36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_36.Size = New System.Drawing.Size(129, 25)
		Me._lblHeading_36.TabIndex = 83
		Me._lblHeading_36.Text = "Item Name"
		Me._lblHeading_36.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblPersName
		'
		Me.lblPersName.BackColor = System.Drawing.SystemColors.Control
		Me.lblPersName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPersName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPersName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPersName.Location = New System.Drawing.Point(296, 136)
		Me.lblPersName.Name = "lblPersName"
		Me.lblPersName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPersName.Size = New System.Drawing.Size(105, 17)
		Me.lblPersName.TabIndex = 72
		Me.lblPersName.Text = "Person Name:"
		'
		'_lblHeading_27
		'
		Me._lblHeading_27.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_27, CType(27, Short))
		Me._lblHeading_27.Location = New System.Drawing.Point(216, 120)
		Me._lblHeading_27.Name = "_lblHeading_27"
		Me._lblHeading_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_27.Size = New System.Drawing.Size(73, 137)
		Me._lblHeading_27.TabIndex = 70
		Me._lblHeading_27.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_24
		'
		Me._lblHeading_24.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_24, CType(24, Short))
		Me._lblHeading_24.Location = New System.Drawing.Point(144, 120)
		Me._lblHeading_24.Name = "_lblHeading_24"
		Me._lblHeading_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_24.Size = New System.Drawing.Size(73, 137)
		Me._lblHeading_24.TabIndex = 73
		Me._lblHeading_24.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblSelPersName
		'
		Me.lblSelPersName.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelPersName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSelPersName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelPersName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSelPersName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelPersName.Location = New System.Drawing.Point(296, 160)
		Me.lblSelPersName.Name = "lblSelPersName"
		Me.lblSelPersName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelPersName.Size = New System.Drawing.Size(245, 25)
		Me.lblSelPersName.TabIndex = 71
		'
		'_lblHeading_25
		'
		Me._lblHeading_25.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_25, CType(25, Short))
		Me._lblHeading_25.Location = New System.Drawing.Point(288, 120)
		Me._lblHeading_25.Name = "_lblHeading_25"
		Me._lblHeading_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_25.Size = New System.Drawing.Size(281, 137)
		Me._lblHeading_25.TabIndex = 74
		Me._lblHeading_25.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_47
		'
		Me._lblHeading_47.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_47.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_47.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_47, CType(47, Short))
		Me._lblHeading_47.Location = New System.Drawing.Point(152, 208)
		Me._lblHeading_47.Name = "_lblHeading_47"
		Me._lblHeading_47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_47.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_47.TabIndex = 95
		Me._lblHeading_47.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_46
		'
		Me._lblHeading_46.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_46.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_46.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_46, CType(46, Short))
		Me._lblHeading_46.Location = New System.Drawing.Point(296, 208)
		Me._lblHeading_46.Name = "_lblHeading_46"
		Me._lblHeading_46.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_46.Size = New System.Drawing.Size(281, 41)
		Me._lblHeading_46.TabIndex = 94
		Me._lblHeading_46.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_45
		'
		Me._lblHeading_45.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_45.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_45.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblHeading_45.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_45, CType(45, Short))
		Me._lblHeading_45.Location = New System.Drawing.Point(24, 208)
		Me._lblHeading_45.Name = "_lblHeading_45"
		Me._lblHeading_45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_45.Size = New System.Drawing.Size(129, 41)
		Me._lblHeading_45.TabIndex = 93
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(40, 216)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(97, 25)
		Me.Label2.TabIndex = 92
		Me.Label2.Text = "Picture Record Modification Date"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblHeading_44
		'
		Me._lblHeading_44.BackColor = System.Drawing.Color.Transparent
		Me._lblHeading_44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._lblHeading_44.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHeading_44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me._lblHeading_44.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeading.SetIndex(Me._lblHeading_44, CType(44, Short))
		Me._lblHeading_44.Location = New System.Drawing.Point(224, 208)
		Me._lblHeading_44.Name = "_lblHeading_44"
		Me._lblHeading_44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHeading_44.Size = New System.Drawing.Size(73, 41)
		Me._lblHeading_44.TabIndex = 91
		Me._lblHeading_44.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frmQueryDef
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(626, 466)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.tabPicListQuery)
		Me.Controls.Add(Me._lblHeading_47)
		Me.Controls.Add(Me._lblHeading_46)
		Me.Controls.Add(Me._lblHeading_45)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me._lblHeading_44)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(11, 27)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmQueryDef"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "File List Filter Editor"
		Me.tabPicListQuery.ResumeLayout(False)
		Me._tabPicListQuery_TabPage0.ResumeLayout(False)
		Me._tabPicListQuery_TabPage1.ResumeLayout(False)
		Me._tabPicListQuery_TabPage2.ResumeLayout(False)
		CType(Me.lblHeading, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
