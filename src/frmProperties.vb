Option Strict Off
Option Explicit On

Friend Class frmProperties
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmProperties
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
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
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As frmProperties
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag makes the constructor register the new form as the default; a disposed
				' default gets replaced.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmProperties()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmProperties)
			m_vb6FormDefInstance = Value
		End Set
	End Property

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Hiding rather than closing leaves the form undisposed, so DefInstance hands back this
		' same instance next time. A window shown with ShowDialog ends its dialog through DialogResult.
		If Me.Modal Then Me.DialogResult = DialogResult.OK
		Me.Hide()
	End Sub
End Class
