' Stand-in for the Windows Media Player interop (WMPLib), which these machines do not have.
' It plays nothing: it keeps the state it is given and reports each play, pause and stop with
' its URL on standard error, so a run shows what would be heard, and raises PlayStateChange
' when its state changes. Only the members that the program uses are here.

Public Enum WMPPlayState
    wmppsUndefined = 0
    wmppsStopped = 1
    wmppsPaused = 2
    wmppsPlaying = 3
    wmppsMediaEnded = 8
End Enum

Public Interface WindowsMediaPlayer
    Property URL As String
    ReadOnly Property controls As WMPControls
    ReadOnly Property currentMedia As WMPMedia
    ReadOnly Property settings As WMPSettings
    ReadOnly Property network As WMPNetwork
    ReadOnly Property playState As WMPPlayState
    Sub close()
    Event PlayStateChange(ByVal NewState As Integer)
End Interface

Public Class WindowsMediaPlayerClass
    Implements WindowsMediaPlayer

    Private _url As String = ""
    Private _media As WMPMedia
    Private ReadOnly _controls As New WMPControls(Me)
    Private ReadOnly _settings As New WMPSettings
    Private ReadOnly _network As New WMPNetwork(Me)
    Private _state As WMPPlayState = WMPPlayState.wmppsUndefined

    Public Event PlayStateChange(ByVal NewState As Integer) Implements WindowsMediaPlayer.PlayStateChange

    Friend Property State As WMPPlayState
        Get
            Return _state
        End Get
        Set(ByVal value As WMPPlayState)
            If _state = value Then Return
            _state = value
            RaiseEvent PlayStateChange(value)
        End Set
    End Property

    Public Property URL As String Implements WindowsMediaPlayer.URL
        Get
            Return _url
        End Get
        Set(ByVal value As String)
            ' Setting URL here only stores it and resets the position, and the play state stays as
            ' it was. In Windows Media Player, the autoStart setting (on by default) starts
            ' playing a newly set URL.
            _url = value
            _media = If(value = "", Nothing, New WMPMedia)
            _controls.currentPosition = 0
        End Set
    End Property

    Public ReadOnly Property controls As WMPControls Implements WindowsMediaPlayer.controls
        Get
            Return _controls
        End Get
    End Property

    Public ReadOnly Property currentMedia As WMPMedia Implements WindowsMediaPlayer.currentMedia
        Get
            Return _media
        End Get
    End Property

    Public ReadOnly Property settings As WMPSettings Implements WindowsMediaPlayer.settings
        Get
            Return _settings
        End Get
    End Property

    Public ReadOnly Property network As WMPNetwork Implements WindowsMediaPlayer.network
        Get
            Return _network
        End Get
    End Property

    Public ReadOnly Property playState As WMPPlayState Implements WindowsMediaPlayer.playState
        Get
            Return State
        End Get
    End Property

    Public Sub close() Implements WindowsMediaPlayer.close
        Report("close")
        URL = ""
        State = WMPPlayState.wmppsUndefined
    End Sub

    Friend Sub Report(ByVal action As String)
        Console.Error.WriteLine("WMPLib: " & action & " " & _url & " (volume " & _settings.volume & ")")
    End Sub
End Class

Public Class WMPControls
    Private ReadOnly _player As WindowsMediaPlayerClass
    Public Property currentPosition As Double

    Friend Sub New(ByVal player As WindowsMediaPlayerClass)
        _player = player
    End Sub

    Public ReadOnly Property currentPositionString As String
        Get
            Return TimeSpan.FromSeconds(Math.Floor(currentPosition)).ToString("mm\:ss")
        End Get
    End Property

    Public Sub play()
        If _player.URL = "" Then Return
        _player.State = WMPPlayState.wmppsPlaying
        _player.Report("play")
    End Sub

    Public Sub pause()
        If _player.State <> WMPPlayState.wmppsPlaying Then Return
        _player.State = WMPPlayState.wmppsPaused
        _player.Report("pause")
    End Sub

    Public Sub [stop]()
        If _player.State <> WMPPlayState.wmppsPlaying AndAlso _player.State <> WMPPlayState.wmppsPaused Then Return
        _player.State = WMPPlayState.wmppsStopped
        currentPosition = 0
        _player.Report("stop")
    End Sub
End Class

''' <summary>The loaded media; the stand-in decodes nothing, so its length is unknown (0).</summary>
Public Class WMPMedia
    Public ReadOnly Property duration As Double = 0
    Public ReadOnly Property durationString As String = "00:00"
End Class

Public Class WMPSettings
    Public Property volume As Integer = 50
End Class

Public Class WMPNetwork
    Private ReadOnly _player As WindowsMediaPlayerClass

    Friend Sub New(ByVal player As WindowsMediaPlayerClass)
        _player = player
    End Sub

    ''' <summary>Nothing is buffered: a loaded URL counts as fully there.</summary>
    Public ReadOnly Property downloadProgress As Integer
        Get
            Return If(_player.currentMedia Is Nothing, 0, 100)
        End Get
    End Property
End Class
