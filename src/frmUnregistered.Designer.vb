Option Strict Off
Option Explicit On
Partial Class frmUnregistered
#Region "Windows Form Designer generated code "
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
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents cmdIAgree As System.Windows.Forms.Button
    Public WithEvents lblThisIsDay As System.Windows.Forms.Label
    Public WithEvents lblYouShouldPay As System.Windows.Forms.Label
    Public WithEvents fraAgreeOrQuit As System.Windows.Forms.GroupBox
    Public WithEvents cmdEnterCode As System.Windows.Forms.Button
    Public WithEvents cmdHowToOrder As System.Windows.Forms.Button
    Public WithEvents lblThankYou As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.fraAgreeOrQuit = New System.Windows.Forms.GroupBox
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.cmdIAgree = New System.Windows.Forms.Button
        Me.lblThisIsDay = New System.Windows.Forms.Label
        Me.lblYouShouldPay = New System.Windows.Forms.Label
        Me.cmdEnterCode = New System.Windows.Forms.Button
        Me.cmdHowToOrder = New System.Windows.Forms.Button
        Me.lblThankYou = New System.Windows.Forms.Label
        Me.fraAgreeOrQuit.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraAgreeOrQuit
        '
        Me.fraAgreeOrQuit.BackColor = System.Drawing.SystemColors.Control
        Me.fraAgreeOrQuit.Controls.Add(Me.cmdQuit)
        Me.fraAgreeOrQuit.Controls.Add(Me.cmdIAgree)
        Me.fraAgreeOrQuit.Controls.Add(Me.lblThisIsDay)
        Me.fraAgreeOrQuit.Controls.Add(Me.lblYouShouldPay)
        Me.fraAgreeOrQuit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAgreeOrQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAgreeOrQuit.Location = New System.Drawing.Point(8, 152)
        Me.fraAgreeOrQuit.Name = "fraAgreeOrQuit"
        Me.fraAgreeOrQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAgreeOrQuit.Size = New System.Drawing.Size(257, 113)
        Me.fraAgreeOrQuit.TabIndex = 3
        Me.fraAgreeOrQuit.TabStop = False
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(152, 80)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(81, 25)
        Me.cmdQuit.TabIndex = 5
        Me.cmdQuit.Text = "Quit"
        '
        'cmdIAgree
        '
        Me.cmdIAgree.BackColor = System.Drawing.SystemColors.Control
        Me.cmdIAgree.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIAgree.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIAgree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIAgree.Location = New System.Drawing.Point(24, 80)
        Me.cmdIAgree.Name = "cmdIAgree"
        Me.cmdIAgree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIAgree.Size = New System.Drawing.Size(73, 25)
        Me.cmdIAgree.TabIndex = 4
        Me.cmdIAgree.Text = "I Agree"
        '
        'lblThisIsDay
        '
        Me.lblThisIsDay.BackColor = System.Drawing.SystemColors.Control
        Me.lblThisIsDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThisIsDay.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThisIsDay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblThisIsDay.Location = New System.Drawing.Point(24, 16)
        Me.lblThisIsDay.Name = "lblThisIsDay"
        Me.lblThisIsDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblThisIsDay.Size = New System.Drawing.Size(217, 25)
        Me.lblThisIsDay.TabIndex = 7
        Me.lblThisIsDay.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblYouShouldPay
        '
        Me.lblYouShouldPay.BackColor = System.Drawing.SystemColors.Control
        Me.lblYouShouldPay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYouShouldPay.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYouShouldPay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYouShouldPay.Location = New System.Drawing.Point(24, 40)
        Me.lblYouShouldPay.Name = "lblYouShouldPay"
        Me.lblYouShouldPay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYouShouldPay.Size = New System.Drawing.Size(217, 40)
        Me.lblYouShouldPay.TabIndex = 6
        Me.lblYouShouldPay.Text = "You should pay registration fee if you decide to keep it over 30-day evaluation p" & _
            "eriod."
        Me.lblYouShouldPay.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdEnterCode
        '
        Me.cmdEnterCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnterCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnterCode.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnterCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnterCode.Location = New System.Drawing.Point(32, 120)
        Me.cmdEnterCode.Name = "cmdEnterCode"
        Me.cmdEnterCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnterCode.Size = New System.Drawing.Size(209, 25)
        Me.cmdEnterCode.TabIndex = 2
        Me.cmdEnterCode.Text = "Enter Registration Code"
        '
        'cmdHowToOrder
        '
        Me.cmdHowToOrder.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHowToOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHowToOrder.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHowToOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHowToOrder.Location = New System.Drawing.Point(32, 88)
        Me.cmdHowToOrder.Name = "cmdHowToOrder"
        Me.cmdHowToOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHowToOrder.Size = New System.Drawing.Size(209, 25)
        Me.cmdHowToOrder.TabIndex = 1
        Me.cmdHowToOrder.Text = "How to Order"
        '
        'lblThankYou
        '
        Me.lblThankYou.BackColor = System.Drawing.SystemColors.Control
        Me.lblThankYou.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThankYou.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThankYou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblThankYou.Location = New System.Drawing.Point(32, 24)
        Me.lblThankYou.Name = "lblThankYou"
        Me.lblThankYou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblThankYou.Size = New System.Drawing.Size(233, 41)
        Me.lblThankYou.TabIndex = 0
        Me.lblThankYou.Text = "lblThankYou"
        Me.lblThankYou.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmUnregistered
        '
        Me.AcceptButton = Me.cmdHowToOrder
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(278, 288)
        Me.Controls.Add(Me.fraAgreeOrQuit)
        Me.Controls.Add(Me.cmdEnterCode)
        Me.Controls.Add(Me.cmdHowToOrder)
        Me.Controls.Add(Me.lblThankYou)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUnregistered"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unregistered Copy"
        Me.fraAgreeOrQuit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
