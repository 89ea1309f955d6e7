''' <summary>
''' Web > SmartUpload: sends the web pages of a setup (its WebSiteInfo.WebPageFolder) to an FTP
''' server. The server's listing, read line by line with clsFileProp, is compared with the folder
''' and only new or changed files are sent. Server, user and remote folder are kept with SaveSetting.
''' </summary>
Friend Class frmUpload
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Bound to the WebSiteInfo rows: the list shows each setup name and SelectedValue gives its
    ''' web page folder.
    ''' </summary>
    Public WithEvents cboSetups As System.Windows.Forms.ComboBox
    Public WithEvents txtServer As System.Windows.Forms.TextBox
    Public WithEvents txtUser As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Only server, user and remote folder are saved, so the password is typed for each session.
    ''' </summary>
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents txtRemoteFolder As System.Windows.Forms.TextBox
    Public WithEvents lbxReport As System.Windows.Forms.ListBox
    Public WithEvents cmdUpload As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblCaption As System.Windows.Forms.Label
        Dim intIndex As Integer
        Me.cboSetups = New System.Windows.Forms.ComboBox
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtRemoteFolder = New System.Windows.Forms.TextBox
        Me.lbxReport = New System.Windows.Forms.ListBox
        Me.cmdUpload = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cboSetups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPassword.PasswordChar = "*"c
        intIndex = 0
        For Each ctlField As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.cboSetups, Me.txtServer, Me.txtUser, Me.txtPassword, Me.txtRemoteFolder}
            lblCaption = New System.Windows.Forms.Label
            lblCaption.Text = New String() {"Setup", "FTP server", "User", "Password", "Remote folder"}(intIndex)
            lblCaption.SetBounds(12, 15 + 28 * intIndex, 90, 16)
            ctlField.SetBounds(108, 12 + 28 * intIndex, 258, 21)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {lblCaption, ctlField})
            intIndex += 1
        Next
        Me.lbxReport.SetBounds(12, 152, 354, 160)
        Me.cmdUpload.SetBounds(192, 324, 84, 25)
        Me.cmdUpload.Text = "Upload"
        Me.cmdCancel.SetBounds(282, 324, 84, 25)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbxReport, Me.cmdUpload, Me.cmdCancel})
        Me.AcceptButton = Me.cmdUpload
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(378, 361)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SmartUpload"
    End Sub
#End Region

