#Region "Imports statements"
Imports System.Data.OleDb
#End Region
#Region "frmSelectSetup4Browser class"
Friend Class frmSelectSetup4Browser
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmSelectSetup4Browser
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		' Same default-instance scheme as the other forms: set by the DefInstance getter or when
		' this form is the entry point.
		If m_vb6FormDefInstance Is Nothing Then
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

	Public Shared Property DefInstance() As frmSelectSetup4Browser
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSelectSetup4Browser()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSelectSetup4Browser)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
#Region "cmdCancel_Click()"
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
#End Region

#Region "frmSelectSetup4Browser_Load()"
	
	Private Sub frmSelectSetup4Browser_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim qrySelect As String
		Dim adchSelect As OleDbCommand

        ' OK stays disabled until at least one setup row has loaded.
        cmdOK.Enabled = False
        Try
			' Trim in the query strips padding so displayed names are clean and folders can be
			' used directly as file paths.
			qrySelect = "SELECT Trim(SetupName) AS SetupName, Trim(WebPageFolder) AS WebPageFolder FROM WebSiteInfo ORDER BY SetupName ASC"
			
			' The shared dataset, adapter, table and view are replaced on every load, so earlier
			' contents are discarded.
			dsWebSiteInfo = New DataSet
			daWebSiteInfo = New OleDbDataAdapter
			adchSelect = New OleDbCommand(qrySelect, cnnFamily)
			daWebSiteInfo.SelectCommand = adchSelect
			daWebSiteInfo.Fill(dsWebSiteInfo, "websiteinfo")
			
			dtWebSiteInfo = dsWebSiteInfo.Tables("websiteinfo")
			dvWebSiteInfo = dtWebSiteInfo.DefaultView
			
			' SelectedValue yields the setup's WebPageFolder, which the OK handler reads as a
			' path.
			lbxSetups.DataSource = dvWebSiteInfo
			lbxSetups.DisplayMember = "SetupName"
			lbxSetups.ValueMember = "WebPageFolder"
			
			If dtWebSiteInfo.Rows.Count > 0 Then
				lbxSetups.SelectedIndex = 0
				' The first row becomes current, and drvWebSiteInfo holds it for later use.
				Me.BindingContext.Item("websiteinfo").Position = 0
				drvWebSiteInfo = dvWebSiteInfo.Item(0)
				cmdOK.Enabled = True
			Else
                cmdOK.Enabled = False
                MsgBox("No web site setup is currently defined. Without a setup, FamiliaBuilder does not not know where are your pages.")
			End If
		Catch excExcept As OleDbException
			' This error code is treated as the family file being locked by another program, so
			' the form closes instead of showing the raw exception.
			If excExcept.ErrorCode = -2147467259 Then
				MessageBox.Show("Your family file is exclusively opened by another program. Please close that program and try again.", "Family file opened by another program", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.Close()
			Else
				MsgBox(excExcept.ToString)
			End If
		End Try
	End Sub
#End Region

#Region "cmdOK_Click()"
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim strWebPage As String
        Dim frmwebSite As frmWebBrowser

        If Not fsoFileSys.FileExists(CStr(lbxSetups.SelectedValue & "\index.html")) Then
            MsgBox("Your web pages are not yet created.  To create them, use Web > Create Web Pages.", MsgBoxStyle.Information)
        Else
            strWebPage = "file://" & CStr(lbxSetups.SelectedValue).Replace("\", "/") & "/index.html"
            frmwebSite = New frmWebBrowser()
            frmwebSite.webWindow.Navigate(strWebPage)
            frmwebSite.ShowDialog()
            ' A form shown with ShowDialog is not disposed on close, so it is disposed once the
            ' dialog returns.
            frmwebSite.Dispose()
        End If
    End Sub
#End Region

End Class
#End Region
