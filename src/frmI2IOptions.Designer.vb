Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmI2IOptions
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)

		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
      MyBase.Dispose(Disposing)
        
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents chkShowInTree As System.Windows.Forms.CheckBox
	Public WithEvents cboAftItem As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents chkPrivate As System.Windows.Forms.CheckBox
	Public WithEvents cboBefPlace As System.Windows.Forms.ComboBox
	Public WithEvents cboBefItem As System.Windows.Forms.ComboBox
	Public WithEvents lblAfterItem As System.Windows.Forms.Label
	Public WithEvents lblBeforePlace As System.Windows.Forms.Label
	Public WithEvents lblBeforeItem As System.Windows.Forms.Label
	Friend WithEvents txtItemName As System.Windows.Forms.TextBox
	Friend WithEvents lblItemName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkShowInTree = New System.Windows.Forms.CheckBox
		Me.cboAftItem = New System.Windows.Forms.ComboBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.chkPrivate = New System.Windows.Forms.CheckBox
		Me.cboBefPlace = New System.Windows.Forms.ComboBox
		Me.cboBefItem = New System.Windows.Forms.ComboBox
		Me.lblAfterItem = New System.Windows.Forms.Label
		Me.lblBeforePlace = New System.Windows.Forms.Label
		Me.lblBeforeItem = New System.Windows.Forms.Label
		Me.txtItemName = New System.Windows.Forms.TextBox
		Me.lblItemName = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.chkShowInTree.BackColor = System.Drawing.SystemColors.Control
		Me.chkShowInTree.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowInTree.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.chkShowInTree.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkShowInTree.Location = New System.Drawing.Point(16, 48)
		Me.chkShowInTree.Name = "chkShowInTree"
		Me.chkShowInTree.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowInTree.Size = New System.Drawing.Size(185, 32)
		Me.chkShowInTree.TabIndex = 9
		Me.chkShowInTree.Text = "Show this item in the family tree (not only on personal pages)"
		Me.cboAftItem.BackColor = System.Drawing.SystemColors.Window
		Me.cboAftItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboAftItem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.cboAftItem.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboAftItem.Items.AddRange(New Object() {".", ",", ";", """"})
		Me.cboAftItem.Location = New System.Drawing.Point(176, 168)
		Me.cboAftItem.Name = "cboAftItem"
		Me.cboAftItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboAftItem.Size = New System.Drawing.Size(113, 22)
		Me.cboAftItem.TabIndex = 8
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(360, 56)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Location = New System.Drawing.Point(360, 16)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(73, 25)
		Me.cmdOk.TabIndex = 3
		Me.cmdOk.Text = "OK"
		Me.chkPrivate.BackColor = System.Drawing.SystemColors.Control
		Me.chkPrivate.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPrivate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.chkPrivate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPrivate.Location = New System.Drawing.Point(16, 192)
		Me.chkPrivate.Name = "chkPrivate"
		Me.chkPrivate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPrivate.Size = New System.Drawing.Size(145, 49)
		Me.chkPrivate.TabIndex = 2
		Me.chkPrivate.Text = "Make this item private "
		Me.cboBefPlace.BackColor = System.Drawing.SystemColors.Window
		Me.cboBefPlace.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboBefPlace.Enabled = False
		Me.cboBefPlace.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.cboBefPlace.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboBefPlace.Items.AddRange(New Object() {"in", "at"})
		Me.cboBefPlace.Location = New System.Drawing.Point(176, 128)
		Me.cboBefPlace.Name = "cboBefPlace"
		Me.cboBefPlace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboBefPlace.Size = New System.Drawing.Size(113, 22)
		Me.cboBefPlace.TabIndex = 1
		Me.cboBefItem.BackColor = System.Drawing.SystemColors.Window
		Me.cboBefItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboBefItem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.cboBefItem.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboBefItem.Items.AddRange(New Object() {"""", "'"})
		Me.cboBefItem.Location = New System.Drawing.Point(176, 88)
		Me.cboBefItem.Name = "cboBefItem"
		Me.cboBefItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboBefItem.Size = New System.Drawing.Size(113, 22)
		Me.cboBefItem.TabIndex = 0
		Me.lblAfterItem.BackColor = System.Drawing.SystemColors.Control
		Me.lblAfterItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAfterItem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.lblAfterItem.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAfterItem.Location = New System.Drawing.Point(16, 168)
		Me.lblAfterItem.Name = "lblAfterItem"
		Me.lblAfterItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAfterItem.Size = New System.Drawing.Size(193, 17)
		Me.lblAfterItem.TabIndex = 7
		Me.lblAfterItem.Text = "Text/marks after item:"
		Me.lblBeforePlace.BackColor = System.Drawing.SystemColors.Control
		Me.lblBeforePlace.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBeforePlace.Enabled = False
		Me.lblBeforePlace.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.lblBeforePlace.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBeforePlace.Location = New System.Drawing.Point(16, 128)
		Me.lblBeforePlace.Name = "lblBeforePlace"
		Me.lblBeforePlace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBeforePlace.Size = New System.Drawing.Size(193, 17)
		Me.lblBeforePlace.TabIndex = 6
		Me.lblBeforePlace.Text = "Text/marks before place/event:"
		Me.lblBeforeItem.BackColor = System.Drawing.SystemColors.Control
		Me.lblBeforeItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBeforeItem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.lblBeforeItem.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBeforeItem.Location = New System.Drawing.Point(16, 88)
		Me.lblBeforeItem.Name = "lblBeforeItem"
		Me.lblBeforeItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBeforeItem.Size = New System.Drawing.Size(137, 17)
		Me.lblBeforeItem.TabIndex = 5
		Me.lblBeforeItem.Text = "Text/marks before item:"
		Me.txtItemName.Location = New System.Drawing.Point(104, 16)
		Me.txtItemName.Name = "txtItemName"
		Me.txtItemName.Size = New System.Drawing.Size(184, 21)
		Me.txtItemName.TabIndex = 10
		Me.txtItemName.Text = ""
		Me.lblItemName.Location = New System.Drawing.Point(16, 16)
		Me.lblItemName.Name = "lblItemName"
		Me.lblItemName.Size = New System.Drawing.Size(72, 16)
		Me.lblItemName.TabIndex = 11
		Me.lblItemName.Text = "Item's name:"
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(466, 248)
		Me.Controls.Add(Me.lblItemName)
		Me.Controls.Add(Me.txtItemName)
		Me.Controls.Add(Me.chkShowInTree)
		Me.Controls.Add(Me.cboAftItem)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.chkPrivate)
		Me.Controls.Add(Me.cboBefPlace)
		Me.Controls.Add(Me.cboBefItem)
		Me.Controls.Add(Me.lblAfterItem)
		Me.Controls.Add(Me.lblBeforePlace)
		Me.Controls.Add(Me.lblBeforeItem)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmI2IOptions"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "Item Options"
		Me.ResumeLayout(False)

	End Sub
End Class
