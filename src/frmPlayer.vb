''' <summary>
''' What every player window shares: a label saying what plays, a dial for the tuners, a volume
''' bar that sets PlayerVolume, Play and Stop buttons, and one AudioFilePlayer_NonThreaded that
''' stops when the window closes. A window plays on Load what it is set to (Tune); a floating
''' window keeps its open flag and position in Globals through KeepFloatingState.
''' </summary>
Public Class frmPlayer
    Inherits System.Windows.Forms.Form

    Friend Player As New AudioFilePlayer_NonThreaded
    Friend FileName As String = ""
    Friend WithEvents lblPlaying As New Label
    Friend WithEvents tbTuner As New TrackBar
    Friend WithEvents tbVolume As New TrackBar
    Friend WithEvents btnPlay As New Button
    Friend WithEvents btnStop As New Button
    Private Loaded As Boolean

    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Font = New Font("Arial", 8.25!)
        Me.ClientSize = New Size(300, 112)
        lblPlaying.SetBounds(8, 8, 284, 32)
        tbVolume.SetBounds(8, 76, 120, 30)
        tbVolume.Maximum = 100
        tbVolume.TickFrequency = 10
        tbVolume.Value = PlayerVolume
        btnPlay.SetBounds(136, 80, 75, 23)
        btnPlay.Text = "Play"
        btnStop.SetBounds(217, 80, 75, 23)
        btnStop.Text = "Stop"
        Me.Controls.AddRange(New Control() {lblPlaying, tbVolume, btnPlay, btnStop})
    End Sub

    ''' <summary>The tuners' dial sits between the label and the volume bar.</summary>
    Protected Sub ShowDial()
        tbTuner.SetBounds(8, 42, 284, 30)
        ' A click beside the thumb moves one position, to the next subscription or station.
        tbTuner.LargeChange = 1
        Me.Controls.Add(tbTuner)
    End Sub

    ''' <summary>Plays what the window is set to: FileName, or for a tuner its dial position.</summary>
    Protected Overridable Sub Tune()
        PlayUrl(FileName, Caption())
    End Sub

    ''' <summary>What the label says while FileName plays.</summary>
    Protected Overridable Function Caption() As String
        Return FilenameFromPath(FileName)
    End Function

    Friend Overridable Sub Restart()
        Tune()
    End Sub

    ''' <summary>Floating windows set their open flag and position here (open) and give them back (closed).</summary>
    Protected Overridable Sub KeepFloatingState(ByVal open As Boolean)
    End Sub

    Protected Sub KeepFloatingState(ByVal open As Boolean, ByRef openFlag As Boolean, ByRef x As Integer, ByRef y As Integer)
        openFlag = open
        If open Then
            Me.Location = New Point(x, y)
        Else
            x = Me.Left
            y = Me.Top
        End If
    End Sub

    Protected Sub PlayUrl(ByVal url As String, ByVal text As String)
        lblPlaying.Text = text
        Player.SetVolume(PlayerVolume)
        Player.PlaySoundFile(url)
    End Sub

    ''' <summary>
    ''' Sets the dial over count positions and turns it to index. A shown window tunes there: by
    ''' ValueChanged when the dial moves, here when it stays and nothing plays.
    ''' </summary>
    Protected Sub SetDial(ByVal count As Integer, ByVal index As Integer)
        tbTuner.Maximum = count
        If tbTuner.Value <> index Then
            tbTuner.Value = index
        ElseIf Loaded And Player.WindowsMediaPlayerControl.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
            Tune()
        End If
    End Sub

    ''' <summary>The podcast dial: position index is that subscription, whose first podcast plays.</summary>
    Protected Sub PlaySubscription(ByVal index As Integer)
        Player.StopPlaying()
        lblPlaying.Text = ""
        ' Position Count is past the list: no subscription, nothing plays.
        If index >= MainForm.CurrentSubscriptionList.Count() Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim ActiveSubscription As Subscription = MainForm.CurrentSubscriptionList.GetPodcast(index)
            Dim doc As New Xml.XmlDocument
            doc.XmlResolver = Nothing
            ActiveSubscription.Channel.PodcastArrayList.Clear()
            doc.LoadXml(ActiveSubscription.PageHTML.Trim)
            ActiveSubscription.GetChannelData(doc)
            For Each p As Podcast In ActiveSubscription.PodCastArrayList
                If p.Url <> "" Then
                    PlayUrl(p.Url, ActiveSubscription.ToString & " - " & p.ToString)
                    Exit For
                End If
            Next
        Catch ex As Xml.XmlException
            MessageBox.Show("Unable to get podcasts because an XML error has occurred. The most likely cause is a badly formed XML file at the remote server.")
        Catch ex As Exception
            MessageBox.Show("From: PlaySubscription" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Protected Sub DialToSelectedSubscription()
        SetDial(MainForm.CurrentSubscriptionList.Count(), MainForm.lstSubscriptions.SelectedIndex)
    End Sub

    ''' <summary>The station dial: position index is that station of the main window's list.</summary>
    Protected Sub PlayStationAt(ByVal index As Integer)
        Player.StopPlaying()
        lblPlaying.Text = ""
        If index >= MainForm.lstStations.Items.Count Then Exit Sub
        Dim station As RadioStation = CType(MainForm.lstStations.Items(index), RadioStation)
        PlayUrl(station.Url, station.ToString)
    End Sub

    Protected Sub DialToSelectedStation()
        SetDial(MainForm.lstStations.Items.Count, Math.Max(MainForm.lstStations.SelectedIndex, 0))
    End Sub

    Private Sub frmPlayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KeepFloatingState(True)
        Loaded = True
        Tune()
    End Sub

    Private Sub frmPlayer_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Player.StopPlaying()
        KeepFloatingState(False)
    End Sub

    Private Sub tbTuner_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTuner.ValueChanged
        If Loaded Then Tune()
    End Sub

    Private Sub tbVolume_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbVolume.ValueChanged
        PlayerVolume = tbVolume.Value
        Player.SetVolume(PlayerVolume)
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        Player.Play()
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Player.StopPlaying()
    End Sub

End Class
