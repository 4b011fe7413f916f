''' <summary>Tests of podcast subscriptions on the main window.</summary>
Public Class SubscriptionTests
    Implements IDisposable

    ''' <summary>
    ''' Fields initialise in declaration order, so the local server exists before the main form
    ''' starts; Dispose stops it before closing the forms.
    ''' </summary>
    Private ReadOnly Server As New LocalServer
    Private ReadOnly Main As frmContainer = StartMainForm()

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        CloseAll()
    End Sub

    Private Function Feed(ByVal name As String) As String
        ' Each name gets one feed with channel title "Channel " & name, description "About " &
        ' name, and a link and one enclosure on the local address. Server.Add returns the URL the
        ' tests subscribe to.
        Return Server.Add(name & ".xml", Rss("Channel " & name, "http://127.0.0.1:9/" & name, "About " & name, "http://127.0.0.1:9/" & name & ".mp3"))
    End Function

    Private Sub AddSubscription(ByVal url As String, Optional ByVal comment As String = "")
        ' The handler, set before the click, fills in URL and comment and presses OK.
        WhenShown(Of frmSubscription)(Sub(d)
                                          d.txtURL.Text = url
                                          d.txtComment.Text = comment
                                          d.btnOK.PerformClick()
                                      End Sub)
        Main.btnAddSubscription.PerformClick()
    End Sub

    Private Function Titles() As String
        Return String.Join(",", Main.lstSubscriptions.Items.Cast(Of Object))
    End Function

    Private Function Saved() As String
        ' The startup subscription file is read back from disk, so this shows what was saved
        ' rather than what the list box holds.
        Return String.Join(",", New SubscriptionList().Load(StartupSubscriptionFileName).List.Cast(Of Object))
    End Function

    <Fact>
    Public Sub AddPutsTheFeedsChannelOnTopAndSavesTheList()
        ' Each new subscription goes on top, so after A then B the order is B,A in the list box
        ' and on disk; A keeps its comment at index 1.
        AddSubscription(Feed("A"), "news")
        AddSubscription(Feed("B"))
        Assert.Equal("Channel B,Channel A", Titles())
        Assert.Equal("Channel B,Channel A", Saved())
        Assert.Equal("2", Main.lblSubscriptionsCount.Text)
        Assert.Equal("Channel B", Main.Text)
        Assert.Equal("news", CType(Main.lstSubscriptions.Items(1), Subscription).Comment)
    End Sub

    <Fact>
    Public Sub AddWithAnEmptyUrlAddsNothingAndAKnownUrlSelectsItsSubscription()
        Dim a As String = Feed("A")
        AddSubscription(a)
        AddSubscription(Feed("B"))
        ' An empty URL adds nothing; unlike the two cases below, it is not wrapped in
        ' AnswerMessageBox.
        AddSubscription("")
        ' Subscribing to A again reports it and selects A's existing entry, index 1 under B.
        Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() AddSubscription(a))
        Assert.Contains("You are already subscribed.", said)
        ' A feed cut off after <channel> is malformed XML; the error is reported, and nothing is
        ' added.
        said = AnswerMessageBox(DialogResult.OK, Sub() AddSubscription(Server.Add("bad.xml", "<rss><channel>")))
        Assert.Contains("an XML error has occurred", said)
        Assert.Equal("Channel B,Channel A", Titles())
        Assert.Equal(1, Main.lstSubscriptions.SelectedIndex)
    End Sub

    <Fact>
    Public Sub SelectingShowsTheDescriptionAndPutsTheTitleInTheCaption()
        AddSubscription(Feed("A"))
        AddSubscription(Feed("B"))
        ' Selecting Channel A at index 1 shows its description and puts its title in the caption.
        Main.lstSubscriptions.SelectedIndex = 1
        Assert.Equal("About A", Main.txtChannelDescription.Text)
        Assert.Equal("Channel A", Main.Text)
    End Sub

    <Fact>
    Public Sub ChangeTitleKeepsTheNewTitleAndComment()
        AddSubscription(Feed("A"), "old")
        WhenShown(Of frmEditFeedName)(Sub(d)
                                          ' The dialog shows the feed URL of subscription 0; the
                                          ' new title and comment then replace the old ones.
                                          Assert.Equal(Main.CurrentSubscriptionList.GetPodcast(0).FeedUrl, d.lblFeedURL.Text)
                                          d.rtxtFeedName.Text = "My show"
                                          d.txtComment.Text = "new"
                                          d.btnOK.PerformClick()
                                      End Sub)
        ' The context menu item opens the same edit dialog that the main menu item below opens.
        Main.mnuCtxtEditSubscription.PerformClick()
        Assert.Equal("My show", Titles())
        Assert.Equal("new", Main.CurrentSubscriptionList.GetPodcast(0).Comment)
    End Sub

    <Fact>
    Public Sub EditSubscriptionCancelledChangesNothing()
        AddSubscription(Feed("A"))
        WhenShown(Of frmEditFeedName)(Sub(d)
                                          d.rtxtFeedName.Text = "My show"
                                          d.btnCancel.PerformClick()
                                      End Sub)
        ' Cancel leaves the channel title as it was.
        Main.mnuEditSubscription.PerformClick()
        Assert.Equal("Channel A", Titles())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedOneAndDeleteAllAsksFirst()
        AddSubscription(Feed("A"))
        AddSubscription(Feed("B"))
        AddSubscription(Feed("C"))
        ' In C,B,A, index 1 is B. After deleting it, C,A is shown and saved, and the selection
        ' moves to index 0.
        Main.lstSubscriptions.SelectedIndex = 1
        Main.btnDeleteSubscription.PerformClick()
        Assert.Equal("Channel C,Channel A", Titles())
        Assert.Equal("Channel C,Channel A", Saved())
        Assert.Equal(0, Main.lstSubscriptions.SelectedIndex)

        ' No keeps both subscriptions; Yes clears the list box, the count label and the saved
        ' file.
        AnswerMessageBox(DialogResult.No, Sub() Main.btnClearList.PerformClick())
        Assert.Equal(2, Main.lstSubscriptions.Items.Count)
        AnswerMessageBox(DialogResult.Yes, Sub() Main.btnClearList.PerformClick())
        Assert.Equal(0, Main.lstSubscriptions.Items.Count)
        Assert.Equal("0", Main.lblSubscriptionsCount.Text)
        Assert.Equal("", Saved())
    End Sub

    <Fact>
    Public Sub ArrowsBringToTopOrBottomAndSortReorderTheList()
        AddSubscription(Feed("A"))
        AddSubscription(Feed("C"))
        AddSubscription(Feed("B"))
        ' Adding A, C, B gives B,C,A, and with B at index 0 selected the selection follows B. Down
        ' gives C,B,A, up B,C,A, bottom C,A,B and top B,C,A. Sort by title then gives A,B,C in the
        ' list box and in CurrentSubscriptionList.
        Main.lstSubscriptions.SelectedIndex = 0
        Main.BtnDown.PerformClick()
        Assert.Equal("Channel C,Channel B,Channel A", Titles())
        Main.btnUp.PerformClick()
        Assert.Equal("Channel B,Channel C,Channel A", Titles())
        Main.mnuBringToBottom.PerformClick()
        Assert.Equal("Channel C,Channel A,Channel B", Titles())
        Main.mnuBringToTop.PerformClick()
        Assert.Equal("Channel B,Channel C,Channel A", Titles())
        Main.mnuSortList.PerformClick()
        Assert.Equal("Channel A,Channel B,Channel C", Titles())
        Assert.Equal("Channel A,Channel B,Channel C", String.Join(",", Main.CurrentSubscriptionList.List.Cast(Of Object)))
    End Sub

    <Fact>
    Public Sub CopyFeedUrlPutsItOnTheClipboard()
        Dim a As String = Feed("A")
        AddSubscription(a)
        ' The selected subscription's feed URL, the one Feed returned, goes to the clipboard.
        Main.mnuCopyFeedUrl.PerformClick()
        Assert.Equal(a, Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub VisitWebsiteOpensTheChannelLinkOrSaysSoWhenItIsNotKnown()
        Dim s As New Subscription
        s.FeedUrl = "http://127.0.0.1:9/none.xml"
        ' A subscription put straight into the list box has no channel data, so Visit reports that
        ' the link is unknown.
        Main.lstSubscriptions.Items.Add(s)
        Main.lstSubscriptions.SelectedIndex = 0
        Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() Main.btnVisitWebsite.PerformClick())
        Assert.Equal("The URL for this feed has not been downloaded yet.", said)

        ' A channel with a link: a logging xdg-open first on the PATH gets it.
        Dim bin As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "solranix-bin-" & Guid.NewGuid().ToString("N"))).FullName
        Dim log As String = Path.Combine(bin, "opened.log")
        ' The script appends its first argument and a newline to the log, so the log shows exactly
        ' which URL was opened.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        ' chmod +x makes the script runnable, and WaitForExit holds until that is done.
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Prepending bin puts this xdg-open ahead of any other on PATH for this process and the
        ' ones it starts; Finally restores the old PATH however the test ends.
        Environment.SetEnvironmentVariable("PATH", bin & Path.PathSeparator & oldPath)
        Try
            AddSubscription(Feed("A"))
            ' No box may show; any that does is counted and closed.
            Dim boxes As New List(Of Form)
            Dim closer As Windows.Forms.Timer = CountMessageBoxes(boxes)
            Main.btnVisitWebsite.PerformClick()
            closer.Stop()
            Assert.Empty(boxes)
            Assert.True(WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log) = "http://127.0.0.1:9/A" & vbLf))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheListAndOpenShowsAnotherList()
        AddSubscription(Feed("A"))
        AddSubscription(Feed("B"))
        Dim mine As String = Path.Combine(DataDirectory, "mine.sub")
        WhenFileDialog(mine)
        ' Save As writes B,A to mine.sub, which a fresh load reads back.
        Main.mnuSaveSubscriptionFileAs.PerformClick()
        Assert.Equal("Channel B,Channel A", String.Join(",", New SubscriptionList().Load(mine).List.Cast(Of Object)))

        Dim other As New SubscriptionList
        Dim s As New Subscription
        s.Channel.ChannelTitle = "Other"
        other.Add(s)
        Dim otherFile As String = Path.Combine(DataDirectory, "other.sub")
        ' A second list with one channel titled Other is saved beside it and then opened through
        ' the file dialog. It replaces the shown list and becomes the current file name.
        other.Save(otherFile)
        WhenFileDialog(otherFile)
        Main.mnuOpenSubscriptionFile.PerformClick()
        Assert.Equal("Other", Titles())
        Assert.Equal(otherFile, Main.CurrentSubscriptionListFilename)
    End Sub

    <Fact>
    Public Sub ReadingAFeedTakesTheChannelFieldsAndOnlyItemsWithHttpEnclosures()
        Dim doc As New Xml.XmlDocument
        doc.LoadXml("<rss version=""2.0""><channel><title>T</title><link>http://127.0.0.1:9/</link><description>D</description>" &
                    "<item><description>one</description><enclosure url=""http://127.0.0.1:9/1.mp3"" length=""10""/></item>" &
                    "<item><description>two</description><enclosure url=""ftp://127.0.0.1/2.mp3""/></item>" &
                    "<item><description>three</description></item></channel></rss>")
        Dim c As New PodcastChannel
        c.GetRssChannelData(doc)
        ' Only the first item is kept: the second's enclosure is ftp, and the third has none.
        c.GetRssItems(doc)
        Assert.Equal("2.0", c.GetRssVersion(doc))
        Assert.Equal({"T", "http://127.0.0.1:9/", "D"}, {c.ChannelTitle, c.ChannelLink, c.ChannelDescription})
        Assert.Equal(1, c.PodcastList.Count)
        Assert.Equal("1.mp3", c.FetchPodcast(0).FileName)
        ' Length keeps the enclosure's length attribute as text.
        Assert.Equal("10", c.FetchPodcast(0).Length)
    End Sub

    <Fact>
    Public Sub CleanUpTurnsDescriptionMarkupIntoText()
        ' CDATA markers and tags go, &amp; becomes & and <br/> becomes a CRLF line break.
        Assert.Equal("Tom & Jerry" & vbCrLf & "in bold", CleanUp("<![CDATA[<p>Tom &amp; Jerry<br/><b>in bold</b></p>]]>"))
        ' &gt; and &quot; decode to > and a double quote.
        Assert.Equal("5 > 3 ""quoted""", CleanUp("5 &gt; 3 &quot;quoted&quot;"))
    End Sub

End Class
