Option Strict Off
Option Explicit On
Partial Class frmNewSetup
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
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
    Public WithEvents chkClone As System.Windows.Forms.CheckBox
    Public WithEvents txtSetupName As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblSetupName As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lbxSetups As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkClone = New System.Windows.Forms.CheckBox
        Me.txtSetupName = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblSetupName = New System.Windows.Forms.Label
        Me.lbxSetups = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        Me.chkClone.BackColor = System.Drawing.SystemColors.Control
        Me.chkClone.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClone.Enabled = False
        Me.chkClone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClone.Location = New System.Drawing.Point(48, 112)
        Me.chkClone.Name = "chkClone"
        Me.chkClone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClone.Size = New System.Drawing.Size(257, 17)
        Me.chkClone.TabIndex = 5
        Me.chkClone.Text = "Clone an existing setup"
        Me.txtSetupName.AcceptsReturn = True
        Me.txtSetupName.AutoSize = False
        Me.txtSetupName.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetupName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSetupName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSetupName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSetupName.Location = New System.Drawing.Point(48, 32)
        Me.txtSetupName.MaxLength = 0
        Me.txtSetupName.Name = "txtSetupName"
        Me.txtSetupName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSetupName.Size = New System.Drawing.Size(257, 25)
        Me.txtSetupName.TabIndex = 3
        Me.txtSetupName.Text = ""
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(376, 40)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(376, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.lblSetupName.BackColor = System.Drawing.SystemColors.Control
        Me.lblSetupName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSetupName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetupName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSetupName.Location = New System.Drawing.Point(48, 16)
        Me.lblSetupName.Name = "lblSetupName"
        Me.lblSetupName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSetupName.Size = New System.Drawing.Size(257, 25)
        Me.lblSetupName.TabIndex = 4
        Me.lblSetupName.Text = "Setup Name:"
        Me.lbxSetups.ItemHeight = 14
        Me.lbxSetups.Location = New System.Drawing.Point(48, 136)
        Me.lbxSetups.Name = "lbxSetups"
        Me.lbxSetups.Size = New System.Drawing.Size(256, 116)
        Me.lbxSetups.TabIndex = 6
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(469, 299)
        Me.Controls.Add(Me.lbxSetups)
        Me.Controls.Add(Me.chkClone)
        Me.Controls.Add(Me.txtSetupName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblSetupName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewSetup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "New Web Site Setup"
        Me.ResumeLayout(False)

    End Sub
    'Visual Basic 6.0 Support
    Private Shared m_vb6FormDefInstance As frmNewSetup
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmNewSetup
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmNewSetup()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmNewSetup)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 
End Class
