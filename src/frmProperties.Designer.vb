<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmProperties
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtDateImported = New System.Windows.Forms.TextBox
        Me.txtPicCount = New System.Windows.Forms.TextBox
        Me.txtFamCount = New System.Windows.Forms.TextBox
        Me.txtIndiCount = New System.Windows.Forms.TextBox
        Me.txtGEDCOMFilename = New System.Windows.Forms.TextBox
        Me.txtDateModified = New System.Windows.Forms.TextBox
        Me.txtDateCreated = New System.Windows.Forms.TextBox
        Me.txtFileSize = New System.Windows.Forms.TextBox
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me._lblGedcomLabel_3 = New System.Windows.Forms.Label
        Me._lbFilelLabel_3 = New System.Windows.Forms.Label
        Me._lbFilelLabel_0 = New System.Windows.Forms.Label
        Me.lblPictureslabel = New System.Windows.Forms.Label
        Me._lblGedcomLabel_2 = New System.Windows.Forms.Label
        Me._lblGedcomLabel_1 = New System.Windows.Forms.Label
        Me._lblGedcomLabel_0 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.linAfterFile = New System.Windows.Forms.Label
        Me._lbFilelLabel_1 = New System.Windows.Forms.Label
        Me._lbltFileLabel_0 = New System.Windows.Forms.Label
        Me.lbFilelLabel = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.lblGedcomLabel = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.lbltFileLabel = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        CType(Me.lbFilelLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGedcomLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltFileLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDateImported
        '
        Me.txtDateImported.AcceptsReturn = True
        Me.txtDateImported.AutoSize = False
        Me.txtDateImported.BackColor = System.Drawing.SystemColors.Control
        Me.txtDateImported.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDateImported.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDateImported.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateImported.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDateImported.Location = New System.Drawing.Point(144, 160)
        Me.txtDateImported.MaxLength = 0
        Me.txtDateImported.Name = "txtDateImported"
        Me.txtDateImported.ReadOnly = True
        Me.txtDateImported.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDateImported.Size = New System.Drawing.Size(273, 25)
        Me.txtDateImported.TabIndex = 17
        Me.txtDateImported.Text = ""
        '
        'txtPicCount
        '
        Me.txtPicCount.AcceptsReturn = True
        Me.txtPicCount.AutoSize = False
        Me.txtPicCount.BackColor = System.Drawing.SystemColors.Control
        Me.txtPicCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPicCount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPicCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPicCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPicCount.Location = New System.Drawing.Point(144, 256)
        Me.txtPicCount.MaxLength = 0
        Me.txtPicCount.Name = "txtPicCount"
        Me.txtPicCount.ReadOnly = True
        Me.txtPicCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPicCount.Size = New System.Drawing.Size(273, 25)
        Me.txtPicCount.TabIndex = 16
        Me.txtPicCount.Text = ""
        '
        'txtFamCount
        '
        Me.txtFamCount.AcceptsReturn = True
        Me.txtFamCount.AutoSize = False
        Me.txtFamCount.BackColor = System.Drawing.SystemColors.Control
        Me.txtFamCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFamCount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFamCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFamCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFamCount.Location = New System.Drawing.Point(144, 208)
        Me.txtFamCount.MaxLength = 0
        Me.txtFamCount.Name = "txtFamCount"
        Me.txtFamCount.ReadOnly = True
        Me.txtFamCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFamCount.Size = New System.Drawing.Size(273, 25)
        Me.txtFamCount.TabIndex = 15
        Me.txtFamCount.Text = ""
        '
        'txtIndiCount
        '
        Me.txtIndiCount.AcceptsReturn = True
        Me.txtIndiCount.AutoSize = False
        Me.txtIndiCount.BackColor = System.Drawing.SystemColors.Control
        Me.txtIndiCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtIndiCount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndiCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIndiCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndiCount.Location = New System.Drawing.Point(144, 184)
        Me.txtIndiCount.MaxLength = 0
        Me.txtIndiCount.Name = "txtIndiCount"
        Me.txtIndiCount.ReadOnly = True
        Me.txtIndiCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndiCount.Size = New System.Drawing.Size(273, 25)
        Me.txtIndiCount.TabIndex = 14
        Me.txtIndiCount.Text = ""
        '
        'txtGEDCOMFilename
        '
        Me.txtGEDCOMFilename.AcceptsReturn = True
        Me.txtGEDCOMFilename.AutoSize = False
        Me.txtGEDCOMFilename.BackColor = System.Drawing.SystemColors.Control
        Me.txtGEDCOMFilename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtGEDCOMFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGEDCOMFilename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGEDCOMFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGEDCOMFilename.Location = New System.Drawing.Point(144, 136)
        Me.txtGEDCOMFilename.MaxLength = 0
        Me.txtGEDCOMFilename.Name = "txtGEDCOMFilename"
        Me.txtGEDCOMFilename.ReadOnly = True
        Me.txtGEDCOMFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGEDCOMFilename.Size = New System.Drawing.Size(273, 25)
        Me.txtGEDCOMFilename.TabIndex = 13
        Me.txtGEDCOMFilename.Text = ""
        '
        'txtDateModified
        '
        Me.txtDateModified.AcceptsReturn = True
        Me.txtDateModified.AutoSize = False
        Me.txtDateModified.BackColor = System.Drawing.SystemColors.Control
        Me.txtDateModified.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDateModified.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDateModified.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateModified.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDateModified.Location = New System.Drawing.Point(144, 88)
        Me.txtDateModified.MaxLength = 0
        Me.txtDateModified.Name = "txtDateModified"
        Me.txtDateModified.ReadOnly = True
        Me.txtDateModified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDateModified.Size = New System.Drawing.Size(241, 25)
        Me.txtDateModified.TabIndex = 12
        Me.txtDateModified.Text = ""
        '
        'txtDateCreated
        '
        Me.txtDateCreated.AcceptsReturn = True
        Me.txtDateCreated.AutoSize = False
        Me.txtDateCreated.BackColor = System.Drawing.SystemColors.Control
        Me.txtDateCreated.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDateCreated.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDateCreated.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateCreated.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDateCreated.Location = New System.Drawing.Point(144, 64)
        Me.txtDateCreated.MaxLength = 0
        Me.txtDateCreated.Name = "txtDateCreated"
        Me.txtDateCreated.ReadOnly = True
        Me.txtDateCreated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDateCreated.Size = New System.Drawing.Size(241, 25)
        Me.txtDateCreated.TabIndex = 11
        Me.txtDateCreated.Text = ""
        '
        'txtFileSize
        '
        Me.txtFileSize.AcceptsReturn = True
        Me.txtFileSize.AutoSize = False
        Me.txtFileSize.BackColor = System.Drawing.SystemColors.Control
        Me.txtFileSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFileSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileSize.Location = New System.Drawing.Point(144, 40)
        Me.txtFileSize.MaxLength = 0
        Me.txtFileSize.Name = "txtFileSize"
        Me.txtFileSize.ReadOnly = True
        Me.txtFileSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileSize.Size = New System.Drawing.Size(241, 25)
        Me.txtFileSize.TabIndex = 10
        Me.txtFileSize.Text = ""
        '
        'txtFilename
        '
        Me.txtFilename.AcceptsReturn = True
        Me.txtFilename.AutoSize = False
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Control
        Me.txtFilename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilename.Location = New System.Drawing.Point(144, 16)
        Me.txtFilename.MaxLength = 0
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilename.Size = New System.Drawing.Size(273, 25)
        Me.txtFilename.TabIndex = 9
        Me.txtFilename.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(192, 296)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(65, 25)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        '_lblGedcomLabel_3
        '
        Me._lblGedcomLabel_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblGedcomLabel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGedcomLabel_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGedcomLabel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGedcomLabel.SetIndex(Me._lblGedcomLabel_3, CType(3, Short))
        Me._lblGedcomLabel_3.Location = New System.Drawing.Point(16, 160)
        Me._lblGedcomLabel_3.Name = "_lblGedcomLabel_3"
        Me._lblGedcomLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGedcomLabel_3.Size = New System.Drawing.Size(113, 25)
        Me._lblGedcomLabel_3.TabIndex = 18
        Me._lblGedcomLabel_3.Text = "Date Imported"
        '
        '_lbFilelLabel_3
        '
        Me._lbFilelLabel_3.BackColor = System.Drawing.SystemColors.Control
        Me._lbFilelLabel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbFilelLabel_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbFilelLabel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFilelLabel.SetIndex(Me._lbFilelLabel_3, CType(3, Short))
        Me._lbFilelLabel_3.Location = New System.Drawing.Point(16, 88)
        Me._lbFilelLabel_3.Name = "_lbFilelLabel_3"
        Me._lbFilelLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbFilelLabel_3.Size = New System.Drawing.Size(105, 17)
        Me._lbFilelLabel_3.TabIndex = 8
        Me._lbFilelLabel_3.Text = "Date Modified:"
        '
        '_lbFilelLabel_0
        '
        Me._lbFilelLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbFilelLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbFilelLabel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbFilelLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFilelLabel.SetIndex(Me._lbFilelLabel_0, CType(0, Short))
        Me._lbFilelLabel_0.Location = New System.Drawing.Point(16, 64)
        Me._lbFilelLabel_0.Name = "_lbFilelLabel_0"
        Me._lbFilelLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbFilelLabel_0.Size = New System.Drawing.Size(105, 17)
        Me._lbFilelLabel_0.TabIndex = 7
        Me._lbFilelLabel_0.Text = "Date Created:"
        '
        'lblPictureslabel
        '
        Me.lblPictureslabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblPictureslabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPictureslabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPictureslabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPictureslabel.Location = New System.Drawing.Point(16, 256)
        Me.lblPictureslabel.Name = "lblPictureslabel"
        Me.lblPictureslabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPictureslabel.Size = New System.Drawing.Size(113, 25)
        Me.lblPictureslabel.TabIndex = 5
        Me.lblPictureslabel.Text = "Number of Pictures:"
        '
        '_lblGedcomLabel_2
        '
        Me._lblGedcomLabel_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblGedcomLabel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGedcomLabel_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGedcomLabel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGedcomLabel.SetIndex(Me._lblGedcomLabel_2, CType(2, Short))
        Me._lblGedcomLabel_2.Location = New System.Drawing.Point(16, 208)
        Me._lblGedcomLabel_2.Name = "_lblGedcomLabel_2"
        Me._lblGedcomLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGedcomLabel_2.Size = New System.Drawing.Size(113, 25)
        Me._lblGedcomLabel_2.TabIndex = 4
        Me._lblGedcomLabel_2.Text = "Number of Families:"
        '
        '_lblGedcomLabel_1
        '
        Me._lblGedcomLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGedcomLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGedcomLabel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGedcomLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGedcomLabel.SetIndex(Me._lblGedcomLabel_1, CType(1, Short))
        Me._lblGedcomLabel_1.Location = New System.Drawing.Point(16, 184)
        Me._lblGedcomLabel_1.Name = "_lblGedcomLabel_1"
        Me._lblGedcomLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGedcomLabel_1.Size = New System.Drawing.Size(113, 25)
        Me._lblGedcomLabel_1.TabIndex = 3
        Me._lblGedcomLabel_1.Text = "Number of Individuals:"
        '
        '_lblGedcomLabel_0
        '
        Me._lblGedcomLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGedcomLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGedcomLabel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGedcomLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGedcomLabel.SetIndex(Me._lblGedcomLabel_0, CType(0, Short))
        Me._lblGedcomLabel_0.Location = New System.Drawing.Point(16, 136)
        Me._lblGedcomLabel_0.Name = "_lblGedcomLabel_0"
        Me._lblGedcomLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGedcomLabel_0.Size = New System.Drawing.Size(328, 25)
        Me._lblGedcomLabel_0.TabIndex = 2
        Me._lblGedcomLabel_0.Text = "GEDCOM File Name:"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(16, 240)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(408, 1)
        Me.Line1.TabIndex = 19
        '
        'linAfterFile
        '
        Me.linAfterFile.BackColor = System.Drawing.SystemColors.WindowText
        Me.linAfterFile.Location = New System.Drawing.Point(16, 120)
        Me.linAfterFile.Name = "linAfterFile"
        Me.linAfterFile.Size = New System.Drawing.Size(408, 1)
        Me.linAfterFile.TabIndex = 20
        '
        '_lbFilelLabel_1
        '
        Me._lbFilelLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbFilelLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbFilelLabel_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbFilelLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFilelLabel.SetIndex(Me._lbFilelLabel_1, CType(1, Short))
        Me._lbFilelLabel_1.Location = New System.Drawing.Point(16, 40)
        Me._lbFilelLabel_1.Name = "_lbFilelLabel_1"
        Me._lbFilelLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbFilelLabel_1.Size = New System.Drawing.Size(105, 17)
        Me._lbFilelLabel_1.TabIndex = 1
        Me._lbFilelLabel_1.Text = "Size (in kilobytes):"
        '
        '_lbltFileLabel_0
        '
        Me._lbltFileLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbltFileLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbltFileLabel_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbltFileLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltFileLabel.SetIndex(Me._lbltFileLabel_0, CType(0, Short))
        Me._lbltFileLabel_0.Location = New System.Drawing.Point(16, 16)
        Me._lbltFileLabel_0.Name = "_lbltFileLabel_0"
        Me._lbltFileLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbltFileLabel_0.Size = New System.Drawing.Size(97, 17)
        Me._lbltFileLabel_0.TabIndex = 0
        Me._lbltFileLabel_0.Text = "Family File Name:"
        '
        'frmProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(439, 337)
        Me.Controls.Add(Me.txtDateImported)
        Me.Controls.Add(Me.txtPicCount)
        Me.Controls.Add(Me.txtFamCount)
        Me.Controls.Add(Me.txtIndiCount)
        Me.Controls.Add(Me.txtGEDCOMFilename)
        Me.Controls.Add(Me.txtDateModified)
        Me.Controls.Add(Me.txtDateCreated)
        Me.Controls.Add(Me.txtFileSize)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._lblGedcomLabel_3)
        Me.Controls.Add(Me._lbFilelLabel_3)
        Me.Controls.Add(Me._lbFilelLabel_0)
        Me.Controls.Add(Me.lblPictureslabel)
        Me.Controls.Add(Me._lblGedcomLabel_2)
        Me.Controls.Add(Me._lblGedcomLabel_1)
        Me.Controls.Add(Me._lblGedcomLabel_0)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.linAfterFile)
        Me.Controls.Add(Me._lbFilelLabel_1)
        Me.Controls.Add(Me._lbltFileLabel_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProperties"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Properties"
        CType(Me.lbFilelLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGedcomLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltFileLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents _lbltFileLabel_0 As System.Windows.Forms.Label
	Public WithEvents _lbFilelLabel_1 As System.Windows.Forms.Label
	Public WithEvents linAfterFile As System.Windows.Forms.Label
	Public WithEvents _lblGedcomLabel_0 As System.Windows.Forms.Label
	Public WithEvents _lblGedcomLabel_1 As System.Windows.Forms.Label
	Public WithEvents txtDateImported As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtFamCount As System.Windows.Forms.TextBox
	Public WithEvents _lblGedcomLabel_2 As System.Windows.Forms.Label
	Public WithEvents lblPictureslabel As System.Windows.Forms.Label
	Public WithEvents _lbFilelLabel_0 As System.Windows.Forms.Label
	Public WithEvents _lbFilelLabel_3 As System.Windows.Forms.Label
	Public WithEvents lbFilelLabel As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtPicCount As System.Windows.Forms.TextBox
	Public WithEvents lblGedcomLabel As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lbltFileLabel As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtIndiCount As System.Windows.Forms.TextBox
	Public WithEvents txtGEDCOMFilename As System.Windows.Forms.TextBox
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents txtDateModified As System.Windows.Forms.TextBox
	Public WithEvents txtFilename As System.Windows.Forms.TextBox
	Public WithEvents txtDateCreated As System.Windows.Forms.TextBox
	Public WithEvents _lblGedcomLabel_3 As System.Windows.Forms.Label
	Public WithEvents txtFileSize As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region 
End Class
