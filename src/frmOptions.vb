''' <summary>
''' Lets the user pick the text encoding kept in the shared strCodepage. The combo box holds
''' EncodingPair items, which display their name but carry a code page string. On load, the item
''' whose code page equals strCodepage is preselected. OK copies the chosen code page back. Closing
''' the form any other way leaves strCodepage unchanged.
''' </summary>
Public Class frmOptions

    'code page numbers obtained from:
    'http://support.microsoft.com/kb/306579
    'http://www.endeavors.com/dogwood/codepages.asp


    Public Class EncodingPair
        Private strEncodingName As String
        ''' <summary>
        ''' The code page is a string and is matched by text, so "65001" matches but " 65001" would
        ''' not.
        ''' </summary>
        Private strCodePage As String

        Public Sub New(ByVal EncodingName As String, ByVal CodePage As String)

            Me.strEncodingName = EncodingName
            Me.strCodePage = CodePage

        End Sub

        Public ReadOnly Property EncodingName() As String
            Get
                EncodingName = Me.strEncodingName
            End Get
        End Property

        Public ReadOnly Property CodePage() As String
            Get
                CodePage = Me.strCodePage
            End Get
        End Property


        ''' <summary>
        ''' The combo box shows each item's ToString, so the list displays names while the code page
        ''' stays attached.
        ''' </summary>
        Public Overrides Function ToString() As String
            ToString = Me.strEncodingName
        End Function

    End Class

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.cboEncoding.Items.Add(New EncodingPair("Arabic", "1256"))
        Me.cboEncoding.Items.Add(New EncodingPair("Baltic", "1257"))
        Me.cboEncoding.Items.Add(New EncodingPair("Central European", "1250"))
        Me.cboEncoding.Items.Add(New EncodingPair("Cyrillic", "1251"))
        Me.cboEncoding.Items.Add(New EncodingPair("Greek", "1253"))
        Me.cboEncoding.Items.Add(New EncodingPair("Hebrew", "1255"))
        Me.cboEncoding.Items.Add(New EncodingPair("Vietnam", "1258"))
        Me.cboEncoding.Items.Add(New EncodingPair("Western European", "1252"))
        Me.cboEncoding.Items.Add(New EncodingPair("Unicode (UTF-8)", "65001"))

        Dim WorkingPair As EncodingPair

        ' If strCodepage matches no listed page, for example an empty value, nothing is
        ' preselected.
        For Each WorkingPair In cboEncoding.Items
            If WorkingPair.CodePage = strCodepage Then
                cboEncoding.SelectedItem = WorkingPair
                Exit For
            End If
        Next

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' With no selection, the earlier strCodepage is kept.
        If Me.cboEncoding.SelectedItem IsNot Nothing Then
            ' SelectedItem is typed Object, so CodePage is resolved late-bound at run time.
            strCodepage = Me.cboEncoding.SelectedItem.CodePage
        End If

        Me.Close()

    End Sub
End Class
