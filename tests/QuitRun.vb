''' <summary>
''' The test exe's own start, for StartQuitTests: runs the program's Sub Main, and once the main
''' window shows, prints what it restored, makes the first run's changes and clicks Quit.
''' </summary>
Module QuitRun

    Sub Main(ByVal args As String())
        ' A Windows Forms timer ticks on the thread's message loop. Started before Globals.Main,
        ' it fires every 300 ms from inside the running program.
        Dim tm As New Windows.Forms.Timer
        tm.Interval = 300
        AddHandler tm.Tick, Sub()
                                Dim f As frmContainer = Globals.MainForm
                                ' Until the main form exists and is visible, the tick returns and
                                ' waits for the next one.
                                If f Is Nothing OrElse Not f.Visible Then Return
                                ' The timer is stopped at once so the reports and changes below
                                ' run a single time.
                                tm.Stop()
                                ' Each line printed here is key=value. RunProgram splits each line
                                ' at its first = into a dictionary, so keys must not repeat.
                                Console.WriteLine("forms=" & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(o) o.GetType.Name)))
                                Console.WriteLine("text=" & f.Text)
                                Console.WriteLine("bounds=" & f.Bounds.ToString)
                                Console.WriteLine("tab=" & f.tbctlLists.SelectedIndex)
                                Console.WriteLine("options=" & Globals.MdiRadioDisplay & "," & Globals.DoubleClickOpensPodcastList & "," & Globals.ShowTabs)
                                Console.WriteLine("subscriptions=" & String.Join(",", f.lstSubscriptions.Items.Cast(Of Subscription).Select(Function(s) s.FeedUrl)))
                                Console.WriteLine("stations=" & String.Join(",", f.lstStations.Items.Cast(Of RadioStation).Select(Function(s) s.Url)))
                                Console.WriteLine("single=" & Globals.SinglePodcastTunerX & "," & Globals.SinglePodcastTunerY)
                                Console.WriteLine("sites=" & String.Join(",", Globals.PodcastDirectoryWebsites.List.Cast(Of WebsiteLink).Select(Function(w) w.Url)))
                                ' The first run sets what the second must get back: bounds
                                ' 40,30,800,600, one subscription, one station, one directory
                                ' site, tabs shown and the radio list displayed. It also sets the
                                ' single-radio menu, the floating tuner at 50,60 and double click
                                ' opening the podcast list. The second run expects the options
                                ' line False,True,True.
                                If args.Length > 0 AndAlso args(0) = "first" Then
                                    f.SetBounds(40, 30, 800, 600)
                                    Dim s As New Subscription
                                    s.FeedUrl = "http://127.0.0.1:9/feed.xml"
                                    f.lstSubscriptions.Items.Add(s)
                                    Dim r As New RadioStation
                                    r.Url = "http://127.0.0.1:9/stream"
                                    f.lstStations.Items.Add(r)
                                    f.btnBrowseForPodcasts.PerformClick()
                                    Dim sites As frmPodcastDirectoryWebsites = f.PodcastSiteListForm
                                    sites.txtURL.Text = "http://127.0.0.1:9/directory"
                                    sites.btnAdd.PerformClick()
                                    ' Alt+F12 through the protected OnKeyUp, as with the tests'
                                    ' Raise helper, turns the list tabs on.
                                    GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Alt Or Keys.F12)})
                                    f.mnuDisplayRadioStations.PerformClick()
                                    f.mnuSingleradio.PerformClick()
                                    ' A podcast is played with the radio so the floating tuner
                                    ' exists before its location is set.
                                    frmContainer.AudioPlayerDisplay.PlaySinglePodcastWithRadio("http://127.0.0.1:9/p.mp3", New Podcast, "Channel", "p.mp3")
                                    frmContainer.AudioPlayerDisplay.FloatingSinglePodcastTuner.Location = New Drawing.Point(50, 60)
                                    f.mnuDblClickOpensPodcastList.PerformClick()
                                ElseIf args.Length > 0 AndAlso args(0) = "second" Then
                                    FileDialogs.WhenFileDialog(Path.Combine(Globals.DataDirectory, "other.sub"))
                                    f.mnuSaveSubscriptionFileAs.PerformClick()
                                    Dim s As New Subscription
                                    s.FeedUrl = "http://127.0.0.1:9/other.xml"
                                    f.lstSubscriptions.Items.Add(s)
                                End If
                                ' Every mode ends with Quit, including third, which changes
                                ' nothing; RunProgram waits for that exit and a zero exit code.
                                f.btnQuit.PerformClick()
                            End Sub
        tm.Start()
        Globals.Main()
    End Sub

End Module
