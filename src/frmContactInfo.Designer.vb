<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactInfo
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.fraWeb = New System.Windows.Forms.GroupBox
		Me.txtEmail2 = New System.Windows.Forms.TextBox
		Me.txtURL = New System.Windows.Forms.TextBox
		Me.txtEmail1 = New System.Windows.Forms.TextBox
		Me._lblEmail_1 = New System.Windows.Forms.Label
		Me.lblHTTP = New System.Windows.Forms.Label
		Me.lblURL = New System.Windows.Forms.Label
		Me._lblEmail_0 = New System.Windows.Forms.Label
		Me.fraAddrPhone = New System.Windows.Forms.GroupBox
		Me.txtPhone = New System.Windows.Forms.TextBox
		Me.txtAddr = New System.Windows.Forms.TextBox
		Me.lblPhoneLabel = New System.Windows.Forms.Label
		Me.lblAddrLabel = New System.Windows.Forms.Label
		Me.lblAddrPhone = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblEmail = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.fraWeb.SuspendLayout()
		Me.fraAddrPhone.SuspendLayout()
		CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'fraWeb
		'
		Me.fraWeb.BackColor = System.Drawing.SystemColors.Control
		Me.fraWeb.Controls.Add(Me.txtEmail2)
		Me.fraWeb.Controls.Add(Me.txtURL)
		Me.fraWeb.Controls.Add(Me.txtEmail1)
		Me.fraWeb.Controls.Add(Me._lblEmail_1)
		Me.fraWeb.Controls.Add(Me.lblHTTP)
		Me.fraWeb.Controls.Add(Me.lblURL)
		Me.fraWeb.Controls.Add(Me._lblEmail_0)
		Me.fraWeb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.fraWeb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraWeb.Location = New System.Drawing.Point(16, 280)
		Me.fraWeb.Name = "fraWeb"
		Me.fraWeb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraWeb.Size = New System.Drawing.Size(321, 121)
		Me.fraWeb.TabIndex = 3
		Me.fraWeb.TabStop = False
		Me.fraWeb.Text = "Web Addresses"
		'
		'txtEmail2
		'
		Me.txtEmail2.AcceptsReturn = True
		Me.txtEmail2.AutoSize = False
		Me.txtEmail2.BackColor = System.Drawing.SystemColors.Window
		Me.txtEmail2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEmail2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEmail2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEmail2.Location = New System.Drawing.Point(120, 56)
		Me.txtEmail2.MaxLength = 0
		Me.txtEmail2.Name = "txtEmail2"
		Me.txtEmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEmail2.Size = New System.Drawing.Size(169, 19)
		Me.txtEmail2.TabIndex = 13
		Me.txtEmail2.Text = ""
		'
		'txtURL
		'
		Me.txtURL.AcceptsReturn = True
		Me.txtURL.AutoSize = False
		Me.txtURL.BackColor = System.Drawing.SystemColors.Window
		Me.txtURL.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtURL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtURL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtURL.Location = New System.Drawing.Point(152, 88)
		Me.txtURL.MaxLength = 0
		Me.txtURL.Name = "txtURL"
		Me.txtURL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtURL.Size = New System.Drawing.Size(137, 19)
		Me.txtURL.TabIndex = 8
		Me.txtURL.Text = ""
		'
		'txtEmail1
		'
		Me.txtEmail1.AcceptsReturn = True
		Me.txtEmail1.AutoSize = False
		Me.txtEmail1.BackColor = System.Drawing.SystemColors.Window
		Me.txtEmail1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEmail1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEmail1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEmail1.Location = New System.Drawing.Point(120, 24)
		Me.txtEmail1.MaxLength = 0
		Me.txtEmail1.Name = "txtEmail1"
		Me.txtEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEmail1.Size = New System.Drawing.Size(169, 19)
		Me.txtEmail1.TabIndex = 6
		Me.txtEmail1.Text = ""
		'
		'lblEmail_1
		'
		Me._lblEmail_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblEmail_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblEmail_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblEmail_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblEmail.SetIndex(Me._lblEmail_1, CType(1, Short))
		Me._lblEmail_1.Location = New System.Drawing.Point(8, 58)
		Me._lblEmail_1.Name = "_lblEmail_1"
		Me._lblEmail_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblEmail_1.Size = New System.Drawing.Size(96, 17)
		Me._lblEmail_1.TabIndex = 12
		Me._lblEmail_1.Text = "E-mail Address 2:"
		'
		'lblHTTP
		'
		Me.lblHTTP.BackColor = System.Drawing.SystemColors.Control
		Me.lblHTTP.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHTTP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHTTP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHTTP.Location = New System.Drawing.Point(120, 90)
		Me.lblHTTP.Name = "lblHTTP"
		Me.lblHTTP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHTTP.Size = New System.Drawing.Size(33, 17)
		Me.lblHTTP.TabIndex = 9
		Me.lblHTTP.Text = "http://"
		'
		'lblURL
		'
		Me.lblURL.BackColor = System.Drawing.SystemColors.Control
		Me.lblURL.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblURL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblURL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblURL.Location = New System.Drawing.Point(8, 90)
		Me.lblURL.Name = "lblURL"
		Me.lblURL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblURL.Size = New System.Drawing.Size(120, 17)
		Me.lblURL.TabIndex = 7
		Me.lblURL.Text = "Personal Web Page :"
		'
		'lblEmail_0
		'
		Me._lblEmail_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblEmail_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblEmail_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblEmail_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblEmail.SetIndex(Me._lblEmail_0, CType(0, Short))
		Me._lblEmail_0.Location = New System.Drawing.Point(8, 26)
		Me._lblEmail_0.Name = "_lblEmail_0"
		Me._lblEmail_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblEmail_0.Size = New System.Drawing.Size(96, 17)
		Me._lblEmail_0.TabIndex = 5
		Me._lblEmail_0.Text = "E-mail Address 1:"
		'
		'fraAddrPhone
		'
		Me.fraAddrPhone.BackColor = System.Drawing.SystemColors.Control
		Me.fraAddrPhone.Controls.Add(Me.txtPhone)
		Me.fraAddrPhone.Controls.Add(Me.txtAddr)
		Me.fraAddrPhone.Controls.Add(Me.lblPhoneLabel)
		Me.fraAddrPhone.Controls.Add(Me.lblAddrLabel)
		Me.fraAddrPhone.Controls.Add(Me.lblAddrPhone)
		Me.fraAddrPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.fraAddrPhone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraAddrPhone.Location = New System.Drawing.Point(16, 16)
		Me.fraAddrPhone.Name = "fraAddrPhone"
		Me.fraAddrPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraAddrPhone.Size = New System.Drawing.Size(321, 248)
		Me.fraAddrPhone.TabIndex = 2
		Me.fraAddrPhone.TabStop = False
		Me.fraAddrPhone.Text = "Address and Phone"
		'
		'txtPhone
		'
		Me.txtPhone.AcceptsReturn = True
		Me.txtPhone.AutoSize = False
		Me.txtPhone.BackColor = System.Drawing.SystemColors.Control
		Me.txtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPhone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPhone.ForeColor = System.Drawing.SystemColors.Highlight
		Me.txtPhone.Location = New System.Drawing.Point(8, 192)
		Me.txtPhone.MaxLength = 0
		Me.txtPhone.Multiline = True
		Me.txtPhone.Name = "txtPhone"
		Me.txtPhone.ReadOnly = True
		Me.txtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPhone.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtPhone.Size = New System.Drawing.Size(289, 48)
		Me.txtPhone.TabIndex = 15
		Me.txtPhone.Text = ""
		'
		'txtAddr
		'
		Me.txtAddr.AcceptsReturn = True
		Me.txtAddr.AutoSize = False
		Me.txtAddr.BackColor = System.Drawing.SystemColors.Control
		Me.txtAddr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAddr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAddr.ForeColor = System.Drawing.SystemColors.Highlight
		Me.txtAddr.Location = New System.Drawing.Point(8, 88)
		Me.txtAddr.MaxLength = 0
		Me.txtAddr.Multiline = True
		Me.txtAddr.Name = "txtAddr"
		Me.txtAddr.ReadOnly = True
		Me.txtAddr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAddr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtAddr.Size = New System.Drawing.Size(289, 64)
		Me.txtAddr.TabIndex = 14
		Me.txtAddr.Text = ""
		'
		'lblPhoneLabel
		'
		Me.lblPhoneLabel.BackColor = System.Drawing.SystemColors.Control
		Me.lblPhoneLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPhoneLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPhoneLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPhoneLabel.Location = New System.Drawing.Point(8, 176)
		Me.lblPhoneLabel.Name = "lblPhoneLabel"
		Me.lblPhoneLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPhoneLabel.Size = New System.Drawing.Size(105, 17)
		Me.lblPhoneLabel.TabIndex = 11
		Me.lblPhoneLabel.Text = "Phone(s):"
		'
		'lblAddrLabel
		'
		Me.lblAddrLabel.BackColor = System.Drawing.SystemColors.Control
		Me.lblAddrLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAddrLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAddrLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAddrLabel.Location = New System.Drawing.Point(8, 72)
		Me.lblAddrLabel.Name = "lblAddrLabel"
		Me.lblAddrLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAddrLabel.Size = New System.Drawing.Size(113, 17)
		Me.lblAddrLabel.TabIndex = 10
		Me.lblAddrLabel.Text = "Street Address:"
		'
		'lblAddrPhone
		'
		Me.lblAddrPhone.BackColor = System.Drawing.SystemColors.Control
		Me.lblAddrPhone.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAddrPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
		Me.lblAddrPhone.ForeColor = System.Drawing.Color.Black
		Me.lblAddrPhone.Location = New System.Drawing.Point(8, 16)
		Me.lblAddrPhone.Name = "lblAddrPhone"
		Me.lblAddrPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAddrPhone.Size = New System.Drawing.Size(304, 57)
		Me.lblAddrPhone.TabIndex = 4
		Me.lblAddrPhone.Text = "lblAddrPhone"
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(352, 40)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "Cancel"
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(352, 8)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(81, 25)
		Me.cmdOK.TabIndex = 0
		Me.cmdOK.Text = "OK"
		'
		'frmContactInfo
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(449, 424)
		Me.Controls.Add(Me.fraWeb)
		Me.Controls.Add(Me.fraAddrPhone)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(184, 250)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmContactInfo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Contact Info"
		Me.fraWeb.ResumeLayout(False)
		Me.fraAddrPhone.ResumeLayout(False)
		CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents txtURL As System.Windows.Forms.TextBox
	Public WithEvents _lblEmail_1 As System.Windows.Forms.Label
	Public WithEvents lblHTTP As System.Windows.Forms.Label
	Public WithEvents lblURL As System.Windows.Forms.Label
	Public WithEvents _lblEmail_0 As System.Windows.Forms.Label
	Public WithEvents fraWeb As System.Windows.Forms.GroupBox
	Public WithEvents txtPhone As System.Windows.Forms.TextBox
	Public WithEvents txtAddr As System.Windows.Forms.TextBox
	Public WithEvents lblPhoneLabel As System.Windows.Forms.Label
	Public WithEvents lblAddrLabel As System.Windows.Forms.Label
	Public WithEvents lblAddrPhone As System.Windows.Forms.Label
	Public WithEvents fraAddrPhone As System.Windows.Forms.GroupBox
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblEmail As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtEmail2 As System.Windows.Forms.TextBox
	Public WithEvents txtEmail1 As System.Windows.Forms.TextBox
#End Region 
End Class
