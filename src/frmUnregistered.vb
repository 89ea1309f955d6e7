' Shows an evaluation notice that sets the flag blnHeIsOK and closes. Load resets the flag to
' False and sets the message text. I Agree sets it to True. Enter Code opens the registration
' dialog modally and closes only if the flag is True afterwards. Quit closes and leaves the flag
' False.
Option Strict Off
Option Explicit On
Friend Class frmUnregistered
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shared default instance, created lazily by DefInstance and kept until it is disposed or
    ''' replaced.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmUnregistered
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' DefInstance raises this flag around its own New call, so the object under
            ' construction becomes the default instance.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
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

    Public Shared Property DefInstance() As frmUnregistered
        Get
            ' A disposed form cannot be shown again, so a fresh one is built in that case.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmUnregistered()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmUnregistered)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdEnterCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnterCode.Click

		
		Call frmRegister.DefInstance.ShowDialog()
		' Checked only after the modal dialog returns, so this form stays open unless that dialog
		' left the flag True.
		If blnHeIsOK = True Then
			Call Me.Close()
		End If
		
	End Sub
	
    Private Sub cmdHowToOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHowToOrder.Click
		
		Call frmOrderingInfo.DefInstance.ShowDialog()
		
	End Sub
	
    Private Sub cmdIAgree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIAgree.Click
		
		blnHeIsOK = True
		Call Me.Close()
		
	End Sub
	
    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		
		Call Me.Close()
		
	End Sub
	
    Private Sub frmUnregistered_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		lblThankYou.Text = "Thank you for trying FamiliaBuilder." & vbNewLine & "" & vbNewLine & "This is an unregistered copy for evaluation."
		' The flag is reset on every load, so a True from an earlier showing does not carry over.
		blnHeIsOK = False
		
	End Sub
	
End Class
