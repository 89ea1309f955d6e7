Imports System.Text.RegularExpressions
''' <summary>
''' Extracts given name (first name), family name and suffix name parts from fullname corresponding to genealogical standard
''' </summary>
''' <remarks>
''' <ul><li>Family name is enclosed in two "/" like described in gedcom standard</li>
''' <li>Parsed into constituent parts on intantiation</li>
''' </ul>
''' </remarks>
Public Class clsNameStringParser
    Private strGivenName As String
    Private strSurname As String
    Private strSuffix As String
    Private strSurnPrefix As String = ""
    Public Sub New(ByVal strLineValue As String)

        Dim i As Short
        ' Without a slash the whole value becomes the given name.
        i = InStr(strLineValue, "/")
        If i = 0 Then
            strGivenName = strLineValue
            strSurname = ""
            strSuffix = ""
        Else
            strGivenName = Left(strLineValue, i - 1)
            Dim strNameLeft As String = Mid(strLineValue, i + 1)
            i = InStr(strNameLeft, "/")
            ' Without a closing slash the rest is all surname.
            If i = 0 Then
                strSurname = strNameLeft
                strSuffix = ""
            Else
                strSurname = Left(strNameLeft, i - 1)
                strSuffix = Mid(strNameLeft, i + 1)
            End If

            'Use regular expression to extract prefix from surname
            'Create capturegroups for prefix and surname with "at the beginning" restriction
            Dim Matchx As Match = Regex.Match(strSurname, _
                                            "(^[a-z\s]+?)([A-Z].*)")

            'if successful, store first found group in prefix and second in surname
            If Matchx.Success() Then
                ' "John /van Berg/ Jr." gives given name "John " and suffix " Jr." with spaces
                ' kept, prefix "van" and surname "Berg". The prefix must be lower-case letters or
                ' spaces followed by A to Z; "Berg" or "berg" alone do not match and stay whole.
                strSurnPrefix = Matchx.Groups(1).ToString.Trim()
                strSurname = Matchx.Groups(2).ToString.Trim()
            End If


        End If

    End Sub
    Public ReadOnly Property GivenName() As String
        Get
            Return strGivenName
        End Get
    End Property
    Public ReadOnly Property Surname() As String
        Get
            Return strSurname
        End Get
    End Property
    Public ReadOnly Property Suffix() As String
        Get
            Return strSuffix
        End Get
    End Property
    ''' <summary>
    ''' Extracts Surname prefix, if present (string in front of actual surname that ends with upper case letter)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property SurnPrefix() As String
        Get
            Return strSurnPrefix
        End Get

    End Property
End Class
