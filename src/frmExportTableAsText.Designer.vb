Partial Class frmExportTableAsText
	Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	'Windows Form Designer generated code 
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboDelimiter = New System.Windows.Forms.ComboBox
        Me.txtOutputFilename = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblExplanation = New System.Windows.Forms.Label
        Me.lblDelimiter = New System.Windows.Forms.Label
        Me.lblFilename = New System.Windows.Forms.Label
        Me.dlgFileCreate = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'cboDelimiter
        '
        Me.cboDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.cboDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelimiter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDelimiter.Items.AddRange(New Object() {"<tab>", ",", ":", ";", "*", "#", "|"})
        Me.cboDelimiter.Location = New System.Drawing.Point(160, 209)
        Me.cboDelimiter.Name = "cboDelimiter"
        Me.cboDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDelimiter.Size = New System.Drawing.Size(65, 22)
        Me.cboDelimiter.TabIndex = 6
        '
        'txtOutputFilename
        '
        Me.txtOutputFilename.AcceptsReturn = True
        Me.txtOutputFilename.AutoSize = False
        Me.txtOutputFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutputFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutputFilename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutputFilename.Location = New System.Drawing.Point(72, 170)
        Me.txtOutputFilename.MaxLength = 0
        Me.txtOutputFilename.Name = "txtOutputFilename"
        Me.txtOutputFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutputFilename.Size = New System.Drawing.Size(237, 21)
        Me.txtOutputFilename.TabIndex = 3
        Me.txtOutputFilename.Text = ""
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowse.Location = New System.Drawing.Point(320, 168)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(49, 25)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(304, 40)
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
        Me.cmdOK.Location = New System.Drawing.Point(304, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'lblExplanation
        '
        Me.lblExplanation.BackColor = System.Drawing.SystemColors.Control
        Me.lblExplanation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExplanation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExplanation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExplanation.Location = New System.Drawing.Point(16, 16)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExplanation.Size = New System.Drawing.Size(249, 121)
        Me.lblExplanation.TabIndex = 7
        Me.lblExplanation.Text = "lblExplanation"
        '
        'lblDelimiter
        '
        Me.lblDelimiter.BackColor = System.Drawing.SystemColors.Control
        Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimiter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimiter.Location = New System.Drawing.Point(16, 212)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimiter.Size = New System.Drawing.Size(144, 16)
        Me.lblDelimiter.TabIndex = 5
        Me.lblDelimiter.Text = "Column Delimiter Character:"
        '
        'lblFilename
        '
        Me.lblFilename.BackColor = System.Drawing.SystemColors.Control
        Me.lblFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilename.Location = New System.Drawing.Point(16, 172)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilename.Size = New System.Drawing.Size(89, 17)
        Me.lblFilename.TabIndex = 4
        Me.lblFilename.Text = "File Name:"
        '
        'dlgFileCreate
        '
        Me.dlgFileCreate.CheckFileExists = False
        Me.dlgFileCreate.CheckPathExists = False
        Me.dlgFileCreate.Filter = "Text File (*.txt) | *.txt"
        Me.dlgFileCreate.Title = "Select Export File Name"
        '
        'frmExportTableAsText
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(399, 256)
        Me.Controls.Add(Me.cboDelimiter)
        Me.Controls.Add(Me.txtOutputFilename)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.lblDelimiter)
        Me.Controls.Add(Me.lblFilename)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportTableAsText"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Export Table "
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cboDelimiter As System.Windows.Forms.ComboBox
    Public WithEvents txtOutputFilename As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblExplanation As System.Windows.Forms.Label
    Public WithEvents lblDelimiter As System.Windows.Forms.Label
    Public WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents dlgFileCreate As System.Windows.Forms.OpenFileDialog
    Public ToolTip1 As System.Windows.Forms.ToolTip
End Class
