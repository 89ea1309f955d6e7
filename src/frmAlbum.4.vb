' Runs the album window's menu commands, sets up the picture grid's columns, handles closing, and
' turns clicks on the thumbnail strip into a selected row. The handlers share form state: the
' current list query strQuery2Run, the album data (dtAlbum, dsAlbumTOC, dvAlbum), the family
' database connection cnnFamily and its file path strFamFilePathName. Every Popup handler here
' just calls the matching Click handler. GEDCOM import records the chosen file in GenInfo, imports
' it, then reloads the list, toolbar and name index in that order. Changing the list query saves
' the old query's column widths before TOCLoad shows the new list.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.Configuration.ConfigurationSettings
Imports Microsoft.VisualBasic.Compatibility


Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one DataGridTableStyle for the "album" table from the first intNumItems2Display
    ''' columns and installs it as the grid's only style. Boolean columns become check-box columns
    ''' and all others become text columns. intNumItems2Display must not exceed the column count, or
    ''' Columns(col) throws.
    ''' </summary>
    Private Sub SetUpTable(ByRef intNumItems2Display As Integer)
        Dim col As Short
        With dtgTOC
            Dim ts1 As DataGridTableStyle
            Dim tb1Column As DataGridBoolColumn
            Dim tb1ColumnTextBox As DataGridTextBoxColumn
            Dim gtscol As GridTableStylesCollection

            ts1 = New DataGridTableStyle
            ' The grid applies a table style only when its MappingName equals the name of the
            ' bound table, so this must stay "album".
            ts1.MappingName = "album"
            ts1.AllowSorting = False
            ' Bold header font built from the style's default header font.
            ts1.HeaderFont = New System.Drawing.Font(ts1.HeaderFont, System.Drawing.FontStyle.Bold)
            ts1.RowHeaderWidth = 25
            ' Only the leading columns are shown: with intNumItems2Display = 3, columns 0, 1 and 2
            ' get styles and the rest are hidden.
            For col = 0 To intNumItems2Display - 1 'col = 0 is the PicID field
                ' The type is read from dtAlbum, but the mapping name comes from dsAlbumTOC's
                ' "album" table at the same index, so both must list their columns in the same
                ' order.
                If dtAlbum.Columns(col).DataType Is Type.GetType("System.Boolean") Then
                    tb1Column = New DataGridBoolColumn
                    ' The caption is used as the mapping name, so a column's caption must equal
                    ' its ColumnName (the ADO.NET default) or the grid will not bind the style to
                    ' it.
                    tb1Column.MappingName = dsAlbumTOC.Tables("album").Columns(col).Caption
                    ' Header text is looked up in colColumnCaptions using the mapping name as the
                    ' key.
                    tb1Column.HeaderText = colColumnCaptions.Item(tb1Column.MappingName)
                    tb1Column.Alignment = HorizontalAlignment.Left 'I don't think this property has any effect
                    ts1.GridColumnStyles.Add(tb1Column)
                Else
                    tb1ColumnTextBox = New DataGridTextBoxColumn
                    tb1ColumnTextBox.MappingName = dsAlbumTOC.Tables("album").Columns(col).Caption
                    tb1ColumnTextBox.HeaderText = colColumnCaptions.Item(tb1ColumnTextBox.MappingName)
                    tb1ColumnTextBox.Alignment = HorizontalAlignment.Left 'I don't think this property has any effect
                    ' Without this, DBNull cells would show the grid's default "(null)" text
                    ' instead of blank.
                    tb1ColumnTextBox.NullText = ""
                    ' Hooks the text box embedded in this column so mouse clicks in an editing
                    ' cell reach TextBoxMouseDownHandler; each call to SetUpTable builds new
                    ' column objects and hooks them again.
                    AddHandler tb1ColumnTextBox.TextBox.MouseDown, AddressOf TextBoxMouseDownHandler
                    ts1.GridColumnStyles.Add(tb1ColumnTextBox)
                End If
            Next col
            gtscol = .TableStyles()
            'this seems to be a recommended way of adding styles, but remove any first (e.g., if there are multiple queries)
            If gtscol.Count = 1 Then
                gtscol.Remove(gtscol(0)) 'remove all existing styles and then repopulate the gridtable
            End If
            gtscol.Add(ts1)
            gtscol = Nothing
        End With 'dtgTOC
    End Sub

    ''' <summary>
    ''' Lets CloseDown veto the close: a False result cancels it, and a True result leaves whatever
    ''' Cancel value the event already had.
    ''' </summary>
    Private Sub frmAlbum_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Cancel As Short = eventArgs.Cancel
        If CloseDown() = False Then
            'implies cancel current operation, don't close under this condition.
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Runs only after the close is final, saving column widths under the name of the query that is
    ''' currently shown.
    ''' </summary>
    Private Sub frmAlbum_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        'save the column widths, if necessary
        Call SaveColumnWidths(strQuery2Run)
    End Sub

    ''' <summary>
    ''' Popup fires when this menu opens, so opening the item does the same thing as clicking it.
    ''' </summary>
    Public Sub mnuAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Popup
        mnuAbout_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        frmAbout.DefInstance.ShowDialog()
    End Sub

    Public Sub mnuAddPicRec_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddPicRec.Popup
        mnuAddPicRec_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuAddPicRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddPicRec.Click
        AddPicRec()
    End Sub

    Public Sub mnIndex_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuIndex.Popup
        mnuIndex_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuIndex.Click
        ' The name index is built lazily: if dtIndex is missing or empty it is built now, and the
        ' index form opens only if that build succeeds.
        If dtIndex Is Nothing OrElse dtIndex.Rows.Count <= 0 Then
            If BuildNameIndex() Then
                VB6.ShowForm(frmIndex4Addr.DefInstance, VB6.FormShowConstants.Modal, Me)
            Else
                MsgBox("The list of names does not exist. It will be generated" & vbCrLf _
                       & "when you import a GEDCOM file.", MsgBoxStyle.Exclamation)
            End If
        Else
            VB6.ShowForm(frmIndex4Addr.DefInstance, VB6.FormShowConstants.Modal, Me)
        End If
    End Sub

    Public Sub mnuDelPicRec_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDelPicRec.Popup
        mnuDelPicRec_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuDelPicRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDelPicRec.Click
        DelPicRec()
    End Sub

    Public Sub mnuEditPicRec_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPicRec.Popup
        mnuEditPicRec_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuEditPicRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPicRec.Click
        EditPicRec()
    End Sub

    Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        ' Close raises Closing, so CloseDown can still cancel the exit.
        Me.Close()
    End Sub

    Public Sub mnuCreateWebPages_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreateWebPages.Popup
        mnuCreateWebPages_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuCreateWebPages_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreateWebPages.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' A new setups dialog is created each time, stored in frmSetupsInst and shown modally with
        ' this form as owner; the wait cursor stays on until it closes.
        frmSetupsInst = New frmSetups
        frmSetupsInst.ShowDialog(Me)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuExportTabletoText_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportTabletoText.Popup
        mnuExportTabletoText_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuExportTabletoText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportTabletoText.Click
        ' A new export dialog is created and shown modally each time.
        Dim frmExportTableAsTextInst As New frmExportTableAsText
        frmExportTableAsTextInst.ShowDialog()
    End Sub

    Public Sub mnuFindPicRec_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindPicRec.Popup
        mnuFindPicRec_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Finds a picture by ID within the current list. For example, typing "42" sets RecNum to 42
    ''' and builds the filter "PicId = 42"; clsRowFinder searches the view's underlying table, and a
    ''' match moves the grid to that row.
    ''' </summary>
    Public Sub mnuFindPicRec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindPicRec.Click
        Dim RecNum As Integer
        Dim arrMatchingRows() As Long
        Dim strID As String

