Partial Class frmWebBrowser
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents lblStatusLine As System.Windows.Forms.Label
    Friend WithEvents panNavButtons As System.Windows.Forms.Panel
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdFwd As System.Windows.Forms.Button
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents webWindow As AxSHDocVw.AxWebBrowser
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWebBrowser))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStatusLine = New System.Windows.Forms.Label
        Me.panNavButtons = New System.Windows.Forms.Panel
        Me.cmdFwd = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.webWindow = New AxSHDocVw.AxWebBrowser
        Me.panNavButtons.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.webWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatusLine
        '
        Me.lblStatusLine.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatusLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatusLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatusLine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatusLine.Location = New System.Drawing.Point(0, 345)
        Me.lblStatusLine.Name = "lblStatusLine"
        Me.lblStatusLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatusLine.Size = New System.Drawing.Size(586, 17)
        Me.lblStatusLine.TabIndex = 4
        '
        'panNavButtons
        '
        Me.panNavButtons.Controls.Add(Me.cmdFwd)
        Me.panNavButtons.Controls.Add(Me.cmdBack)
        Me.panNavButtons.Controls.Add(Me.cmdClose)
        Me.panNavButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.panNavButtons.Location = New System.Drawing.Point(0, 0)
        Me.panNavButtons.Name = "panNavButtons"
        Me.panNavButtons.Size = New System.Drawing.Size(586, 48)
        Me.panNavButtons.TabIndex = 6
        '
        'cmdFwd
        '
        Me.cmdFwd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFwd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFwd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFwd.Image = CType(resources.GetObject("cmdFwd.Image"), System.Drawing.Image)
        Me.cmdFwd.Location = New System.Drawing.Point(72, 8)
        Me.cmdFwd.Name = "cmdFwd"
        Me.cmdFwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFwd.Size = New System.Drawing.Size(49, 33)
        Me.cmdFwd.TabIndex = 6
        Me.cmdFwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBack.Image = CType(resources.GetObject("cmdBack.Image"), System.Drawing.Image)
        Me.cmdBack.Location = New System.Drawing.Point(8, 8)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(49, 33)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(530, 8)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(49, 33)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Close"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.webWindow)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(586, 297)
        Me.Panel1.TabIndex = 9
        '
        'webWindow
        '
        Me.webWindow.ContainingControl = Me
        Me.webWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webWindow.Enabled = True
        Me.webWindow.Location = New System.Drawing.Point(0, 0)
        Me.webWindow.OcxState = CType(resources.GetObject("webWindow.OcxState"), System.Windows.Forms.AxHost.State)
        Me.webWindow.Size = New System.Drawing.Size(586, 297)
        Me.webWindow.TabIndex = 0
        '
        'frmWebBrowser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(586, 362)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panNavButtons)
        Me.Controls.Add(Me.lblStatusLine)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 24)
        Me.Name = "frmWebBrowser"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Web Browser"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panNavButtons.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.webWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