#Region "Events"
    Private Sub frmUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strAppName As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name
        Dim dsSetups As New DataSet
        Dim daSetups As New OleDb.OleDbDataAdapter
        Dim dtSetups As DataTable

        ' Trim in the query keeps padding out of the shown names and the folder path that
        ' Directory.Exists checks.
        daSetups.SelectCommand = New OleDb.OleDbCommand("SELECT Trim(SetupName) AS SetupName, Trim(WebPageFolder) AS WebPageFolder FROM WebSiteInfo ORDER BY SetupName ASC", cnnFamily)
        daSetups.Fill(dsSetups, "websiteinfo")
        dtSetups = dsSetups.Tables("websiteinfo")
        cboSetups.DisplayMember = "SetupName"
        cboSetups.ValueMember = "WebPageFolder"
        cboSetups.DataSource = dtSetups
        ' With no setups Upload stays disabled, so cmdUpload_Click always has a selected folder.
        cmdUpload.Enabled = dtSetups.Rows.Count > 0
        txtServer.Text = GetSetting(strAppName, "SmartUpload", "Server", "")
        txtUser.Text = GetSetting(strAppName, "SmartUpload", "User", "")
        txtRemoteFolder.Text = GetSetting(strAppName, "SmartUpload", "RemoteFolder", "")
    End Sub

    Private Sub cmdUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpload.Click
        Dim strAppName As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name
        Dim strFolder As String = CStr(cboSetups.SelectedValue)
        Dim strRemoteFolder As String = txtRemoteFolder.Text.Trim("/"c)

        ' The settings are saved before any check, so they are kept even when the upload does not
        ' start.
        SaveSetting(strAppName, "SmartUpload", "Server", txtServer.Text)
        SaveSetting(strAppName, "SmartUpload", "User", txtUser.Text)
        SaveSetting(strAppName, "SmartUpload", "RemoteFolder", txtRemoteFolder.Text)
        If Not IO.Directory.Exists(strFolder) Then
            MsgBox("Your web pages are not yet created.  To create them, use Web > Create Web Pages.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If strRemoteFolder <> "" Then strRemoteFolder &= "/"
        lbxReport.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The top call has an empty prefix, so report lines name files relative to the page
            ' folder.
            UploadFolder(strFolder, "ftp://" & txtServer.Text & "/" & strRemoteFolder, "")
        Catch excExcept As Exception When TypeOf excExcept Is Net.WebException OrElse TypeOf excExcept Is UriFormatException
            lbxReport.Items.Add("Upload stopped: " & excExcept.Message)
            MsgBox("The upload to " & txtServer.Text & " stopped: " & excExcept.Message, MsgBoxStyle.Exclamation, "SmartUpload")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Upload"
    ''' <summary>
    ''' Sends the new and changed files of a local folder and of its subfolders to the server's
    ''' folder strUrl (made when the server has none), and lists each file as sent or skipped.
    ''' </summary>
    Private Sub UploadFolder(ByVal strLocalFolder As String, ByVal strUrl As String, ByVal strSubFolder As String)
        ' Keyed by file name; when two listing lines give the same name, the later one wins.
        Dim dicRemoteFiles As New Dictionary(Of String, clsFileProp)
        Dim fpRemote As clsFileProp
        Dim strLine As String
        Dim reqSend As Net.FtpWebRequest

        Try
            ' Each line of the detailed listing goes to clsFileProp; lines it cannot read (Success
            ' False) are left out, so such files count as absent.
            Using srListing As New IO.StreamReader(FtpRequest(strUrl, Net.WebRequestMethods.Ftp.ListDirectoryDetails).GetResponse().GetResponseStream())
                strLine = srListing.ReadLine()
                Do While strLine IsNot Nothing
                    fpRemote = New clsFileProp
                    fpRemote.DirString = strLine
                    If fpRemote.Success Then dicRemoteFiles(fpRemote.Name) = fpRemote
                    strLine = srListing.ReadLine()
                Loop
            End Using
        Catch excExcept As Net.WebException When TypeOf excExcept.Response Is Net.FtpWebResponse AndAlso CType(excExcept.Response, Net.FtpWebResponse).StatusCode = Net.FtpStatusCode.ActionNotTakenFileUnavailable
            ' A 550 reply to the listing is taken to mean the folder is missing: it is made, the
            ' dictionary stays empty and every file is sent. Other WebExceptions go up to
            ' cmdUpload_Click.
            FtpRequest(strUrl, Net.WebRequestMethods.Ftp.MakeDirectory).GetResponse().Close()
        End Try
        For Each fiLocal As IO.FileInfo In New IO.DirectoryInfo(strLocalFolder).GetFiles()
            fpRemote = Nothing
            ' TryGetValue leaves fpRemote Nothing when the server has no such file, which
            ' NeedsSending treats as new.
            dicRemoteFiles.TryGetValue(fiLocal.Name, fpRemote)
            If NeedsSending(fiLocal, fpRemote) Then
                reqSend = FtpRequest(strUrl & fiLocal.Name, Net.WebRequestMethods.Ftp.UploadFile)
                Using stmSend As IO.Stream = reqSend.GetRequestStream()
                    ' The whole file is read into memory and written in one call.
                    stmSend.Write(IO.File.ReadAllBytes(fiLocal.FullName), 0, CInt(fiLocal.Length))
                End Using
                ' Getting the response completes the upload, and closing it frees the connection.
                reqSend.GetResponse().Close()
                lbxReport.Items.Add("Sent: " & strSubFolder & fiLocal.Name)
            Else
                lbxReport.Items.Add("Skipped: " & strSubFolder & fiLocal.Name)
            End If
            ' Refresh repaints the report during the loop, since the upload runs on the form's own
            ' thread.
            lbxReport.Refresh()
        Next
        For Each diLocal As IO.DirectoryInfo In New IO.DirectoryInfo(strLocalFolder).GetDirectories()
            ' URL and report prefix each grow by the subfolder name and a slash, so each subfolder
            ' gets its own listing and comparison.
            UploadFolder(diLocal.FullName, strUrl & diLocal.Name & "/", strSubFolder & diLocal.Name & "/")
        Next
    End Sub

    ''' <summary>
    ''' A file is sent when the server has none of its name, when the sizes differ, or when it was
    ''' changed after the server's copy was written. The listing gives that time to the minute, in
    ''' UTC as FTP servers give it by default.
    ''' </summary>
    Friend Shared Function NeedsSending(ByVal fiLocal As IO.FileInfo, ByVal fpRemote As clsFileProp) As Boolean
        If fpRemote Is Nothing Then Return True
        Dim dtLocal As Date = fiLocal.LastWriteTimeUtc
        ' The local time is cut to the whole minute before comparing. Example: 10:42:37 becomes
        ' 10:42:00, which is not later than a server time of 10:42, so only the size decides; a
        ' local 10:43 against 10:42 is sent.
        Return fpRemote.Size <> fiLocal.Length OrElse dtLocal.AddTicks(-(dtLocal.Ticks Mod TimeSpan.TicksPerMinute)) > fpRemote.FileModifTime
    End Function

    Private Function FtpRequest(ByVal strUrl As String, ByVal strMethod As String) As Net.FtpWebRequest
        ' A malformed address raises UriFormatException here, which cmdUpload_Click reports.
        Dim reqFtp As Net.FtpWebRequest = CType(Net.WebRequest.Create(strUrl), Net.FtpWebRequest)
        reqFtp.Method = strMethod
        ' The login is read from the text boxes for each request, so one upload uses the same user
        ' and password throughout.
        reqFtp.Credentials = New Net.NetworkCredential(txtUser.Text, txtPassword.Text)
        Return reqFtp
    End Function
#End Region

End Class
