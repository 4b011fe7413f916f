''' <summary>Plays one podcast of a channel in a floating window.</summary>
Public Class frmSinglePodcastTuner2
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

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        FloatingSinglePodcastRadioOpen = open
        If open Then
            Me.Location = New Point(SinglePodcastTunerX, SinglePodcastTunerY)
        Else
            SinglePodcastTunerX = Me.Left
            SinglePodcastTunerY = Me.Top
        End If
    End Sub

End Class
