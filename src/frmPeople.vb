' Lets the user pick a person from the dtIndex table shown in the grid, and on OK returns that
' person's FullName and Id in strSelectedIndiName and intSelectedIndiId; Cancel returns "" and -1.
' There are three ways to move the grid's binding position: typing in txtName runs an incremental
' search, Find collects every match so Previous and Next can step through them, and the user can
' click rows. Every position change writes the row's name back into txtName. The flags
' blnNowTyping, blnRowSelected, blnFindInProgress and blnIndexLoadInProgress stop the text box and
' the position handler from triggering each other. lngMatches and lngCurrFIndex hold the result of
' the latest search.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmPeople
	Inherits System.Windows.Forms.Form
	' This form allows user to select a name from an index of all the names in the database.
	' strSelectedIndiName will return the selected name; intSelectedIndiId, the ID.
	' To call, use the ShowDialog method.
    Public blnNowTyping As Boolean
    ''' <summary>
    ''' Set while the position handler writes txtName, so the resulting TextChanged does not start a
    ''' new search.
    ''' </summary>
    Dim blnRowSelected As Boolean

    Dim blnFindInProgress As Boolean   ' Prevents move to non-match record triggered by row select
    Dim strToFind As String     ' Holds search string, to allow repeated searches
    ''' <summary>
    ''' Binding positions found by the last FindRecord call. It is Nothing when nothing matched, and
    ''' Previous and Next index into it through lngCurrFIndex.
    ''' </summary>
    Dim lngMatches() As Long
    Dim lngCurrFIndex As Long
    ''' <summary>
    ''' Time of the last grid MouseDown, which the cell text box handler compares against to detect
    ''' a double click.
    ''' </summary>
    Dim dtMouseDownTime As Date

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmPeople
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates the shared instance on first use, and creates it again once the previous instance
	''' has been disposed, for example after Close.
	''' </summary>
	Public Shared Property DefInstance() As frmPeople
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmPeople()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmPeople)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' The -1 Id lets the caller tell that nothing was chosen.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        strSelectedIndiName = ""
        intSelectedIndiId = -1
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' An empty InputBox result, which includes pressing its Cancel button, keeps the old search
    ''' string and searches nothing. The "%" prefix, together with the "%" that FindRecord appends,
    ''' matches the text anywhere in the name, so "ann" becomes LIKE '%ann%'.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
        Dim strSaveSearch As String
        strSaveSearch = strToFind
        strToFind = InputBox("Type a name or a part of it", "Find Name", strSaveSearch)
        If strToFind = "" Then
            strToFind = strSaveSearch
        Else
            blnFindInProgress = True    ' Prevent row select from reacting
            If FindRecord("%" & strToFind) Then
                lngCurrFIndex = 0
                cmdPrevious.Enabled = False
                ' With a single match the array length is 1, so index 0 is already the last match
                ' and Next stays disabled.
                If lngCurrFIndex < lngMatches.Length - 1 Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
                cmdOK.Focus()
            Else 'No match
                MsgBox("Sorry, couldn't find a match", MsgBoxStyle.OKOnly, "No Match")
                cmdPrevious.Enabled = False
                cmdNext.Enabled = False
                Beep()
            End If
            blnFindInProgress = False
        End If
    End Sub
	
	''' <summary>
	''' Next is only enabled while a later match exists, so the index cannot run past the end.
	''' blnFindInProgress keeps the TextChanged caused by the move from starting a fresh search.
	''' </summary>
	Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        blnFindInProgress = True
        lngCurrFIndex = lngCurrFIndex + 1
        Me.BindingContext(dtIndex).Position = lngMatches(lngCurrFIndex)
        cmdPrevious.Enabled = True
        If lngCurrFIndex < lngMatches.Length - 1 Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        cmdOK.Focus()
        blnFindInProgress = False
    End Sub
	
	''' <summary>
	''' Load turns grid sorting off, so the binding position is used directly as a row index into
	''' dtIndex.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Set names of selected individual and return to calling form
        strSelectedIndiName = dtIndex.Rows(Me.BindingContext(dtIndex).Position).Item("FullName")
        intSelectedIndiId = dtIndex.Rows(Me.BindingContext(dtIndex).Position).Item("Id")
        Me.Close()
    End Sub
	
	''' <summary>
	''' Mirrors cmdNext. Previous is enabled only above index 0, so the index never goes negative.
	''' </summary>
	Private Sub cmdPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
        blnFindInProgress = True
        lngCurrFIndex = lngCurrFIndex - 1
        Me.BindingContext(dtIndex).Position = lngMatches(lngCurrFIndex)

        cmdNext.Enabled = True
        If lngCurrFIndex > 0 Then
            cmdPrevious.Enabled = True
        Else
            cmdPrevious.Enabled = False
        End If
        cmdOK.Focus()
        blnFindInProgress = False
    End Sub
	
	''' <summary>
	''' The column widths split the grid's inner width 10/50/20/20. For example, a 630-pixel grid
	''' with a 35-pixel row header gives 565, so the widths are 56, 282, 113 and 113 after rounding
	''' to Integer.
	''' </summary>
	Private Sub frmPeople_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tsDisplay As DataGridTableStyle
        Dim txtColumn As DataGridTextBoxColumn
        Dim intColWidths As Integer

        dtMouseDownTime = Date.Now
        dtgNames.DataSource = dtIndex
        ' Style the table appropriately
        tsDisplay = New DataGridTableStyle
        ' The grid applies this style only to a table whose name matches "index", and
        ' dtgNames_Resize looks the style up by the same name.
        tsDisplay.MappingName = "index"
        tsDisplay.RowHeadersVisible = True
        tsDisplay.RowHeaderWidth = dtgNames.Width * 0.05
        tsDisplay.AllowSorting = False
        intColWidths = dtgNames.Width - dtgNames.RowHeaderWidth - 30

        txtColumn = New DataGridTextBoxColumn
        With txtColumn
            .MappingName = "Id"
            .HeaderText = "ID"
            .Alignment = System.Windows.Forms.HorizontalAlignment.Right
            .Width = intColWidths * 0.1
            ' A click on a cell lands in the column's text box and not in the grid, so each column
            ' forwards its MouseDown for double-click detection.
            AddHandler .TextBox.MouseDown, AddressOf TextBoxMouseDownHandler
        End With
        tsDisplay.GridColumnStyles.Add(txtColumn)

        txtColumn = New DataGridTextBoxColumn
        With txtColumn
            .MappingName = "FullName"
            .HeaderText = "Name"
            .Alignment = System.Windows.Forms.HorizontalAlignment.Left
            .Width = intColWidths * 0.5
            AddHandler .TextBox.MouseDown, AddressOf TextBoxMouseDownHandler
        End With
        tsDisplay.GridColumnStyles.Add(txtColumn)

        txtColumn = New DataGridTextBoxColumn
        With txtColumn
            .MappingName = "BIRT_Date"
            .HeaderText = "Birth Date"
            .Alignment = System.Windows.Forms.HorizontalAlignment.Center
            .Width = intColWidths * 0.2
            ' Shows missing dates as blank cells.
            .NullText = ""
            AddHandler .TextBox.MouseDown, AddressOf TextBoxMouseDownHandler
        End With
        tsDisplay.GridColumnStyles.Add(txtColumn)

        txtColumn = New DataGridTextBoxColumn
        With txtColumn
            .MappingName = "DEAT_Date"
            .HeaderText = "Death Date"
            .Alignment = System.Windows.Forms.HorizontalAlignment.Center
            .Width = intColWidths * 0.2
            .NullText = ""
            AddHandler .TextBox.MouseDown, AddressOf TextBoxMouseDownHandler
        End With
        tsDisplay.GridColumnStyles.Add(txtColumn)

        With dtgNames.TableStyles
            ' Removes any style left from an earlier load so that two styles are not added under
            ' the same mapping name.
            If .Count = 1 Then .Remove(.Item(0))
            .Add(tsDisplay)
        End With

        blnNowTyping = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        ' The handler is attached only after the grid is set up. From then on, every position
        ' change writes the row's name into txtName.
        AddHandler Me.BindingContext(dtIndex).PositionChanged, AddressOf Index_BindingContext_PositionChanged
        ' Prefilling the box fires TextChanged, which searches for the previous selection and
        ' moves the grid to it.
        txtName.Text = strSelectedIndiName
    End Sub
	
	Private Sub txtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtName.TextChanged
        ' Refuse indexing changes if disabled
        If blnIndexLoadInProgress Or blnFindInProgress Or blnRowSelected Then Exit Sub
        ' Flag stops the position handler from writing back to the box
        blnNowTyping = True

        Dim strThis As String
        ' Only pass the part before any apostrophe
        If InStr(txtName.Text, "'") > 0 Then
            ' For example, "O'Brien" is searched as "O".
            strThis = Microsoft.VisualBasic.Left(txtName.Text, InStr(txtName.Text, "'") - 1)
        Else
            strThis = txtName.Text
        End If
        ' The result is ignored: when nothing matches, the grid stays where it was. Typing starts
        ' a new search, so the Find stepping buttons no longer apply and are disabled.
        FindRecord(strThis)
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        ' The grid takes the focus when it moves; typing goes on in the box.
        txtName.Focus()

        blnNowTyping = False
    End Sub
	
	Private Sub Index_BindingContext_PositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Avoid feedback loop and other problems
        If blnNowTyping Or blnIndexLoadInProgress Then Exit Sub
        ' Flag to avoid TextBox feedback
        blnRowSelected = True
        ' sender is the binding manager for dtIndex, so its Position is the row that just became
        ' current.
        txtName.Text = dtIndex.Rows(CType(sender, System.Windows.Forms.BindingManagerBase).Position).Item("FullName")
        dtgNames.Select(CType(sender, System.Windows.Forms.BindingManagerBase).Position)
        blnRowSelected = False
    End Sub
	
	Private Sub dtgNames_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgNames.Resize
        Dim intColWidths As Integer
        Dim colDisplay As GridColumnStylesCollection
        ' Uses the same width formula as Load.
        intColWidths = dtgNames.Width - dtgNames.RowHeaderWidth - 30
        ' Resize can fire before Load adds the style, so the lookup is guarded.
        If Not dtgNames.TableStyles.Item("index") Is Nothing Then
            colDisplay = dtgNames.TableStyles.Item("index").GridColumnStyles
            colDisplay.Item("Id").Width = intColWidths * 0.1
            colDisplay.Item("FullName").Width = intColWidths * 0.5
            colDisplay.Item("BIRT_Date").Width = intColWidths * 0.2
            colDisplay.Item("DEAT_Date").Width = intColWidths * 0.2
        End If
    End Sub

    Private Function FindRecord(ByVal strName As String) As Boolean
        ' Search the index table for all records whose name matches the given string
        ' Result is to avoid UnBind/Rebind process
        ' Returns False if record not changed.
        Dim strFilter As String
        Dim objFinder As clsRowFinder
        Dim strDoubledName As String

        Me.Cursor = Cursors.WaitCursor
        ' An empty name searches nothing, leaves lngMatches unchanged and returns True.
        If Len(strName) > 0 Then
            ' Strategy: first try matching a double space (as in treatment of bourgeois de)
            ' If that fails do a regular 'like my string'
            strDoubledName = Replace(strName, " ", "  ", , 1)
            ' Apostrophes are doubled so they can't break the filter
            strFilter = "FullName LIKE '" & Replace(strDoubledName, "'", "''") & "%'"
            ' The finder is given the table, the SortColumn index and the filter. It returns an
            ' array of binding positions, or Nothing when there are no matches, and the grid moves
            ' to the first entry.
            objFinder = New clsRowFinder
            With objFinder
                .Table = dtIndex
                .IndexCol = "SortColumn"
                .SearchString = strFilter
                lngMatches = .FindMatches
            End With
            If Not lngMatches Is Nothing Then
                Me.BindingContext(dtIndex).Position = lngMatches(0)
            Else
                strFilter = "FullName Like '" & Replace(strName, "'", "''") & "%'"
                ' objFinder still has the table settings
                objFinder.SearchString = strFilter
                lngMatches = objFinder.FindMatches
                If Not lngMatches Is Nothing Then
                    Me.BindingContext(dtIndex).Position = lngMatches(0)
                Else
                    ' The cursor is restored before the early return.
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            End If

        End If
        Me.Cursor = Cursors.Default
        Return True
    End Function
	
    Private Sub TextBoxMouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' This handler catches double clicks on DGTextbox column fields, which RowSelect doesn't see
        If Date.Now < dtMouseDownTime.AddMilliseconds(SystemInformation.DoubleClickTime) Then
            cmdOK.PerformClick()
        End If
    End Sub

    Private Sub dtgNames_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtgNames.MouseDown
        ' Only the grid's own MouseDown updates this time, so the first click of a pair is the one
        ' recorded.
        dtMouseDownTime = Date.Now
    End Sub
End Class
