' Stand-in for Windows Media Player's ActiveX control (AxWMPLib / WMPLib), which needs COM and
' can't be had here. It renders nothing: it keeps the URL, the play state and a position that
' advances while playing, and raises PlayStateChange and PositionChange as those change.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WMPLib
    ''' <summary>
    ''' Only five play states are defined here, and playback never ends by itself. The WMPLib enum
    ''' also has buffering, waiting, media ended, transitioning, ready and reconnecting states,
    ''' which the real player reports as a file loads and finishes.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
    End Enum
End Namespace

Namespace AxWMPLib
    Public Class _WMPOCXEvents_PositionChangeEvent
        Public oldPosition As Double
        Public newPosition As Double
        Public Sub New(ByVal oldPosition As Double, ByVal newPosition As Double)
            Me.oldPosition = oldPosition
            Me.newPosition = newPosition
        End Sub
    End Class

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class PlayerControls
        Private ReadOnly owner As AxWindowsMediaPlayer
        Friend Sub New(ByVal owner As AxWindowsMediaPlayer)
            Me.owner = owner
        End Sub
        Public Sub play()
            owner.SetState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub
        Public Sub pause()
            owner.SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub
        Public Sub [stop]()
            owner.SetState(WMPLib.WMPPlayState.wmppsStopped)
            owner.SetPosition(0, False)
        End Sub
        Public Property currentPosition As Double
            Get
                Return owner.Position
            End Get
            Set(value As Double)
                owner.SetPosition(value, True)
            End Set
        End Property
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public Event PositionChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PositionChangeEvent)
        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

        Private _state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private _position As Double
        Private _startedAt As DateTime
        Private _url As String = ""

        Public Property OcxState As AxHost.State
        Public Property fullScreen As Boolean
        Public ReadOnly Property Ctlcontrols As PlayerControls

        Public Sub New()
            Ctlcontrols = New PlayerControls(Me)
        End Sub

        Public Property URL As String
            Get
                Return _url
            End Get
            Set(value As String)
                ' Setting the URL only rewinds and leaves the play state as it was. The real
                ' player, with its default autoStart, starts playing a newly set URL.
                _url = If(value, "")
                SetPosition(0, False)
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return _state
            End Get
        End Property

        Friend ReadOnly Property Position As Double
            Get
                If _state = WMPLib.WMPPlayState.wmppsPlaying Then
                    Return _position + (DateTime.Now - _startedAt).TotalSeconds
                End If
                Return _position
            End Get
        End Property

        Friend Sub SetState(ByVal state As WMPLib.WMPPlayState)
            If state = _state Then Return
            _position = Position
            _startedAt = DateTime.Now
            _state = state
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(CInt(state)))
        End Sub

        Friend Sub SetPosition(ByVal seconds As Double, ByVal raise As Boolean)
            Dim old As Double = Position
            _position = Math.Max(0, seconds)
            _startedAt = DateTime.Now
            If raise Then RaiseEvent PositionChange(Me, New _WMPOCXEvents_PositionChangeEvent(old, _position))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
