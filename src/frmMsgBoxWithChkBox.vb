' Shows a caller-supplied caption and message, and when OK is clicked records the don't-ask-again
' choice in the settings store under the running assembly's name before closing.
Imports System.Reflection

Public Class frmMsgBoxWithChkBox
    Inherits System.Windows.Forms.Form

    Dim strRegKeyName As String
    Dim strRegValueName As String
    Dim strMessage As String
    Dim strCaption As String


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The fields are set before InitializeComponent, but they reach the controls only in the Load
    ''' handler.
    ''' </summary>
    Public Sub New(ByVal Message As String, ByVal Caption As String, ByVal RegKeyName As String, ByVal RegValueName As String)
        MyBase.New()

        strMessage = Message
        strCaption = Caption
        strRegKeyName = RegKeyName
        strRegValueName = RegValueName

        InitializeComponent()

    End Sub

    Private Sub frmMsgBoxWithChkBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = strCaption
        Me.lblMessage.Text = strMessage

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Checked writes 1 and unchecked writes an empty string to the same key and value name, so
        ' each OK click overwrites the earlier choice.
        If chkDontAskAgain.Checked Then
            SaveSetting(Assembly.GetExecutingAssembly.GetName().Name, strRegKeyName, strRegValueName, 1)

        Else
            SaveSetting(Assembly.GetExecutingAssembly.GetName().Name, strRegKeyName, strRegValueName, "")

        End If
        Me.Close()

    End Sub
End Class
