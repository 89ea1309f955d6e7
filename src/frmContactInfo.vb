' Keeps one shared default instance of this form, created on demand by DefInstance or taken from
' the first instance when this class is the entry point, and on load tells the user the phone and
' address can't be edited here.
Partial Friend Class frmContactInfo
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmContactInfo
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		' Only the first construction can claim the default slot.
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

	Public Shared Property DefInstance() As frmContactInfo
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag makes the constructor store the new form as the default; a disposed
				' default is replaced.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmContactInfo()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmContactInfo)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub frmContactInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		lblAddrPhone.Text = "The phone number and the street address are ""read only"". If you want to change them, use your genealogical program, generate a GEDCOM file and re-import it to FamiliaBuilder."

	End Sub
End Class
