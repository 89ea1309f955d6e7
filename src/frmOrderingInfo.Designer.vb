<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOrderingInfo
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
    Public WithEvents txtOrderingURL As System.Windows.Forms.TextBox
    Public WithEvents lblPleaseVisit As System.Windows.Forms.Label
    Public WithEvents fraPleaseVisit As System.Windows.Forms.GroupBox
    Public WithEvents cmdOrderNow As System.Windows.Forms.Button
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents lblPrice As System.Windows.Forms.Label
    Public WithEvents lblPTitle As System.Windows.Forms.Label
    Public WithEvents lblBenefits As System.Windows.Forms.Label
    Public WithEvents lblRBTitle As System.Windows.Forms.Label
    Public WithEvents lblSWTitle As System.Windows.Forms.Label
    Public WithEvents lblShareware As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOrderingInfo))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        Me.fraPleaseVisit = New System.Windows.Forms.GroupBox()
        Me.txtOrderingURL = New System.Windows.Forms.TextBox()
        Me.lblPleaseVisit = New System.Windows.Forms.Label()
        Me.cmdOrderNow = New System.Windows.Forms.Button()
        Me.cmdQuit = New System.Windows.Forms.Button()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblPTitle = New System.Windows.Forms.Label()
        Me.lblBenefits = New System.Windows.Forms.Label()
        Me.lblRBTitle = New System.Windows.Forms.Label()
        Me.lblSWTitle = New System.Windows.Forms.Label()
        Me.lblShareware = New System.Windows.Forms.Label()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Familia Ordering Information"
        Me.ClientSize = New System.Drawing.Size(389, 372)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmOrderingInfo"
        Me.fraPleaseVisit.Size = New System.Drawing.Size(329, 89)
        Me.fraPleaseVisit.Location = New System.Drawing.Point(32, 232)
        Me.fraPleaseVisit.TabIndex = 8
        Me.fraPleaseVisit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPleaseVisit.BackColor = System.Drawing.SystemColors.Control
        Me.fraPleaseVisit.Enabled = True
        Me.fraPleaseVisit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPleaseVisit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPleaseVisit.Visible = True
        Me.fraPleaseVisit.Name = "fraPleaseVisit"
        Me.txtOrderingURL.AutoSize = False
        Me.txtOrderingURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOrderingURL.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.txtOrderingURL.Size = New System.Drawing.Size(257, 19)
        Me.txtOrderingURL.Location = New System.Drawing.Point(40, 64)
        Me.txtOrderingURL.ReadOnly = True
        Me.txtOrderingURL.TabIndex = 9
        Me.txtOrderingURL.Text = "txtOrderingURL"
        Me.txtOrderingURL.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderingURL.AcceptsReturn = True
        Me.txtOrderingURL.CausesValidation = True
        Me.txtOrderingURL.Enabled = True
        Me.txtOrderingURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrderingURL.HideSelection = True
        Me.txtOrderingURL.MaxLength = 0
        Me.txtOrderingURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrderingURL.MultiLine = False
        Me.txtOrderingURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrderingURL.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtOrderingURL.TabStop = True
        Me.txtOrderingURL.Visible = True
        Me.txtOrderingURL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOrderingURL.Name = "txtOrderingURL"
        Me.lblPleaseVisit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPleaseVisit.Text = "lblPleaseVisit"
        Me.lblPleaseVisit.Size = New System.Drawing.Size(313, 41)
        Me.lblPleaseVisit.Location = New System.Drawing.Point(8, 16)
        Me.lblPleaseVisit.TabIndex = 10
        Me.lblPleaseVisit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPleaseVisit.BackColor = System.Drawing.SystemColors.Control
        Me.lblPleaseVisit.Enabled = True
        Me.lblPleaseVisit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPleaseVisit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPleaseVisit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPleaseVisit.UseMnemonic = True
        Me.lblPleaseVisit.Visible = True
        Me.lblPleaseVisit.AutoSize = False
        Me.lblPleaseVisit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPleaseVisit.Name = "lblPleaseVisit"
        Me.cmdOrderNow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOrderNow.Text = "Order Now..."
        Me.cmdOrderNow.Size = New System.Drawing.Size(81, 25)
        Me.cmdOrderNow.Location = New System.Drawing.Point(16, 336)
        Me.cmdOrderNow.TabIndex = 2
        Me.cmdOrderNow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOrderNow.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOrderNow.CausesValidation = True
        Me.cmdOrderNow.Enabled = True
        Me.cmdOrderNow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderNow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOrderNow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOrderNow.TabStop = True
        Me.cmdOrderNow.Name = "cmdOrderNow"
        Me.cmdQuit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdQuit.Text = "Quit"
        Me.cmdQuit.Size = New System.Drawing.Size(81, 25)
        Me.cmdQuit.Location = New System.Drawing.Point(288, 336)
        Me.cmdQuit.TabIndex = 1
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdQuit.CausesValidation = True
        Me.cmdQuit.Enabled = True
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.TabStop = True
        Me.cmdQuit.Name = "cmdQuit"
        Me.lblPrice.Text = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(369, 33)
        Me.lblPrice.Location = New System.Drawing.Point(8, 104)
        Me.lblPrice.TabIndex = 7
        Me.lblPrice.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblPrice.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrice.Enabled = True
        Me.lblPrice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrice.UseMnemonic = True
        Me.lblPrice.Visible = True
        Me.lblPrice.AutoSize = False
        Me.lblPrice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPrice.Name = "lblPrice"
        Me.lblPTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPTitle.Text = "Price:"
        Me.lblPTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPTitle.Size = New System.Drawing.Size(369, 17)
        Me.lblPTitle.Location = New System.Drawing.Point(8, 88)
        Me.lblPTitle.TabIndex = 6
        Me.lblPTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblPTitle.Enabled = True
        Me.lblPTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPTitle.UseMnemonic = True
        Me.lblPTitle.Visible = True
        Me.lblPTitle.AutoSize = False
        Me.lblPTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPTitle.Name = "lblPTitle"
        Me.lblBenefits.Text = "lblBenefits"
        Me.lblBenefits.Size = New System.Drawing.Size(369, 65)
        Me.lblBenefits.Location = New System.Drawing.Point(8, 168)
        Me.lblBenefits.TabIndex = 5
        Me.lblBenefits.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBenefits.BackColor = System.Drawing.SystemColors.Control
        Me.lblBenefits.Enabled = True
        Me.lblBenefits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBenefits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBenefits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBenefits.UseMnemonic = True
        Me.lblBenefits.Visible = True
        Me.lblBenefits.AutoSize = False
        Me.lblBenefits.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblBenefits.Name = "lblBenefits"
        Me.lblRBTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblRBTitle.Text = "Registration Benefits:"
        Me.lblRBTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRBTitle.Size = New System.Drawing.Size(369, 17)
        Me.lblRBTitle.Location = New System.Drawing.Point(8, 152)
        Me.lblRBTitle.TabIndex = 4
        Me.lblRBTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblRBTitle.Enabled = True
        Me.lblRBTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRBTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRBTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRBTitle.UseMnemonic = True
        Me.lblRBTitle.Visible = True
        Me.lblRBTitle.AutoSize = False
        Me.lblRBTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRBTitle.Name = "lblRBTitle"
        Me.lblSWTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSWTitle.Text = "This Program Is Shareware:"
        Me.lblSWTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSWTitle.Size = New System.Drawing.Size(369, 17)
        Me.lblSWTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblSWTitle.TabIndex = 3
        Me.lblSWTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblSWTitle.Enabled = True
        Me.lblSWTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSWTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSWTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSWTitle.UseMnemonic = True
        Me.lblSWTitle.Visible = True
        Me.lblSWTitle.AutoSize = False
        Me.lblSWTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblSWTitle.Name = "lblSWTitle"
        Me.lblShareware.Text = "lblShareware"
        Me.lblShareware.Size = New System.Drawing.Size(369, 41)
        Me.lblShareware.Location = New System.Drawing.Point(8, 24)
        Me.lblShareware.TabIndex = 0
        Me.lblShareware.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShareware.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblShareware.BackColor = System.Drawing.SystemColors.Control
        Me.lblShareware.Enabled = True
        Me.lblShareware.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShareware.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShareware.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblShareware.UseMnemonic = True
        Me.lblShareware.Visible = True
        Me.lblShareware.AutoSize = False
        Me.lblShareware.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblShareware.Name = "lblShareware"
        Me.Controls.Add(fraPleaseVisit)
        Me.Controls.Add(cmdOrderNow)
        Me.Controls.Add(cmdQuit)
        Me.Controls.Add(lblPrice)
        Me.Controls.Add(lblPTitle)
        Me.Controls.Add(lblBenefits)
        Me.Controls.Add(lblRBTitle)
        Me.Controls.Add(lblSWTitle)
        Me.Controls.Add(lblShareware)
        Me.fraPleaseVisit.Controls.Add(txtOrderingURL)
        Me.fraPleaseVisit.Controls.Add(lblPleaseVisit)
    End Sub
End Class
