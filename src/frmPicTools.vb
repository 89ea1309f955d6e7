''' <summary>
''' Picture tools of a file record: crops, resizes, rotates and balances the picture being edited
''' (imgPicture). Answers DialogResult.Yes when it changed the picture, which it then leaves in
''' imgPicture.
''' </summary>
Friend Class frmPicTools
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Dim bmpWork As Bitmap           'the picture with the changes kept so far
    Dim bmpBalanced As Bitmap       'what clsImageProc makes of bmpWork while Balance is open
    ''' <summary>
    ''' Exists only while the Balance section is open: it is created on opening Balance and cleared
    ''' by KeepBalance, and the balance handlers check it before use.
    ''' </summary>
    Dim objImageProc As clsImageProc
    ''' <summary>
    ''' Parsed from the chosen section's title, so each section title must be an ImageTools name.
    ''' </summary>
    Dim intTool As Enums.ImageTools
    ''' <summary>
    ''' Shown pixels per picture pixel: the picture is shrunk to fit the view, never enlarged.
    ''' </summary>
    Dim sngScale As Single
    ''' <summary>
    ''' Mouse-down point in pnlCrop coordinates, which match picWork's because pnlCrop fills it.
    ''' </summary>
    Dim ptCropStart As Point
    Dim recCrop As Rectangle        'in shown pixels
    ''' <summary>
    ''' Set by every NewWork; Load clears it after its own NewWork, so it marks only changes the
    ''' user made. OK turns it into Yes or No.
    ''' </summary>
    Dim blnChanged As Boolean
    Dim blnSetting As Boolean       'keeps value changes made by code from acting as the user's
#End Region

