' Stand-in for Internet Explorer's WebBrowser ActiveX control (AxSHDocVw / SHDocVw), a renderer
' that is not rebuilt: it keeps the history of the addresses it is sent to, raises
' CommandStateChange and StatusTextChange as the browser does, and shows the address and, for a
' local file, its text with the tags left out.
Option Strict On
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Global.SHDocVw
    Public Enum CommandStateChangeConstants
        CSC_UPDATECOMMANDS = -1
        CSC_NAVIGATEFORWARD = 1
        CSC_NAVIGATEBACK = 2
    End Enum
End Namespace

Namespace Global.AxSHDocVw

    Public Delegate Sub DWebBrowserEvents2_CommandStateChangeEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_CommandStateChangeEvent)
    Public Delegate Sub DWebBrowserEvents2_StatusTextChangeEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_StatusTextChangeEvent)

    Public Class DWebBrowserEvents2_CommandStateChangeEvent
        Public command As Integer
        Public enable As Boolean
        Public Sub New(ByVal command As Integer, ByVal enable As Boolean)
            Me.command = command
            Me.enable = enable
        End Sub
    End Class

    Public Class DWebBrowserEvents2_StatusTextChangeEvent
        Public text As String
        Public Sub New(ByVal text As String)
            Me.text = text
        End Sub
    End Class

    Public Class AxWebBrowser
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public ContainingControl As ContainerControl
        Public OcxState As AxHost.State

        Public Event CommandStateChange As DWebBrowserEvents2_CommandStateChangeEventHandler
        Public Event StatusTextChange As DWebBrowserEvents2_StatusTextChangeEventHandler

        Private ReadOnly m_History As New List(Of String)
        Private m_Current As Integer = -1
        Private ReadOnly m_Page As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}

        Public Sub New()
            Controls.Add(m_Page)
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            m_Page.Bounds = ClientRectangle
        End Sub

        Public ReadOnly Property LocationURL As String
            Get
                If m_Current < 0 Then Return ""
                Return m_History(m_Current)
            End Get
        End Property

        ''' <summary>
        ''' Flags, TargetFrameName, PostData and Headers are ignored in this stub, unlike the
        ''' WebBrowser control, which uses them to open a new window, target a frame, post data or
        ''' add headers.
        ''' </summary>
        Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
            m_History.RemoveRange(m_Current + 1, m_History.Count - m_Current - 1)
            m_History.Add(URL)
            Show(m_History.Count - 1)
        End Sub

        Public Sub GoBack()
            If m_Current > 0 Then Show(m_Current - 1)
        End Sub

        Public Sub GoForward()
            If m_Current < m_History.Count - 1 Then Show(m_Current + 1)
        End Sub

        Private Overloads Sub Show(ByVal intIndex As Integer)
            m_Current = intIndex
            Dim strUrl As String = LocationURL
            Dim strText As String = ""
            ' A local file is named by a path or a file: address, with Windows' separators too.
            Dim strPath As String = Uri.UnescapeDataString(Regex.Replace(strUrl, "^file:/*", If(IO.Path.DirectorySeparatorChar = "/"c, "/", ""), RegexOptions.IgnoreCase))
            If IO.Path.DirectorySeparatorChar = "/"c Then strPath = strPath.Replace("\"c, "/"c)
            ' Only an existing local file shows any text here; a web address or a missing file
            ' shows just the address, where the WebBrowser control loads and renders the page or
            ' shows its error page.
            If Not strPath.Contains("://") AndAlso System.IO.File.Exists(strPath) Then
                strText = System.IO.File.ReadAllText(strPath)
                strText = Regex.Replace(strText, "<(script|style)[^>]*>.*?</\1>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                strText = System.Net.WebUtility.HtmlDecode(Regex.Replace(strText, "<[^>]*>", ""))
                strText = Regex.Replace(strText, "(\s*\n)+", vbCrLf)
            End If
            m_Page.Text = strUrl & vbCrLf & vbCrLf & strText.Trim()
            RaiseEvent StatusTextChange(Me, New DWebBrowserEvents2_StatusTextChangeEvent(strUrl))
            RaiseEvent CommandStateChange(Me, New DWebBrowserEvents2_CommandStateChangeEvent(SHDocVw.CommandStateChangeConstants.CSC_NAVIGATEBACK, m_Current > 0))
            RaiseEvent CommandStateChange(Me, New DWebBrowserEvents2_CommandStateChangeEvent(SHDocVw.CommandStateChangeConstants.CSC_NAVIGATEFORWARD, m_Current < m_History.Count - 1))
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
