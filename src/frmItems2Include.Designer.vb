Option Strict Off
Option Explicit On
Partial Class frmItems2Include
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOptions = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdR2L = New System.Windows.Forms.Button
        Me.cmdL2R = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblAvailable = New System.Windows.Forms.Label
        Me.lblItemsIncluded = New System.Windows.Forms.Label
        Me.lvSelected = New System.Windows.Forms.ListView
        Me.lvchItemName = New System.Windows.Forms.ColumnHeader
        Me.lvchDisplayInTree = New System.Windows.Forms.ColumnHeader
        Me.lvchBeforeItem = New System.Windows.Forms.ColumnHeader
        Me.lvchBeforePlace = New System.Windows.Forms.ColumnHeader
        Me.lvchAfterItem = New System.Windows.Forms.ColumnHeader
        Me.lvchPrivate = New System.Windows.Forms.ColumnHeader
        Me.lvFullList = New System.Windows.Forms.ListView
        Me.lvchFullList1 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'cmdOptions
        '
        Me.cmdOptions.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOptions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOptions.Location = New System.Drawing.Point(488, 288)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOptions.Size = New System.Drawing.Size(64, 25)
        Me.cmdOptions.TabIndex = 8
        Me.cmdOptions.Text = "Options..."
        Me.ToolTip1.SetToolTip(Me.cmdOptions, "Display options of selected item")
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Enabled = False
        Me.cmdDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Location = New System.Drawing.Point(408, 288)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(64, 25)
        Me.cmdDown.TabIndex = 5
        Me.cmdDown.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.cmdDown, "Demote current item")
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUp.Enabled = False
        Me.cmdUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp.Location = New System.Drawing.Point(328, 288)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUp.Size = New System.Drawing.Size(64, 25)
        Me.cmdUp.TabIndex = 4
        Me.cmdUp.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.cmdUp, "Promote current item")
        '
        'cmdR2L
        '
        Me.cmdR2L.BackColor = System.Drawing.SystemColors.Control
        Me.cmdR2L.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdR2L.Enabled = False
        Me.cmdR2L.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdR2L.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdR2L.Location = New System.Drawing.Point(192, 96)
        Me.cmdR2L.Name = "cmdR2L"
        Me.cmdR2L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdR2L.Size = New System.Drawing.Size(41, 25)
        Me.cmdR2L.TabIndex = 1
        Me.cmdR2L.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdR2L, "Remove item from list")
        '
        'cmdL2R
        '
        Me.cmdL2R.BackColor = System.Drawing.SystemColors.Control
        Me.cmdL2R.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdL2R.Enabled = False
        Me.cmdL2R.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdL2R.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdL2R.Location = New System.Drawing.Point(192, 56)
        Me.cmdL2R.Name = "cmdL2R"
        Me.cmdL2R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdL2R.Size = New System.Drawing.Size(41, 25)
        Me.cmdL2R.TabIndex = 0
        Me.cmdL2R.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdL2R, "Add item to list")
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(688, 72)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 33)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(688, 32)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 33)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'lblAvailable
        '
        Me.lblAvailable.BackColor = System.Drawing.SystemColors.Control
        Me.lblAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAvailable.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblAvailable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAvailable.Location = New System.Drawing.Point(16, 14)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAvailable.Size = New System.Drawing.Size(169, 17)
        Me.lblAvailable.TabIndex = 10
        Me.lblAvailable.Text = "Items Available:"
        '
        'lblItemsIncluded
        '
        Me.lblItemsIncluded.BackColor = System.Drawing.SystemColors.Control
        Me.lblItemsIncluded.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblItemsIncluded.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblItemsIncluded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblItemsIncluded.Location = New System.Drawing.Point(264, 14)
        Me.lblItemsIncluded.Name = "lblItemsIncluded"
        Me.lblItemsIncluded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblItemsIncluded.Size = New System.Drawing.Size(448, 17)
        Me.lblItemsIncluded.TabIndex = 9
        Me.lblItemsIncluded.Text = "lblItemsIncluded"
        '
        'lvSelected
        '
        Me.lvSelected.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchItemName, Me.lvchDisplayInTree, Me.lvchBeforeItem, Me.lvchBeforePlace, Me.lvchAfterItem, Me.lvchPrivate})
        Me.lvSelected.FullRowSelect = True
        Me.lvSelected.GridLines = True
        Me.lvSelected.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvSelected.HideSelection = False
        Me.lvSelected.Location = New System.Drawing.Point(248, 40)
        Me.lvSelected.MultiSelect = False
        Me.lvSelected.Name = "lvSelected"
        Me.lvSelected.Size = New System.Drawing.Size(424, 224)
        Me.lvSelected.TabIndex = 12
        Me.lvSelected.View = System.Windows.Forms.View.Details
        '
        'lvchItemName
        '
        Me.lvchItemName.Text = "Item Name"
        Me.lvchItemName.Width = 65
        '
        'lvchDisplayInTree
        '
        Me.lvchDisplayInTree.Text = "Display in Tree"
        Me.lvchDisplayInTree.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lvchDisplayInTree.Width = 82
        '
        'lvchBeforeItem
        '
        Me.lvchBeforeItem.Text = "Before Item"
        Me.lvchBeforeItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lvchBeforeItem.Width = 74
        '
        'lvchBeforePlace
        '
        Me.lvchBeforePlace.Text = "Before Place"
        Me.lvchBeforePlace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lvchBeforePlace.Width = 75
        '
        'lvchAfterItem
        '
        Me.lvchAfterItem.Text = "After Item"
        Me.lvchAfterItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lvchAfterItem.Width = 64
        '
        'lvchPrivate
        '
        Me.lvchPrivate.Text = "Private"
        Me.lvchPrivate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lvFullList
        '
        Me.lvFullList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchFullList1})
        Me.lvFullList.FullRowSelect = True
        Me.lvFullList.GridLines = True
        Me.lvFullList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvFullList.HideSelection = False
        Me.lvFullList.Location = New System.Drawing.Point(16, 48)
        Me.lvFullList.MultiSelect = False
        Me.lvFullList.Name = "lvFullList"
        Me.lvFullList.Size = New System.Drawing.Size(152, 216)
        Me.lvFullList.TabIndex = 13
        Me.lvFullList.View = System.Windows.Forms.View.Details
        '
        'frmItems2Include
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(754, 344)
        Me.Controls.Add(Me.lvFullList)
        Me.Controls.Add(Me.lvSelected)
        Me.Controls.Add(Me.cmdOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdR2L)
        Me.Controls.Add(Me.cmdL2R)
        Me.Controls.Add(Me.lblAvailable)
        Me.Controls.Add(Me.lblItemsIncluded)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItems2Include"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Items to Display"
        Me.ResumeLayout(False)

	End Sub
#End Region 
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdOptions As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdDown As System.Windows.Forms.Button
    Public WithEvents cmdUp As System.Windows.Forms.Button
    Public WithEvents cmdR2L As System.Windows.Forms.Button
    Public WithEvents cmdL2R As System.Windows.Forms.Button
    Public WithEvents lblAvailable As System.Windows.Forms.Label
    Public WithEvents lblItemsIncluded As System.Windows.Forms.Label
    Friend WithEvents lvSelected As System.Windows.Forms.ListView
    Friend WithEvents lvFullList As System.Windows.Forms.ListView
    Friend WithEvents lvchItemName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchDisplayInTree As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchBeforeItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchBeforePlace As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchAfterItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchPrivate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchFullList1 As System.Windows.Forms.ColumnHeader
End Class
