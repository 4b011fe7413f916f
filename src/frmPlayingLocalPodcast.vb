''' <summary>Plays a podcast, local or from its URL, without a radio dial.</summary>
Public Class frmPlayingLocalPodcast
    Inherits frmPlayer

    Friend DisplayText As String = ""
    Friend IsLocalFile As Boolean

    Protected Overrides Function Caption() As String
        Return DisplayText
    End Function

    Friend Sub PlayPodcastWithWmp(ByVal filename As String)
        Me.FileName = filename
        Restart()
    End Sub

End Class
