' Lets the user pick and order the items shown on generated pages, copying items from a full list
' of available items into a selected list. Load builds the full list from six fixed name parts
' plus the in-use rows of SchemaIndi and SchemaFam, then fills the selected list from the current
' rows of dtSelectedItems. The buttons add, remove, reorder and edit selected items, and
' EnDisableUpDownButtons keeps their enabled state in step with the selection. OK replaces every
' current row of dtSelectedItems with one row per selected item, in list order, while Cancel
' closes without touching the table.
Option Strict Off
Option Explicit On
Friend Class frmItems2Include
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One ToolTip instance is shared by both list views and passed to DisplayListViewToolTip on
    ''' every mouse move.
    ''' </summary>
    Private tt4ListView As New ToolTip

	''' <summary>
	''' Registers the form as the shared default instance only when the slot is empty and either
	''' DefInstance is creating it or this form's type declares the assembly entry point.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					' Reflection errors here, such as having no entry point, are swallowed, so the
					' form is then simply not registered.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
	''' <summary>
	''' Shared slot behind DefInstance; it holds at most one form of this type.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmItems2Include
	''' <summary>
	''' Set only while DefInstance runs the constructor, so the constructor can tell that call apart
	''' from an ordinary New.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Returns the shared form, building a new one when none exists or the last one was disposed.
	''' </summary>
	Public Shared Property DefInstance() As frmItems2Include
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmItems2Include
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmItems2Include)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 

    ''' <summary>
    ''' Closes without writing back, so dtSelectedItems keeps the rows it had when the form opened.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Moves the selected item one place down; callers rely on cmdDown being enabled only when an
    ''' item is selected and it is not the last.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown.Click
        Dim NextToCurrent As Object
        With lvSelected
            NextToCurrent = .SelectedIndices(0) + 1
            ' The clone goes in after the next item, and removing the original shifts it back one
            ' place; with A,B,C and A selected: A,B,A',C, then B,A',C, and index 1 (A') is
            ' selected.
            .Items.Insert(.SelectedIndices(0) + 2, .SelectedItems(0).Clone)
            .SelectedItems(0).Remove()
            .Items(NextToCurrent).Selected = True
        End With
        EnDisableUpDownButtons()

    End Sub

    ''' <summary>
    ''' Copies the selected full-list item into the selected list, mapping its four columns (label,
    ''' type, number, table) onto the nine columns the selected list uses.
    ''' </summary>
    Private Sub cmdL2R_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdL2R.Click
        Dim FullItem As ListViewItem
        Dim AdditionalItem As ListViewItem
        Dim NewlyIncluded As ListViewItem
        If lvFullList.SelectedItems.Count = 0 Then Exit Sub
        FullItem = lvFullList.SelectedItems.Item(0)
        For Each AdditionalItem In lvSelected.Items
            ' An item counts as a duplicate when its number (selected column 7), type (column 6)
            ' and table (column 8) all match the full-list item; the label is not compared.
            If AdditionalItem.SubItems(7).Text = FullItem.SubItems(2).Text And AdditionalItem.SubItems(6).Text = FullItem.SubItems(1).Text And AdditionalItem.SubItems(8).Text = FullItem.SubItems(3).Text Then
                MsgBox("This item is already included.", MsgBoxStyle.Exclamation, "Items to Include")
                Exit Sub
            End If
        Next AdditionalItem
        NewlyIncluded = New ListViewItem(FullItem.Text)
        ' Name parts (type "n") default to being shown in the chart and not private; all other
        ' types default to the reverse.
        If FullItem.SubItems(1).Text = "n" Then
            NewlyIncluded.SubItems.Add("Yes")
        Else
            NewlyIncluded.SubItems.Add("No")
        End If
        NewlyIncluded.SubItems.Add("")
        NewlyIncluded.SubItems.Add("")
        NewlyIncluded.SubItems.Add("")
        If FullItem.SubItems(1).Text = "n" Then
            NewlyIncluded.SubItems.Add("No")
        Else
            NewlyIncluded.SubItems.Add("Yes")
        End If
        ' Columns 6 to 8 keep the source type, number and table so that OK and the duplicate check
        ' can identify the item later.
        NewlyIncluded.SubItems.Add(FullItem.SubItems(1).Text)
        NewlyIncluded.SubItems.Add(FullItem.SubItems(2).Text)
        NewlyIncluded.SubItems.Add(FullItem.SubItems(3).Text)
        lvSelected.Items.Add(NewlyIncluded)
        lvSelected.Items(lvSelected.Items.Count - 1).Selected = True
        cmdR2L.Enabled = True
        cmdOptions.Enabled = True
        EnDisableUpDownButtons()

    End Sub

    ''' <summary>
    ''' Rewrites dtSelectedItems from the selected list, so the row order in the table follows the
    ''' list order.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim drItem As DataRow
        Dim i2iItem As System.Windows.Forms.ListViewItem
        ' Select returns an array, so deleting rows during the loop does not disturb the
        ' iteration; deleted rows then drop out of the CurrentRows filter used on the next Load.
        For Each dr As DataRow In dtSelectedItems.Select(Nothing, Nothing, DataViewRowState.CurrentRows)
            dr.Delete()
        Next
        For Each i2iItem In lvSelected.Items
            drItem = dtSelectedItems.NewRow
            ' Every row is stamped with the SetupName of the current drvWebSiteInfo row.
            drItem.Item("SetupName") = drvWebSiteInfo.Item("SetupName")
            drItem.Item("Label") = i2iItem.Text
            drItem.Item("ShowInChart") = IIf(i2iItem.SubItems.Item(1).Text = "Yes", True, False)
            drItem.Item("BeforeItem") = i2iItem.SubItems.Item(2).Text
            drItem.Item("BeforePlace") = i2iItem.SubItems.Item(3).Text
            drItem.Item("AfterItem") = i2iItem.SubItems.Item(4).Text
            drItem.Item("Private") = IIf(i2iItem.SubItems.Item(5).Text = "Yes", True, False)
            drItem.Item("Type") = i2iItem.SubItems.Item(6).Text
            drItem.Item("Fact") = i2iItem.SubItems.Item(7).Text
            drItem.Item("ItemsTable") = i2iItem.SubItems.Item(8).Text
            dtSelectedItems.Rows.Add(drItem)
        Next
        Me.Close()

    End Sub
    Private Sub cmdOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOptions.Click

        ShowOptions()

    End Sub

    ''' <summary>
    ''' Removes the selected item and moves the selection to the item that took its place, or to the
    ''' new last item when the last one was removed.
    ''' </summary>
    Private Sub cmdR2L_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdR2L.Click
        Dim RemovedIndex As Integer
        If lvSelected.SelectedIndices.Count = 0 Then Exit Sub
        RemovedIndex = lvSelected.SelectedIndices(0)
        lvSelected.SelectedItems(0).Remove()
        ' Removing the last of three items leaves RemovedIndex 2 equal to Count 2, so index 1 is
        ' selected; removing the only item leaves both at 0 and disables the remove button.
        If RemovedIndex = lvSelected.Items.Count Then
            If RemovedIndex > 0 Then
                lvSelected.Items(RemovedIndex - 1).Selected = True
            Else
                cmdR2L.Enabled = False
            End If
        Else
            lvSelected.Items(RemovedIndex).Selected = True
        End If
        EnDisableUpDownButtons()

    End Sub

    ''' <summary>
    ''' Moves the selected item one place up; it relies on cmdUp being disabled for the first item
    ''' and when nothing is selected.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp.Click

        Dim PrecedingToCurrent As Object
        With lvSelected
            PrecedingToCurrent = .SelectedIndices(0) - 1
            ' Inserting the clone before the previous item pushes the original one place further
            ' down before it is removed; with A,B,C and C selected: A,C',B,C, then A,C',B, and
            ' index 1 is selected.
            .Items.Insert(PrecedingToCurrent, .SelectedItems(0).Clone)
            .SelectedItems(0).Remove()
            .Items(PrecedingToCurrent).Selected = True
        End With
        EnDisableUpDownButtons()

    End Sub

    ''' <summary>
    ''' Builds both lists and must run with cnnFamily open, dtSelectedItems loaded and dicCaptions
    ''' filled.
    ''' </summary>
    Private Sub frmItems2Include_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim queCurrentItems As String
        Dim menCurrentItems As OleDb.OleDbCommand
        Dim mreCurrentItems As OleDb.OleDbDataReader
        Dim drItem As DataRow
        Dim lvsiItem As ListViewItem

        Me.Cursor = Cursors.WaitCursor
        lblItemsIncluded.Text = "Items to display on personal pages and (optionally) in the family tree(s):"
        With lvFullList
            ' The six name parts take type "n", numbers 0 to 5 and table "Indi"; these columns
            ' (type, number, table) are what the selected list stores.
            .Items.Add(New ListViewItem("Title"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(0)
                .SubItems.Add("Indi")
            End With
            .Items.Add(New ListViewItem("Given Name"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(1)
                .SubItems.Add("Indi")
            End With
            .Items.Add(New ListViewItem("Surname Prefix (" & Chr(34) & "de" & Chr(34) & ", " & Chr(34) & "van" & Chr(34) & ", etc.)"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(2)
                .SubItems.Add("Indi")
            End With
            .Items.Add(New ListViewItem("Surname"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(3)
                .SubItems.Add("Indi")
            End With
            .Items.Add(New ListViewItem("Suffix"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(4)
                .SubItems.Add("Indi")
            End With
            .Items.Add(New ListViewItem("Alias"))
            With .Items.Item(.Items.Count - 1)
                .SubItems.Add("n")
                .SubItems.Add(5)
                .SubItems.Add("Indi")
            End With
            ' Individual items use the caption found in dicCaptions under their trimmed Tag when a
            ' Tag is present, otherwise their trimmed Label.
            queCurrentItems = "SELECT Num, Label, FTMFact, Tag FROM SchemaIndi WHERE InUse = True"
            menCurrentItems = New OleDb.OleDbCommand(queCurrentItems, cnnFamily)
            mreCurrentItems = menCurrentItems.ExecuteReader
            While mreCurrentItems.Read
                If Not IsDBNull(mreCurrentItems.Item("Tag")) AndAlso mreCurrentItems.Item("Tag") <> "" Then
                    .Items.Add(New ListViewItem(dicCaptions(Trim(mreCurrentItems.Item("Tag"))).ToString))
                Else
                    .Items.Add(New ListViewItem(Trim(mreCurrentItems.Item("Label"))))
                End If
                With .Items.Item(.Items.Count - 1)
                    ' An FTMFact ending in "REL" makes the item type "r" with table Fam2Child; any
                    ' other value, including null, gives "dp" with table IndiEvents.
                    If Not IsDBNull(mreCurrentItems.Item(2)) AndAlso Trim(mreCurrentItems.GetString(2)) Like "*REL" Then
                        .SubItems.Add("r")
                        .SubItems.Add(mreCurrentItems.GetInt32(0).ToString)
                        .SubItems.Add("Fam2Child")
                    Else
                        .SubItems.Add("dp")
                        .SubItems.Add(mreCurrentItems.GetInt32(0).ToString)
                        .SubItems.Add("IndiEvents")
                    End If
                End With
            End While

            ' Each reader is closed before the next command runs on the same connection.
            mreCurrentItems.Close()
            queCurrentItems = "SELECT Num, Label FROM SchemaFam WHERE InUse = True"
            menCurrentItems = New OleDb.OleDbCommand(queCurrentItems, cnnFamily)
            mreCurrentItems = menCurrentItems.ExecuteReader
            While mreCurrentItems.Read
                .Items.Add(New ListViewItem(Trim(mreCurrentItems.GetString(1))))
                With .Items.Item(.Items.Count - 1)
                    .SubItems.Add("dp")
                    .SubItems.Add(mreCurrentItems.GetInt32(0).ToString)
                    .SubItems.Add("FamEvents")
                End With
            End While
            mreCurrentItems.Close()

            ' The single visible column fills the client width, less a 5-pixel margin.
            .Columns.Item(0).Width = .ClientRectangle.Width - 5
            If .Items.Count > 0 Then .Items.Item(0).Selected = True
            cmdL2R.Enabled = True
        End With
        With lvSelected
            ' Rows are read back into the same nine-column layout that cmdL2R builds and cmdOK
            ' writes, with Yes/No text for the two Boolean fields.
            For Each drItem In dtSelectedItems.Select(Nothing, Nothing, DataViewRowState.CurrentRows)
                lvsiItem = New System.Windows.Forms.ListViewItem(Trim(drItem.Item("Label")))
                With lvsiItem
                    .SubItems.Add(IIf(drItem.Item("ShowInChart"), "Yes", "No"))
                    .SubItems.Add(Trim(drItem.Item("BeforeItem")))
                    .SubItems.Add(Trim(drItem.Item("BeforePlace")))
                    .SubItems.Add(Trim(drItem.Item("AfterItem")))
                    .SubItems.Add(IIf(drItem.Item("Private"), "Yes", "No"))
                    .SubItems.Add(Trim(drItem.Item("Type")))
                    .SubItems.Add(drItem.Item("Fact"))
                    .SubItems.Add(Trim(drItem.Item("ItemsTable")))
                End With
                .Items.Add(lvsiItem)
            Next
            If .Items.Count > 0 Then .Items.Item(0).Selected = True
            cmdR2L.Enabled = .Items.Count > 0
            EnDisableUpDownButtons()
        End With
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' With no selection, options, up and down are all disabled; otherwise down is off for the last
    ''' item and up is off for the first, and options is on.
    ''' </summary>
    Private Sub EnDisableUpDownButtons()

        With lvSelected
            If .SelectedIndices.Count = 0 Then
                cmdOptions.Enabled = False
                cmdDown.Enabled = False
                cmdUp.Enabled = False
            Else
                cmdOptions.Enabled = True
                If .SelectedIndices(0) = .Items.Count - 1 Then
                    cmdDown.Enabled = False
                Else
                    cmdDown.Enabled = True
                End If
                If lvSelected.SelectedIndices(0) = 0 Then
                    cmdUp.Enabled = False
                Else
                    cmdUp.Enabled = True
                End If
            End If
        End With

    End Sub

    Private Sub lvSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSelected.SelectedIndexChanged

        ' A single selection or an empty one refreshes the buttons; a multiple selection
        ' does not update them here.
        If sender.SelectedItems.Count <= 1 Then
            Call EnDisableUpDownButtons()
        End If

    End Sub

    ''' <summary>
    ''' Both lists share the same tooltip, and each mouse move passes it the control and the cursor
    ''' position.
    ''' </summary>
    Private Sub lvSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSelected.MouseMove
        Dim ctl As ListView = CType(sender, ListView)

        DisplayListViewToolTip(ctl, New Point(e.X, e.Y), tt4ListView)

    End Sub

    Private Sub lvFullList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFullList.MouseMove
        Dim ctl As ListView = CType(sender, ListView)

        DisplayListViewToolTip(ctl, New Point(e.X, e.Y), tt4ListView)

    End Sub

    Private Sub lvSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSelected.DoubleClick

        ShowOptions()

    End Sub

    ''' <summary>
    ''' Opens the options dialog modally, prefilled from the selected item's columns; both callers
    ''' need a selected item, or SelectedItems(0) fails.
    ''' </summary>
    Private Sub ShowOptions()
        Dim form2 As New frmI2IOptions
        form2.Text = "Options for " & lvSelected.SelectedItems.Item(0).SubItems.Item(0).Text
        With form2
            .txtItemName.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(0).Text
            If lvSelected.SelectedItems.Item(0).SubItems.Item(1).Text = "Yes" Then
                .chkShowInTree.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .chkShowInTree.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' The item type in column 6 decides the before-item choices and whether the
            ' before-place field is usable: only "dp" items enable it, and the other types clear
            ' it.
            Select Case lvSelected.SelectedItems.Item(0).SubItems.Item(6).Text
                Case "n"
                    .cboBefItem.Items.Clear()
                    .cboBefItem.Items.Add(Chr(34))
                    .cboBefItem.Items.Add("'")
                    .cboBefItem.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(2).Text
                    .lblBeforePlace.Enabled = False
                    .cboBefPlace.Enabled = False
                    .cboBefPlace.Text = ""
                Case "dp"
                    .cboBefItem.Items.Clear()
                    .cboBefItem.Items.Add(lvSelected.SelectedItems.Item(0).SubItems.Item(0).Text & ":")
                    ' For a "dp" item labelled "Birth" the choices are "Birth:" and "b:", the
                    ' second built from the lower-cased first letter.
                    .cboBefItem.Items.Add(LCase(Microsoft.VisualBasic.Left(lvSelected.SelectedItems.Item(0).SubItems.Item(0).Text, 1)) & ":")
                    .cboBefItem.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(2).Text
                    .lblBeforePlace.Enabled = True
                    .cboBefPlace.Enabled = True
                    .cboBefPlace.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(3).Text
                Case "r"
                    .cboBefItem.Items.Clear()
                    .cboBefItem.Items.Add(lvSelected.SelectedItems.Item(0).SubItems.Item(0).Text & ":")
                    .cboBefItem.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(2).Text
                    .lblBeforePlace.Enabled = False
                    .cboBefPlace.Enabled = False
                    .cboBefPlace.Text = ""
            End Select
            .cboAftItem.Text = lvSelected.SelectedItems.Item(0).SubItems.Item(4).Text
            If lvSelected.SelectedItems.Item(0).SubItems.Item(5).Text = "Yes" Then
                .chkPrivate.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .chkPrivate.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' The dialog is disposed as soon as it closes, and this method reads none of its
            ' controls back.
            .ShowDialog()
            .Dispose()
        End With

    End Sub
End Class
