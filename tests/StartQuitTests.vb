Imports System.Diagnostics

''' <summary>Tests of the start: Quit saves and the next start restores.</summary>
Public Class StartQuitTests

    ''' <summary>Runs the program's Sub Main in a child process with HOME at home; returns what it printed.</summary>
    Private Shared Function RunProgram(ByVal home As String, ByVal mode As String) As Dictionary(Of String, String)
        ' The current process's executable is started again with the quoted test assembly path and
        ' the mode, so QuitRun.Main runs with args(0) set to mode.
        Dim psi As New ProcessStartInfo(Process.GetCurrentProcess.MainModule.FileName,
                                        """" & GetType(QuitRun).Assembly.Location & """ " & mode)
        ' Shell execute has to be off for the redirected streams and the environment entries
        ' below.
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        ' HOME and XDG_CONFIG_HOME point at the given folder, where the test looks for the saved
        ' files under .config/SOLRANIX.
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, ".config")
        Using p As Process = Process.Start(psi)
            ' Standard error is read in the background while standard output is read to the end,
            ' so a full error pipe cannot stall the child while the parent waits.
            Dim errors As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync
            Dim output As String = p.StandardOutput.ReadToEnd
            Assert.True(p.WaitForExit(60000))
            ' A failed run reports its standard error as the assertion message.
            Assert.True(p.ExitCode = 0, errors.Result)
            ' Lines are split on LF and those without = are dropped. The key is the text before
            ' the first =, and a trailing CR is trimmed. For example,
            ' bounds={X=40,Y=30,Width=800,Height=600} gives key bounds and value
            ' {X=40,Y=30,Width=800,Height=600}. A repeated key makes ToDictionary throw.
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).
                Where(Function(l) l.Contains("=")).
                ToDictionary(Function(l) l.Substring(0, l.IndexOf("=")), Function(l) l.Substring(l.IndexOf("=") + 1).TrimEnd(ChrW(13)))
        End Using
    End Function

    <Fact>
    Public Sub FirstStartShowsTheSubscriptionListAndQuitSavesWhatTheNextStartRestores()
        ' A fresh home folder for each run means no earlier settings are found on the first start.
        Dim home As String = Path.Combine(Path.GetTempPath(), "solranix-home-" & Guid.NewGuid().ToString("N"))
        Dim first = RunProgram(home, "first")
        Assert.Equal("frmContainer", first("forms"))
        Assert.Equal("Golden Ear", first("text"))
        Assert.Equal("0", first("tab"))
        ' This is the first start's options line before any change: MdiRadioDisplay True, the
        ' other two False.
        Assert.Equal("True,False,False", first("options"))

        Dim data As String = Path.Combine(home, ".config", "SOLRANIX")
        ' Quit on the first run must have written all five data files.
        For Each name As String In {"Settings.xml", "Settings2.xml", "Subscriptions.sub", "RadioStations.irs", "Websites.xml"}
            Assert.True(File.Exists(Path.Combine(data, name)), name)
        Next

        Dim second = RunProgram(home, "second")
        Assert.Equal("frmContainer", second("forms"))
        Assert.Equal("{X=40,Y=30,Width=800,Height=600}", second("bounds"))
        Assert.Equal("1", second("tab"))
        Assert.Equal("False,True,True", second("options"))
        Assert.Equal("http://127.0.0.1:9/feed.xml", second("subscriptions"))
        Assert.Equal("http://127.0.0.1:9/stream", second("stations"))
        Assert.Equal("http://127.0.0.1:9/directory", second("sites"))
        Assert.Equal("50,60", second("single"))

        ' The second run saved its list as another file. Quit maximised (Xvfb has no window manager
        ' to maximise it), the next start still opens that file.
        Dim settings As String = Path.Combine(data, "Settings.xml")
        File.WriteAllText(settings, File.ReadAllText(settings).Replace(">Normal<", ">Maximized<"))
        ' The third mode matches neither branch in QuitRun, so that run only reports and quits.
        Dim third = RunProgram(home, "third")
        Assert.Equal("http://127.0.0.1:9/feed.xml,http://127.0.0.1:9/other.xml", third("subscriptions"))
    End Sub

    <Fact>
    Public Sub SubscriptionListAndStationListRoundTripThroughTheirFiles()
        Dim dir As String = UseNewDataDirectory()
        Dim subs As New SubscriptionList
        Dim s As New Subscription
        s.FeedUrl = "http://127.0.0.1:9/a.xml"
        s.Comment = "news"
        s.Channel.ChannelTitle = "Channel A"
        subs.Add(s)
        Dim file As String = Path.Combine(dir, "list.sub")
        ' Save returns how many subscriptions it wrote, here 1; the title set on the channel reads
        ' back through Title.
        Assert.Equal(1, subs.Save(file))
        Dim back As SubscriptionList = subs.Load(file)
        Assert.Equal("http://127.0.0.1:9/a.xml", back.GetPodcast(0).FeedUrl)
        Assert.Equal("news", back.GetPodcast(0).Comment)
        Assert.Equal("Channel A", back.GetPodcast(0).Title)

        Dim stations As New RadioStationList
        Dim r As New RadioStation
        r.Title = "Jazz"
        r.Url = "http://127.0.0.1:9/jazz"
        stations.Add(r)
        ' The station list is saved and loaded with the same argument, and the one station comes
        ' back with its title and URL.
        Assert.Equal(1, stations.Save(""))
        Dim loaded As RadioStationList = stations.Load("")
        Assert.Equal("Jazz", loaded.GetStation(0).Title)
        Assert.Equal("http://127.0.0.1:9/jazz", loaded.GetStation(0).Url)
    End Sub

End Class
