Option Strict Off
Option Explicit On
Partial Class frmIndex4Addr
	Inherits System.Windows.Forms.Form
	
	
	#Region "Windows Form Designer generated code "
	
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub
	
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdPrevious = New System.Windows.Forms.Button
		Me.cmdFind = New System.Windows.Forms.Button
		Me.cmdContactInfo = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me.txtName = New System.Windows.Forms.TextBox
		Me.lblName = New System.Windows.Forms.Label
		Me.dtgNames = New System.Windows.Forms.DataGrid
		CType(Me.dtgNames, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.Enabled = False
		Me.cmdNext.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNext.Location = New System.Drawing.Point(336, 333)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(56, 25)
		Me.cmdNext.TabIndex = 6
		Me.cmdNext.Text = "Next"
		Me.ToolTip1.SetToolTip(Me.cmdNext, "Find next name containing given string")
		'
		'cmdPrevious
		'
		Me.cmdPrevious.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdPrevious.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrevious.Enabled = False
		Me.cmdPrevious.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrevious.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrevious.Location = New System.Drawing.Point(408, 333)
		Me.cmdPrevious.Name = "cmdPrevious"
		Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrevious.Size = New System.Drawing.Size(56, 25)
		Me.cmdPrevious.TabIndex = 5
		Me.cmdPrevious.Text = "Previous"
		Me.ToolTip1.SetToolTip(Me.cmdPrevious, "Find previous name containing given string")
		'
		'cmdFind
		'
		Me.cmdFind.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdFind.BackColor = System.Drawing.SystemColors.Control
		Me.cmdFind.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFind.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFind.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFind.Location = New System.Drawing.Point(272, 333)
		Me.cmdFind.Name = "cmdFind"
		Me.cmdFind.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFind.Size = New System.Drawing.Size(56, 25)
		Me.cmdFind.TabIndex = 4
		Me.cmdFind.Text = "Find..."
		Me.ToolTip1.SetToolTip(Me.cmdFind, "Find first name containing given string")
		'
		'cmdContactInfo
		'
		Me.cmdContactInfo.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
		Me.cmdContactInfo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdContactInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdContactInfo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdContactInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdContactInfo.Location = New System.Drawing.Point(104, 333)
		Me.cmdContactInfo.Name = "cmdContactInfo"
		Me.cmdContactInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdContactInfo.Size = New System.Drawing.Size(81, 25)
		Me.cmdContactInfo.TabIndex = 2
		Me.cmdContactInfo.Text = "Contact Info..."
		'
		'cmdClose
		'
		Me.cmdClose.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(16, 333)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(49, 25)
		Me.cmdClose.TabIndex = 1
		Me.cmdClose.Text = "Close"
		'
		'txtName
		'
		Me.txtName.AcceptsReturn = True
		Me.txtName.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right
		Me.txtName.AutoSize = False
		Me.txtName.BackColor = System.Drawing.SystemColors.Window
		Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtName.Location = New System.Drawing.Point(8, 24)
		Me.txtName.MaxLength = 0
		Me.txtName.Name = "txtName"
		Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtName.Size = New System.Drawing.Size(469, 19)
		Me.txtName.TabIndex = 0
		Me.txtName.Text = ""
		'
		'lblName
		'
		Me.lblName.AutoSize = True
		Me.lblName.BackColor = System.Drawing.SystemColors.Control
		Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblName.Location = New System.Drawing.Point(8, 8)
		Me.lblName.Name = "lblName"
		Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblName.Size = New System.Drawing.Size(36, 16)
		Me.lblName.TabIndex = 3
		Me.lblName.Text = "Name:"
		'
		'dtgNames
		'
		Me.dtgNames.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left _
			Or System.Windows.Forms.AnchorStyles.Right
		Me.dtgNames.BackgroundColor = System.Drawing.SystemColors.Control
		Me.dtgNames.CaptionVisible = False
		Me.dtgNames.DataMember = ""
		Me.dtgNames.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dtgNames.Location = New System.Drawing.Point(8, 64)
		Me.dtgNames.Name = "dtgNames"
		Me.dtgNames.ReadOnly = True
		Me.dtgNames.Size = New System.Drawing.Size(472, 245)
		Me.dtgNames.TabIndex = 9
		'
		'frmIndex4Addr
		'
		Me.AcceptButton = Me.cmdContactInfo
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdClose
		Me.ClientSize = New System.Drawing.Size(484, 398)
		Me.Controls.Add(Me.dtgNames)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdPrevious)
		Me.Controls.Add(Me.cmdFind)
		Me.Controls.Add(Me.cmdContactInfo)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.txtName)
		Me.Controls.Add(Me.lblName)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.Location = New System.Drawing.Point(199, 125)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmIndex4Addr"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Index of Names"
		CType(Me.dtgNames, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdPrevious As System.Windows.Forms.Button
	Public WithEvents cmdContactInfo As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents txtName As System.Windows.Forms.TextBox
	Public WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents dtgNames As System.Windows.Forms.DataGrid
	Public WithEvents cmdFind As System.Windows.Forms.Button
	Private components As System.ComponentModel.IContainer
#End Region 
End Class
