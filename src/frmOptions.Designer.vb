<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents _tabOptions_GEDCOM As System.Windows.Forms.TabPage
    Friend WithEvents lblEncoding As System.Windows.Forms.Label
    Friend WithEvents cboEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me._tabOptions_GEDCOM = New System.Windows.Forms.TabPage
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cboEncoding = New System.Windows.Forms.ComboBox
        Me.lblEncoding = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.tabOptions.SuspendLayout()
        Me._tabOptions_GEDCOM.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me._tabOptions_GEDCOM)
        Me.tabOptions.Location = New System.Drawing.Point(5, 5)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(416, 171)
        Me.tabOptions.TabIndex = 0
        '
        '_tabOptions_GEDCOM
        '
        Me._tabOptions_GEDCOM.Controls.Add(Me.cmdCancel)
        Me._tabOptions_GEDCOM.Controls.Add(Me.cboEncoding)
        Me._tabOptions_GEDCOM.Controls.Add(Me.lblEncoding)
        Me._tabOptions_GEDCOM.Controls.Add(Me.cmdOK)
        Me._tabOptions_GEDCOM.Location = New System.Drawing.Point(4, 22)
        Me._tabOptions_GEDCOM.Name = "_tabOptions_GEDCOM"
        Me._tabOptions_GEDCOM.Size = New System.Drawing.Size(408, 145)
        Me._tabOptions_GEDCOM.TabIndex = 0
        Me._tabOptions_GEDCOM.Text = "GEDCOM Encoding"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(320, 112)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cboEncoding
        '
        Me.cboEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEncoding.Location = New System.Drawing.Point(168, 24)
        Me.cboEncoding.Name = "cboEncoding"
        Me.cboEncoding.Size = New System.Drawing.Size(184, 21)
        Me.cboEncoding.TabIndex = 1
        '
        'lblEncoding
        '
        Me.lblEncoding.Location = New System.Drawing.Point(16, 24)
        Me.lblEncoding.Name = "lblEncoding"
        Me.lblEncoding.Size = New System.Drawing.Size(144, 24)
        Me.lblEncoding.TabIndex = 0
        Me.lblEncoding.Text = "GEDCOM File Encoding:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(240, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(432, 184)
        Me.Controls.Add(Me.tabOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.tabOptions.ResumeLayout(False)
        Me._tabOptions_GEDCOM.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
