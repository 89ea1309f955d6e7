Partial Module modGlobs

    ''' <summary>
    ''' Builds the web site of the setup into its WebPageFolder; the wizard's Finish calls it.
    ''' </summary>
    Public Sub BuildWebSite(ByVal strSetupName As String)
    End Sub

End Module
