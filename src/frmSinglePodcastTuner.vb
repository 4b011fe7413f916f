''' <summary>Plays one podcast of a channel in the main window.</summary>
Public Class frmSinglePodcastTuner
    Inherits frmPlayer

    Friend Podcast As Podcast
    Friend PodcastFileName As String = ""
    Friend ChannelName As String = ""

    Public Sub New(ByVal Fname As String)
        MyBase.New()
        Me.Text = "Podcast"
        FileName = Fname
    End Sub

    Protected Overrides Function Caption() As String
        Return ChannelName & " - " & PodcastFileName
    End Function

End Class
