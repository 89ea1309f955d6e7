' Stand-in for the Jet COM libraries ADOX (msadox.dll), JRO (msjro.dll) and ADODB (msado15.dll).
Option Strict On

Namespace Global.ADOX
    Public Class Catalog
        Public Function Create(ByVal ConnectString As String) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.JRO
    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
        End Sub
    End Class
End Namespace

Namespace Global.ADODB
    ' Imported by several files; none of its members is used.
    Friend Class ImportOnly
    End Class
End Namespace
