Imports System.IO
Imports System.ComponentModel
Partial Friend Class frmSiteWizard
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdBgColor As System.Windows.Forms.Button
	Public WithEvents _tabDisplayOptions_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents lblTitleStory As System.Windows.Forms.Label
	Public WithEvents optSubsite As System.Windows.Forms.RadioButton
	Public WithEvents optStandalone As System.Windows.Forms.RadioButton
	Public WithEvents lblSiteTitle As System.Windows.Forms.Label
	Public WithEvents _lblTab_3 As System.Windows.Forms.Label
	Public WithEvents txtHomePage As System.Windows.Forms.TextBox
	Public WithEvents _lblTab_1 As System.Windows.Forms.Label
	Public WithEvents lblHomePage As System.Windows.Forms.Label
	Public WithEvents frmSiteType As System.Windows.Forms.GroupBox
	Public WithEvents _tabDisplayOptions_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents txtSiteTitle As System.Windows.Forms.TextBox
	Public WithEvents txtTitleStory As System.Windows.Forms.TextBox
	Public WithEvents cmdSelectPic As System.Windows.Forms.Button

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

	''' <summary>
	''' Shared by every instance, so it holds at most one form: the first that qualifies in the
	''' constructor. Later instances never replace it.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmSiteWizard
	''' <summary>
	''' When True, the next instance constructed becomes the default instance without the
	''' entry-point check.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	'---------------------------------------------------------------------------------------------------------------
	' Member variables (Constants)
	'---------------------------------------------------------------------------------------------------------------

	' Define the resource file and starting number for error messages.
	' update the old resource file with the new strings. It usually will start at 30000
	' update the NUM_STEPS constant if you add/remove any steps.
	Const NUM_STEPS As Integer = 5 'the number minus 1 of steps. i.e. steps are 0 to 5 => 6 steps.
    ''' <summary>
    ''' Short tops out at 32767. An offset above 2767 added to this base will not fit a Short.
    ''' </summary>
    Const RES_ERROR_MSG As Short = 30000
    Const HELP_BASE As Integer = 1000
    Const HELP_FILE As String = "MYWIZARD.HLP"

	' Define the Button indexes
    Const BTN_HELP As Integer = 0
    Const BTN_CANCEL As Integer = 1
    Const BTN_SAVE As Integer = 2
    Const BTN_BACK As Integer = 3
    Const BTN_NEXT As Integer = 4
    Const BTN_FINISH As Integer = 5

	' Define the Wizard step indexes
    Const STEP_INTRO As Integer = 0
    Const STEP_1 As Integer = 1
    Const STEP_2 As Integer = 2
    Const STEP_3 As Integer = 3
    Const STEP_4 As Integer = 4
    Const STEP_FINISH As Integer = 5

	' Define directions
    Const DIR_NONE As Integer = 0
    Const DIR_BACK As Integer = 1
    Const DIR_NEXT As Integer = 2
    ''' <summary>
    ''' The indices of the Show/Hide Information and Family Trees pages in tabDisplayOptions.
    ''' </summary>
    Const tbShowHide As Integer = 4
    Const tbFamilyTrees As Integer = 2

    'Define the form title
    Const FRM_TITLE As String = "Create Web Pages Wizard"

    'constants for the introduction
    Private Const INTRO_KEY As String = "IntroductionScreen"
    Private Const SHOW_INTRO As String = "ShowIntro"

    'constants for help pages
    Private Const TOPIC_TEXT As String = "<TOPIC_TEXT>"

    '---------------------------------------------------------------------------------------------------------------
    'Member variables (General)
    ' mnCurStep [O] Integer, current step user is on
    ' mbHelpStarted [O] Boolean, Help file has been started if True
    ' mbFinishOK [O] Boolean, Ok to finish the wizard if True
    ' blnFormLoading If FALSE then load is complete. Some events caused by load events need to be ignored once form is visible.
    '   This is the method of preventing these events from changing any values from the form.
    '---------------------------------------------------------------------------------------------------------------

	Dim mnCurStep As Integer
	Dim mbHelpStarted As Boolean
	Dim mbFinishOK As Boolean
	Dim blnFormLoading As Boolean
    Dim blnAddingTree As Boolean
    Dim str1stPage As String
    Dim intSavedTreeHeadBookmark As Integer
    Dim imgcboIcon As System.Windows.Forms.ImageCombo
    'These are variables used to blank title, story, and sitetitle info
    Dim blnStartYourTourEntered As Boolean
    Dim blnTitleStoryEntered As Boolean
    Dim blnSiteTitleEntered As Boolean

	Public Sub New()
		MyBase.New()
		' Only the first qualifying instance is recorded. Once the default instance is set, new
		' instances skip this block and stay independent.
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

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Components are released only on an explicit Dispose. On the finalizer path Disposing is
		' False and they are left alone.
		If Disposing Then
			' components stays Nothing until the designer adds a component to it, so it is checked
			' before use.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Called whether or not Disposing is True, so the base form always releases its own
		' handles.
		MyBase.Dispose(Disposing)
	End Sub
End Class
