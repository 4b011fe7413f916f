<Serializable()> _
Public Class PodcastDownloadInfo

    ''' <summary>
    ''' Shared, so it is not serialized with an instance. Every constructor increments this one
    ''' counter and keeps its new value as the instance's ID, which is not saved either.
    ''' </summary>
    Private Shared _id As Long
    <NonSerialized()> Private _instanceid As Long
    Public DownloadStartTime As DateTime
    Public DownloadEndTime As DateTime
    Public QueueForImmediateDownload As Boolean = False
    Public QueueScheduledUpdates As Boolean = False
    Public UpdateTimeInterval As TimeSpan
    Public LastDownloadTime As DateTime
    Public LastDownloadDuration As TimeSpan
    Public TimeToKeep As TimeSpan

    Public Sub New(ByVal p As Podcast)
        _instanceid = Threading.Interlocked.Increment(_id)
    End Sub

    Public ReadOnly Property ID() As Long
        Get
            Return _instanceid
        End Get
    End Property


    ''' <summary>
    ''' Example: with a 60-minute interval and the last download 60 minutes ago, 60 &gt;= 60, so
    ''' the check runs.
    ''' </summary>
    Friend Sub CheckForDownloadTime(ByVal chan As PodcastChannel)
        Dim x As New TimeSpan
        x = Now.Subtract(Me.LastDownloadTime)
        If x.TotalMinutes >= Me.UpdateTimeInterval.TotalMinutes Then
            CheckForNewPodcast(chan)
        End If
    End Sub


    Public Sub CheckForNewPodcast(ByVal Channel As PodcastChannel)
    End Sub

End Class
