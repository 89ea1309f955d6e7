Friend Partial Class frmQueryDef
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
                components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Private Shared m_vb6FormDefInstance As frmQueryDef
	Private Shared m_InitializingDefInstance As Boolean
	Private blnLoadingClosing As Boolean
	Friend WithEvents dtpModifDateFrom As System.Windows.Forms.DateTimePicker
	Friend WithEvents dtpModifDateTo As System.Windows.Forms.DateTimePicker
	Friend WithEvents cboType As System.Windows.Forms.ComboBox
	Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents cmdSave As System.Windows.Forms.Button
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
    Public WithEvents _lblHeading_5 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
    Public WithEvents _lblHeading_3 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
    Public WithEvents lblPicDate As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
    Public WithEvents lbPlace As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents lblId As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_23 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_20 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents lblTitleContains As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_18 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_17 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_16 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_9 As System.Windows.Forms.Label
    Public WithEvents lblSelPicDateTo As System.Windows.Forms.Label
	Public WithEvents lblPicDateTo As System.Windows.Forms.Label
    Public WithEvents lblSelPicDateFrom As System.Windows.Forms.Label
	Public WithEvents lblPicDateFrom As System.Windows.Forms.Label
	Friend WithEvents dcbPlace As System.Windows.Forms.ComboBox
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents _lblHeading_8 As System.Windows.Forms.Label
	'UPGRADE_NOTE: Objects instantiated in a designer must not be deleted or have their initialization code altered. Object reference will not be released until garbage collection occurs.
	Public WithEvents lblTitle As System.Windows.Forms.Label
#End Region
End Class