#Region "Windows Form Designer generated code "
    Friend WithEvents tlbTools As Toolbar.ToolPanelHost
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents picWork As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCrop As TransPanel
    Friend WithEvents cmdCrop As System.Windows.Forms.Button
    Friend WithEvents udWidth As clsSensitiveUpDown
    Friend WithEvents udHeight As clsSensitiveUpDown
    Friend WithEvents chkKeepRatio As System.Windows.Forms.CheckBox
    Friend WithEvents cmdResize As System.Windows.Forms.Button
    Friend WithEvents cmdRotateLeft As System.Windows.Forms.Button
    Friend WithEvents cmdRotateRight As System.Windows.Forms.Button
    Friend WithEvents udBrightness As clsSensitiveUpDown
    Friend WithEvents udContrast As clsSensitiveUpDown
    Friend WithEvents cboColours As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEqualize As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim pnlButtons As New System.Windows.Forms.Panel
        Dim tpCrop, tpResize, tpRotate, tpBalance As ToolPanel
        Me.tlbTools = New Toolbar.ToolPanelHost(System.Windows.Forms.DockStyle.Right, 220)
        Me.pnlView = New System.Windows.Forms.Panel
        Me.picWork = New System.Windows.Forms.PictureBox
        Me.pnlCrop = New TransPanel
        Me.cmdCrop = New System.Windows.Forms.Button
        Me.udWidth = New clsSensitiveUpDown
        Me.udHeight = New clsSensitiveUpDown
        Me.chkKeepRatio = New System.Windows.Forms.CheckBox
        Me.cmdResize = New System.Windows.Forms.Button
        Me.cmdRotateLeft = New System.Windows.Forms.Button
        Me.cmdRotateRight = New System.Windows.Forms.Button
        Me.udBrightness = New clsSensitiveUpDown
        Me.udContrast = New clsSensitiveUpDown
        Me.cboColours = New System.Windows.Forms.ComboBox
        Me.cmdEqualize = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button

        ' One section of the tool bar for each tool; its caption, a click away, opens it.
        tpCrop = Me.tlbTools.add(Enums.ImageTools.Crop.ToString)
        AddTool(tpCrop, New System.Windows.Forms.Label, 8, 30, 200, "Drag over the part to keep.")
        AddTool(tpCrop, Me.cmdCrop, 100, 60, 90, "Crop")
        tpResize = Me.tlbTools.add(Enums.ImageTools.Resize.ToString)
        AddTool(tpResize, New System.Windows.Forms.Label, 8, 32, 80, "Width:")
        AddTool(tpResize, Me.udWidth, 100, 30, 90, "")
        AddTool(tpResize, New System.Windows.Forms.Label, 8, 62, 80, "Height:")
        AddTool(tpResize, Me.udHeight, 100, 60, 90, "")
        AddTool(tpResize, Me.chkKeepRatio, 8, 90, 190, "Keep the proportions")
        AddTool(tpResize, Me.cmdResize, 100, 120, 90, "Resize")
        tpRotate = Me.tlbTools.add(Enums.ImageTools.Rotate.ToString)
        AddTool(tpRotate, Me.cmdRotateLeft, 100, 30, 90, "Rotate left")
        AddTool(tpRotate, Me.cmdRotateRight, 100, 60, 90, "Rotate right")
        tpBalance = Me.tlbTools.add(Enums.ImageTools.Balance.ToString)
        AddTool(tpBalance, New System.Windows.Forms.Label, 8, 32, 80, "Brightness:")
        AddTool(tpBalance, Me.udBrightness, 100, 30, 90, "")
        AddTool(tpBalance, New System.Windows.Forms.Label, 8, 62, 80, "Contrast:")
        AddTool(tpBalance, Me.udContrast, 100, 60, 90, "")
        AddTool(tpBalance, New System.Windows.Forms.Label, 8, 92, 80, "Colours:")
        AddTool(tpBalance, Me.cboColours, 100, 90, 90, "")
        AddTool(tpBalance, Me.cmdEqualize, 100, 125, 90, "Equalize")
        For Each udPercent As clsSensitiveUpDown In New clsSensitiveUpDown() {Me.udBrightness, Me.udContrast}
            ' clsImageProc takes 0 to 100, and 50 leaves the picture as it is.
            udPercent.Maximum = 100
            udPercent.Value = 50
        Next
        For Each udSize As clsSensitiveUpDown In New clsSensitiveUpDown() {Me.udWidth, Me.udHeight}
            udSize.Minimum = 1
            udSize.Maximum = 10000
        Next
        Me.chkKeepRatio.Checked = True
        ' The list index is the colour index of clsImageProc.ChangeBCG.
        Me.cboColours.Items.AddRange(New Object() {"All", "Red", "Green"})
        Me.cboColours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Me.pnlView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlView.BackColor = System.Drawing.Color.Black
        Me.picWork.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pnlCrop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picWork.Controls.Add(Me.pnlCrop)
        Me.pnlView.Controls.Add(Me.picWork)
        pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        pnlButtons.Height = 40
        Me.cmdOK.SetBounds(8, 8, 84, 25)
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.SetBounds(100, 8, 84, 25)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdOK, Me.cmdCancel})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlView, Me.tlbTools, pnlButtons})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Picture Tools"
    End Sub

    ''' <summary>
    ''' Every tool control gets the same height of 24; an empty strText leaves the control's own
    ''' text as it is, as for the up-downs and the combo box.
    ''' </summary>
    Private Sub AddTool(ByVal tpTool As ToolPanel, ByVal ctlTool As System.Windows.Forms.Control, ByVal intLeft As Integer, ByVal intTop As Integer, ByVal intWidth As Integer, ByVal strText As String)
        ctlTool.SetBounds(intLeft, intTop, intWidth, 24)
        If strText <> "" Then ctlTool.Text = strText
        tpTool.Controls.Add(ctlTool)
    End Sub
#End Region

