' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmPlayingLocalPodcast
    Inherits System.Windows.Forms.Form

    Friend FileName As String = ""
    Friend DisplayText As String = ""
    Friend IsLocalFile As Boolean
    Friend Sub PlayPodcastWithWmp(ByVal filename As String)
    End Sub

End Class