' Retry from the error message jumps back here to prompt again.
RepeatMsg:
        strID = InputBox("Enter an ID and click OK:", "Search by picture ID", "")
        'RecNum is the index in the table and the index is on PicId
        If strID = "" Then Exit Sub 'if the InputBox is cancelled or null is typed, exit the Sub
        ' Only whole numbers within Integer range are accepted. Decimals, exponents and
        ' out-of-range values go to the retry prompt.
        If Not Integer.TryParse(strID, RecNum) Then
            ' A RetryCancel box returns only Retry or Cancel, so these two cases cover every
            ' answer.
            Select Case MsgBox("Please enter an integer number.", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, "Illegal picture ID")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Retry
                    GoTo RepeatMsg
            End Select
        End If
        ' The same filter text is passed to the row finder and, below, to DataTable.Select.
        Dim strSearch As Object = "PicId = " & RecNum
        Dim objRowFinder As New clsRowFinder
        With objRowFinder
            .Table = dvAlbum.Table  'note that .Table is the underlying table of the DataView
            .IndexCol = "PicId"
            .SearchString = strSearch 'It could be only one though since we presume that PicId is a primary key
            arrMatchingRows = .FindMatches
        End With
        ' Nothing means the current query's list has no such ID. Otherwise the matching row's
        ' strActualSortColumn value and RecNum form the key for dvAlbum.Find, which needs the view
        ' sorted on those two columns in that order and returns the row's index within the view,
        ' used as the binding position.
        If arrMatchingRows Is Nothing Then
            MsgBox("This picture list (selected by query '" & strQuery2Run & "') does not contain picture ID " & RecNum & ".", MsgBoxStyle.Exclamation, "No such picture")
        Else
            'move to the matching row in the data view, found by its keys in the view's own sort order
            Me.BindingContext(dvAlbum).Position = dvAlbum.Find(New Object() {dvAlbum.Table.Select(strSearch)(0)(strActualSortColumn), RecNum})
        End If
    End Sub

    Public Sub mnuFileUpload_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileUpload.Popup
        mnuFileUpload_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuFileUpload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileUpload.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' A new upload dialog is shown modally with this form as owner; the cursor is restored
        ' only after it closes.
        Dim InstDialog As New frmUpload
        InstDialog.ShowDialog(Me)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuHelpHelp_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpHelp.Popup
        mnuHelpHelp_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuHelpHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpHelp.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The help page is opened as a local file URL built from strHelpDir.
        Dim strURL As String = "file:///" & strHelpDir & "/default.htm" 'we can always drop the buttons from the web browsers
        Dim WebBrowserInst As New frmWebBrowser
        ' Navigation starts before the browser form is shown.
        WebBrowserInst.webWindow.Navigate(strURL)
        WebBrowserInst.Show()
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuImportGEDCOM_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportGEDCOM.Popup
        mnuImportGEDCOM_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuImportGEDCOM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportGEDCOM.Click
        'The import is done in a separate function because it is also called from other places.
        Call InvokeGedcomImport()

    End Sub
    ''' <summary>
    ''' Lets the user pick a GEDCOM file and imports it into the family file. If GenInfo already
    ''' names a GEDCOM file, the family file is first copied to a backup, and a different file name
    ''' triggers a Yes/No warning. The new file name and import date are written to GenInfo, the
    ''' folder is remembered, and ImportGEDCOM runs. On success, the form shows record counts and
    ''' reloads its data.
    ''' </summary>
    Public Sub InvokeGedcomImport()
        Dim strPreviousGEDCOMfile As String
        Dim strGEDCOMfileBase As String, strGEDCOMfileFull As String
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim dlgOpenFile As New Windows.Forms.OpenFileDialog
        Dim cmdOne As OleDbCommand
        Dim cmdInsertGedFileName As OleDbCommand
        With dlgOpenFile
            .Title = "Select GEDCOM file"
            .Filter = "GEDCOM file (*.ged) | *.ged"
        End With
        ' The last GEDCOM folder is read from the per-user settings under the assembly name; an
        ' empty result leaves the dialog's default folder.
        Dim strPath As String = GetSetting(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name, "GEDCOM", "GedcomPath", "")
        If strPath <> "" Then dlgOpenFile.InitialDirectory = strPath
        ' Cancelling restores the normal cursor before leaving.
        If dlgOpenFile.ShowDialog = DialogResult.Cancel Then
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        cmdOne = New OleDbCommand("SELECT GEDCOMfile FROM GenInfo", cnnFamily)
        ' A null GEDCOMfile means nothing has been imported yet, so the backup and the conflict
        ' check are both skipped.
        If Not (IsDBNull(cmdOne.ExecuteScalar)) Then
            'Backup the family file.
            strPreviousGEDCOMfile = CStr(cmdOne.ExecuteScalar).Trim
            'determine the folder that contains the family file - if it's on the Desktop, this seems to merely return Desktop.
            strGEDCOMfileFull = fsoFileSys.GetParentFolderName(strFamFilePathName) & "\" & _
                fsoFileSys.GetBaseName(strFamFilePathName) & ".ffb"
            ' The backup path is the family file's folder and base name with ".ffb": for example,
            ' C:\Fam\smith.fff gives C:\Fam\smith.ffb.
            MessageBox.Show("You are going to rewrite the genealogical information in your family file, " & vbNewLine & vbNewLine & _
                strFamFilePathName & vbNewLine & vbNewLine & _
                "Therefore FamiliaBuilder will now create a backup family file, " & vbNewLine & vbNewLine & _
                strGEDCOMfileFull & vbNewLine & vbNewLine & _
                "If in the future you will want to use this backup file, you will have to change its extension to """ & ".fff" & """.", _
                "Creating Backup Family File", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Repaints the area the message box covered and sets the wait cursor again before the
            ' blocking file copy.
            Me.Refresh()
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Overwrite is True, so an older backup with the same name is replaced.
            fsoFileSys.CopyFile(strFamFilePathName, strGEDCOMfileFull, True)
            'This section is probably no necessary in the thesis because you deal with only one GEDCOM file.
            If strPreviousGEDCOMfile <> dlgOpenFile.FileName Then
                ' The stored and newly chosen names are compared as plain strings. No is the
                ' default button, and answering No leaves the import undone, although the backup
                ' has already been made.
                If Windows.Forms.MessageBox.Show("You are going to import GEDCOM file:" & vbNewLine & vbNewLine & _
                    dlgOpenFile.FileName & "." & vbNewLine & vbNewLine & _
                    "The current family file already contains information from the following GEDCOM file:" _
                    & vbNewLine & vbNewLine & strPreviousGEDCOMfile & "." & vbNewLine & vbNewLine & _
                    "If the new GEDCOM file contains a different family, you may get unpredicatable results. " & _
                    "We recommend that you import this GEDCOM file into a new family file. " & _
                    "To do so, click No and go to File > New Family File. " & vbNewLine & _
                    vbNewLine & "Press Yes to continue the import, No to quit the import.", _
                    "Potential GEDCOM File Conflict", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) _
                            = Windows.Forms.DialogResult.No Then
                    Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If
        End If
        strGEDCOMfileBase = dlgOpenFile.FileName
        ' The UPDATE has no WHERE clause, so every GenInfo row gets the new values. OleDb binds
        ' parameters by position, so the Add calls must stay in the same order as the
        ' placeholders.
        Dim strSQLstring As String = "UPDATE GenInfo SET GEDCOMfile = @GEDCOMfile, ImportDate = @ImportDate"
        cmdInsertGedFileName = New OleDbCommand(strSQLstring, cnnFamily)
        cmdInsertGedFileName.Parameters.Add("@GEDCOMfile", strGEDCOMfileBase)
        ' The import date is stored as text joining the current date and time in the current
        ' culture's format.
        cmdInsertGedFileName.Parameters.Add("@ImportDate", Today & " " & TimeOfDay)
        ' This is written before ImportGEDCOM runs, so GenInfo names the new file even if the
        ' import returns False.
        cmdInsertGedFileName.ExecuteNonQuery()
        'record the fact that the same default path is being used
        strPath = fsoFileSys.GetParentFolderName(strGEDCOMfileBase)
        ' Saves the chosen file's folder so the next import dialog opens there.
        SaveSetting(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name, "GEDCOM", "GedcomPath", strPath)
        ' On success, four COUNT(*) queries supply the summary; each Object result is converted
        ' implicitly to Integer, which Option Strict Off allows.
        If ImportGEDCOM(strGEDCOMfileBase) Then
            Dim cmdCountRecs As New OleDbCommand("SELECT COUNT(*) FROM Indi", cnnFamily)
            Dim intFamCount As Integer
            Dim intIndiCount As Integer = cmdCountRecs.ExecuteScalar
            cmdCountRecs = New OleDbCommand("SELECT COUNT(*) FROM Fam", cnnFamily)
            intFamCount = cmdCountRecs.ExecuteScalar
            cmdCountRecs = New OleDbCommand("SELECT COUNT(*) FROM Notes", cnnFamily)
            Dim intNotesCount As Integer = cmdCountRecs.ExecuteScalar
            cmdCountRecs = New OleDbCommand("SELECT COUNT(*) FROM Source", cnnFamily)
            Dim intSourceCount As Integer = cmdCountRecs.ExecuteScalar
            MessageBox.Show("Your GEDCOM file was successfully imported. It contained " & intIndiCount & " individuals, " & _
                intFamCount & " families, " & intNotesCount & " notes and " & intSourceCount & " sources.", _
                "GEDCOM Imported!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reloading the list and toolbar makes the form show the newly imported data; the
            ' name index is generated again from the new people.
            TOCLoad()
            SetToolbar()
            BuildNameIndex()
        End If
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuProperties_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProperties.Popup
        mnuProperties_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Fills a properties dialog with the family file's path, size and dates, GEDCOM import details
    ''' with individual and family counts, and the picture count. Fields are left blank when no
    ''' family file path is set or nothing has been imported.
    ''' </summary>
    Public Sub mnuProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProperties.Click
        Dim SourceFile As Scripting.File
        Dim PropDialog As New frmProperties
        If strFamFilePathName <> "" Then
            PropDialog.txtFilename.Text = strFamFilePathName
            SourceFile = fsoFileSys.GetFile(strFamFilePathName)
            ' Size / 1024 is floating-point division, so a 1536-byte file shows as 1.5.
            PropDialog.txtFileSize.Text = SourceFile.Size / 1024      'convert to kbytes
            PropDialog.txtDateCreated.Text = SourceFile.DateCreated
            PropDialog.txtDateModified.Text = SourceFile.DateLastModified
        Else
            PropDialog.txtFilename.Text = ""
            PropDialog.txtFileSize.Text = ""
            PropDialog.txtDateCreated.Text = ""
            PropDialog.txtDateModified.Text = ""
        End If
        'Determine if GEDCOM file has been imported and if so, if any info is available
        Dim strSQL As String
        Dim cmdGEDCOMinfo As OleDbCommand, cmdCount As OleDbCommand, drinfoSet As Data.OleDb.OleDbDataReader
        strSQL = "SELECT GEDCOMFile, ImportDate as ImportDate FROM GenInfo"
        cmdGEDCOMinfo = New OleDbCommand(strSQL, cnnFamily)
        drinfoSet = cmdGEDCOMinfo.ExecuteReader
        ' Reads only the first GenInfo row. The reader is closed in both branches before any other
        ' command runs, because the connection cannot run another command while a reader is open
        ' on it.
        drinfoSet.Read()
        If Not (IsDBNull(drinfoSet.Item("GEDCOMfile"))) Then
            PropDialog.txtGEDCOMFilename.Text = drinfoSet.Item("GEDCOMfile")
            ' "N/A" appears only when a GEDCOM file name exists but no import date is recorded.
            If IsDBNull(drinfoSet.Item("ImportDate")) Then
                PropDialog.txtDateImported.Text = "N/A"
            Else
                PropDialog.txtDateImported.Text = drinfoSet.Item("ImportDate")
            End If
            drinfoSet.Close()
            'Determine the number of records imported from GEDCOM into the Info tabale
            strSQL = "SELECT COUNT(*) AS IndiCount FROM Indi"
            cmdCount = New OleDbCommand(strSQL, cnnFamily)
            PropDialog.txtIndiCount.Text = cmdCount.ExecuteScalar
            strSQL = "SELECT COUNT(*) AS FamCount FROM Fam"
            cmdCount = New OleDbCommand(strSQL, cnnFamily)
            PropDialog.txtFamCount.Text = cmdCount.ExecuteScalar
        Else
            drinfoSet.Close()
            PropDialog.txtGEDCOMFilename.Text = ""
            PropDialog.txtDateImported.Text = ""
            PropDialog.txtIndiCount.Text = ""
            PropDialog.txtFamCount.Text = ""
        End If
        'get pic count
        strSQL = "SELECT COUNT(*) AS PicCount FROM AlbumTOC"
        cmdCount = New OleDbCommand(strSQL, cnnFamily)
        ' The count comes back as an Object and is shown as text after the DBNull check.
        Dim strResult As Object = cmdCount.ExecuteScalar
        If Not (IsDBNull(strResult)) Then
            PropDialog.txtPicCount.Text = strResult
        Else
            PropDialog.txtPicCount.Text = ""
        End If
        PropDialog.ShowDialog()
    End Sub

    Public Sub mnuSaveFamilyFileAs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveFamilyFileAs.Popup
        mnuSaveFamilyFileAs_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Copies the family file to a path the user picks. Finally restores the cursor whether the
    ''' copy succeeds, is cancelled or throws, and any exception is reported in a message box.
    ''' </summary>
    Public Sub mnuSaveFamilyFileAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveFamilyFileAs.Click
        'copy the family file as a snapshot non-overwriteable file
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            Dim dlgInstVariable As New SaveFileDialog
            With dlgInstVariable
                .Title = "Save Family File As"
                .Filter = "FamiliaBuilder Family File (*.fff) | *.fff"
            End With
            If dlgInstVariable.ShowDialog = DialogResult.OK Then
                ' Lets the form repaint after the dialog closes, before File.Copy blocks.
                System.Windows.Forms.Application.DoEvents()
                File.Copy(strFamFilePathName, dlgInstVariable.FileName, True) 'the True means that the file will be overwritten if it exists
            End If
            ' Exit Try jumps straight to Finally.
            Exit Try
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub mnuViewMyWebPages_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewMyWebPages.Popup
        mnuViewMyWebPages_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuViewMyWebPages_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewMyWebPages.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Declared as Object, so ShowDialog is late-bound, which Option Strict Off allows.
        Dim SelectSetupInst As Object = New frmSelectSetup4Browser
        SelectSetupInst.ShowDialog(Me)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuPicListQueries_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPicListQueries.Popup
        mnuPicListQueries_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Runs the query picker, which shares strQuery2Run with this form. After the dialog, a
    ''' non-empty strQuery2Run saves the old query's widths and reloads the list; an empty one
    ''' restores the cached query without reloading.
    ''' </summary>
    Public Sub mnuPicListQueries_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPicListQueries.Click
        'check if the default query is recorded in the registry for the queries
        'CACHE THE CURRENT QUERY: If the user cancels the query by clicking Cancel on the dialog, we should run the current query
        'rather than the default one, whatever that is.
        Dim strPreviousQuery As String
        If strQuery2Run = "" Then
            ' On first use, the default query is read from the per-user settings.
            strQuery2Run = GetSetting(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name, "PicListQueries", "DefaultPicListQuery", "")
        End If
        strPreviousQuery = strQuery2Run 'cache the current active query
        frmQueriesInst = New frmQueries
        frmQueriesInst.ShowDialog()
        If strQuery2Run <> "" Then  'that is, if it has been changed (otherwise there is no need to re-display the same TOC as previously)
            ' Widths are saved under the previous query's name before TOCLoad, so each query keeps
            ' its own column widths.
            SaveColumnWidths(strPreviousQuery) 'save the column widths if necessary
            TOCLoad()   'load the new toc
        Else 'retain the active query
            strQuery2Run = strPreviousQuery
        End If
        'switch back to the main cursor
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub mnuPicListThumbView_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPicListThumbView.Popup
        mnuPicListThumbView_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuPicListThumbView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPicListThumbView.Click
        ' The menu's Checked state records the current view, and the toolbar button is kept pushed
        ' in step with it.
        If Not mnuPicListThumbView.Checked Then 'you're currently in the table view and you want to switch to the thumbnail view
            picTGallery.Visible = True
            dtgTOC.Visible = False
            mnuPicListThumbView.Checked = True
            tbbToggleThumbs.Pushed = True
        Else
            picTGallery.Visible = False
            dtgTOC.Visible = True
            mnuPicListThumbView.Checked = False
            tbbToggleThumbs.Pushed = False
        End If
    End Sub

    ''' <summary>
    ''' DoubleClick follows MouseDown, which sets blnThumbSelected only when the click landed on a
    ''' thumbnail, so a double-click on empty space does nothing.
    ''' </summary>
    Private Sub picSlice_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picSlice.DoubleClick
        If blnThumbSelected Then
            EditPicRec()
        End If
    End Sub

    ''' <summary>
    ''' Maps a click on the thumbnail strip to a row of dvAlbum using 90-pixel cells. With
    ''' intThumbsInRow = 4, a click at x=200, y=100 gives row Int(100/90)=1 and column
    ''' Int(200/90)=2, so the index is 1*4+2=6.
    ''' </summary>
    Private Sub picSlice_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
    Handles picSlice.MouseDown
        ' Integer division maps MouseButtons.Left, Right and Middle to 1, 2 and 4, and the next
        ' line maps Shift, Control and Alt to 1, 2 and 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim intSelRec As Short
        ' Cleared first so that a click outside any thumbnail leaves nothing selected for a later
        ' double-click.
        blnThumbSelected = False
        intSelRec = Int(y / 90) * intThumbsInRow + Int(x / 90)
        ' With 10 rows and 4 per row, a click in the third row's fourth cell gives index 11 ≥ 10
        ' and is ignored, as is any click right of the last column.
        If x >= 90 * intThumbsInRow OrElse intSelRec >= dvAlbum.Count Then  'the click is to the right of the last image in the row or below the last image
            Exit Sub
        End If
        intThumbIndex = intSelRec
        blnThumbBrowsing = True 'won't de-sort
        'UNDOCUMENTED: .position is a of dtAlbumTOC binding context
        Me.BindingContext(dvAlbum).Position = intThumbIndex
        blnThumbBrowsing = False
        blnThumbSelected = True
    End Sub

End Class
