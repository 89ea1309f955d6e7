' Opens a family database, loads its picture list into the album form, and drives startup and the
' File menu. frmAlbum_Load tries a path from the command line first, then the last family file
' saved in settings, and otherwise shows the open-album dialog. Every route calls OpenDB (or
' CreateDB for a new file) and then TOCLoad, which needs cnnFamily already open. TOCLoad picks a
' saved picture-list query, fills the album table, binds the grid and shows the current record.
' Methods share form-level state such as cnnFamily, strQuery2Run, strFamFilePathName, blnAlbumOpen
' and dtIndex, and the saved settings change only after a load succeeds.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once the album list is filled, bound to dtgTOC and displayed. It returns False
    ''' if the user cancels after a database error, or after any other exception during the fill.
    ''' The picture-list query comes from strQuery2Run, or from the saved default when strQuery2Run
    ''' is empty, or from the first query by name when neither matches.
    ''' </summary>
    Private Function TOCLoad() As Boolean

        Dim strSQL As String

        ' An empty result from settings leaves strQuery2Run empty, so the filter below matches
        ' nothing and the first query row is used.
        If strQuery2Run = "" Then
            strQuery2Run = GetSetting(Reflection.Assembly.GetExecutingAssembly().GetName().Name, "PicListQueries", "DefaultPicListQuery", "")
        End If

        strSQL = "SELECT * FROM PicListQueries ORDER BY QueryName"

        'Open the PicListQueries recordset
        dsPicListQuery = New DataSet
        daPicListQuery = New OleDb.OleDbDataAdapter
        Dim cmdPicListQuery As New OleDb.OleDbCommand(strSQL, cnnFamily)
        daPicListQuery.SelectCommand = cmdPicListQuery
        daPicListQuery.Fill(dsPicListQuery, "piclistqueries")
        ' The command builder lets daPicListQuery generate insert, update and delete commands for
        ' this table from the SELECT.
        cbPicListQuery = New OleDb.OleDbCommandBuilder(daPicListQuery)
        dtPicListQuery = dsPicListQuery.Tables("piclistqueries")
        dvPicListQuery = dtPicListQuery.DefaultView

        'Put the last PicListQuery or strQuery2Run in drvPicListQuery
        Dim dvPicListQueryTemp As New DataView
        dvPicListQueryTemp.Table = dtPicListQuery
        ' Single quotes are doubled so a name such as O'Hara becomes 'O''Hara' and stays one
        ' literal in the filter expression; both sides are trimmed, so padding in stored names
        ' does not stop a match.
        dvPicListQueryTemp.RowFilter = "Trim(QueryName) = '" & Replace(strQuery2Run, "'", "''") & "'"

        If dvPicListQueryTemp.Count > 0 Then
            drvPicListQuery = dvPicListQueryTemp.Item(0)
            ' The trimmed name is written back into the row, so later reads of QueryName get no
            ' padding.
            drvPicListQuery("QueryName") = drvPicListQuery("QueryName").ToString.Trim
        Else
            ' No match falls back to the first row of the view, which the SQL orders by QueryName;
            ' this branch requires PicListQueries to hold at least one row.
            drvPicListQuery = dvPicListQuery.Item(0)
            drvPicListQuery("QueryName") = drvPicListQuery("QueryName").ToString.Trim
            ' strQuery2Run is updated so the frame caption and the saved default name the query
            ' actually used.
            strQuery2Run = drvPicListQuery("QueryName").ToString.Trim
        End If

        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After querying PicListQueries)")

        ' The loop below runs whatever strSQL holds after BuildQuery returns, filling the "album"
        ' table.
        BuildQuery(drvPicListQuery, strSQL, intNumItems2Display)

        'Flag used by function FillThumbGallery.
        blnThumbsLoaded = False
        ' Each pass builds a new DataSet and adapter, so a Retry starts from empty objects. An
        ' InvalidOperationException is swallowed and execution leaves the loop with what was
        ' filled.
        Do
            Try
                dsAlbumTOC = New DataSet
                daAlbumTOC = New OleDb.OleDbDataAdapter
                Dim cmdAlbumTOC As New OleDb.OleDbCommand(strSQL, cnnFamily)
                daAlbumTOC.SelectCommand = cmdAlbumTOC
                daAlbumTOC.Fill(dsAlbumTOC, "album")
            Catch E As InvalidOperationException
            Catch exData As OleDb.OleDbException
                Dim intUserReply As Integer
                ' Retry returns to the top of the loop and runs the query again. Cancel returns
                ' False and leaves the previous album binding untouched.
                intUserReply = MessageBox.Show(exData.Message, "Can't open the family file", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                If intUserReply = DialogResult.Retry Then
                    Continue Do
                Else
                    TOCLoad = False
                    Exit Function
                End If
            Catch exOther As Exception
                MessageBox.Show(exOther.Message)
                TOCLoad = False
                Exit Function
            End Try
            Exit Do
        Loop

        cbAlbum = New OleDb.OleDbCommandBuilder(daAlbumTOC)
        dtAlbum = dsAlbumTOC.Tables("album")
        dvAlbum = dtAlbum.DefaultView
        ' The grid is read-only, so the view offers no new row: on an empty list Mono's DataGrid
        ' would start an edit of that row and fail to end it when the focus leaves the grid.
        dvAlbum.AllowNew = False
        ' strActualSortColumn records the column the view is now sorted on, kept in step with
        ' dvAlbum.Sort.
        dvAlbum.Sort = "PicId ASC, PicId"
        strActualSortColumn = "PicId"

        ' Moving the grid's current row raises PositionChanged on dvAlbum's currency manager,
        ' which runs Album_BindingContext_PositionChanged.
        AddHandler BindingContext.Item(dvAlbum).PositionChanged, AddressOf Album_BindingContext_PositionChanged
        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After creating dsAlbumTOC):")

        ' Set before the gallery and grid are built; frmAlbum_Load checks this flag to decide
        ' whether to fall back to the last saved file.
        blnAlbumOpen = True

        FillThumbGallery()
        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After call to FillThumbGallery):")

        SetUpTable(intNumItems2Display)
        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After SetUpTable):")

        ' The grid is bound only after SetUpTable has set it up for intNumItems2Display.
        dtgTOC.DataSource = dvAlbum
        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After setting dtgTOC):")

        SetColumnWidths(strQuery2Run, intNumItems2Display)

        ' Shows whichever record the currency manager is on right after binding.
        DisplayPicRec(BindingContext.Item(dvAlbum).Position)

        EnableUpperHalf()
        tsoLogFile.WriteLine(Now & " In frmAlbum: TOCLoad(After EnableUpperHalf):")

        fraTOC.Text = "Picture List - [" & strQuery2Run & "]"

        ' Reached only when the load succeeded, so a failed load never becomes the saved default
        ' query.
        SaveSetting(Reflection.Assembly.GetExecutingAssembly().GetName().Name, "PicListQueries", "DefaultPicListQuery", strQuery2Run)

        TOCLoad = True

    End Function

    Private Sub frmAlbum_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim strDirPath As String
        Dim strFileName As String

        Dim lngIndex As Integer

        ' The form stays hidden while the splash shows; DoEvents lets the splash paint before the
        ' slow database work starts.
        Me.Visible = False

        Dim frmSplash As New frmSplash
        frmSplash.Show()

        Application.DoEvents()

        Dim StartTime As DateTime = Now

        blnThumbsLoaded = False
        blnThumbBrowsing = False

        ' The window fills 99% of the primary screen, anchored at the top-left corner.
        Me.Height = 0.99 * Screen.PrimaryScreen.Bounds.Height
        Me.Width = 0.99 * Screen.PrimaryScreen.Bounds.Width
        Me.Left = 0
        Me.Top = 0

        ' Each entry maps a column name (the key) to the caption shown for it.
        colColumnCaptions.Add("ID", "PicId", Nothing, Nothing)
        colColumnCaptions.Add("File Type", "FileType", Nothing, Nothing)
        colColumnCaptions.Add("Date", "PictureDate", Nothing, Nothing)
        colColumnCaptions.Add("Place", "Place", Nothing, Nothing)
        colColumnCaptions.Add("Title", "Title", Nothing, Nothing)
        colColumnCaptions.Add("Original File Name", "PicFilename", Nothing, Nothing)
        colColumnCaptions.Add("Category", "Category", Nothing, Nothing)
        colColumnCaptions.Add("Modified", "ModificationDate", Nothing, Nothing)
        colColumnCaptions.Add("Names Left of Picture", "NamesLeft", Nothing, Nothing)
        colColumnCaptions.Add("Rectangle Tool", "Rectangle", Nothing, Nothing)

        strCodepage = CStr(System.Text.Encoding.Default.CodePage)
        blnAlbumOpen = False

        lngOrigPointerHeight = 37
        lngOrigPointerWidth = 29

        blnDragStarted = False

        ' The file-record control fills the form with input turned off until a record is edited.
        frCurrFile = New ctrFileRecord
        Me.Controls.Add(frCurrFile)
        'Set the location
        frCurrFile.Location = New Point(0, splHoriz.Top + splHoriz.Height + 2)
        frCurrFile.Dock = DockStyle.Fill
        frCurrFile.InputEnabled = False
        frCurrFile.BringToFront()

        ' check if a path was supplied to open (under Vista)
        Dim args() As String = Environment.GetCommandLineArgs()
        ' args(0) is the program path, so the loop joins the rest, each with a leading space. With
        ' args "C:\My" and "Docs\a.fff", the string becomes " C:\My Docs\a.fff".
        On Error Resume Next

        For lngIndex = 1 To UBound(args)
            strFamFilePathName = strFamFilePathName & " " & args(lngIndex)
        Next lngIndex

        ' Err.Number is read before On Error GoTo 0, which clears it.
        Dim blnArgsBuilt As Boolean = (Err.Number = 0)
        On Error GoTo 0

        If blnArgsBuilt And Not strFamFilePathName = "" Then
            ' Only the first space is removed (start 1, count 1), giving "C:\My Docs\a.fff". The
            ' spaces inside the path survive, and quotes around the path are then removed.
            strFamFilePathName = Replace(strFamFilePathName, " ", "", 1, 1)
            strFamFilePathName = Replace(strFamFilePathName, ControlChars.Quote, "")
            If OpenDB(strFamFilePathName) Then
                If TOCLoad() Then
                    ParsePathName(strFamFilePathName, strDirPath, strFileName)
                    Me.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & strFileName
                End If
            End If

            'Display the splash screen for minimum 3 seconds
            Dim lngMinNumOfSeconds As Double = 3
            ' Pause gets the time left in the minimum; with 1.2 seconds already elapsed it
            ' receives 1.8.
            Pause(lngMinNumOfSeconds - (Now.Subtract(StartTime).TotalSeconds))
            frmSplash.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default ' Set cursor as default arrow
        End If

        ' Also runs when a command-line path failed to open or load, since blnAlbumOpen is still
        ' False then.
        If Not blnAlbumOpen Then
            strFamFilePathName = GetSetting(Reflection.Assembly.GetExecutingAssembly().GetName().Name, "OpenCreateFamFile", "LastFamilyFile", "")
            If strFamFilePathName <> "" Then
                If OpenDB(strFamFilePathName) Then
                    If TOCLoad() Then
                        ParsePathName(strFamFilePathName, strDirPath, strFileName)
                        Me.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & strFileName
                        'Display the splash screen for minimum 3 seconds
                        Dim lngMinNumOfSeconds As Double = 3
                        Pause(lngMinNumOfSeconds - (Now.Subtract(StartTime).TotalSeconds))
                        frmSplash.Close()
                        System.Windows.Forms.Cursor.Current = Cursors.Default ' Set cursor as default arrow
                    Else
                        ' The list failed to load, so the upper half is enabled before the user is
                        ' asked to pick another file.
                        EnableUpperHalf()
                        'Display the splash screen for minimum 3 seconds
                        Dim lngMinNumOfSeconds As Double = 3
                        Pause(lngMinNumOfSeconds - (Now.Subtract(StartTime).TotalSeconds))
                        frmSplash.Close()

                        Dim frmOpenAlbum As New frmOpenAlbumDialog
                        If frmOpenAlbum.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                            ' BeginInvoke queues Close so the form closes after Load has returned,
                            ' rather than during it.
                            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close)) 'Close this instance of FamiliaBuilder once it has loaded
                        End If
                    End If
                Else
                    EnableUpperHalf()
                    'Display the splash screen for minimum 3 seconds
                    Dim lngMinNumOfSeconds As Double = 3
                    Pause(lngMinNumOfSeconds - (Now.Subtract(StartTime).TotalSeconds))
                    frmSplash.Close()

                    Dim frmOpenAlbum As New frmOpenAlbumDialog
                    If frmOpenAlbum.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close)) 'Close this instance of FamiliaBuilder once it has loaded
                    End If
                End If
            Else
                EnableUpperHalf()
                'Display the splash screen for minimum 3 seconds
                Dim lngMinNumOfSeconds As Double = 3
                Pause(lngMinNumOfSeconds - (Now.Subtract(StartTime).TotalSeconds))
                frmSplash.Close()

                Dim frmOpenAlbum As New frmOpenAlbumDialog
                If frmOpenAlbum.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close)) 'Close this instance of FamiliaBuilder once it has loaded
                End If
            End If
        End If
        Me.Visible = True
        ' Cleared last, after the form becomes visible, whichever branch ran.
        blnLoadingForm = False

    End Sub

    ''' <summary>
    ''' Opening the menu runs the same action as clicking it.
    ''' </summary>
    Public Sub mnuFileNew_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileNew.Popup
        mnuFileNew_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileNew.Click
        CreateNewFamilyFile()
    End Sub

    Public Sub mnuFileOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Popup
        mnuFileOpen_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
        OpenAlbum()
    End Sub

    Public Sub CreateNewFamilyFile()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' An open dialog with CheckFileExists off lets the user type a name for a file that does
        ' not exist yet.
        dlgNewFile = New OpenFileDialog
        dlgNewFile.Title = "Create New Family File"
        dlgNewFile.Filter = "FamiliaBuilder Family File (*.fff) | *.fff"

        dlgNewFile.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        dlgNewFile.CheckFileExists = False

        Dim choice As Windows.Forms.DialogResult
        choice = dlgNewFile.ShowDialog
        If choice = DialogResult.OK Then
            strFamFilePathName = dlgNewFile.FileName
            Dim fil As New System.IO.FileInfo(strFamFilePathName)
            ' The window title and the last-file setting change only after the new file was
            ' created and its picture list loaded.
            If CreateDB(strFamFilePathName) Then
                Dim blnListLoaded As Boolean = TOCLoad()
                ' The index table is cleared after the load attempt, whether or not the list
                ' loaded.
                dtIndex = Nothing
                If blnListLoaded Then
                    Me.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & fil.Name
                    SaveSetting(Reflection.Assembly.GetExecutingAssembly().GetName().Name, "OpenCreateFamFile", "LastFamilyFile", strFamFilePathName)
                    MessageBox.Show("Congratulations! You have just created a new family file. Now you can import a GEDCOM file by selecting Individuals > Import GEDCOM file." & ControlChars.NewLine & ControlChars.NewLine & "You can also use Pictures/Other Files > Add File to add pictures, audio/video clips and other files.", "New Family File Created!")
                End If
            End If

        End If

        ' The default cursor comes back on every path, including Cancel.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Public Sub OpenAlbum()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        dlgFileOpenCreate.Title = "Open Existing Family File"
        dlgFileOpenCreate.Filter = "FamiliaBuilder Family File (*.fff) | *.fff"

        Dim choice As Windows.Forms.DialogResult
        Dim blnOpenSuccessful As Boolean

        ' On Cancel, or when OpenDB or TOCLoad fails, the title, dtIndex, the people form and the
        ' saved last file are all left unchanged.
        choice = dlgFileOpenCreate.ShowDialog
        If choice = DialogResult.OK Then
            strFamFilePathName = dlgFileOpenCreate.FileName
            Dim fil As New System.IO.FileInfo(strFamFilePathName)
            blnOpenSuccessful = OpenDB(strFamFilePathName)
            If blnOpenSuccessful Then
                blnOpenSuccessful = TOCLoad()
                If blnOpenSuccessful Then
                    Me.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & fil.Name
                    dtIndex = Nothing
                    ' The people form is closed each time a different file opens successfully
                    ' here.
                    frmPeople.DefInstance.Close()
                    SaveSetting(Reflection.Assembly.GetExecutingAssembly().GetName().Name, "OpenCreateFamFile", "LastFamilyFile", strFamFilePathName)
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default


    End Sub

    Public Sub LoadPersonList(ByVal strPicId As String)

        ' The ? placeholder is positional in OleDb, so the value added below binds by order, not
        ' by name. Rows come back ordered by NameNo, with the name and rectangle fields trimmed.
        Dim strSQL As String = "SELECT Trim(Pic2Person.Name) AS Name, PersId, PicId, Trim(Pic2Person.X) AS X, Trim(Pic2Person.Y) AS Y, Trim(Pic2Person.Width) AS Width, Trim(Pic2Person.Height) AS Height, RecId, NameNo, Frame FROM Pic2Person WHERE PicId = ? ORDER BY NameNo"

        dsNamesInPicture = New DataSet
        Dim cmdNamesInPicture As New OleDb.OleDbCommand(strSQL, cnnFamily)
        cmdNamesInPicture.Parameters.AddWithValue("PicId", strPicId)
        daNamesInPicture = New OleDb.OleDbDataAdapter
        daNamesInPicture.SelectCommand = cmdNamesInPicture
        daNamesInPicture.Fill(dsNamesInPicture, "namesinpic")

        dtNamesInPicture = dsNamesInPicture.Tables("namesinpic")

        ' The new table replaces the control's names list, so each call shows only the people in
        ' the given picture.
        frCurrFile.NamesInPicture = dtNamesInPicture

    End Sub

    Public Function OpenTestDB() As Boolean

        On Error GoTo errhandler

        ' The test file sits in testdb beside the folder GetPath returns; its backup has
        ' ".original" appended, e.g. felinity.fff.original.
        strFamFilePathName = GetPath() & "\..\testdb\felinity.fff"
        Dim strBackupFilePath As String
        Dim strMsg As String

        strBackupFilePath = strFamFilePathName & ".original"

        If fsoFileSys.FileExists(strFamFilePathName) Then
            Dim message As String
            message = "You are going to open the test family file," & ControlChars.NewLine _
            & ControlChars.NewLine & strFamFilePathName & ". " & ControlChars.NewLine _
            & ControlChars.NewLine & "You may modify it at your will, because FamiliaBuilder" _
            & " keeps a backup of this file," & ControlChars.NewLine & ControlChars.NewLine & strBackupFilePath _
            & ". " & ControlChars.NewLine _
            & ControlChars.NewLine & "If, in the future, you will want to discard your changes," _
            & " make a copy of that backup file and name it 'felinity.fff'."

            MessageBox.Show(message, "Opening test file", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If OpenDB(strFamFilePathName) Then
                If TOCLoad() Then
                    ' The title here shows the full path, while the other open routes show only
                    ' the file name.
                    Me.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name & " - " & strFamFilePathName
                    SetToolbar()
                    OpenTestDB = True
                Else
                    OpenTestDB = False
                End If
            Else
                OpenTestDB = False
            End If
        Else
            MsgBox("Couldn't find test family file " & strFamFilePathName & ".", MsgBoxStyle.Exclamation)
            OpenTestDB = False
        End If

        Exit Function

errhandler:
        ' Errors in the branches not named here show their description and return the default
        ' False; error 3078 gets a message saying the file is not a photo album.
        Select Case Err.Number
            Case 32755
                Exit Function
            Case 3078
                strMsg = "The file " & strFamFilePathName & " is not a photo album.  Please select a valid photo album."
                MsgBox(strMsg, MsgBoxStyle.Exclamation)
                OpenTestDB = False
                Exit Function
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
        End Select

    End Function

End Class
