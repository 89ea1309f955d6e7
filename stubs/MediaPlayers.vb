' Stand-ins for the Windows Media Player (AxWMPLib / WMPLib) and QuickTime (AxQTOControlLib /
' QTOLibrary) ActiveX players, which are not rebuilt: they play nothing, but keep the URL, the
' play state and a position that runs on while "playing", as the program sets and reads them.
Option Strict On
Imports System.Windows.Forms

Namespace Global.WMPLib
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
    End Enum

    Public Interface IWMPControls
        Sub play()
        Sub pause()
        Sub [stop]()
        Property currentPosition As Double
    End Interface

    ''' <summary>The position clock shared by both players, in seconds.</summary>
    Public Class PlayClock
        Implements IWMPControls
        Private m_Position As Double
        Private m_Started As Date
        Public State As WMPPlayState = WMPPlayState.wmppsUndefined

        Public Property currentPosition As Double Implements IWMPControls.currentPosition
            Get
                ' While playing, the position grows with the wall clock and never ends on its own,
                ' since no media length is known, whereas Windows Media Player stops at the end of
                ' the media.
                If State = WMPPlayState.wmppsPlaying Then Return m_Position + (Now - m_Started).TotalSeconds
                Return m_Position
            End Get
            Set(ByVal value As Double)
                m_Position = value
                m_Started = Now
            End Set
        End Property

        Public Sub play() Implements IWMPControls.play
            If State <> WMPPlayState.wmppsPlaying Then m_Started = Now
            State = WMPPlayState.wmppsPlaying
        End Sub

        Public Sub pause() Implements IWMPControls.pause
            m_Position = currentPosition
            State = WMPPlayState.wmppsPaused
        End Sub

        Public Sub [stop]() Implements IWMPControls.stop
            m_Position = 0
            State = WMPPlayState.wmppsStopped
        End Sub
    End Class
End Namespace

Namespace Global.AxWMPLib
    Public Class AxWindowsMediaPlayer
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        Public ContainingControl As ContainerControl
        Public OcxState As AxHost.State
        Private ReadOnly m_Clock As New WMPLib.PlayClock
        Private m_URL As String

        Public Property URL As String
            Get
                Return m_URL
            End Get
            Set(ByVal value As String)
                m_URL = value
                Text = value
                ' Setting URL stops the clock at position 0, so nothing plays until play() is
                ' called, whereas the real player's autoStart setting, on by default, starts a
                ' newly set URL playing.
                m_Clock.stop()
            End Set
        End Property

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
            Get
                Return m_Clock
            End Get
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return m_Clock.State
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Global.QTOLibrary
    ''' <summary>A movie's Time counts in QuickTime's units, 600 a second.</summary>
    Public Class QTMovie
        Private ReadOnly m_Clock As New WMPLib.PlayClock

        ''' <summary>
        ''' The rate argument is ignored: the clock always advances one second per second and Rate
        ''' reads 1, whereas QuickTime plays at the rate passed.
        ''' </summary>
        Public Sub Play(Optional ByVal rate As Single = 1)
            m_Clock.play()
        End Sub

        Public Sub Pause()
            m_Clock.pause()
        End Sub

        Public Sub [Stop]()
            m_Clock.pause()
        End Sub

        Public Sub Rewind()
            m_Clock.currentPosition = 0
        End Sub

        Public Property Time As Integer
            Get
                Return CInt(m_Clock.currentPosition * 600)
            End Get
            Set(ByVal value As Integer)
                m_Clock.currentPosition = value / 600
            End Set
        End Property

        Public ReadOnly Property Rate As Single
            Get
                Return If(m_Clock.State = WMPLib.WMPPlayState.wmppsPlaying, 1.0F, 0.0F)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.AxQTOControlLib
    Public Class AxQTControl
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        Public ContainingControl As ContainerControl
        Public OcxState As AxHost.State
        Private m_URL As String
        Private m_Movie As QTOLibrary.QTMovie

        ''' <summary>A file that can't be opened as a movie leaves Movie as Nothing.</summary>
        Public Property URL As String
            Get
                Return m_URL
            End Get
            Set(ByVal value As String)
                m_URL = value
                Text = value
                m_Movie = If(IsMovie(value), New QTOLibrary.QTMovie, Nothing)
            End Set
        End Property

        ''' <summary>A QuickTime file starts with an atom: four bytes of size, then its type.</summary>
        Private Shared Function IsMovie(ByVal strFile As String) As Boolean
            Dim bytHead(7) As Byte
            If Not System.IO.File.Exists(strFile) Then Return False
            Using fsMovie As System.IO.FileStream = System.IO.File.OpenRead(strFile)
                fsMovie.Read(bytHead, 0, 8)
            End Using
            Return Array.IndexOf({"ftyp", "moov", "mdat", "wide", "free", "skip"}, System.Text.Encoding.ASCII.GetString(bytHead, 4, 4)) >= 0
        End Function

        Public ReadOnly Property Movie As QTOLibrary.QTMovie
            Get
                Return m_Movie
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
