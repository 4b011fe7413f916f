''' <summary>Tests of the radio tuners and player windows, opened as the main window opens them.</summary>
Public Class TunerTests

    ''' <summary>
    ''' Reads the URL held by the window's embedded Windows Media Player control; the tests compare
    ''' it with the served or local path that should have been tuned.
    ''' </summary>
    Private Shared Function Url(ByVal p As frmPlayer) As String
        Return p.Player.WindowsMediaPlayerControl.URL
    End Function

    ''' <summary>
    ''' Only the wmppsPlaying state counts, so a window that is buffering, transitioning or stopped
    ''' reads as not playing.
    ''' </summary>
    Private Shared Function Playing(ByVal p As frmPlayer) As Boolean
        Return p.Player.WindowsMediaPlayerControl.playState = WMPLib.WMPPlayState.wmppsPlaying
    End Function

    ''' <summary>
    ''' Application.OpenForms finds floating windows as well as MDI children, and OfType also
    ''' matches subclasses. Players(Of frmPlayer) therefore counts every kind of player window used
    ''' here.
    ''' </summary>
    Private Shared Function Players(Of T As frmPlayer)() As List(Of T)
        Return Application.OpenForms.OfType(Of T).ToList
    End Function

    ''' <summary>Add Subscription... with the feed URL, OK.</summary>
    Private Shared Sub Subscribe(ByVal main As frmContainer, ByVal feedUrl As String)
        ' The timer is armed before the click because the subscription dialog is modal.
        ' PerformClick does not return until the dialog closes, so the timer fills and confirms it
        ' from inside the modal loop.
        WhenShown(Of frmSubscription)(Sub(d)
                                          d.txtURL.Text = feedUrl
                                          d.btnOK.PerformClick()
                                      End Sub)
        main.btnAddSubscription.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts a station straight into the main window's list without any dialog. Callers then pick it
    ''' by its index in lstStations.
    ''' </summary>
    Private Shared Sub AddStation(ByVal main As frmContainer, ByVal title As String, ByVal stationUrl As String)
        Dim r As New RadioStation
        r.Title = title
        r.Url = stationUrl
        main.lstStations.Items.Add(r)
    End Sub

    ''' <summary>
    ''' Alpha has two enclosures and Beta has one. Each dial position is one subscription, tuned to
    ''' that feed's first enclosure.
    ''' </summary>
    <Fact>
    Public Sub ListenToPodcastInTheMainWindowTunesTheDialOverTheSubscriptions()
        Using srv As New LocalServer
            Dim main As frmContainer = StartMainForm()
            Subscribe(main, srv.Add("a.xml", Rss("Alpha", srv.Root, "a", srv.Root & "a1.mp3", srv.Root & "a2.mp3")))
            Subscribe(main, srv.Add("b.xml", Rss("Beta", srv.Root, "b", srv.Root & "b1.mp3")))
            ' The list is Beta, Alpha; Beta is selected.
            main.btnDisplayTuner.PerformClick()
            Dim t As frmTuner2 = main.MdiChildren.OfType(Of frmTuner2).Single
            Assert.Equal(srv.Root & "b1.mp3", Url(t))
            Assert.True(Playing(t))
            Assert.Equal("Beta - b1.mp3", t.lblPlaying.Text)

            ' Dial position 1 is the second list entry, Alpha, so the tuner plays a1 rather than
            ' a2.
            t.tbTuner.Value = 1
            Assert.Equal(srv.Root & "a1.mp3", Url(t))
            Assert.True(Playing(t))

            ' The volume bar writes through to Globals.PlayerVolume, which Play later reapplies to
            ' the control: 80 in, 80 out.
            t.tbVolume.Value = 80
            Assert.Equal(80, Globals.PlayerVolume)
            ' The handler is attached only after tuning, so the single recorded state proves that
            ' Stop raises exactly one change, to wmppsStopped.
            Dim states As New List(Of WMPLib.WMPPlayState)
            AddHandler t.Player.PlaystateChanged, Sub(s) states.Add(s)
            t.btnStop.PerformClick()
            Assert.False(Playing(t))
            Assert.Equal({WMPLib.WMPPlayState.wmppsStopped}, states.ToArray)
            t.btnPlay.PerformClick()
            Assert.Equal(80, t.Player.WindowsMediaPlayerControl.settings.volume)

            ' The selected subscription is tuned again in the same window.
            main.mnuListenWithRadio.PerformClick()
            Assert.Same(t, main.MdiChildren.OfType(Of frmTuner2).Single)
            Assert.Equal(srv.Root & "b1.mp3", Url(t))
            ' Closing the tuner also stops its player; the disposed window's control is still
            ' queried afterwards.
            t.Close()
            Assert.False(Playing(t))
        End Using
    End Sub

    ''' <summary>
    ''' TunerX and TunerY are set before the tuner opens so that its starting position can be
    ''' checked. Closing the tuner writes its moved position back: 70,60 in, 90,80 out.
    ''' </summary>
    <Fact>
    Public Sub FloatingRadioStaysOnTopKeepsItsPlaceAndMinimisesTheMainWindow()
        Using srv As New LocalServer
            Dim main As frmContainer = StartMainForm()
            Subscribe(main, srv.Add("a.xml", Rss("Alpha", srv.Root, "a", srv.Root & "a1.mp3")))
            Globals.TunerX = 70
            Globals.TunerY = 60
            main.mnuSingleradio.PerformClick()
            ' StartMainForm cleared MinimizeContainerForSingleRadio, so this menu item is what
            ' sets it to True.
            main.mnuMinimizeMainForm.PerformClick()
            main.mnuListenWithRadio.PerformClick()
            Dim t As frmTuner2A = Players(Of frmTuner2A).Single
            Assert.Null(t.MdiParent)
            Assert.True(t.TopMost)
            Assert.True(Globals.TunerOpen)
            Assert.Equal(New Drawing.Point(70, 60), t.Location)
            Assert.True(Globals.MinimizeContainerForSingleRadio)
            Assert.Equal(srv.Root & "a1.mp3", Url(t))

            t.Location = New Drawing.Point(90, 80)
            t.Close()
            Assert.False(Globals.TunerOpen)
            Assert.Equal(90, Globals.TunerX)
            Assert.Equal(80, Globals.TunerY)
            Assert.False(Playing(t))
        End Using
    End Sub

    ''' <summary>
    ''' AnswerMessageBox arms its timer before the click, because the click blocks inside the modal
    ''' box until it is answered OK.
    ''' </summary>
    <Fact>
    Public Sub ListeningWithNoSubscriptionsSaysSubscriptionsAreRequired()
        Dim main As frmContainer = StartMainForm()
        Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() main.btnDisplayTuner.PerformClick())
        Assert.Contains("Please subscribe to one or more podcasts", said)
        Assert.Empty(Players(Of frmPlayer))
    End Sub

    ''' <summary>
    ''' Moving the dial to position 1 tunes the second station. The list selection stays at index 0,
    ''' which is why the floating radio later starts on "one".
    ''' </summary>
    <Fact>
    Public Sub ListenToStationTunesTheStationDialContainedAndFloating()
        Dim main As frmContainer = StartMainForm()
        AddStation(main, "One", "http://127.0.0.1:9/one")
        AddStation(main, "Two", "http://127.0.0.1:9/two")
        main.lstStations.SelectedIndex = 0
        main.mnuDisplayRadioStations.PerformClick()
        main.btnListenToStation.PerformClick()
        Dim t As frmRadioTuner = main.MdiChildren.OfType(Of frmRadioTuner).Single
        Assert.Equal("http://127.0.0.1:9/one", Url(t))
        Assert.Equal("One", t.lblPlaying.Text)
        t.tbTuner.Value = 1
        Assert.Equal("http://127.0.0.1:9/two", Url(t))

        ' In floating mode, listening disposes the contained tuner and opens a frmRadioTuner2
        ' instead. A second listen with a new selection retunes that same window.
        main.mnuSingleradio.PerformClick()
        main.mnuListenToStation.PerformClick()
        Assert.True(t.IsDisposed)
        Dim f As frmRadioTuner2 = Players(Of frmRadioTuner2).Single
        Assert.True(Globals.FloatingRadioOpen)
        Assert.Equal("http://127.0.0.1:9/one", Url(f))
        main.lstStations.SelectedIndex = 1
        main.mnuMainListenToStation.PerformClick()
        Assert.Same(f, Players(Of frmRadioTuner2).Single)
        Assert.Equal("http://127.0.0.1:9/two", Url(f))
    End Sub

    <Fact>
    Public Sub PlayPodcastFilePlaysTheChosenFileContainedAndFloating()
        ' StartMainForm calls UseNewDataDirectory again, so Globals move to a second folder while
        ' the two files stay in this one. Each file holds a single character, so only the URL and
        ' the label are checked.
        Dim dir As String = UseNewDataDirectory()
        Dim one As String = Path.Combine(dir, "one.mp3")
        Dim two As String = Path.Combine(dir, "two.mp3")
        File.WriteAllText(one, "1")
        File.WriteAllText(two, "2")
        Dim main As frmContainer = StartMainForm()
        ' Armed before the click because the file dialog is modal; the helper types the path and
        ' presses Open.
        WhenFileDialog(one)
        main.mnuPlayPodcastFile.PerformClick()
        Dim t As frmFileTuner = main.MdiChildren.OfType(Of frmFileTuner).Single
        Assert.Equal(one, Url(t))
        Assert.Equal("one.mp3", t.lblPlaying.Text)
        WhenFileDialog(two)
        main.btnPlayPodcastFile.PerformClick()
        Assert.Same(t, main.MdiChildren.OfType(Of frmFileTuner).Single)
        Assert.Equal(two, Url(t))

        ' With floating mode on, the next file play disposes the contained frmFileTuner and opens
        ' a floating frmFileTuner2.
        main.mnuSingleradio.PerformClick()
        WhenFileDialog(one)
        main.btnPlayPodcastFile.PerformClick()
        Dim f As frmFileTuner2 = Players(Of frmFileTuner2).Single
        Assert.True(t.IsDisposed)
        Assert.True(Globals.FloatingFileRadioOpen)
        Assert.Equal(one, Url(f))
        ' StartMainForm turned multiple audio windows off, so this click turns them on. A floating
        ' station can then play beside the file tuner, which is reused for the next file while the
        ' station keeps playing.
        main.mnuPermitMultipleAudioWindows.PerformClick()
        AddStation(main, "One", "http://127.0.0.1:9/one")
        main.lstStations.SelectedIndex = 0
        main.mnuDisplayRadioStations.PerformClick()
        main.mnuListenToStation.PerformClick()
        main.mnuDisplayPodcastSubscriptions.PerformClick()
        WhenFileDialog(two)
        main.btnPlayPodcastFile.PerformClick()
        Assert.Same(f, Players(Of frmFileTuner2).Single)
        Assert.Equal(two, Url(f))
        Assert.True(Playing(Players(Of frmRadioTuner2).Single))
    End Sub

    ''' <summary>
    ''' The label joins the channel title and the enclosure file name. Each later listen reuses the
    ''' open tuner of the current mode and tunes it to the selected list item.
    ''' </summary>
    <Fact>
    Public Sub ListenWithRadioFromThePodcastListShowsTheChannelAndPlaysThePodcast()
        Using srv As New LocalServer
            Dim main As frmContainer = StartMainForm()
            Subscribe(main, srv.Add("a.xml", Rss("Alpha", srv.Root, "a", srv.Root & "p1.mp3", srv.Root & "p2.mp3")))
            main.BtnListPodcasts.PerformClick()
            Dim list As frmPodcasts = main.MdiChildren.OfType(Of frmPodcasts).Single
            list.btnListenWithRadio.PerformClick()
            Dim t As frmSinglePodcastTuner = Players(Of frmSinglePodcastTuner).Single
            Assert.Equal("Alpha - p1.mp3", t.lblPlaying.Text)
            Assert.Equal(srv.Root & "p1.mp3", Url(t))
            list.lstPodcasts.SelectedIndex = 1
            list.btnListenWithRadio.PerformClick()
            Assert.Same(t, Players(Of frmSinglePodcastTuner).Single)
            Assert.Equal(srv.Root & "p2.mp3", Url(t))

            ' The floating tuner starts on the current selection, index 1 (p2), before index 0
            ' retunes it to p1.
            main.mnuSingleradio.PerformClick()
            list.btnListenWithRadio.PerformClick()
            Dim f As frmSinglePodcastTuner2 = Players(Of frmSinglePodcastTuner2).Single
            Assert.True(Globals.FloatingSinglePodcastRadioOpen)
            Assert.Equal(srv.Root & "p2.mp3", Url(f))
            list.lstPodcasts.SelectedIndex = 0
            list.btnListenWithRadio.PerformClick()
            Assert.Same(f, Players(Of frmSinglePodcastTuner2).Single)
            Assert.Equal(srv.Root & "p1.mp3", Url(f))
            Assert.Equal("Alpha - p1.mp3", f.lblPlaying.Text)

            ' Play: the podcast in a window without a dial, reused for the next one.
            list.btnPlay.PerformClick()
            Dim p As frmPlayingLocalPodcast = Players(Of frmPlayingLocalPodcast).Single
            ' Rss gives each item the description "About " plus its URL, and this window shows the
            ' description rather than the title.
            Assert.Equal("About " & srv.Root & "p1.mp3", p.lblPlaying.Text)
            Assert.Equal(srv.Root & "p1.mp3", Url(p))
            list.lstPodcasts.SelectedIndex = 1
            list.btnPlay.PerformClick()
            Assert.Same(p, Players(Of frmPlayingLocalPodcast).Single)
            Assert.Equal(srv.Root & "p2.mp3", Url(p))
            Assert.Equal("About " & srv.Root & "p2.mp3", p.lblPlaying.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PlayingWindowsPlayTheirFileAndShowTheirText()
        Dim main As frmContainer = StartMainForm()
        ' Called directly with a URL and a caption; the caption becomes the label unchanged.
        main.PlayPodcastFile("http://127.0.0.1:9/local.mp3", "A podcast")
        Dim p As frmPlayingLocalPodcast = main.MdiChildren.OfType(Of frmPlayingLocalPodcast).Single
        Assert.Equal("A podcast", p.lblPlaying.Text)
        Assert.Equal("http://127.0.0.1:9/local.mp3", Url(p))

        Dim r As New RadioStation
        r.Url = "http://127.0.0.1:9/live"
        ' A station played on its own opens a frmPlayingRadioStation as an MDI child of the main
        ' window.
        r.PlayStation()
        Dim s As frmPlayingRadioStation = main.MdiChildren.OfType(Of frmPlayingRadioStation).Single
        Assert.Equal("http://127.0.0.1:9/live", Url(s))
        Assert.True(Playing(s))
    End Sub

    <Fact>
    Public Sub ClosedPlayerIsNotReusedAndMultipleWindowsOpenNewOnesUntilTurnedOff()
        Using srv As New LocalServer
            Dim main As frmContainer = StartMainForm()
            Subscribe(main, srv.Add("a.xml", Rss("Alpha", srv.Root, "a", srv.Root & "a1.mp3")))
            main.btnDisplayTuner.PerformClick()
            Dim first As frmTuner2 = main.MdiChildren.OfType(Of frmTuner2).Single
            ' A closed tuner is not reused: the next click opens a new frmTuner2 with the same
            ' subscription.
            first.Close()
            main.btnDisplayTuner.PerformClick()
            Dim second As frmTuner2 = main.MdiChildren.OfType(Of frmTuner2).Single
            Assert.NotSame(first, second)
            Assert.Equal(srv.Root & "a1.mp3", Url(second))

            ' With multiple windows permitted, a second click opens another tuner beside the
            ' first, giving a count of 2.
            main.mnuPermitMultipleAudioWindows.PerformClick()
            main.btnDisplayTuner.PerformClick()
            Assert.Equal(2, main.MdiChildren.OfType(Of frmTuner2).Count)

            ' Turning the option off shows a message about audio players, clears the flag and
            ' closes every player window.
            Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() main.mnuPermitMultipleAudioWindows.PerformClick())
            Assert.Contains("audio players", said)
            Assert.False(Globals.PermitMultipleAudioWindows)
            Assert.Empty(Players(Of frmPlayer))
        End Using
    End Sub

End Class
