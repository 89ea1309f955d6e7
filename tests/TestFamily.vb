''' <summary>
''' Prepares what Sub Main prepares for the program's code (the log file), and makes new family
''' files with the program's own CreateDB in a folder of the test's own.
''' </summary>
Public Module TestFamily

    Public Function TestFolder(strName As String) As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "familiabuilder-tests", strName)
        If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
        IO.Directory.CreateDirectory(strDir)
        Environment.SetEnvironmentVariable("TEMP", strDir)
        FamiliaBuilder.modGlobs.fsoFileSys = New Scripting.FileSystemObject
        FamiliaBuilder.modGlobs.tsoLogFile = FamiliaBuilder.modGlobs.fsoFileSys.CreateTextFile(IO.Path.Combine(strDir, "test.log"))
        Return strDir
    End Function

    ''' <summary>A new family file, left open as cnnFamily and named by strFamFilePathName, with no
    ''' name index yet, as File > New leaves it.</summary>
    Public Function NewFamilyFile(strName As String) As String
        Dim strFile As String = IO.Path.Combine(TestFolder(strName), strName & ".fff")
        FamiliaBuilder.modGlobs.strFamFilePathName = strFile
        Using ans As New DialogAnswerer()
            Assert.True(FamiliaBuilder.modGlobs.CreateDB(strFile))
            FamiliaBuilder.modGlobs.dtIndex = Nothing
            Assert.True(ans.Messages.Count = 0, String.Join(" | ", ans.Messages))
        End Using
        Return strFile
    End Function

    ''' <summary>One of the program's own OleDb types (the name is System.Data's too, so they are
    ''' reached late-bound).</summary>
    Public Function NewOleDb(strType As String, ParamArray objArgs As Object()) As Object
        Return Activator.CreateInstance(GetType(FamiliaBuilder.modGlobs).Assembly.GetType("System.Data.OleDb." & strType), objArgs)
    End Function

    ''' <summary>Runs SQL on the open family file through the program's OleDb types.</summary>
    Public Function Sql(strSQL As String, ParamArray objValues As Object()) As Object
        Dim cmd As Object = NewOleDb("OleDbCommand", strSQL, FamiliaBuilder.modGlobs.cnnFamily)
        For Each objValue As Object In objValues
            cmd.Parameters.Add("?", objValue)
        Next
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>The rows a query on the open family file gives, through the program's adapter.</summary>
    Public Function Query(strSQL As String) As DataTable
        Dim ds As New DataSet
        NewOleDb("OleDbDataAdapter", NewOleDb("OleDbCommand", strSQL, FamiliaBuilder.modGlobs.cnnFamily)).Fill(ds, "q")
        Return ds.Tables("q")
    End Function

    ''' <summary>Shows the main window as Sub Main does, on the remembered family file, and runs
    ''' actShown once it is up; the answers queued by actShown are for what it opens.</summary>
    Public Function ShowAlbum(strRemembered As String, actShown As Action(Of FamiliaBuilder.frmAlbum, DialogAnswerer)) As DialogAnswerer
        SaveSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", strRemembered)
        FamiliaBuilder.modGlobs.strFamFilePathName = ""
        FamiliaBuilder.modGlobs.blnAlbumOpen = False
        Dim ans As New DialogAnswerer()
        Dim exFailed As Exception = Nothing
        Using frm As New FamiliaBuilder.frmAlbum
            ans.OnForm = Function(dlg)
                             If dlg IsNot frm Then Return False
                             ans.Messages.Clear()
                             Try
                                 actShown(frm, ans)
                             Catch ex As Exception
                                 exFailed = ex
                             End Try
                             If frm.Visible Then frm.Close()
                             Return True
                         End Function
            frm.ShowDialog()
        End Using
        ans.Dispose()
        If exFailed IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFailed).Throw()
        Return ans
    End Function

    ''' <summary>Clicks the main window's toolbar button with this tag.</summary>
    Public Sub ClickToolbar(frm As FamiliaBuilder.frmAlbum, strTag As String)
        PressToolbar(frm.tlbActions, frm.tlbActions.Buttons.Cast(Of ToolBarButton)().First(Function(b) CStr(b.Tag) = strTag))
    End Sub

    ''' <summary>Clicks a button of a toolbar, as its ButtonClick event reports it.</summary>
    Public Sub PressToolbar(tlb As System.Windows.Forms.ToolBar, btn As ToolBarButton)
        Call GetType(System.Windows.Forms.ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tlb, {New ToolBarButtonClickEventArgs(btn)})
    End Sub

    ''' <summary>
    ''' The main window as the program shows it at its start, here on a family file made the last
    ''' one used (and given back after); the start-up's try of the test runner's own arguments as a
    ''' file name is answered.
    ''' </summary>
    Public Function ShowAlbum(strFile As String) As FamiliaBuilder.frmAlbum
        Dim strLast As String = GetSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", "")
        SaveSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", strFile)
        FamiliaBuilder.modGlobs.strFamFilePathName = ""
        Dim frm As New FamiliaBuilder.frmAlbum
        Using ans As New DialogAnswerer()
            frm.Show()
        End Using
        SaveSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", strLast)
        Return frm
    End Function

End Module
