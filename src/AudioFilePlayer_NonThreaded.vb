''' <summary>
''' Wraps one Windows Media Player COM object so the program can play a single audio file or URL and
''' read its position, duration, volume and download progress. The player's PlayStateChange event is
''' passed on as PlaystateChanged and, when playback reaches the end, also as MediaEnded, so callers
''' react to events instead of polling. A file name is stored through a constructor or FileName and
''' then played with Start or PlaySoundFile, while Play, Pause and Stop act on whatever media is
''' already loaded. Errors are shown to the user in message boxes instead of being thrown.
''' </summary>
Public Class AudioFilePlayer_NonThreaded
    'This version of the class has not yet been tested. And it should be, 
    Friend Event MediaEnded(ByVal player As WMPLib.WindowsMediaPlayer)
    'This might have been a bad idea:
    Friend Event PlaystateChanged(ByVal NewState As WMPLib.WMPPlayState)

    ''' <summary>
    ''' Assigning Nothing is ignored, so wmp stays usable. Because wmp is declared WithEvents,
    ''' assigning a new player moves the PlayStateChange handler to that player.
    ''' </summary>
    Property WindowsMediaPlayerControl() As WMPLib.WindowsMediaPlayer
        Get
            Return wmp
        End Get
        Set(ByVal Value As WMPLib.WindowsMediaPlayer)
            If Not Value Is Nothing Then wmp = Value
        End Set
    End Property
    Public Sub New(ByVal SoundFileName As String)
        wmp = New WMPLib.WindowsMediaPlayerClass
        ' The name is stored without the existence check that the FileName setter makes.
        _soundfile = SoundFileName
    End Sub

    Public Sub New()
        wmp = New WMPLib.WindowsMediaPlayerClass
    End Sub
    Private WithEvents wmp As WMPLib.WindowsMediaPlayer

    Private _soundfile As String = ""
    ''' <summary>
    ''' Passes on the playState read from the player itself. When NewState is 8, the WMPLib
    ''' media-ended state, it then also raises MediaEnded.
    ''' </summary>
    Private Sub Player_PlayStateChange(ByVal NewState As Integer) Handles wmp.PlayStateChange
        RaiseEvent PlaystateChanged(wmp.playState)
        If NewState = 8 Then
            RaiseEvent MediaEnded(wmp)
        End If
    End Sub
    Property FileName() As String
        Get
            Return _soundfile
        End Get
        Set(ByVal Value As String)
            ' A path that does not exist leaves the stored name unchanged and only shows a
            ' warning.
            If FileExists(Value) Then
                _soundfile = Value
            Else
                MessageBox.Show("File: '" & Value & "' does not exist.", "File Name Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Set
    End Property

    Public Sub PlaySoundFile(ByVal url As String)
        Try
            ' Stopping and then assigning URL starts the new media from the beginning. Any
            ' exception is shown to the user and not passed back to the caller.
            StopPlaying()
            wmp.URL = url
            wmp.controls.play()
        Catch Ex As Exception
            MessageBox.Show("Error in 'PlayPodcastWithWmp':" & vbCrLf & vbCrLf & Ex.ToString, "Media Player Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub PlaySoundFile()
        If _soundfile <> "" Then
            PlaySoundFile(_soundfile)
        Else
            MessageBox.Show("Unable to play audio. No sound file name has been supplied.", "File Name Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Public Sub Start()
        PlaySoundFile()
    End Sub
    ''' <summary>
    ''' Starts or resumes the media already loaded without reassigning URL, unlike PlaySoundFile.
    ''' </summary>
    Public Sub Play()
        wmp.controls.play()
    End Sub
    Public Function Duration() As Double
        If Not wmp.currentMedia Is Nothing Then
            Return wmp.currentMedia.duration
        End If
        ' Nothing converts to 0 for a Double, so a result of 0 means no media is loaded.
        Return Nothing
    End Function

    Public Function CurrentPositionString() As String
        Return wmp.controls.currentPositionString
    End Function

    Public Function DurationString() As String
        If Not wmp.currentMedia Is Nothing Then
            Return wmp.currentMedia.durationString
        End If
        Return ""
    End Function

    Public Function DownloadProgress() As Integer
        Return wmp.network.downloadProgress
    End Function

    Public Sub SetVolume(ByVal V As Integer)
        wmp.settings.volume = V
    End Sub
    Friend Property CurrentPosition() As Double
        Get
            Return wmp.controls.currentPosition
        End Get
        Set(ByVal Value As Double)
            wmp.controls.currentPosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Takes whole seconds and converts them to the Double position the player uses. A failure here
    ''' is shown in a message box, whereas the CurrentPosition setter lets it through.
    ''' </summary>
    Public Sub SetPosition(ByVal pos As Integer)
        Try
            wmp.controls.currentPosition = CDbl(pos)
        Catch Ex As Exception
            MessageBox.Show("From 'SetPosition':" & vbCrLf & vbCrLf & Ex.ToString, "Audio Control Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Public Function MillisecondsToTimeString(ByVal ms As Long) As String
        Return mdlUsefulFunctions.MillisecondsToTimeString(ms)
    End Function

    Public Function GetPercentPlayed() As Single
        Try
        Catch Ex As Exception
            MessageBox.Show("Error in computing percent played:" & vbCrLf & vbCrLf & Ex.ToString, "Computation error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    Public Sub [Stop]()
        StopPlaying()
    End Sub

    Public Sub StopPlaying()
        wmp.controls.stop()
    End Sub

    Public Sub Pause()
        wmp.controls.pause()
    End Sub
    Public Sub Close()
        wmp.close()
    End Sub
End Class
