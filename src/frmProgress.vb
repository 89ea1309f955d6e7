' Runs a progress window that shows up to two rows of item text and lets the user ask to cancel.
' Clicking cancel sets blnCancelProcess to True. A shared default instance is kept: the
' DefInstance getter builds a new form whenever the stored one is missing or disposed. The
' constructor stores itself as the default only during that build, or when this form's type
' declares the entry point. SizeChanged handlers keep each value label 5 pixels right of its
' caption.
Partial Friend Class frmProgress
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
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
	End Sub
	Public Shared Shadows Property DefInstance() As frmProgress
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag makes the constructor take its first branch and store this new form as
				' the default.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmProgress
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmProgress)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	Private Shared m_vb6FormDefInstance As frmProgress
	Private Shared m_InitializingDefInstance As Boolean
	Public strAction As String
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        blnCancelProcess = True
    End Sub
    Private Sub lblWhatsOn_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWhatsOn.SizeChanged
        lblItem2.Left = lblWhatsOn.Left + lblWhatsOn.Width + 5
    End Sub
    Private Sub lblRow2Prefix_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRow2Prefix.SizeChanged
        If lblRow2Prefix.Text <> "" Then
            lblNewsFlash.Left = lblRow2Prefix.Left + lblRow2Prefix.Width + 5
        Else
            ' With an empty prefix, the news text starts where the prefix would be, leaving no
            ' gap.
            lblNewsFlash.Left = lblRow2Prefix.Left
        End If
    End Sub

    Sub ShowNameUpperRow(ByVal strName As String)
        Dim sngRation As Single, i As Integer
        lblItem2.Text = strName
        If lblItem2.Right > Me.Width And Me.WindowState <> FormWindowState.Minimized Then
            ' i is the label width still visible inside the form. For example, width 200, right
            ' edge 250 and form width 220 give i = 170 and a ratio of 0.85.
            i = lblItem2.Width - (lblItem2.Right - Me.Width)
            sngRation = i / lblItem2.Width
            ' Keeps the same share of characters, less four for the ellipsis. With that 0.85
            ' ratio, a 40-character name keeps 30 characters plus "...".
            lblItem2.Text = strName.Substring(0, Math.Max(0, sngRation * strName.Length - 4)) & "..."
        End If
    End Sub
    Sub ShowNameSecondRow(ByVal strName As String)
        Dim sngRation As Single, i As Integer
        lblNewsFlash.Text = strName
        If lblNewsFlash.Right > Me.Width And Me.WindowState <> FormWindowState.Minimized Then
            i = lblNewsFlash.Width - (lblNewsFlash.Right - Me.Width)
            sngRation = i / lblNewsFlash.Width
            lblNewsFlash.Text = strName.Substring(0, Math.Max(0, sngRation * strName.Length - 4)) & "..."
        End If
    End Sub
End Class
