' Stand-in for the Scripting Runtime (scrrun.dll, COM): FileSystemObject, TextStream, File,
' Dictionary and IOMode, with only the members the program calls, doing the work over System.IO.
Option Strict On
Imports System.IO

Namespace Global.Scripting

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    Public Class FileSystemObject

        ''' <summary>The system's own character set, which an ASCII text file is written in; a text
        ''' file begins with no byte order mark.</summary>
        Private Shared ReadOnly m_Ansi As System.Text.Encoding = If(System.Text.Encoding.Default.CodePage = 65001, New System.Text.UTF8Encoding(False), System.Text.Encoding.Default)

        Private Shared Function LastSeparator(ByVal Path As String) As Integer
            Return Path.LastIndexOfAny(New Char() {"\"c, "/"c})
        End Function

        Public Function GetParentFolderName(ByVal Path As String) As String
            Dim intSep As Integer = LastSeparator(Path)
            If intSep < 0 Then Return ""
            Return Path.Substring(0, intSep)
        End Function

        Public Function GetBaseName(ByVal Path As String) As String
            Dim strName As String = Path.Substring(LastSeparator(Path) + 1)
            Dim intDot As Integer = strName.LastIndexOf("."c)
            If intDot < 0 Then Return strName
            Return strName.Substring(0, intDot)
        End Function

        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            System.IO.File.Copy(Source, Destination, OverWriteFiles)
        End Sub

        Public Function GetFile(ByVal FilePath As String) As File
            If Not System.IO.File.Exists(FilePath) Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(New FileInfo(FilePath))
        End Function

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return System.IO.File.Exists(FileSpec)
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True, Optional ByVal Unicode As Boolean = False) As TextStream
            Dim fm As FileMode = If(Overwrite, FileMode.Create, FileMode.CreateNew)
            Return New TextStream(New StreamWriter(New FileStream(FileName, fm, FileAccess.Write, FileShare.Read), If(Unicode, System.Text.Encoding.Unicode, m_Ansi)))
        End Function

        ''' <summary>
        ''' Format is ignored here, so text is always read and written in the system character set.
        ''' The Scripting Runtime opens the file as Unicode when Format is -1 (TristateTrue).
        ''' </summary>
        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading, Optional ByVal Create As Boolean = False, Optional ByVal Format As Integer = 0) As TextStream
            If IOMode = IOMode.ForReading Then Return New TextStream(New StreamReader(FileName, m_Ansi))
            If Not Create AndAlso Not System.IO.File.Exists(FileName) Then Throw New FileNotFoundException("File not found", FileName)
            Return New TextStream(New StreamWriter(FileName, IOMode = IOMode.ForAppending, m_Ansi))
        End Function
    End Class

    Public Class TextStream
        Private ReadOnly m_Writer As StreamWriter
        Private ReadOnly m_Reader As StreamReader

        Friend Sub New(ByVal Writer As StreamWriter)
            m_Writer = Writer
            m_Writer.AutoFlush = True
        End Sub

        Friend Sub New(ByVal Reader As StreamReader)
            m_Reader = Reader
        End Sub

        Public Sub WriteLine(Optional ByVal Text As String = "")
            m_Writer.Write(Text & vbCrLf)
        End Sub

        Public ReadOnly Property AtEndOfStream As Boolean
            Get
                Return m_Reader.Peek() < 0
            End Get
        End Property

        Public Function ReadLine() As String
            Return m_Reader.ReadLine()
        End Function

        Public Sub Close()
            If m_Writer IsNot Nothing Then m_Writer.Close()
            If m_Reader IsNot Nothing Then m_Reader.Close()
        End Sub
    End Class

    Public Class File
        Private ReadOnly m_Info As FileInfo

        Friend Sub New(ByVal Info As FileInfo)
            m_Info = Info
        End Sub

        Public ReadOnly Property Size As Object
            Get
                Return m_Info.Length
            End Get
        End Property

        Public ReadOnly Property DateCreated As Date
            Get
                Return m_Info.CreationTime
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return m_Info.LastWriteTime
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reading Item with a missing key gives Nothing here and adds no entry, while the Scripting
    ''' Runtime's Dictionary adds that key with an empty value. A Hashtable also enumerates keys in
    ''' no set order, while that Dictionary keeps the order they were added.
    ''' </summary>
    Public Class Dictionary
        Inherits System.Collections.Hashtable

        Public Sub RemoveAll()
            Clear()
        End Sub
    End Class

End Namespace
