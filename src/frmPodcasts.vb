' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmPodcasts
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSubscriptionTitle As New Label
    Friend WithEvents lstPodcasts As New ListBox
    Friend WithEvents txtChannelDescription As New TextBox
    Friend Subscrip As Subscription
    Friend ChannelTitle As String = ""
    Friend Sub UpdatePodcastsCount()
    End Sub

End Class
