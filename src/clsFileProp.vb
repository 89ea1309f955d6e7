' Parses one line of a Unix-style long directory listing into its fields. Assigning DirString runs
' a regular expression and fills every field; Success then reports whether that match worked.
' DirString must be set before the other properties are read, and a failed assignment leaves field
' values from any earlier successful one. FileModifTime rebuilds a Date from the two date parts
' and works out the year when the listing shows a time.
Option Strict

Public Class clsFileProp
    Dim blnSuccess As Boolean
    Dim strDirString As String = ""
    Dim strMode As String = ""
    Dim intLinks As Integer = -1
    Dim strOwner As String = ""
    Dim strGroup As String = ""
    Dim lngSize As Long = -1
    Dim strDate1 As String = ""
    Dim strDate2 As String = ""
    Dim strName As String = ""

    Public Property DirString() As String
        Get
            Return strDirString
        End Get
        Set(ByVal Value As String)
            ' In VB, a String equals Nothing when it is Nothing or empty, so both count as failure
            ' and the previous DirString is kept.
            If Value = Nothing Then
                blnSuccess = False
            Else
                strDirString = Value
                'Split dirstring
                Dim reSplit As New System.Text.RegularExpressions.Regex("([a-z\-]+)\s+(\d+)\s+(\w+)\s+(\w+\s+){0,1}(\d+)\s+(\w+\s+\w+)\s+([\w\:]+)\s+(.*$)", _
                                                                        Text.RegularExpressions.RegexOptions.Compiled)
                ' Example: "-rw-r--r-- 1 user staff 1024 Jan 5 12:30 my file.txt" gives mode
                ' "-rw-r--r--", links 1, owner "user", group "staff", size 1024, date parts "Jan
                ' 5" and "12:30", and name "my file.txt". The mode accepts only lowercase letters
                ' and dashes, and the group is optional.
                Dim mtch As System.Text.RegularExpressions.Match = reSplit.Match(strDirString)
                'If DirString succesfully matched, remember the DirString
                'parameters for this file in this Class instance.
                If mtch.Success Then
                    blnSuccess = True
                    strMode = mtch.Groups(1).Value
                    ' CInt throws if the link count is too large for an Integer.
                    intLinks = CInt(mtch.Groups(2).Value)
                    strOwner = mtch.Groups(3).Value
                    ' The optional group is captured together with its trailing whitespace; Trim
                    ' removes it, and it becomes "" when the group is absent.
                    strGroup = Trim(mtch.Groups(4).Value)
                    lngSize = CLng(mtch.Groups(5).Value)
                    strDate1 = mtch.Groups(6).Value
                    strDate2 = mtch.Groups(7).Value
                    strName = mtch.Groups(8).Value
                Else
                    blnSuccess = False
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Success() As Boolean
        Get
            Return blnSuccess
        End Get
    End Property

    Public ReadOnly Property Mode() As String
        Get
            Return strMode
        End Get
    End Property

    Public ReadOnly Property Links() As Integer
        Get
            Return intLinks
        End Get
    End Property

    Public ReadOnly Property Owner() As String
        Get
            Return strOwner
        End Get
    End Property

    Public ReadOnly Property Group() As String
        Get
            Return strGroup
        End Get
    End Property

    Public ReadOnly Property Size() As Long
        Get
            Return lngSize
        End Get
    End Property

    Public ReadOnly Property DateString() As String
        Get
            Return strDate1 & " " & strDate2
        End Get
    End Property

    Public ReadOnly Property FileModifTime() As Date
        Get
            Dim strYear As String
            Dim FileTime As Date
            ' A colon means the listing shows a time instead of a year. The year is taken as the
            ' current one, and if that makes the date fall in the future, the previous year is
            ' used instead. For example, a December entry with a time, read in March, goes to last
            ' year.
            If InStr(strDate2, ":") > 0 Then
                strYear = CStr(Year(Now()))
                FileTime = CDate(strDate1 & " " & strYear)
                If FileTime > Now() Then
                    ' CDbl turns the year text into a number so that 1 can be subtracted, and the
                    ' result is concatenated back as text.
                    FileTime = CDate(strDate1 & " " & CStr(CDbl(strYear) - 1) & " " & strDate2)
                Else
                    FileTime = CDate(strDate1 & " " & strYear & " " & strDate2)
                End If
            Else
                ' Here the second part is a year, so no time of day is set. CDate parses with the
                ' current culture and throws if the parts do not form a date, which includes the
                ' empty defaults before any successful parse.
                FileTime = CDate(strDate1 & " " & strDate2)
            End If
            Return FileTime
        End Get
    End Property


    Public ReadOnly Property Name() As String
        Get
            Return strName
        End Get
    End Property
End Class
