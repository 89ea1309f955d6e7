' Hosts a web browser control in a form with back and forward buttons, a status label and a title
' that follows the current address. The control's CommandStateChange events turn the navigation
' buttons on and off, and its StatusTextChange events feed the label. One shared default instance
' is created on demand through DefInstance and reused while undisposed.
Imports AxSHDocVw
Imports SHDocVw

Partial Friend Class frmWebBrowser
    Inherits Form

    Private Shared m_vb6FormDefInstance As frmWebBrowser
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' The first instance built becomes the default only when DefInstance is creating it or when
    ''' this form declares the application's entry point; later instances never replace it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any exception from the lookup, such as EntryPoint being Nothing in a library,
                ' leaves the default unset instead of failing construction.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmWebBrowser
        Get
            ' A disposed default is replaced, so after the form is closed the next access returns
            ' a fresh form with empty history; the flag set around the constructor makes that new
            ' form register itself.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmWebBrowser()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmWebBrowser)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        webWindow.GoBack()
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        ' Hiding rather than closing keeps the default instance undisposed, along with its
        ' navigation history. A window shown with ShowDialog ends its dialog through DialogResult.
        If Me.Modal Then Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub cmdFwd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFwd.Click
        webWindow.GoForward()
    End Sub

    Private Sub frmWebBrowser_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both start disabled because the control reports availability only through
        ' CommandStateChange.
        cmdBack.Enabled = False
        cmdFwd.Enabled = False
    End Sub

    Private Sub webWindow_CommandStateChange(ByVal eventSender As System.Object, ByVal eventArgs As AxSHDocVw.DWebBrowserEvents2_CommandStateChangeEvent) Handles webWindow.CommandStateChange
        If eventArgs.command = CommandStateChangeConstants.CSC_NAVIGATEFORWARD Then
            If eventArgs.enable = True Then
                cmdFwd.Enabled = True
            Else
                cmdFwd.Enabled = False
            End If
        ElseIf eventArgs.command = CommandStateChangeConstants.CSC_NAVIGATEBACK Then
            If eventArgs.enable = True Then
                cmdBack.Enabled = True
            Else
                cmdBack.Enabled = False
            End If
        End If
        ' Runs for every command notification, not only back and forward, so the title tracks the
        ' address after each change.
        Me.Text = "Web Browser - " + webWindow.LocationURL
    End Sub

    Private Sub webWindow_StatusTextChange(ByVal eventSender As System.Object, ByVal eventArgs As AxSHDocVw.DWebBrowserEvents2_StatusTextChangeEvent) Handles webWindow.StatusTextChange
        lblStatusLine.Text = eventArgs.text
    End Sub
End Class
