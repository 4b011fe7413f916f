''' <summary>
''' Plays an audio file or URL through a Windows Media Player COM object and runs playback as its
''' task by overriding DoTask from ThreadWrapperBase. It has the same stored-file, playback and
''' position members as the non-threaded player. DoTask calls PlaySoundFile, so the file name has to
''' be set through the constructor or FileName before the base class runs the task. State changes
''' are passed on as PlaystateChanged, and no separate media-ended event is raised. Errors are shown
''' in message boxes and not thrown.
''' </summary>
Public Class AudioFilePlayer_Threaded_NOTUSED 'This is not actually used in the program
    Inherits ThreadWrapperBase
    'This has NOT been tested. 
    Friend Event PlaystateChanged(ByVal NewState As WMPLib.WMPPlayState)

    Property WindowsMediaPlayerControl() As WMPLib.WindowsMediaPlayer
        Get
            Return wmp
        End Get
        Set(ByVal Value As WMPLib.WindowsMediaPlayer)
            ' Nothing is ignored. Because wmp is declared WithEvents, a new player takes over the
            ' PlayStateChange handler.
            If Not Value Is Nothing Then wmp = Value
        End Set
    End Property
    Public Sub New(ByVal SoundFileName As String)
        wmp = New WMPLib.WindowsMediaPlayerClass
        _soundfile = SoundFileName
    End Sub

    Public Sub New()
        wmp = New WMPLib.WindowsMediaPlayerClass
    End Sub
    Private WithEvents wmp As WMPLib.WindowsMediaPlayer

    Private _soundfile As String = ""

    ''' <summary>
    ''' The work the base class runs is to play the stored file. With an empty name, this only shows
    ''' the warning in PlaySoundFile.
    ''' </summary>
    Protected Overrides Sub DoTask()
        PlaySoundFile()
    End Sub
    ''' <summary>
    ''' Reads playState from the player instead of using the integer argument.
    ''' </summary>
    Private Sub Player_PlayStateChange(ByVal NewState As Integer) Handles wmp.PlayStateChange
        RaiseEvent PlaystateChanged(wmp.playState)
    End Sub
    Property FileName() As String
        Get
            Return _soundfile
        End Get
        Set(ByVal Value As String)
            ' A missing file keeps the previously stored name and only shows a warning.
            If FileExists(Value) Then
                _soundfile = Value
            Else
                MessageBox.Show("File: '" & Value & "' does not exist.", "File Name Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Set
    End Property

    Public Sub PlaySoundFile(ByVal url As String)
        Try
            ' Stopping before assigning URL makes the new media start from the beginning.
            ' Exceptions are shown to the user and not rethrown.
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
    Public Sub Play()
        wmp.controls.play()
    End Sub
    Public Function Duration() As Double
        If Not wmp.currentMedia Is Nothing Then
            Return wmp.currentMedia.duration
        End If
        ' Nothing becomes 0 for a Double, so 0 means no media is loaded.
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
    Public Function MillisecondsToTimeString(ByVal ms As Long) As String
        Return mdlUsefulFunctions.MillisecondsToTimeString(ms)
    End Function

    Public Function GetPercentPlayed() As Single
        Try
        Catch Ex As Exception
            MessageBox.Show("Error in computing percent played:" & vbCrLf & vbCrLf & Ex.ToString, "Computation error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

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
