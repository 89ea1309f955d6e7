' Holds shared record structures and helpers: classifying file extensions against the program's
' extension lists, trimming bound values, and turning date qualifiers and month abbreviations into
' captions. The two classifiers build a case-insensitive regex from the escaped extension and test
' the lists in a fixed order, returning on the first hit. TranslateDate needs dicCaptions to hold
' every key it looks up.
Option Compare Text

Imports System.Text.RegularExpressions

Partial Module modGlobs
#Region "Commonly Used Constants"
#End Region

#Region "Change Events and Switches"
#End Region

#Region "Structs for Widget Drop-down Lists"
    Structure LayoutCells
        Dim intCellType As Integer
        Dim intIndiId As Integer
        Dim intFamId As Integer
        Dim strLink As String
        Dim strAncestorChain As String
        Dim strInstance As String
    End Structure

    Structure FamTree
        Dim lngTreeHeadId As Integer
        Dim strTreeHeadName As String
        Dim strGenDisplayType As String
        Dim intTreeNumber As Integer
        Dim intIconNo As Integer
    End Structure
    ''' <summary>
    ''' The constructor sets all three fields at once; a value made without it has zero Id and count
    ''' and a False flag.
    ''' </summary>
    Structure IndiAlreadyProcessed
        Dim Id As Integer
        Dim DuplicatesAlreadyFound As Integer
        Dim AppearsAsIndi As Boolean

        Public Sub New(ByVal intId As Integer, ByVal intDuplicatesAlreadyFound As Integer, ByVal blnAppearsAsIndi As Boolean)
            Me.Id = intId
            Me.DuplicatesAlreadyFound = intDuplicatesAlreadyFound
            Me.AppearsAsIndi = blnAppearsAsIndi
        End Sub
    End Structure
#End Region

#Region "Functions Used in Various Places"
    ''' <summary>
    ''' Expects the extension without its dot; the first list that matches wins, so "aif", which
    ''' appears in both the media player and QuickTime lists, returns 2, not 3. Returns 1 image, 2
    ''' media player, 3 QuickTime, 4 PDF, 100 anything else.
    ''' An empty extension returns 1, so Add Multiple's blank record shows in the picture viewer.
    ''' </summary>
    Public Function FileType(ByVal strFileExtension As String) As Integer
        ' Escaping keeps dots and other regex characters in the extension literal, and the
        ' trailing \b needs a word boundary after it, so "mp" does not match ".mp3".
        Dim regMatch As New Regex("\." & Regex.Escape(strFileExtension) & "\b", RegexOptions.IgnoreCase)
        If regMatch.IsMatch(strStillImageFileTypes) Then
            Return 1
        Else
            If regMatch.IsMatch(strWindowsMediaPlayerFileTypes) Then
                Return 2
            Else
                If regMatch.IsMatch(strQTFileTypes) Then
                    Return 3
                Else
                    If regMatch.IsMatch(strAcrobatFileType) Then
                        Return 4
                    Else
                        Return 100
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Expects the extension with its leading dot, unlike FileType.
    ''' </summary>
    Public Function FileType4List(ByVal strFileExtension As String) As String
        ' Requires an asterisk right before the dotted extension, so ".mov" gives \*\.mov\b, which
        ' matches "*.mov" but neither "*.movie" nor a bare ".mov".
        Dim regMatch As New Regex("\*" & Regex.Escape(strFileExtension) & "\b", RegexOptions.IgnoreCase)
        If regMatch.IsMatch(strStillImageFileTypes) Then
            Return "Still Image"
        Else
            ' Both player lists are joined and tested as one, so either list gives the same label.
            If regMatch.IsMatch(strWindowsMediaPlayerFileTypes & strQTFileTypes) Then
                Return "Video/Audio Clip"
            Else
                If regMatch.IsMatch(strAcrobatFileType) Then
                    Return "PDF File"
                Else
                    Return "File"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Its signature fits ConvertEventHandler, so it can be attached to a Binding's Format or Parse
    ''' event to strip leading and trailing white space from the converted value.
    ''' </summary>
    Public Sub TrimString(ByVal sender As Object, ByVal cevent As ConvertEventArgs)
        cevent.Value = CStr(cevent.Value).Trim
    End Sub

    Public Function TranslateDate(ByVal strDate As String) As String
        ' Upper-casing first lets the case-sensitive String.Replace calls find keys in any casing:
        ' "abt. jan 1850" becomes "ABT. JAN 1850" before both parts are swapped for their
        ' captions.
        strDate = strDate.ToUpper()
        strDate = strDate.Replace("BEF.", CStr(dicCaptions("BEF")))
        strDate = strDate.Replace("AFT.", CStr(dicCaptions("AFT")))
        strDate = strDate.Replace("ABT.", CStr(dicCaptions("ABT")))
        ' Month keys are matched anywhere in the text and replaced one after another in this
        ' order, after the qualifiers.
        strDate = strDate.Replace("JAN", CStr(dicCaptions("JAN")))
        strDate = strDate.Replace("FEB", CStr(dicCaptions("FEB")))
        strDate = strDate.Replace("MAR", CStr(dicCaptions("MAR")))
        strDate = strDate.Replace("APR", CStr(dicCaptions("APR")))
        strDate = strDate.Replace("MAY", CStr(dicCaptions("MAY")))
        strDate = strDate.Replace("JUN", CStr(dicCaptions("JUN")))
        strDate = strDate.Replace("JUL", CStr(dicCaptions("JUL")))
        strDate = strDate.Replace("AUG", CStr(dicCaptions("AUG")))
        strDate = strDate.Replace("SEP", CStr(dicCaptions("SEP")))
        strDate = strDate.Replace("OCT", CStr(dicCaptions("OCT")))
        strDate = strDate.Replace("NOV", CStr(dicCaptions("NOV")))
        strDate = strDate.Replace("DEC", CStr(dicCaptions("DEC")))
        Return strDate
    End Function
#End Region

End Module
