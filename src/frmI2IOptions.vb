' Edits the options of the item selected in frmItems2IncludeInst.lvSelected. On load and whenever
' the show-in-tree box changes, EnDisableControls enables or disables the before/after controls.
' OK copies the field values into sub-items 0 to 5 of that list item and closes, while Cancel
' closes without writing. Both paths read SelectedItems.Item(0), so an item must be selected in
' that list before this form opens. A shared default instance serves code that uses the form
' without creating one.
Option Strict Off
Option Explicit On

Friend Class frmI2IOptions
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmI2IOptions
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmI2IOptions
		Get
            ' Recreates the default instance when none exists or the last one was closed and
            ' disposed; the flag tells the constructor to register itself.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmI2IOptions()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
		Set(ByVal value As frmI2IOptions)
			m_vb6FormDefInstance = value
		End Set
	End Property
#End Region 

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint can be Nothing, so any failure here is swallowed and the form is
                ' simply not registered.
                Try
                    ' For the start-up form, the first instance created is the default instance.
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
	
	Private Sub chkShowInTree_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowInTree.CheckStateChanged
        EnDisableControls()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		Dim lviSelectedItem As System.Windows.Forms.ListViewItem
		lviSelectedItem = frmItems2IncludeInst.lvSelected.SelectedItems.Item(0)
		lviSelectedItem.SubItems(0).Text = txtItemName.Text
		' Only Unchecked (0) writes No; Checked and Indeterminate both write Yes.
		If chkShowInTree.CheckState = 0 Then
			lviSelectedItem.SubItems(1).Text = "No"
		Else
			lviSelectedItem.SubItems(1).Text = "Yes"
        End If
		lviSelectedItem.SubItems(2).Text = cboBefItem.Text 'Before item
		lviSelectedItem.SubItems(3).Text = cboBefPlace.Text 'Before place/date
		lviSelectedItem.SubItems(4).Text = cboAftItem.Text 'After item.
        If chkPrivate.CheckState = 0 Then
            lviSelectedItem.SubItems(5).Text = "No"
        Else
            lviSelectedItem.SubItems(5).Text = "Yes"
        End If
		lviSelectedItem = Nothing
		Me.Close()
	End Sub
	
	Sub EnDisableControls()
		' With Option Strict Off the state converts to Boolean, so only Unchecked disables the
		' controls.
		If chkShowInTree.CheckState Then
            lblBeforeItem.Enabled = True
            cboBefItem.Enabled = True
            ' A sub-item 6 of "dp" allows the before-place choice; for any other value these two
            ' controls keep whatever state they already had.
            If frmItems2IncludeInst.lvSelected.SelectedItems.Item(0).SubItems(6).Text = "dp" Then
                lblBeforePlace.Enabled = True
                cboBefPlace.Enabled = True
            End If
            lblAfterItem.Enabled = True
            cboAftItem.Enabled = True
        Else
            lblBeforeItem.Enabled = False
            cboBefItem.Enabled = False
            lblBeforePlace.Enabled = False
            cboBefPlace.Enabled = False
            lblAfterItem.Enabled = False
            cboAftItem.Enabled = False
        End If
	End Sub

    ''' <summary>
    ''' Sets the starting enabled state from the checkbox before the form is shown.
    ''' </summary>
    Private Sub frmI2IOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnDisableControls()
    End Sub
End Class
