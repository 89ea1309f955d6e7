Imports System.Reflection

''' <summary>
''' Help > About: the program's name, its version and strDisclaimer (set in Sub Main).
''' </summary>
Friend Class frmAbout
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    ''' <summary>
    ''' Holds the one instance that DefInstance hands out; the getter builds a new form when none
    ''' exists yet or the kept one has been disposed, so callers never get a disposed form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmAbout
    Public Shared Property DefInstance() As frmAbout
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmAbout()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAbout)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

#Region "Windows Form Designer generated code "
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblDisclaimer As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblDisclaimer = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.SetBounds(12, 12, 336, 28)
        Me.lblVersion.SetBounds(12, 44, 336, 18)
        Me.lblDisclaimer.SetBounds(12, 70, 336, 72)
        Me.cmdOK.SetBounds(264, 150, 84, 25)
        Me.cmdOK.Text = "OK"
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdOK
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTitle, Me.lblVersion, Me.lblDisclaimer, Me.cmdOK})
        Me.ClientSize = New System.Drawing.Size(360, 187)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub
#End Region

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Caption and title both come from the running assembly's name, and the version line uses
        ' the file version of the assembly's file on disk, not its assembly version.
        Me.Text = "About " & Assembly.GetExecutingAssembly.GetName.Name
        lblTitle.Text = Assembly.GetExecutingAssembly.GetName.Name
        lblVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).FileVersion
        ' strDisclaimer is read each time the form loads, so the label shows its value at that
        ' moment.
        lblDisclaimer.Text = strDisclaimer
    End Sub
End Class
