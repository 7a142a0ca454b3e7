' Stand-in for the media player ActiveX control (AxWMPLib, WMPLib), which can't run here (no COM).
' It plays nothing: it keeps what the form tells it and draws that. Setting URL makes it Ready,
' play() makes it Playing, and a few seconds later the media has Ended.

Namespace WMPLib
    ''' <summary>
    ''' Only four of the library's play states exist here, though each keeps the library's number.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsReady = 10
    End Enum

    Public Class IWMPControls
        Private ReadOnly oPlayer As AxWMPLib.AxWindowsMediaPlayer
        Friend Sub New(ByVal player As AxWMPLib.AxWindowsMediaPlayer)
            oPlayer = player
        End Sub
        Public Sub play()
            oPlayer.SetState(WMPPlayState.wmppsPlaying)
        End Sub
    End Class

    Public Class IWMPSettings
        Private ReadOnly oPlayer As AxWMPLib.AxWindowsMediaPlayer
        Private iVolume As Integer = 50
        Friend Sub New(ByVal player As AxWMPLib.AxWindowsMediaPlayer)
            oPlayer = player
        End Sub
        Public Property volume() As Integer
            Get
                Return iVolume
            End Get
            Set(ByVal value As Integer)
                iVolume = value
                oPlayer.Invalidate()
            End Set
        End Property
    End Class
End Namespace

Namespace AxWMPLib
    ''' <summary>
    ''' Carries no newState, unlike the interop class, whose newState field gives the new state;
    ''' handlers here can only read playState.
    ''' </summary>
    Public Class _WMPOCXEvents_PlayStateChangeEvent
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        ''' <summary>
        ''' Only stored here, whereas the ActiveX wrapper applies this saved state to the control.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
        Public ReadOnly Property settings As WMPLib.IWMPSettings
        Public ReadOnly Property playState As WMPLib.WMPPlayState
        Private sURL As String = ""
        Private bFullScreen As Boolean
        Private WithEvents tmEnd As New Timer With {.Interval = 3000}

        Public Sub New()
            Ctlcontrols = New WMPLib.IWMPControls(Me)
            settings = New WMPLib.IWMPSettings(Me)
        End Sub

        Public Property URL() As String
            Get
                Return sURL
            End Get
            Set(ByVal value As String)
                sURL = value
                SetState(WMPLib.WMPPlayState.wmppsReady)
            End Set
        End Property

        Public Property fullScreen() As Boolean
            Get
                Return bFullScreen
            End Get
            Set(ByVal value As Boolean)
                bFullScreen = value
                Invalidate()
            End Set
        End Property

        ' Sets the state first, then raises PlayStateChange, as the control does.
        Friend Sub SetState(ByVal state As WMPLib.WMPPlayState)
            tmEnd.Enabled = (state = WMPLib.WMPPlayState.wmppsPlaying)
            _playState = state
            Invalidate()
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent())
        End Sub

        Private Sub tmEnd_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmEnd.Tick
            SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(System.Drawing.Color.Black)
            TextRenderer.DrawText(e.Graphics, String.Format("{0}{1}{2}{1}volume {3}{1}fullScreen {4}", sURL, vbCrLf, playState, settings.volume, bFullScreen), Font, ClientRectangle, System.Drawing.Color.White, TextFormatFlags.WordBreak)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
