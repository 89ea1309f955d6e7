Friend Class frmIndex4Addr
	Inherits System.Windows.Forms.Form
	
	Private Shared m_vb6FormDefInstance As frmIndex4Addr
	Private Shared m_InitializingDefInstance As Boolean
	
	Private blnNowTyping As Boolean
	Private blnListClicked As Boolean
	Private blnRowSelected As Boolean
	Private blnFindInProgress As Boolean
	Private strToFind As String
	Private lngMatches() As Long
	Private lngCurrFIndex As Long
	Private drIndex As System.Data.DataRow		'MainIndex table record with given name
	
	'declarations for additional fields being held in WebAddr table
 	Dim dsWebAddr As System.Data.DataSet
 	Dim dtWebAddr As System.Data.DataTable
 	Dim dvWebAddr As System.Data.DataView
 	Dim drvWebAddr As System.Data.DataRowView
 	Dim daWebAddr As System.Data.OleDb.OleDbDataAdapter
 	Dim cbWebAddr As System.Data.OleDb.OleDbCommandBuilder
 	
	Public Shared Property DefInstance() As frmIndex4Addr
		Get
			' A closed form is disposed, so a new one is created when it is next used.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmIndex4Addr()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmIndex4Addr)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	Private Sub cmdContactInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContactInfo.Click
		'Set up the DataAdapter, DataSet, DataTable and DataRowView for WebAddr table
		Dim cmdWebAddr As System.Data.OleDb.OleDbCommand
		Dim strQuery As String
		Dim drCurrWebAddr As Data.DataRow
 		
 		Dim frmCI As New frmContactInfo
 		Dim dlgres As DialogResult
 		
 		' drIndex is set in the Load handler and on every position change, so it always refers to
 		' a dtIndex row here.
 		If IsDBNull(drIndex.Item("Address")) Then
 			frmCI.txtAddr.Text = ""
 		Else
 			frmCI.txtAddr.Text = drIndex.Item("Address")
 		End If
 		
 		If IsDBNull(drIndex.Item("Phone")) Then
 			frmCI.txtPhone.Text = ""
 		Else
 			frmCI.txtPhone.Text = drIndex.Item("Phone")
 		End If
 		
 		' OleDb parameters are positional, so the "?" takes the one value added below.
 		strQuery = "SELECT * FROM WebAddr WHERE Id = ?"
 		daWebAddr = New System.Data.OleDb.OleDbDataAdapter
 		cmdWebAddr = New System.Data.OleDb.OleDbCommand(strQuery, cnnFamily)
 		cmdWebAddr.Parameters.AddWithValue("Id", drIndex.Item("Id"))
 		
 		' Assign the SELECT command to the DataAdapter
 		daWebAddr.SelectCommand = cmdWebAddr
 		
 		'populate the DataTable from the webaddr table
 		ReadWebAddrTable()
 		
 		' A person without a WebAddr row gets a detached new row; it is added to the table only
 		' when saved with some content.
 		If dtWebAddr.Rows.Count = 0 Then
 			drCurrWebAddr = dtWebAddr.NewRow
 		Else
 			drCurrWebAddr = dtWebAddr.Rows(0)
 		End If
 		
 		If IsDBNull(drCurrWebAddr.Item("Email1")) Then
 			frmCI.txtEmail1.Text = ""
 		Else
 			frmCI.txtEmail1.Text = drCurrWebAddr.Item("Email1")
 		End If
 		
 		If IsDBNull(drCurrWebAddr.Item("Email2")) Then
 			frmCI.txtEmail2.Text = ""
 		Else
 			frmCI.txtEmail2.Text = drCurrWebAddr.Item("Email2")
 		End If
 		
 		If IsDBNull(drCurrWebAddr.Item("WebPage")) Then
 			frmCI.txtURL.Text = ""
 		Else
 			frmCI.txtURL.Text = drCurrWebAddr.Item("WebPage")
 		End If
 		
 		dlgres = frmCI.ShowDialog(Me)
 		
 		If dlgres = Windows.Forms.DialogResult.OK Then
 			' Copying the Id links a new WebAddr row to the person in drIndex.
 			drCurrWebAddr.Item("Id") = drIndex.Item("Id")
 			drCurrWebAddr.Item("Email1") = frmCI.txtEmail1.Text 
 			drCurrWebAddr.Item("Email2") = frmCI.txtEmail2.Text 
 			drCurrWebAddr.Item("WebPage") = frmCI.txtURL.Text
 			
 			If drCurrWebAddr.RowState = Data.DataRowState.Detached Then	  'This is a new row, not yet added to datatable
 				' A new row with all three fields empty is not stored.
 				If drCurrWebAddr.Item("Email1") <> "" Or drCurrWebAddr.Item("Email2") <> "" Or drCurrWebAddr.Item("WebPage") <> "" Then
 					dtWebAddr.Rows.Add(drCurrWebAddr)
 					' Update relies on the command builder made in ReadWebAddrTable to supply the
 					' INSERT statement.
 					daWebAddr.Update(dtWebAddr)
 				Else
 					'delete condition resulting from a cancelled Add
 					dsWebAddr.RejectChanges()
 				End If
 			Else
 				'update
 				daWebAddr.Update(dtWebAddr)
 			End If
 		Else
 			'cancelled edit
 			dsWebAddr.RejectChanges()
 		End If
 	End Sub
	
	Private Sub frmIndex4Addr_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Col As System.Windows.Forms.DataGridTextBoxColumn
		Dim tstyPeopleList As System.Windows.Forms.DataGridTableStyle
		Dim ColWidth As Integer
		
		'make data grid point to the underlying dataset
		dtgNames.DataSource = dtIndex
		
		'Set up the TableStyle and ColumnStyles
		tstyPeopleList = New System.Windows.Forms.DataGridTableStyle
		
		' Must equal the table name of dtIndex for the style to apply; dtgNames_Resize looks it up
		' by the same name.
		tstyPeopleList.MappingName = "index"
		'Set other properties.
		tstyPeopleList.RowHeadersVisible = True
		' Example: a 472-pixel grid gives 23.6, stored as 24.
		tstyPeopleList.RowHeaderWidth = (dtgNames.Width * 0.05)
		' With sorting off, the grid position equals the row index in dtIndex.Rows, which
		' Index_BindingContext_PositionChanged relies on.
		tstyPeopleList.AllowSorting = False
		
		' The four column shares below add up to the whole remainder; keep them in step with
		' dtgNames_Resize.
		ColWidth = dtgNames.Width - dtgNames.RowHeaderWidth - 30
		
		Col = New System.Windows.Forms.DataGridTextBoxColumn
		Col.MappingName = "Id"
		Col.HeaderText = "ID"
		Col.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Col.Width = ColWidth * 0.1
		tstyPeopleList.GridColumnStyles.Add(Col)
		
		Col = New System.Windows.Forms.DataGridTextBoxColumn
		Col.MappingName = "FullName"
		Col.HeaderText = "Name"
		Col.Alignment = System.Windows.Forms.HorizontalAlignment.Left
		Col.Width = ColWidth * 0.5
		tstyPeopleList.GridColumnStyles.Add(Col)
		
		Col = New System.Windows.Forms.DataGridTextBoxColumn
		Col.MappingName = "BIRT_Date"
		Col.HeaderText = "Birth Date"
		Col.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Col.Width = ColWidth * 0.2
		'show empty cell if date is null value
		Col.NullText = ""
		tstyPeopleList.GridColumnStyles.Add(Col)
		
		Col = New System.Windows.Forms.DataGridTextBoxColumn
		Col.MappingName = "DEAT_Date"
		Col.HeaderText = "Death Date"
		Col.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Col.Width = ColWidth * 0.2
		'show empty cell if date is null value
		Col.NullText = ""
		tstyPeopleList.GridColumnStyles.Add(Col)
		
		'Add the DataGridTable object to the DataGrid's TableStyles collection.
		With dtgNames.TableStyles
			' Drops the style left by an earlier load so only one style maps the table.
			If .Count = 1 Then
				.Remove(.Item(0))
			End If
			.Add(tstyPeopleList)
		End With
		
		blnNowTyping = False
		cmdPrevious.Enabled = False
		cmdNext.Enabled = False
		                     
		'set drIndex to first row in MainIndex - since that referd to by the dtgNames datagrid
		drIndex = dtIndex.Rows(0)
		AddHandler Me.BindingContext(dtIndex).PositionChanged, AddressOf Index_BindingContext_PositionChanged
	End Sub
	
	Private Sub Index_BindingContext_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		'this event is fired whenever the currency manager (index of the current datarow) changes
		'such a change can occur in various ways and events are raised in the order given below
		'   1. if record selection is done via the datagrid and END, HOME, UP, DOWN or left mouse click,
		'      RowChanged, then CurrentCellChanged2, and lastly ListChanged events occur
		'   2. if record selection is done via the navigation buttons (e.g. cmdNext_Click), ChangeBar events
		'      are triggered, then PositionChanged occurs. In addition, the datarowview object (drv) changes.
		'      However, neither the dataitem (datarow) itself nor the drv.row changes until the ListChanged
		'      event is raised - ie. the current  row has to be saved and rejected BEFORE the ListChanged event
		'   3. if findrecord function is called, the position of the underlying datatable's currencymanager
		'      object changes. triggering the PositionChanged and ListChanged events in the order given below.
		'
		'To avoid repetitive code, the required actions in response to a movement to a different row
		'have just been put in the bind manager's PositionChanged event instead of having to have the same
		'code called by the event procs of each of the three different navigating mechanisms (datagrid,
		'findrecord and navigation button clicks - cmdNext_Click, cmdPrevious_Click events)
		
		If blnIndexLoadInProgress Then Exit Sub
      
		'get drifference w.r.t first row in MainIndex - since that referd to by the dtgNames datagrid
		drIndex = dtIndex.Rows(CType(sender, BindingManagerBase).Position)
		If blnNowTyping Then Exit Sub
		' The flag makes txtName_TextChanged ignore this assignment, so showing the selected name
		' does not search again.
		blnRowSelected = True
		txtName.Text = drIndex.Item("FullName")
		blnRowSelected = False
	End Sub
	
	Private Sub txtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtName.TextChanged
		Dim strToFind As String
		
		' Setting txtName.Text from code raises this event again; these flags stop that text from
		' starting a new search.
		If blnIndexLoadInProgress Or blnFindInProgress Or blnRowSelected Then
			Exit Sub
		Else
			blnNowTyping = True
		End If

		' The filter below is built inside single quotes, so the text is cut at the first
		' apostrophe to keep the literal closed; "O'Brien" searches for "O".
		If InStr(txtName.Text, "'") > 0 Then
			strToFind = Strings.Left(txtName.Text, InStr(txtName.Text, "'") - 1)
		Else
			strToFind = txtName.Text
		End If
		
		FindRecord(strToFind)
		cmdPrevious.Enabled = False
		cmdNext.Enabled = False
		' The grid takes the focus when it moves; typing goes on in the box.
		txtName.Focus()
		blnNowTyping = False
	End Sub
	
	Private Function FindRecord(ByVal strName As String) As Boolean
		Dim strQueryString As String
		Dim strQueryStringBase As String
		Dim SearchClass As clsRowFinder
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		' An empty name leaves the position unchanged and still returns True.
		If Len(strName) > 0 Then
			' Only the first single space is doubled, so "John Smith" is tried as "John  Smith";
			' if that finds nothing, the text as typed is tried next.
			strQueryStringBase = Replace(strName, " ", "  ", 1, 1)
			strQueryString = "FullName LIKE '" & strQueryStringBase & "%'"
			SearchClass = New clsRowFinder
			SearchClass.Table = dtIndex
			SearchClass.IndexCol = "SortColumn"
			SearchClass.SearchString = strQueryString
			lngMatches = SearchClass.FindMatches
			
			If Not lngMatches Is Nothing Then
				Me.BindingContext(dtIndex).Position = lngMatches(0)
				lngCurrFIndex = 0
			Else
				strQueryString = "FullName Like '" & strName & "%'"
				SearchClass.SearchString = strQueryString
				lngMatches = SearchClass.FindMatches
				If Not lngMatches Is Nothing Then
					Me.BindingContext(dtIndex).Position = lngMatches(0)
					lngCurrFIndex = 0
				Else
					Me.Cursor = System.Windows.Forms.Cursors.Default
					FindRecord = False
					Exit Function
				End If
			End If
		End If
		Me.Cursor = System.Windows.Forms.Cursors.Default
		FindRecord = True
	End Function
	
	Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
		Dim strTempToFind As String
		
		strTempToFind = strToFind
		strToFind = InputBox("Type a name or a part of it", "Find Name", strTempToFind)
		' InputBox returns "" on Cancel, so an empty answer keeps the previous search text.
		If strToFind = "" Then
			strToFind = strTempToFind
		Else
			blnFindInProgress = True
			' The leading "%" matches the text anywhere in the name, while typing matches only
			' from the start.
			If FindRecord("%" & Replace(strToFind, "'", "''")) Then
				cmdPrevious.Enabled = False
				' Next is enabled only when more matches follow the first, so cmdNext_Click never
				' steps past UBound(lngMatches).
				If lngCurrFIndex < UBound(lngMatches) Then
					cmdNext.Enabled = True
				Else
					cmdNext.Enabled = False
				End If
			Else
				MsgBox("Sorry, couldn't find a match", vbOKOnly, "No Match")
				cmdPrevious.Enabled = False
				cmdNext.Enabled = False
				Beep()
			End If
			blnFindInProgress = False
		End If
	End Sub
	
	Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		
		blnFindInProgress = True
		lngCurrFIndex = lngCurrFIndex + 1
		' Only reachable while lngCurrFIndex < UBound(lngMatches), which the Enabled state
		' guarantees.
		Me.BindingContext(dtIndex).Position = lngMatches(lngCurrFIndex)
		
		cmdPrevious.Enabled = True
		If lngCurrFIndex < UBound(lngMatches) Then
			cmdNext.Enabled = True
		Else
			cmdNext.Enabled = False
		End If
		
		blnFindInProgress = False
	End Sub
	
	Private Sub cmdPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
		blnFindInProgress = True
		lngCurrFIndex = lngCurrFIndex - 1
		' Previous is enabled only when lngCurrFIndex > 0, so the index stays at or above zero.
		Me.BindingContext(dtIndex).Position = lngMatches(lngCurrFIndex)
		
		cmdNext.Enabled = True
		If lngCurrFIndex > 0 Then
			cmdPrevious.Enabled = True
		Else
			cmdPrevious.Enabled = False
		End If
		blnFindInProgress = False
	End Sub
	
	Sub ReadWebAddrTable()
		dsWebAddr = New System.Data.DataSet
		daWebAddr.Fill(dsWebAddr, "WebAddr")
		dtWebAddr = dsWebAddr.Tables("WebAddr")
		dvWebAddr = dtWebAddr.DefaultView
		' The builder derives the INSERT, UPDATE and DELETE commands from the SELECT command
		' already assigned to daWebAddr.
		cbWebAddr = New System.Data.OleDb.OleDbCommandBuilder(daWebAddr)
	End Sub
	
	Private Sub dtgNames_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgNames.Resize
		Dim ColWidth As Integer
		ColWidth = dtgNames.Width - dtgNames.RowHeaderWidth - 30
		' Resize can fire before the Load handler has added the style.
		If Not dtgNames.TableStyles.Item("index") Is Nothing Then
			With dtgNames.TableStyles.Item("index").GridColumnStyles
				.Item("Id").Width = ColWidth * 0.1
				.Item("FullName").Width = ColWidth * 0.5
				.Item("BIRT_Date").Width = ColWidth * 0.2
				.Item("DEAT_Date").Width = ColWidth * 0.2
			End With
		End If
	End Sub
	
End Class
