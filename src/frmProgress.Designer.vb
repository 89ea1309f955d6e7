Partial Friend Class frmProgress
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblNewsFlash As System.Windows.Forms.Label
	Public WithEvents lblWhatsOn As System.Windows.Forms.Label
    Friend WithEvents prbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Public WithEvents lblItem2 As System.Windows.Forms.Label
    Public WithEvents lblRow2Prefix As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProgress))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblNewsFlash = New System.Windows.Forms.Label
        Me.lblWhatsOn = New System.Windows.Forms.Label
        Me.prbProgress = New System.Windows.Forms.ProgressBar
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblItem2 = New System.Windows.Forms.Label
        Me.lblRow2Prefix = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(96, 64)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(137, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'lblNewsFlash
        '
        Me.lblNewsFlash.AutoSize = True
        Me.lblNewsFlash.BackColor = System.Drawing.SystemColors.Control
        Me.lblNewsFlash.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNewsFlash.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewsFlash.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblNewsFlash.Location = New System.Drawing.Point(104, 32)
        Me.lblNewsFlash.Name = "lblNewsFlash"
        Me.lblNewsFlash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewsFlash.Size = New System.Drawing.Size(69, 16)
        Me.lblNewsFlash.TabIndex = 1
        Me.lblNewsFlash.Text = "lblNewsFlash"
        Me.lblNewsFlash.Visible = False
        '
        'lblWhatsOn
        '
        Me.lblWhatsOn.AutoSize = True
        Me.lblWhatsOn.BackColor = System.Drawing.SystemColors.Control
        Me.lblWhatsOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWhatsOn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhatsOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWhatsOn.Location = New System.Drawing.Point(32, 12)
        Me.lblWhatsOn.Name = "lblWhatsOn"
        Me.lblWhatsOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWhatsOn.Size = New System.Drawing.Size(61, 16)
        Me.lblWhatsOn.TabIndex = 0
        Me.lblWhatsOn.Text = "lblWhatsOn"
        '
        'prbProgress
        '
        Me.prbProgress.Location = New System.Drawing.Point(24, 32)
        Me.prbProgress.Name = "prbProgress"
        Me.prbProgress.Size = New System.Drawing.Size(256, 24)
        Me.prbProgress.TabIndex = 3
        '
        'lblPercent
        '
        Me.lblPercent.Location = New System.Drawing.Point(296, 32)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(40, 24)
        Me.lblPercent.TabIndex = 4
        '
        'lblItem2
        '
        Me.lblItem2.AutoSize = True
        Me.lblItem2.BackColor = System.Drawing.SystemColors.Control
        Me.lblItem2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblItem2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblItem2.Location = New System.Drawing.Point(88, 12)
        Me.lblItem2.Name = "lblItem2"
        Me.lblItem2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblItem2.Size = New System.Drawing.Size(43, 16)
        Me.lblItem2.TabIndex = 5
        Me.lblItem2.Text = "lblItem2"
        '
        'lblRow2Prefix
        '
        Me.lblRow2Prefix.AutoSize = True
        Me.lblRow2Prefix.BackColor = System.Drawing.SystemColors.Control
        Me.lblRow2Prefix.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRow2Prefix.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRow2Prefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRow2Prefix.Location = New System.Drawing.Point(32, 32)
        Me.lblRow2Prefix.Name = "lblRow2Prefix"
        Me.lblRow2Prefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRow2Prefix.Size = New System.Drawing.Size(71, 16)
        Me.lblRow2Prefix.TabIndex = 6
        Me.lblRow2Prefix.Text = "lblRow2Prefix"
        '
        'frmProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(349, 94)
        Me.Controls.Add(Me.lblRow2Prefix)
        Me.Controls.Add(Me.lblItem2)
        Me.Controls.Add(Me.lblNewsFlash)
        Me.Controls.Add(Me.lblWhatsOn)
        Me.Controls.Add(Me.lblPercent)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.prbProgress)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(321, 256)
        Me.MaximizeBox = False
        Me.Name = "frmProgress"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "FamiliaBuilder"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
