''' <summary>
''' A section hosted by Toolbar.ToolPanelHost. Its caption strip, captionHeight pixels tall, is drawn
''' here, and a click on it asks the parent to open this section.
''' </summary>
Public Class ToolPanel
    Inherits System.Windows.Forms.Panel

    Private _Title As String
    ''' <summary>
    ''' Starts as Maximized to match the Fill docking set in the constructor. Only Maximize and
    ''' Minimize change it.
    ''' </summary>
    Private _State As stateInfo = stateInfo.Maximized
    ''' <summary>
    ''' Becomes Clicked on a left press inside the caption and resets on the next left release.
    ''' While it is Clicked, Paint uses the highlight brush.
    ''' </summary>
    Private _Click As stateClick = stateClick.Normal

    ''' <summary>
    ''' setAreas rebuilds both rectangles from the current size on each read and paint.
    ''' </summary>
    Private _caption As Rectangle = New Rectangle()
    Private _client As Rectangle = New Rectangle()
    Private _captionSize As Integer = 20
    Private _parent As Toolbar.ToolPanelHost

    Public Sub New(ByVal name As String, ByVal sender As Toolbar.ToolPanelHost)
        MyBase.New()
        Me.Title = name
        _parent = sender
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        ' Top padding equal to the caption height keeps docked child controls below the painted
        ' strip.
        Me.DockPadding.Top = _captionSize
    End Sub

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            _Title = Value
        End Set
    End Property

    Public ReadOnly Property State() As stateInfo
        Get
            Return _State
        End Get
    End Property

    Public ReadOnly Property captionArea() As Rectangle
        Get
            setAreas()
            Return _caption
        End Get
    End Property

    Public ReadOnly Property clientArea() As Rectangle
        Get
            setAreas()
            Return _client
        End Get
    End Property

    Public Property captionHeight() As Integer
        Get
            Return _captionSize
        End Get
        Set(ByVal Value As Integer)
            _captionSize = Value
            Me.Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' For example, Width 200, Height 150 and captionHeight 20 give a caption of (0,0,200,20) and a
    ''' client area of (0,20,200,130).
    ''' </summary>
    Private Sub setAreas()
        _caption = New Rectangle(0, 0, Me.Width, captionHeight)
        _client = New Rectangle(0, captionHeight, Me.Width, Me.Height - captionHeight)
    End Sub
    Public Sub Maximize()
        Me._State = stateInfo.Maximized
        Me.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

    Public Sub Minimize(ByVal dock As System.Windows.Forms.DockStyle)
        _State = stateInfo.Minimized
        ' Only the caption strip stays visible. The caller picks Top or Bottom so the host can
        ' stack collapsed panels above or below the open one.
        Me.Height = captionHeight
        Me.Dock = dock
    End Sub

    Private Sub ToolPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A 1x1 rectangle at the cursor works as a point hit test.
            If captionArea.IntersectsWith(New Rectangle(e.X, e.Y, 1, 1)) Then
                _Click = stateClick.Clicked
                Me.Invalidate(Me.captionArea)
            End If
        End If
    End Sub

    Private Sub ToolPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Acts only if the press began in the caption, so a press in the body followed by a
        ' release over the caption does nothing.
        If e.Button = MouseButtons.Left And _Click = stateClick.Clicked Then
            _Click = stateClick.Normal
            Me.Invalidate(captionArea)
            ' The host re-docks all sections and raises PanelSelected, unless it is frozen.
            _parent.View(Me)
        End If
    End Sub

    Private Sub ToolPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        setAreas()
        Dim captionFont As New System.Drawing.Font(Me.Font, FontStyle.Regular)
        Dim captionBrush As Brush = New SolidBrush(SystemColors.InactiveCaption)
        Dim borderPen As Object = New Pen(Color.White, 1)
        Dim insideBorderPen As Object = New Pen(Color.LightGray, 1)
        ' While the caption is pressed, the default brush is disposed and replaced by a highlight
        ' brush.
        If _Click = stateClick.Clicked Then
            captionBrush.Dispose()
            captionBrush = New SolidBrush(System.Drawing.ColorTranslator.FromHtml("#D8EDEB"))
        End If


        Dim g As Graphics = e.Graphics
        g.FillRectangle(captionBrush, captionArea)
        g.DrawRectangle(borderPen, captionArea)
        ' A light gray line on the strip's last pixel column and a 2-pixel black line along its
        ' bottom edge set the caption apart from the client area.
        g.DrawLine(insideBorderPen, New Point(captionArea.X + captionArea.Width - 1, captionArea.Y), New Point(captionArea.X + captionArea.Width - 1, captionArea.Y + captionArea.Height))
        Dim bottomPen As New Pen(Color.Black, 2)
        g.DrawLine(bottomPen, New Point(captionArea.X, captionArea.Y + captionArea.Height), New Point(captionArea.Width, captionArea.Y + captionArea.Height))
        bottomPen.Dispose()


        Dim captionFontMeasure As System.Drawing.SizeF
        captionFontMeasure = g.MeasureString(Me.Title, captionFont)
        ' Centers the title vertically. A 20-pixel caption and a 13-pixel text height give 10 -
        ' 6.5 = 3.5, which the Integer conversion rounds to 4.
        Dim [sTop] As Integer = (captionHeight / 2) - (captionFontMeasure.Height / 2)
        g.DrawString(Me.Title, captionFont, Brushes.Black, Me.Left + 5, [sTop])
        captionFont.Dispose()
        captionBrush.Dispose()
        CType(borderPen, Pen).Dispose()
        CType(insideBorderPen, Pen).Dispose()
    End Sub

    Private Sub InitializeComponent()

    End Sub
End Class
