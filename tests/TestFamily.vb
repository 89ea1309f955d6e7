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

    ''' <summary>A new family file, left open as cnnFamily.</summary>
    Public Function NewFamilyFile(strName As String) As String
        Dim strFile As String = IO.Path.Combine(TestFolder(strName), strName & ".fff")
        Using ans As New DialogAnswerer()
            Assert.True(FamiliaBuilder.modGlobs.CreateDB(strFile))
            Assert.Empty(ans.Messages)
        End Using
        Return strFile
    End Function

End Module
