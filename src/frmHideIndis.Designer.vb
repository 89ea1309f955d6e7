<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHideIndis
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdHideWithOffspring = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdHide = New System.Windows.Forms.Button
		Me.cmdUnhide = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblFull = New System.Windows.Forms.Label
		Me.dtgFull = New System.Windows.Forms.DataGrid
		Me.dtgSelected = New System.Windows.Forms.DataGrid
		CType(Me.dtgFull, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dtgSelected, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.cmdHideWithOffspring.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdHideWithOffspring.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHideWithOffspring.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHideWithOffspring.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHideWithOffspring.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHideWithOffspring.Location = New System.Drawing.Point(662, 88)
		Me.cmdHideWithOffspring.Name = "cmdHideWithOffspring"
		Me.cmdHideWithOffspring.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHideWithOffspring.Size = New System.Drawing.Size(131, 42)
		Me.cmdHideWithOffspring.TabIndex = 8
		Me.cmdHideWithOffspring.Text = "Hide with Spouses and Offspring"
		Me.ToolTip1.SetToolTip(Me.cmdHideWithOffspring, "Hide selected individual and all his spouses and offspring")
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(664, 464)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(57, 33)
		Me.cmdOK.TabIndex = 5
		Me.cmdOK.Text = "OK"
		Me.ToolTip1.SetToolTip(Me.cmdOK, "Apply all changes and close the form")
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(736, 464)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(57, 33)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.ToolTip1.SetToolTip(Me.cmdCancel, "Discard all changes and close the form")
		Me.cmdHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdHide.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHide.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHide.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHide.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHide.Location = New System.Drawing.Point(662, 32)
		Me.cmdHide.Name = "cmdHide"
		Me.cmdHide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHide.Size = New System.Drawing.Size(131, 42)
		Me.cmdHide.TabIndex = 3
		Me.cmdHide.Text = "Hide "
		Me.ToolTip1.SetToolTip(Me.cmdHide, "Hide selected individual")
		Me.cmdUnhide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdUnhide.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUnhide.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUnhide.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdUnhide.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUnhide.Location = New System.Drawing.Point(726, 304)
		Me.cmdUnhide.Name = "cmdUnhide"
		Me.cmdUnhide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUnhide.Size = New System.Drawing.Size(67, 25)
		Me.cmdUnhide.TabIndex = 2
		Me.cmdUnhide.Text = "Unhide"
		Me.ToolTip1.SetToolTip(Me.cmdUnhide, "Stop hiding the selected individual")
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 288)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(633, 17)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "Hidden individuals:"
		Me.lblFull.BackColor = System.Drawing.SystemColors.Control
		Me.lblFull.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFull.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFull.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFull.Location = New System.Drawing.Point(8, 16)
		Me.lblFull.Name = "lblFull"
		Me.lblFull.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFull.Size = New System.Drawing.Size(633, 17)
		Me.lblFull.TabIndex = 6
		Me.lblFull.Text = "List of all individuals:"
		Me.dtgFull.AllowSorting = False
		Me.dtgFull.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dtgFull.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dtgFull.CaptionVisible = False
		Me.dtgFull.DataMember = ""
		Me.dtgFull.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dtgFull.Location = New System.Drawing.Point(8, 32)
		Me.dtgFull.Name = "dtgFull"
		Me.dtgFull.ReadOnly = True
		Me.dtgFull.Size = New System.Drawing.Size(512, 240)
		Me.dtgFull.TabIndex = 9
		Me.dtgSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dtgSelected.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dtgSelected.CaptionVisible = False
		Me.dtgSelected.DataMember = ""
		Me.dtgSelected.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dtgSelected.Location = New System.Drawing.Point(8, 304)
		Me.dtgSelected.Name = "dtgSelected"
		Me.dtgSelected.ReadOnly = True
		Me.dtgSelected.Size = New System.Drawing.Size(664, 136)
		Me.dtgSelected.TabIndex = 10
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(816, 510)
		Me.Controls.Add(Me.dtgSelected)
		Me.Controls.Add(Me.dtgFull)
		Me.Controls.Add(Me.cmdHideWithOffspring)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdHide)
		Me.Controls.Add(Me.cmdUnhide)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblFull)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmHideIndis"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Hide Persons"
		CType(Me.dtgFull, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dtgSelected, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents dtgSelected As System.Windows.Forms.DataGrid
	Friend WithEvents dtgFull As System.Windows.Forms.DataGrid
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblFull As System.Windows.Forms.Label
	Public WithEvents cmdUnhide As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdHide As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdHideWithOffspring As System.Windows.Forms.Button
#End Region
End Class
