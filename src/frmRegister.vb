#Region "frmRegister class"
''' <summary>
''' A registration dialog that checks a code typed as dash-separated numeric groups and, if every
''' check passes, marks the program as registered. The OK handler splits the code, tests the first
''' group as a date, then requires four non-zero groups linked by fixed arithmetic rules, rejecting
''' with the same message at the first failure. On success it writes a registry setting under the
''' assembly's name, sets blnHeIsOK and closes. DefInstance supplies a shared form instance, rebuilt
''' whenever the stored one is missing or disposed.
''' </summary>
Friend Class frmRegister
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmRegister
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			' The flag is true only while the DefInstance getter is constructing, so that new form
			' becomes the default; otherwise only a form that is the entry point's declaring type
			' claims the slot, and any exception from that lookup is swallowed.
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As frmRegister
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag brackets the constructor call so New stores this instance itself.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmRegister()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmRegister)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
#Region "cmdCancel_Click()"
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
#End Region

#Region "cmdOK_Click()"
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim dtmDate As Date
		Dim intDigits(4) As Integer
		Dim arrStr() As String
		
		arrStr = Split(mskKey.CtlText, "-")
		
		' From here a failing statement is skipped; a missing or non-numeric group leaves its
		' intDigits slot at 0, which the zero check rejects.
		On Error Resume Next
		' The first group is rearranged as chars 3–4 / last two / first two, so "240315" becomes
		' "03/15/24".
		dtmDate = CType(Mid(arrStr(0), 3, 2) & "/" & Microsoft.VisualBasic.Right(arrStr(0), 2) & "/" & Strings.Left(arrStr(0), 2), Date)
		
		If Not Err.Number = 0 Then
			MsgBox("Sorry, bad registration code.", MsgBoxStyle.Critical, "Bad code")
			Exit Sub
		End If
		
		intDigits(0) = CInt(arrStr(0))
		intDigits(1) = CInt(arrStr(1))
		intDigits(2) = CInt(arrStr(2))
		intDigits(3) = CInt(arrStr(3))
		
		If intDigits(0) = 0 Or intDigits(1) = 0 Or intDigits(2) = 0 Or intDigits(3) = 0 Then
			
			MsgBox("Sorry, bad registration code.", MsgBoxStyle.Critical, "Bad code")
			Exit Sub
			
		End If
		
		' The second group minus 100000 must be a multiple of 26, e.g. 100052.
		If ((intDigits(1) - 100000) Mod 26) <> 0 Then
			
			MsgBox("Sorry, bad registration code.", MsgBoxStyle.Critical, "Bad code")
			Exit Sub
			
		End If
		
		' With first 7 and second 100052, the remainder is 1, so the third group must be 1 or 7.
		If Not intDigits(2) = intDigits(0) And Not intDigits(2) = (intDigits(1) Mod intDigits(0)) Then
			
			MsgBox("Sorry, bad registration code.", MsgBoxStyle.Critical, "Bad code")
			Exit Sub
			
		End If
		
		' "/" divides as floating point and Int floors; the zero check keeps the divisor non-zero.
		' E.g. third 7 gives Int(100059 / 7) = 14294.
		If Not intDigits(3) = Int((intDigits(0) + intDigits(1)) / intDigits(2)) Then
			
			MsgBox("Sorry, bad registration code.", MsgBoxStyle.Critical, "Bad code")
			Exit Sub
			
		End If
		
		Call SaveSetting(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name, "Registration", "Registered", "Yes")
		
		blnHeIsOK = True
		
		Me.Close()
		
	End Sub
#End Region

#Region "frmRegister_Load()"
	
	Private Sub frmRegister_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		lblNote.Text = "If you have paid and received your registration code by email, please enter the code exactly as it appears in the email message. You can copy (Ctrl+C) it from the email message and paste (Ctrl+V) into the form." & vbCrLf & vbCrLf & "If you have received FamiliaBuilder on a CD-ROM, your registration code is printed on the disk label."
        End Sub
#End Region

End Class
#End Region
