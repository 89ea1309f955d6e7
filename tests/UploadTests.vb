''' <summary>
''' Web > SmartUpload (frmUpload) against a local FTP server: Debian's python3-pyftpdlib on 127.0.0.1,
''' started and stopped by the test.
''' </summary>
Public Class UploadTests
    Inherits FormsTest

    <Fact>
    Public Sub SmartUploadSendsTheSiteThenWhatChangedAndReportsErrors()
        ' The new family file supplies the folder, and InitWebSiteInfo adds the "Site" setup that
        ' the form's setup list then offers.
        NewFamilyFile("upload")
        Dim strDir As String = IO.Path.GetDirectoryName(FamiliaBuilder.modGlobs.strFamFilePathName)
        FamiliaBuilder.modGlobs.InitWebSiteInfo("Site")
        ' The pages go under fampages\Site beside the family file. Each of the three holds its own
        ' relative path as its text, so the server's copy can be matched; one is in a subfolder.
        Dim strSite As String = IO.Path.Combine(strDir, "fampages", "Site")
        IO.Directory.CreateDirectory(IO.Path.Combine(strSite, "graphics"))
        For Each strName As String In {"index.html", "main.html", "graphics/tree.gif"}
            IO.File.WriteAllText(IO.Path.Combine(strSite, strName), strName)
        Next
        Dim strServerDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "server")).FullName
        ' Port 0 lets the system choose a free port. The listener is stopped at once so that the
        ' FTP server can bind that port.
        Dim lsnFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnFree.Start()
        Dim intPort As Integer = CType(lsnFree.LocalEndpoint, Net.IPEndPoint).Port
        lsnFree.Stop()
        ' Runs pyftpdlib as a module with one user; -w allows writes and -d makes strServerDir the
        ' served root.
        Dim psiServer As New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {intPort} -u fb -P secret -w -d {strServerDir}") With {.UseShellExecute = False, .RedirectStandardError = True}
        Dim prcServer As Process = Process.Start(psiServer)
        Try
            ' Waits until the server reports that it is listening. The rest of stderr is then read
            ' in the background so its pipe does not fill.
            Do Until prcServer.StandardError.ReadLine().Contains("starting FTP server")
            Loop
            prcServer.StandardError.ReadToEndAsync()
            Using ans As New DialogAnswerer(), frm As New FamiliaBuilder.frmUpload
                frm.Show()
                frm.cboSetups.SelectedIndex = frm.cboSetups.FindStringExact("Site")
                frm.txtServer.Text = "127.0.0.1:" & intPort
                frm.txtUser.Text = "fb"
                frm.txtPassword.Text = "secret"
                frm.txtRemoteFolder.Text = "family"
                ' The server starts empty, so the first upload sends all three files into
                ' "family", keeping the graphics subfolder.
                frm.cmdUpload.PerformClick()
                Assert.Equal({"Sent: graphics/tree.gif", "Sent: index.html", "Sent: main.html"}, frm.lbxReport.Items.Cast(Of String)().OrderBy(Function(s) s))
                Assert.Equal("graphics/tree.gif", IO.File.ReadAllText(IO.Path.Combine(strServerDir, "family", "graphics", "tree.gif")))

                IO.File.WriteAllText(IO.Path.Combine(strSite, "main.html"), "changed page")
                ' The new text is 12 characters against 9, so only main.html differs in size; the
                ' other two are reported as skipped.
                frm.cmdUpload.PerformClick()
                Assert.Equal({"Sent: main.html", "Skipped: graphics/tree.gif", "Skipped: index.html"}, frm.lbxReport.Items.Cast(Of String)().OrderBy(Function(s) s))
                Assert.Equal("changed page", IO.File.ReadAllText(IO.Path.Combine(strServerDir, "family", "main.html")))
                Assert.Empty(ans.Messages)

                ' First a wrong password, then a stopped server. Each failure gives one message
                ' naming the server, so the count is 2.
                frm.txtPassword.Text = "wrong"
                frm.cmdUpload.PerformClick()
                prcServer.Kill()
                prcServer.WaitForExit()
                frm.cmdUpload.PerformClick()
                Assert.Equal(2, ans.Messages.Count)
                Assert.All(ans.Messages, Sub(strMsg) Assert.StartsWith("The upload to 127.0.0.1:" & intPort & " stopped", strMsg))
            End Using
        Finally
            If Not prcServer.HasExited Then prcServer.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub FilesAreSentWhenNewOrChangedBySizeOrDate()
        ' TestFolder prepares the folder and log without any family file.
        Dim strFile As String = IO.Path.Combine(TestFolder("uploadrules"), "page.html")
        IO.File.WriteAllText(strFile, "12345")
        Dim fiLocal As New IO.FileInfo(strFile)
        Dim dtListed As Date = Date.UtcNow.AddDays(-2)
        ' The listing form "MMM dd HH:mm" has no year and no seconds, so the listed time is cut to
        ' a whole minute.
        dtListed = dtListed.AddTicks(-(dtListed.Ticks Mod TimeSpan.TicksPerMinute))
        Dim strListed As String = dtListed.ToString("MMM dd HH:mm", Globalization.CultureInfo.InvariantCulture) & " page.html"
        Dim fpRemote As New FamiliaBuilder.clsFileProp

        ' With no remote entry, the file is always sent.
        Assert.True(FamiliaBuilder.frmUpload.NeedsSending(fiLocal, Nothing))
        ' The local time is 40 seconds into the listed minute, so it reads as the same minute.
        IO.File.SetLastWriteTimeUtc(strFile, dtListed.AddSeconds(40))
        fiLocal.Refresh()
        fpRemote.DirString = "-rw-r--r--   1 fb   fb   6 " & strListed
        ' The listing shows 6 bytes against the local 5, so the file is sent.
        Assert.True(FamiliaBuilder.frmUpload.NeedsSending(fiLocal, fpRemote))
        fpRemote.DirString = "-rw-r--r--   1 fb   fb   5 " & strListed
        ' The sizes match and the time falls within the listed minute, so nothing is sent.
        Assert.False(FamiliaBuilder.frmUpload.NeedsSending(fiLocal, fpRemote))
        ' At 60 seconds the local time falls in the next minute, later than the listing, so the
        ' file is sent again.
        IO.File.SetLastWriteTimeUtc(strFile, dtListed.AddSeconds(60))
        fiLocal.Refresh()
        Assert.True(FamiliaBuilder.frmUpload.NeedsSending(fiLocal, fpRemote))
    End Sub

End Class
