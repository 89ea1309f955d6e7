Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.OleDb
Partial Module modGlobs

#Region "Modules"

    ''' <summary>
    ''' Looks up the WebAddr row whose Id matches intIndiId and appends e-mail and web-page markup
    ''' to strIndiLine, which is passed by reference. If no row matches, the line is returned
    ''' unchanged, and the Finally block still runs after Exit Sub.
    ''' </summary>
    Public Sub PersonalLinks(ByRef strIndiLine As String, ByRef intIndiId As Integer)
        'probe, ob vnesem co e-pos, ali web

        Dim sSQL As String = "SELECT * FROM WebAddr WHERE Id = @IndiId"
        Dim cmd As OleDbCommand = New OleDbCommand(sSQL, cnnFamily)
        cmd.Parameters.Add("@IndiId", intIndiId)
        Dim rs As OleDbDataReader = cmd.ExecuteReader()

        Try
        With rs
            If Not .HasRows Then
                .Close()
                Exit Sub
            End If
            .Read()

            ' When both addresses are filled, each gets its own anchor and mailto block, and their
            ' ids end in _1 and _2 so the two stay distinct. With only one address, the bare id is
            ' used.
            If CBool((Not (.Item("Email1") = "")) And (Not (.Item("Email2") = ""))) Then
                strIndiLine &= vbCrLf & "<A ID=""ELink_" & intIndiId & "_1"">" & _
                                        "<IMG SRC=""graphics/email.gif"" ALT=""" & _
                                        dicCaptions("SENDEMAIL") & _
                                        """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strIndiLine &= vbCrLf & MailtoLink4Indi(.Item("Email1"), intIndiId & "_1")

                strIndiLine &= vbCrLf & "<A ID=""ELink_" & intIndiId & "_2"">" & _
                                        "<IMG SRC=""graphics/email.gif"" ALT=""" & _
                                        dicCaptions("SENDEMAIL") & _
                                        """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strIndiLine &= vbCrLf & MailtoLink4Indi(.Item("Email2"), intIndiId & "_2")
            ElseIf (.Item("Email1") <> "") Then

                strIndiLine &= vbCrLf & "<A ID=""ELink_" & intIndiId & """>" & _
                                        "<IMG SRC=""graphics/email.gif"" ALT=""" & _
                                        dicCaptions("SENDEMAIL") & _
                                        """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strIndiLine &= vbCrLf & MailtoLink4Indi(.Item("Email1"), intIndiId)

            ElseIf (.Item("Email2") <> "") Then

                strIndiLine &= vbCrLf & "<A ID=""ELink_" & intIndiId & """>" & _
                                        "<IMG SRC=""graphics/email.gif"" ALT=""" & _
                                        dicCaptions("SENDEMAIL") & _
                                        """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
                strIndiLine &= vbCrLf & MailtoLink4Indi(.Item("Email2"), intIndiId)

            End If

            If (.Item("WebPage") <> "") Then
                strIndiLine &= "<A HREF=""http://" & _
                                HtmlAttrEncode(.Item("WebPage")) & _
                                """ TARGET=""_blank"">" & _
                                "<IMG SRC=""graphics/www.gif"" ALT=""" & _
                                dicCaptions("GO2WEBPAGE") & _
                                """ ALIGN=""Absmiddle"" VSPACE=""0"" BORDER=""0""></A>"
            End If

            .Close()

        End With
        Finally
            rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the five HTML-special characters with entities. The ampersand must be replaced
    ''' first, or the entities added later would be encoded again; for example, a"b&amp;c becomes
    ''' a&amp;quot;b&amp;amp;c.
    ''' </summary>
    Private Function HtmlAttrEncode(ByVal strValue As String) As String
        strValue = Replace(strValue, "&", "&amp;")
        strValue = Replace(strValue, "<", "&lt;")
        strValue = Replace(strValue, ">", "&gt;")
        strValue = Replace(strValue, """", "&quot;")
        strValue = Replace(strValue, "'", "&#39;")
        HtmlAttrEncode = strValue
    End Function

    ''' <summary>
    ''' Fills the emailgenerator.html template from the html folder under the application path with
    ''' the link id and the three address parts. The template is reread on every call, and each
    ''' output line, including the last, ends with vbCrLf.
    ''' </summary>
    Function MailtoLink4Indi(ByRef strAddress As String, ByRef strLinkId As String) As String
        Dim strPart1 As String, strPart2 As String, strPart3 As String

        SplitEmail(strAddress, strPart1, strPart2, strPart3)

        Dim stsPath As Scripting.TextStream
        stsPath = fsoFileSys.OpenTextFile(VB6.GetPath & "\html\emailgenerator.html", Scripting.IOMode.ForReading, False)

        Dim strText0 As String, strText As String
        Do While Not stsPath.AtEndOfStream
            strText = stsPath.ReadLine
            ' Placeholders are replaced literally in each template line, so a template line
            ' without them passes through unchanged.
            strText = Replace(strText, "$LinkId", strLinkId)
            strText = Replace(strText, "$Part1", strPart1)
            strText = Replace(strText, "$Part2", strPart2)
            strText = Replace(strText, "$Part3", strPart3)

            strText0 = strText0 & strText & vbCrLf
        Loop
        stsPath.Close()

        MailtoLink4Indi = strText0


    End Function

    Sub SplitEmail(ByVal strAddress As String, ByRef strPart1 As String, ByRef strPart2 As String, ByRef strPart3 As String)
        Dim iAt As Integer, iLastDot As Integer

        iAt = InStr(1, strAddress, "@")
        iLastDot = InStrRev(strAddress, ".")
        ' If there is no @, or the last dot comes before it (as in a.b@host), the whole address
        ' goes into strPart1 and the other two parts are empty.
        If iAt = 0 OrElse iLastDot < iAt Then
            strPart1 = strAddress
            strPart2 = ""
            strPart3 = ""
            Exit Sub
        End If
        strPart1 = Left(strAddress, iAt - 1)
        ' The length iLastDot - iAt - 1 is zero when the dot directly follows the @, so strPart2
        ' is then empty rather than an error.
        strPart2 = Mid(strAddress, iAt + 1, iLastDot - iAt - 1)
        strPart3 = Mid(strAddress, iLastDot + 1)

    End Sub

#End Region

End Module
