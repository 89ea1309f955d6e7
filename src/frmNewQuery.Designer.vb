Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmNewQuery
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
    Public WithEvents chkClone As System.Windows.Forms.CheckBox
    Public WithEvents txtQueryName As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblQueryName As System.Windows.Forms.Label
    Friend WithEvents lbxQueries As System.Windows.Forms.ListBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkClone = New System.Windows.Forms.CheckBox()
        Me.txtQueryName = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblQueryName = New System.Windows.Forms.Label()
        Me.lbxQueries = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'chkClone
        '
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
        Me.chkClone.Text = "Clone an existing filter"
        '
        'txtQueryName
        '
        Me.txtQueryName.AcceptsReturn = True
        Me.txtQueryName.AutoSize = False
        Me.txtQueryName.BackColor = System.Drawing.SystemColors.Window
        Me.txtQueryName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQueryName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQueryName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQueryName.Location = New System.Drawing.Point(48, 32)
        Me.txtQueryName.MaxLength = 0
        Me.txtQueryName.Name = "txtQueryName"
        Me.txtQueryName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQueryName.Size = New System.Drawing.Size(257, 25)
        Me.txtQueryName.TabIndex = 3
        Me.txtQueryName.Text = ""
        '
        'cmdCancel
        '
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
        '
        'cmdOK
        '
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
        '
        'lblQueryName
        '
        Me.lblQueryName.BackColor = System.Drawing.SystemColors.Control
        Me.lblQueryName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQueryName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueryName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQueryName.Location = New System.Drawing.Point(48, 16)
        Me.lblQueryName.Name = "lblQueryName"
        Me.lblQueryName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQueryName.Size = New System.Drawing.Size(257, 25)
        Me.lblQueryName.TabIndex = 4
        Me.lblQueryName.Text = "Filter Name:"
        '
        'lbxQueries
        '
        Me.lbxQueries.ItemHeight = 14
        Me.lbxQueries.Location = New System.Drawing.Point(48, 136)
        Me.lbxQueries.Name = "lbxQueries"
        Me.lbxQueries.Size = New System.Drawing.Size(256, 116)
        Me.lbxQueries.TabIndex = 6
        '
        'frmNewQuery
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(469, 299)
        Me.Controls.Add(Me.lbxQueries)
        Me.Controls.Add(Me.chkClone)
        Me.Controls.Add(Me.txtQueryName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblQueryName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewQuery"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "New Picture List Filter"
        Me.ResumeLayout(False)

    End Sub

End Class