#Region "Events"
    Private Sub frmPicTools_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form works on a copy of imgPicture, so Cancel leaves the caller's picture as it was.
        NewWork(New Bitmap(imgPicture))
        blnChanged = False
        tlbTools.View(tlbTools.PanelByTitle(Enums.ImageTools.Crop.ToString))
    End Sub

    Private Sub tlbTools_PanelSelected(ByVal sender As Object, ByVal e As Toolbar.PanelEventArgs) Handles tlbTools.PanelSelected
        ' Must run before intTool and objImageProc change, so a balance still on screen becomes
        ' bmpWork and the next tool starts from it.
        KeepBalance()
        intTool = CType([Enum].Parse(GetType(Enums.ImageTools), e.PanelTitle), Enums.ImageTools)
        pnlCrop.Visible = (intTool = Enums.ImageTools.Crop)
        If intTool = Enums.ImageTools.Balance Then
            ' Every balance starts from the picture as it is now, with nothing changed yet.
            bmpBalanced = New Bitmap(bmpWork.Width, bmpWork.Height)
            objImageProc = New clsImageProc(bmpWork, bmpBalanced)
            ' The three resets would each run ChangeBCG; with blnSetting on, none does, so
            ' bmpBalanced stays unused and bmpWork is shown until the user changes a value.
            blnSetting = True
            udBrightness.Value = 50
            udContrast.Value = 50
            cboColours.SelectedIndex = 0
            blnSetting = False
        End If
        ShowPicture(bmpWork)
    End Sub

    Private Sub pnlView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlView.Resize
        ' Re-fits whatever is shown, plain or balanced, to the new view size; before the first
        ' picture there is nothing to fit.
        If Not picWork.Image Is Nothing Then ShowPicture(picWork.Image)
    End Sub

    Private Sub pnlCrop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlCrop.MouseDown
        ' Each press starts a new rectangle, so a click without a drag leaves recCrop empty and
        ' Crop asks the user to drag first.
        ptCropStart = e.Location
        recCrop = Rectangle.Empty
    End Sub

    Private Sub pnlCrop_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlCrop.MouseMove
        If e.Button = MouseButtons.Left Then
            ' Taking the smaller and larger of each coordinate gives a positive size whichever way
            ' the mouse is dragged.
            recCrop = Rectangle.FromLTRB(Math.Min(ptCropStart.X, e.X), Math.Min(ptCropStart.Y, e.Y), Math.Max(ptCropStart.X, e.X), Math.Max(ptCropStart.Y, e.Y))
            pnlCrop.Invalidate()
        End If
    End Sub

    Private Sub pnlCrop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCrop.Paint
        Dim penCrop As New Pen(Color.Yellow, 2)
        penCrop.DashStyle = Drawing2D.DashStyle.Dash
        If Not recCrop.IsEmpty Then e.Graphics.DrawRectangle(penCrop, recCrop)
    End Sub

    Private Sub cmdCrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrop.Click
        ' Example: a 2000x1000 picture in a 500x400 view has sngScale 0.25, so a shown rectangle
        ' at (10,20) of 100x50 becomes (40,80) of 400x200; Intersect cuts off any part dragged
        ' past the picture's edge.
        Dim recKept As Rectangle
        ' The rectangle drawn on the shown picture, in the picture's own pixels.
        recKept = Rectangle.Intersect(New Rectangle(0, 0, bmpWork.Width, bmpWork.Height), _
            New Rectangle(CInt(recCrop.X / sngScale), CInt(recCrop.Y / sngScale), CInt(recCrop.Width / sngScale), CInt(recCrop.Height / sngScale)))
        ' An empty recCrop, a rectangle wholly outside the picture, or one under a picture pixel
        ' on either side leaves nothing to keep.
        If recKept.Width < 1 Or recKept.Height < 1 Then
            MessageBox.Show("First drag across the picture over the part to keep.", "Crop", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Clone copies only the kept rectangle and keeps the pixel format of the picture.
        NewWork(bmpWork.Clone(recKept, bmpWork.PixelFormat))
    End Sub

    Private Sub udWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udWidth.ValueChanged, udHeight.ValueChanged
        ' blnSetting stops the side changed below from adjusting this one back, and stops
        ' NewWork's own size updates from being rescaled.
        If blnSetting Or Not chkKeepRatio.Checked Then Exit Sub
        ' The other side follows, so the picture keeps its shape.
        blnSetting = True
        If sender Is udWidth Then
            ' Example: for a 1600x1200 picture, a width of 800 gives a height of 800*1200/1600 =
            ' 600; Max keeps a very narrow picture at least 1 pixel high.
            udHeight.Value = Math.Max(1, Math.Round(udWidth.Value * bmpWork.Height / bmpWork.Width))
        Else
            udWidth.Value = Math.Max(1, Math.Round(udHeight.Value * bmpWork.Width / bmpWork.Height))
        End If
        blnSetting = False
    End Sub

    Private Sub cmdResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResize.Click
        ' The whole picture is scaled to exactly the two up-down sizes, so with Keep the
        ' proportions off its shape can change.
        NewWork(New Bitmap(bmpWork, CInt(udWidth.Value), CInt(udHeight.Value)))
    End Sub

    Private Sub cmdRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRotateLeft.Click, cmdRotateRight.Click
        Dim bmpRotated As New Bitmap(bmpWork)
        ' Rotate270 turns the copy a quarter turn to the left and Rotate90 to the right; width and
        ' height swap, and NewWork puts the new sizes in the up-downs.
        bmpRotated.RotateFlip(IIf(sender Is cmdRotateLeft, RotateFlipType.Rotate270FlipNone, RotateFlipType.Rotate90FlipNone))
        NewWork(bmpRotated)
    End Sub

    Private Sub udBrightness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udBrightness.ValueChanged, udContrast.ValueChanged, cboColours.SelectedIndexChanged
        If blnSetting Or objImageProc Is Nothing Then Exit Sub
        ' All three current settings go to ChangeBCG together, whichever control changed.
        objImageProc.ChangeBCG(CInt(udBrightness.Value), CInt(udContrast.Value), cboColours.SelectedIndex)
        ShowPicture(bmpBalanced)
    End Sub

    Private Sub cmdEqualize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEqualize.Click
        objImageProc.EqualizeHisto()
        ShowPicture(bmpBalanced)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' A balance still on screen is kept first, so it counts as a change and reaches
        ' imgPicture.
        KeepBalance()
        If blnChanged Then
            ' bmpWork itself, not a copy, becomes the picture the caller reads.
            imgPicture = bmpWork
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        End If
    End Sub
#End Region

#Region "Methods"
    ''' <summary>Shows a picture whole in the view.</summary>
    Private Sub ShowPicture(ByVal imgShown As Image)
        ' Example: a 1200x900 picture in a 600x600 view gives min(0.5, 0.667) = 0.5, so it is
        ' shown 600x450 and placed at (0,75); a picture smaller than the view keeps scale 1.
        sngScale = Math.Min(1, Math.Min(pnlView.ClientSize.Width / imgShown.Width, pnlView.ClientSize.Height / imgShown.Height))
        picWork.Size = New Size(Math.Max(1, CInt(imgShown.Width * sngScale)), Math.Max(1, CInt(imgShown.Height * sngScale)))
        picWork.Location = New Point((pnlView.ClientSize.Width - picWork.Width) \ 2, (pnlView.ClientSize.Height - picWork.Height) \ 2)
        picWork.Image = imgShown
        picWork.Invalidate()
        ' A new picture or size clears the crop rectangle, since its shown coordinates no longer
        ' fit.
        recCrop = Rectangle.Empty
        pnlCrop.Invalidate()
    End Sub

    ''' <summary>Keeps a changed picture as the one the next change starts from.</summary>
    Private Sub NewWork(ByVal bmpNew As Bitmap)
        bmpWork = bmpNew
        blnChanged = True
        ' Without blnSetting, the width update would rescale the height through the keep-ratio
        ' handler before the height is set.
        blnSetting = True
        udWidth.Value = bmpWork.Width
        udHeight.Value = bmpWork.Height
        blnSetting = False
        ShowPicture(bmpWork)
    End Sub

    ''' <summary>A balance shown when another tool is chosen, or on OK, is kept.</summary>
    Private Sub KeepBalance()
        ' The balanced picture is on screen only after ChangeBCG or Equalize showed it, so opening
        ' Balance and leaving it unchanged does not mark the picture changed.
        If Not objImageProc Is Nothing AndAlso picWork.Image Is bmpBalanced Then NewWork(bmpBalanced)
        ' Clearing it ends balance mode, so later value changes do nothing until Balance is opened
        ' again.
        objImageProc = Nothing
    End Sub
#End Region

End Class
