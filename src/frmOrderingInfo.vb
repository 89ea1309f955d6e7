' Shows a shareware ordering screen whose labels and ordering address are filled in on load. One
' button opens the ordering page in a new browser form and closes this one, and another only
' closes it. A shared default instance is kept: DefInstance builds a form when none is stored or
' the stored one is disposed. The constructor records itself as that instance only while
' DefInstance has raised the initializing flag, or when this class declares the program's entry
' point.
Option Strict Off
Option Explicit On

Friend Class frmOrderingInfo
	Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmOrderingInfo
    ''' <summary>
    ''' True only during DefInstance's own construction, so the constructor knows to store itself;
    ''' an ordinary New leaves the stored instance unchanged.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any failure reading the entry point, for example when there is no managed entry
                ' point, is swallowed, and the form is simply not made the default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmOrderingInfo
        Get
            ' A form closed after Show is disposed, so the next access builds a fresh form rather
            ' than returning the dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOrderingInfo()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmOrderingInfo)
            m_vb6FormDefInstance = Value
        End Set
    End Property
	
    Private Sub cmdOrderNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOrderNow.Click
        Dim SomeWindow As New frmWebBrowser
        SomeWindow.webWindow.Navigate("http://www.vendor.example/builder/home/order.html")
        SomeWindow.Show()
        Me.Close()
	End Sub
	
    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        Me.Close()
	End Sub
	
	'UPGRADE_WARNING: Event frmOrderingInfo.Load may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub frmOrderingInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The trial length 30 appears in three places across these labels, so all of them must be
        ' changed together.
        lblShareware.Text = "FamiliaBuilder is distributed as shareware. You can freely download and try it for " & CStr(30) & " days. If you find it useful and decide to keep it over the " & CStr(30) & "-day period, you should pay the registration fee."
        lblPrice.Text = "The registration of FamiliaBuilder costs US$ 33 per user. See our Web site for latest price information."
        lblBenefits.Text = "* Full license to use the software beyond the " & CStr(30) & "-day evaluation." & Chr(13) & Chr(10) & "* Free minor upgrades (e.g. 5.0 -> 5.1)." & Chr(13) & Chr(10) & "* Discount for major upgrades (e.g. 5.0 -> 6.0)." & Chr(13) & Chr(10) & "* Free tech support by e-mail."
        lblPleaseVisit.Text = "Please visit our ordering Web page (you can copy Ctrl+C this address and paste it into your browser" & Chr(13) & Chr(10) & "or you can click Order Now)."
        txtOrderingURL.Text = "http://www.vendor.example/builder/home/order.html"

    End Sub
End Class
