''' <summary>
''' Asks for a date as precision, year, month and day. InitDateForm fills it before it is shown;
''' the caller then reads blnDateChanged, strDate4Display and strEncodedDate (EncodeDate form).
''' </summary>
Friend Class frmDate
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    ''' <summary>
    ''' Same single-instance scheme as the other forms: a disposed or absent instance is replaced on
    ''' the next DefInstance read.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmDate
    Public Shared Property DefInstance() As frmDate
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmDate()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmDate)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

#Region "Variables"
    ''' <summary>
    ''' Set by any change to the four date controls, whether the user makes it or code fills them;
    ''' FormClosing clears it again unless the form closes with OK.
    ''' </summary>
    Public blnDateChanged As Boolean
    Public strDate4Display As String
    Public strEncodedDate As String
    ''' <summary>
    ''' Snapshot of the date taken each time the form becomes visible; FormClosing puts it back when
    ''' the dialog is not confirmed.
    ''' </summary>
    Dim strOrigDate4Display As String
    Dim strOrigEncodedDate As String
#End Region

#Region "Windows Form Designer generated code "
    Public WithEvents cboPrecision As System.Windows.Forms.ComboBox
    Public WithEvents txtYear As System.Windows.Forms.TextBox
    Public WithEvents cboMonth As System.Windows.Forms.ComboBox
    Public WithEvents cboDay As System.Windows.Forms.ComboBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblCaption As System.Windows.Forms.Label
        Dim intIndex As Integer
        Me.cboPrecision = New System.Windows.Forms.ComboBox
        Me.txtYear = New System.Windows.Forms.TextBox
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.cboDay = New System.Windows.Forms.ComboBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        ' The list indexes are those of DecodeDate: precision 0 exact, 1 about, 2 before,
        ' 3 after; month and day keep their "none" entry at index 0.
        Me.cboPrecision.Items.AddRange(New Object() {"Exact", "Abt.", "Bef.", "Aft."})
        Me.cboMonth.Items.Add("")
        Me.cboMonth.Items.AddRange(New Object() {"Jan", "Feb", "Mar", "Apr", "May", "June", "July", "Aug", "Sep", "Oct", "Nov", "Dec"})
        Me.cboDay.Items.Add("")
        For intIndex = 1 To 31
            Me.cboDay.Items.Add(CStr(intIndex))
        Next
        For Each cbo As System.Windows.Forms.ComboBox In New System.Windows.Forms.ComboBox() {Me.cboPrecision, Me.cboMonth, Me.cboDay}
            cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Next
        intIndex = 0
        For Each strCaption As String In New String() {"Precision", "Year", "Month", "Day"}
            lblCaption = New System.Windows.Forms.Label
            lblCaption.Text = strCaption
            lblCaption.SetBounds(12 + 90 * intIndex, 12, 84, 16)
            Me.Controls.Add(lblCaption)
            intIndex += 1
        Next
        Me.cboPrecision.SetBounds(12, 30, 84, 21)
        Me.txtYear.SetBounds(102, 30, 84, 21)
        Me.txtYear.MaxLength = 4
        Me.cboMonth.SetBounds(192, 30, 84, 21)
        Me.cboDay.SetBounds(282, 30, 84, 21)
        Me.cmdOK.SetBounds(192, 66, 84, 25)
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.SetBounds(282, 66, 84, 25)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboPrecision, Me.txtYear, Me.cboMonth, Me.cboDay, Me.cmdOK, Me.cmdCancel})
        Me.ClientSize = New System.Drawing.Size(378, 103)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Date"
    End Sub
#End Region

#Region "Events"
    Private Sub DateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecision.SelectedIndexChanged, txtYear.TextChanged, cboMonth.SelectedIndexChanged, cboDay.SelectedIndexChanged
        blnDateChanged = True
        ReadDate()
    End Sub

    ''' <summary>Encodes the date that the controls show, and its display form.</summary>
    Private Sub ReadDate()
        Dim strEncoded As String

        ' Val reads only the leading digits of the year, so empty or non-numeric text gives 0, and
        ' "18x" gives 18; month and day pass their list index, 0 for the blank entry. For example
        ' "Abt.", "1850", Mar and blank day give EncodeDate("Abt.", 1850, 3, 0).
        strEncodedDate = EncodeDate(cboPrecision.Text, CInt(Val(txtYear.Text)), cboMonth.SelectedIndex, cboDay.SelectedIndex)
        ' DecodeDate2String cuts down the string it is given, so it gets a copy.
        strEncoded = strEncodedDate
        strDate4Display = DecodeDate2String(strEncoded)
    End Sub

    Private Sub frmDate_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ' Reading the controls here makes the snapshot match what was filled in before
            ' showing, even if no change event fired.
            ReadDate()
            strOrigEncodedDate = strEncodedDate
            strOrigDate4Display = strDate4Display
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult on a modal form closes it, and FormClosing then sees OK and keeps
        ' the edited date.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmDate_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel or the close box gives back the date the form was opened with.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            strEncodedDate = strOrigEncodedDate
            strDate4Display = strOrigDate4Display
            blnDateChanged = False
        End If
    End Sub
#End Region

End Class
