''' <summary>Tests of the podcast list window, playing a listed podcast, downloads.</summary>
Public Class PodcastListTests

    ''' <summary>Subscribes to url through Add Subscription... and lists its podcasts.</summary>
    Private Shared Function ListPodcasts(ByVal main As frmContainer, ByVal url As String) As frmPodcasts
        ' The handler is registered before the click that brings up frmSubscription; it fills in
        ' the URL and presses OK. The list button then needs that subscription to open exactly one
        ' frmPodcasts, which Single checks.
        WhenShown(Of frmSubscription)(Sub(d)
                                          d.txtURL.Text = url
                                          d.btnOK.PerformClick()
                                      End Sub)
        main.btnAddSubscription.PerformClick()
        main.BtnListPodcasts.PerformClick()
        Return main.MdiChildren.OfType(Of frmPodcasts).Single
    End Function

    ''' <summary>Clicks Download for the selected podcast; returns the progress window once it shows.</summary>
    Private Shared Function Download(ByVal list As frmPodcasts) As frmDownloading
        ' The podcast is taken before the click so its Ps.Downloading can be watched. The wait
        ' holds until that window exists and has shown a byte count, that is, until at least one
        ' progress update came through.
        Dim p As Podcast = CType(list.lstPodcasts.SelectedItem, Podcast)
        list.btnDownload.PerformClick()
        Assert.True(WaitFor(Function() p.Ps.Downloading IsNot Nothing AndAlso p.Ps.Downloading.lblBytesDownloaded.Text <> ""))
        Return p.Ps.Downloading
    End Function

    Private Shared Function HasBytes(ByVal file As String, ByVal data As Byte()) As Boolean
        Try
            ' A file that is missing or still locked by the download raises IOException or a type
            ' derived from it and counts as not matching, so WaitFor keeps polling.
            Return IO.File.ReadAllBytes(file).SequenceEqual(data)
        Catch ex As IOException
            Return False
        End Try
    End Function

    <Fact>
    Public Sub ListPodcastsShowsTheChannelAndItsPodcastsAndDoesNothingWithoutASubscription()
        Using server As New LocalServer
            Dim main As frmContainer = StartMainForm()
            ' With no subscription, List Podcasts opens no podcast window at all.
            main.BtnListPodcasts.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of frmPodcasts))

            Dim a As String = server.Root & "a.mp3", b As String = server.Root & "b.mp3"
            ' The feed carries two items. The list shows their file names and the count label the
            ' total, and the description box follows the selection: index 0 at first, then index
            ' 1.
            Dim list As frmPodcasts = ListPodcasts(main, server.Add("feed.xml", Rss("Demo", server.Root, "A demo channel", a, b)))
            Assert.Equal("Demo", list.lblSubscriptionTitle.Text)
            Assert.Equal("A demo channel", list.txtChannelDescription.Text)
            Assert.Equal({"a.mp3", "b.mp3"}, list.lstPodcasts.Items.Cast(Of Object).Select(Function(p) p.ToString))
            Assert.Equal("2 podcasts", list.lblPodcastsCount.Text)
            Assert.Equal("About " & a, list.txtPodcastDescription.Text)
            list.lstPodcasts.SelectedIndex = 1
            Assert.Equal("About " & b, list.txtPodcastDescription.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PlayAndListenWithRadioHandTheSelectedPodcastToThePlayer()
        Using server As New LocalServer
            Dim b As String = server.Root & "b.mp3"
            Dim list As frmPodcasts = ListPodcasts(StartMainForm(), server.Add("feed.xml", Rss("Demo", server.Root, "", server.Root & "a.mp3", b)))
            list.lstPodcasts.SelectedIndex = 1
            ' Play hands the selected item's URL, b, to the plain player window.
            list.btnPlay.PerformClick()
            Assert.Equal(b, frmContainer.AudioPlayerDisplay.NonRadioPodcastPlayWindow.FileName)

            ' Listen with Radio hands the tuner the same Podcast object, checked with Assert.Same,
            ' together with the channel title and file name.
            list.btnListenWithRadio.PerformClick()
            Dim tuner As frmSinglePodcastTuner = frmContainer.AudioPlayerDisplay.MdiSinglePodcastTuner
            Assert.Equal(b, tuner.FileName)
            Assert.Same(list.lstPodcasts.SelectedItem, tuner.Podcast)
            Assert.Equal("Demo", tuner.ChannelName)
            Assert.Equal("b.mp3", tuner.PodcastFileName)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadWritesTheServedBytesIntoANewPodcastDirectoryAndFillsInTheProgressWindow()
        Using server As New LocalServer
            ' This builds 5000 bytes cycling from 0 to 250, so byte 251 is 0 again and byte 252 is
            ' 1. A truncated, padded or shifted copy fails SequenceEqual.
            Dim data As Byte() = Enumerable.Range(0, 5000).Select(Function(i) CByte(i Mod 251)).ToArray
            Dim url As String = server.Add("ep.mp3", data)
            Dim main As frmContainer = StartMainForm()
            ' The empty length attribute in the feed text becomes 5000, so the progress window has
            ' a declared size to give percentages against; the Saver test covers the case with no
            ' size.
            Dim list As frmPodcasts = ListPodcasts(main, server.Add("feed.xml", Rss("Demo", server.Root, "", url).Replace("length=""""", "length=""5000""")))
            Dim file As String = Path.Combine(Globals.PodcastDirectory, "ep.mp3")
            ' The podcast directory does not exist yet, so the download has to create it.
            Assert.False(Directory.Exists(Globals.PodcastDirectory))

            Dim progress As frmDownloading = Download(list)
            Assert.True(WaitFor(Function() HasBytes(file, data)))
            ' Once 100% shows, all bytes have been counted. The labels read below then hold the
            ' full path, ConvertBytes(5000) as size, 5000 bytes and a full bar.
            Assert.True(WaitFor(Function() progress.lblPercent.Text = "100%"))
            Assert.Equal(file, progress.txtFilePath.Text)
            Assert.Equal(ConvertBytes(5000), progress.lblFilesize.Text)
            Assert.Equal("5000", progress.lblBytesDownloaded.Text)
            Assert.Equal(100, progress.pb1.Value)

            ' A closed one leaves the list that minimising and restoring the main window walks.
            Assert.Same(progress, main.DownloadFormsCollection(CStr(progress.Tag)))
            ' BeginInvoke posts Close to the thread that owns the window without blocking the
            ' test. WaitFor then polls until the count is 0.
            progress.BeginInvoke(New MethodInvoker(AddressOf progress.Close))
            Assert.True(WaitFor(Function() main.DownloadFormsCollection.Count = 0))
        End Using
    End Sub

    ''' <summary>Serves one response that declares 100000 bytes, sends 3000, then resets the connection.</summary>
    Private Shared Function DroppingServer() As String
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint when the
        ' URL is built.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim worker As New Threading.Thread(Sub()
                                               Dim client As Net.Sockets.Socket = listener.AcceptSocket()
                                               ' A single Receive takes the request without parsing
                                               ' it; its content is ignored.
                                               client.Receive(New Byte(4095) {})
                                               client.Send(Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 100000" & vbCrLf & vbCrLf))
                                               client.Send(New Byte(2999) {})
                                               ' The pause gives the client time to read the 3000
                                               ' zero bytes before the connection goes.
                                               Threading.Thread.Sleep(500)
                                               ' Linger on with a zero timeout makes Close reset
                                               ' the connection instead of ending it normally. The
                                               ' client therefore meets an error with 97000 of the
                                               ' declared 100000 bytes still missing.
                                               client.LingerState = New Net.Sockets.LingerOption(True, 0)
                                               client.Close()
                                               ' Only one connection is ever served; the listener
                                               ' stops after it.
                                               listener.Stop()
                                           End Sub)
        ' A background thread does not keep the test process alive if no client ever connects.
        worker.IsBackground = True
        worker.Start()
        Return "http://127.0.0.1:" & CType(listener.LocalEndpoint, Net.IPEndPoint).Port & "/drop.mp3"
    End Function

    <Fact>
    Public Sub AFailedDownloadIsReportedOnceKeepsTheBytesThatCameAndItsWindowStillCloses()
        Using server As New LocalServer
            Dim main As frmContainer = StartMainForm()
            Dim list As frmPodcasts = ListPodcasts(main, server.Add("feed.xml", Rss("Demo", server.Root, "", DroppingServer())))
            Dim p As Podcast = CType(list.lstPodcasts.SelectedItem, Podcast)
            Dim boxes As New List(Of Form)
            ' CountMessageBoxes gives a timer that counts and closes shown boxes into boxes; it is
            ' stopped once the count has settled.
            Dim closer As Windows.Forms.Timer = CountMessageBoxes(boxes)
            list.btnDownload.PerformClick()
            Assert.True(WaitFor(Function() boxes.Count > 0))
            ' The condition here never turns true, so this WaitFor only waits out its full limit.
            ' That gives a repeated report time to appear before Assert.Single.
            WaitFor(Function() False, 3)
            closer.Stop()
            Assert.Single(boxes)
            ' The 3000 bytes that arrived before the reset stay in drop.mp3.
            Assert.True(WaitFor(Function() New FileInfo(Path.Combine(Globals.PodcastDirectory, "drop.mp3")).Length = 3000))
            ' The failed download's window still closes and leaves the collection.
            p.Ps.Downloading.BeginInvoke(New MethodInvoker(AddressOf p.Ps.Downloading.Close))
            Assert.True(WaitFor(Function() main.DownloadFormsCollection.Count = 0))

            ' A podcast that is not there at all.
            Dim missing As New Podcast
            ' This podcast appears in no feed, and its URL was never added to the server, so the
            ' test expects the reported error to carry 404.
            missing.Url = server.Root & "missing.mp3"
            ' Download_threaded is called directly with its own target path under the data
            ' directory; the box it raises is answered with OK.
            Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() missing.Download_threaded(Path.Combine(Globals.DataDirectory, "missing.mp3")))
            Assert.Contains("404", said)
            missing.Ps.Downloading.BeginInvoke(New MethodInvoker(AddressOf missing.Ps.Downloading.Close))
            Assert.True(WaitFor(Function() main.DownloadFormsCollection.Count = 0))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsALargerDownloadAndClosesItsWindow()
        Using server As New LocalServer
            ' These are 4 MiB of zeros, so Cancel can land mid-transfer; the upper bound
            ' 4*1024*1024 - 1 gives exactly 4194304 bytes.
            Dim data(4 * 1024 * 1024 - 1) As Byte
            Dim url As String = server.Add("big.mp3", data)
            Dim main As frmContainer = StartMainForm()
            ' The declared length is data.Length, 4194304, in place of the empty attribute.
            Dim list As frmPodcasts = ListPodcasts(main, server.Add("feed.xml", Rss("Demo", server.Root, "", url).Replace("length=""""", "length=""" & data.Length & """")))
            Dim p As Podcast = CType(list.lstPodcasts.SelectedItem, Podcast)

            Dim progress As frmDownloading = Download(list)
            ' Invoke runs the click on the progress window's own thread and waits for it.
            progress.Invoke(Sub() progress.btnCancel.PerformClick())
            ' The test waits up to 30 for IsCompleted; the window must then be disposed and gone
            ' from the collection.
            Assert.True(WaitFor(Function() p.Ps.IsCompleted, 30))
            Assert.True(progress.IsDisposed)
            Assert.Equal(0, main.DownloadFormsCollection.Count)
            ' The file keeps only part of the data: at least 1 byte and fewer than all 4194304.
            Assert.InRange(New FileInfo(Path.Combine(Globals.PodcastDirectory, "big.mp3")).Length, 1, data.Length - 1)
            ' The StopSaving flag must be clear again once the cancel is done.
            Assert.False(Globals.StopSaving)
        End Using
    End Sub

    <Fact>
    Public Sub SaverShowsUnknownWithoutASizeAndNoMoreThanAHundredPercent()
        Using server As New LocalServer
            StartMainForm()
            ' New Byte(3000) has upper bound 3000, so 3001 bytes are served; that is why the waits
            ' look for "3001".
            Dim url As String = server.Add("ep.mp3", New Byte(3000) {})
            ' One podcast declares no length; the other declares 1000 while 3001 bytes come.
            Dim unknown As New Podcast, understated As New Podcast
            unknown.Url = url
            understated.Url = url
            understated.Length = "1000"
            For Each p As Podcast In {unknown, understated}
                ' Each target file name includes the podcast's Length, so the two downloads write
                ' to different files.
                p.Download_threaded(Path.Combine(Globals.DataDirectory, p.Length & ".mp3"))
                Assert.True(WaitFor(Function() p.Ps.Downloading IsNot Nothing AndAlso p.Ps.Downloading.lblBytesDownloaded.Text = "3001"))
            Next

            ' Without a size, the percentage reads unknown, the bar is hidden and the size label
            ' shows ConvertBytes(0). With the understated size, 3001 of 1000 is capped at 100%.
            Assert.Equal("unknown", unknown.Ps.Downloading.lblPercent.Text)
            Assert.False(unknown.Ps.Downloading.pb1.Visible)
            Assert.Equal(ConvertBytes(0), unknown.Ps.Downloading.lblFilesize.Text)
            Assert.Equal("100%", understated.Ps.Downloading.lblPercent.Text)
            Assert.Equal(100, understated.Ps.Downloading.pb1.Value)
            For Each p As Podcast In {unknown, understated}
                p.Ps.Downloading.BeginInvoke(New MethodInvoker(AddressOf p.Ps.Downloading.Close))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PodcastFileNameIsTheLastPartOfItsUrl()
        Dim p As New Podcast
        ' A podcast with no URL shows a fixed text instead of a file name.
        Assert.Equal("Podcast URL not provided.", p.ToString)
        p.Url = "http://127.0.0.1:9/shows/2024/ep%201.mp3"
        ' FileName is the text after the last slash, left escaped: %20 stays as written.
        Assert.Equal("ep%201.mp3", p.FileName)
        p.Url = "http://127.0.0.1:9/next.ogg"
        ' Once a URL is set, ToString returns that file name too.
        Assert.Equal("next.ogg", p.ToString)
    End Sub

    <Fact>
    Public Sub AllChannelsRetrieverFetchesEachSubscriptionInTurnThenRaisesTheEnd()
        Using server As New LocalServer
            Dim subs As New SubscriptionList
            ' The middle feed was never added to the server, so its fetch fails between two good
            ' ones.
            For Each url As String In {server.Add("a.xml", Rss("A", server.Root, "", server.Root & "a.mp3")),
                                       server.Root & "missing.xml",
                                       server.Add("b.xml", Rss("B", server.Root, "", server.Root & "b.mp3"))}
                Dim s As New Subscription
                s.FeedUrl = url
                subs.Add(s)
            Next
            Dim seen As New List(Of String)
            Dim ended As SubscriptionList = Nothing
            Dim r As New SubscribedChannelsPodcastRetriever(subs)
            ' Each finished channel reports its index; a failed one comes with Nothing, which is
            ' written as "-".
            AddHandler r.channelRetrievalComplete, Sub(c, i) seen.Add(i & ":" & If(c Is Nothing, "-", c.ChannelTitle))
            AddHandler r.AllChannelDataRetrieved, Sub(l) ended = l

            ' The missing feed's network error is shown.
            Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() r.RetrieveFirstList())
            Assert.True(WaitFor(Function() ended IsNot Nothing))
            Assert.Contains(server.Root & "missing.xml", said)
            Assert.Same(subs, ended)
            ' Channels are reported in list order, 0 to 2, and the end event hands back the same
            ' SubscriptionList object. In it, channel B's title and first podcast are filled in.
            Assert.Equal({"0:A", "1:-", "2:B"}, seen)
            Assert.Equal("B", subs.GetPodcast(2).Title)
            Assert.Equal("b.mp3", CType(subs.GetPodcast(2).PodCastArrayList(0), Podcast).FileName)
        End Using
    End Sub

End Class
