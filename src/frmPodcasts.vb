''' <summary>
''' The podcast list of one channel, a child window of the main window: the channel's title and
''' description, its podcasts with their count, and the selected podcast's description. The
''' selected podcast can be played, heard with the radio or downloaded into PodcastDirectory.
''' </summary>
Public Class frmPodcasts
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSubscriptionTitle As New Label
    Friend WithEvents lstPodcasts As New ListBox
    Friend WithEvents txtChannelDescription As New TextBox
    Friend WithEvents lblPodcastsCount As New Label
    Friend WithEvents txtPodcastDescription As New TextBox
    Friend WithEvents btnPlay As New Button
    Friend WithEvents btnListenWithRadio As New Button
    Friend WithEvents btnDownload As New Button
    ' Set by BtnListPodcasts_Click_THREADED, which nothing calls.
    Friend Subscrip As Subscription
    Friend ChannelTitle As String = ""

    Public Sub New()
        MyBase.New()
        Me.Font = New Font("Arial", 8.25!)
        Me.ClientSize = New Size(440, 420)
        lblSubscriptionTitle.Font = New Font("Arial", 9.75!, FontStyle.Bold)
        lblSubscriptionTitle.SetBounds(12, 8, 416, 20)
        txtChannelDescription.SetBounds(12, 32, 416, 60)
        lstPodcasts.SetBounds(12, 100, 416, 160)
        lblPodcastsCount.SetBounds(12, 264, 416, 16)
        txtPodcastDescription.SetBounds(12, 284, 416, 92)
        For Each box As TextBox In New TextBox() {txtChannelDescription, txtPodcastDescription}
            box.Multiline = True
            box.ReadOnly = True
            box.ScrollBars = ScrollBars.Vertical
        Next
        btnPlay.Text = "Play"
        btnPlay.SetBounds(12, 386, 75, 23)
        btnListenWithRadio.Text = "Listen with radio"
        btnListenWithRadio.SetBounds(93, 386, 110, 23)
        btnDownload.Text = "Download"
        btnDownload.SetBounds(353, 386, 75, 23)
        Me.Controls.AddRange(New Control() {lblSubscriptionTitle, txtChannelDescription, lstPodcasts, lblPodcastsCount, txtPodcastDescription, btnPlay, btnListenWithRadio, btnDownload})
    End Sub

    Friend Sub UpdatePodcastsCount()
        lblPodcastsCount.Text = CStr(lstPodcasts.Items.Count) & " podcasts"
    End Sub

    Private Sub lstPodcasts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPodcasts.SelectedIndexChanged
        If lstPodcasts.SelectedItem Is Nothing Then Exit Sub
        txtPodcastDescription.Text = CType(lstPodcasts.SelectedItem, Podcast).Description
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If lstPodcasts.SelectedItem Is Nothing Then Exit Sub
        Dim p As Podcast = CType(lstPodcasts.SelectedItem, Podcast)
        frmContainer.AudioPlayerDisplay.PlayPodcastInNonRadioWindow(p.Url, p.Description)
    End Sub

    Private Sub btnListenWithRadio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListenWithRadio.Click
        If lstPodcasts.SelectedItem Is Nothing Then Exit Sub
        Dim p As Podcast = CType(lstPodcasts.SelectedItem, Podcast)
        ' Both callers put the channel title in the caption.
        frmContainer.AudioPlayerDisplay.PlaySinglePodcastWithRadio(p.Url, p, Me.Text, p.FileName)
    End Sub

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        If lstPodcasts.SelectedItem Is Nothing Then Exit Sub
        Dim p As Podcast = CType(lstPodcasts.SelectedItem, Podcast)
        ' PodcastDirectory may be a folder that does not exist yet, such as on a first start.
        IO.Directory.CreateDirectory(PodcastDirectory)
        p.Download_threaded(IO.Path.Combine(PodcastDirectory, p.FileName))
    End Sub

End Class
