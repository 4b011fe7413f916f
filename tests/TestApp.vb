Imports System.Net
Imports System.Threading

''' <summary>
''' Starts the program's main window as Sub Main makes it, with every data file of Globals in a
''' fresh temp folder, and answers the modal dialogs that the jobs open.
''' </summary>
Module TestApp

    ''' <summary>Points Globals' data files at a new empty folder and returns it.</summary>
    Function UseNewDataDirectory() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "solranix-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Globals.DataDirectory = d
        Globals.PodcastDirectory = Path.Combine(d, "Podcasts")
        Globals.StartupSubscriptionFileName = Path.Combine(d, "Subscriptions.sub")
        Globals.StartupSubscriptionTextFileName = Path.Combine(d, "Subscriptions.txt")
        Globals.StartupRadioStationsFilename = Path.Combine(d, "RadioStations.irs")
        Globals.StartupWebsiteFilename = Path.Combine(d, "Websites.xml")
        Globals.StartupPlaylistFileName = Path.Combine(d, "Playlist.xml")
        Globals.StartupPlaylistCollectionFileName = Path.Combine(d, "Playlists.xml")
        Globals.SaveSettingsFilename = Path.Combine(d, "Settings.xml")
        Globals.SaveSettings2Filename = Path.Combine(d, "Settings2.xml")
        Return d
    End Function

    ''' <summary>A first start: fresh data folder, the designer's options, the window shown.</summary>
    Function StartMainForm() As frmContainer
        CloseAll()
        UseNewDataDirectory()
        Globals.PlayMode = Mode.Podcast
        Globals.MdiRadioDisplay = True
        Globals.MinimizeContainerForSingleRadio = False
        Globals.PermitMultipleAudioWindows = False
        Globals.DoubleClickOpensPodcastList = False
        Globals.ShowTabs = False
        Globals.StopSaving = False
        Globals.TunerOpen = False
        Globals.FloatingRadioOpen = False
        Globals.FloatingFileRadioOpen = False
        Globals.FloatingSinglePodcastRadioOpen = False
        Globals.SiteBrowserOpen = False
        frmContainer.AudioPlayerDisplay = New DisplayAudioPlayer
        Globals.MainForm = New frmContainer
        Globals.MainForm.Show()
        Application.DoEvents()
        Return Globals.MainForm
    End Function

    ''' <summary>
    ''' Disposes every open window without Closing: the main window's Closing ends the process. A
    ''' window of another thread (a download's) is closed on its own thread.
    ''' </summary>
    Sub CloseAll()
        For Each f As Form In OpenFormsNow().AsEnumerable.Reverse
            If f.InvokeRequired Then
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                WaitFor(Function() f.IsDisposed)
            Else
                f.Dispose()
            End If
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Once a visible form that the test picks is open (a modal dialog or message box), a WinForms
    ''' timer hands it to act. The caller then opens the dialog; act must close it.
    ''' </summary>
    Function WhenShown(ByVal pick As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Windows.Forms.Timer
        Dim tm As New Windows.Forms.Timer
        tm.Interval = 50
        AddHandler tm.Tick, Sub()
                                For Each f As Form In OpenFormsNow()
                                    If f.Visible AndAlso pick(f) Then
                                        tm.Stop()
                                        act(f)
                                        Return
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>The open forms, copied again when another thread opens or closes one meanwhile.</summary>
    Function OpenFormsNow() As List(Of Form)
        Do
            Try
                Return Application.OpenForms.Cast(Of Form).ToList
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    Function WhenShown(Of T As Form)(ByVal act As Action(Of T)) As Windows.Forms.Timer
        Return WhenShown(Function(f) TypeOf f Is T, Sub(f) act(DirectCast(f, T)))
    End Function

    ''' <summary>Answers the next message box, on any thread, with answer and returns what it said; a box of another thread may still be closing.</summary>
    Function AnswerMessageBox(ByVal answer As DialogResult, ByVal opensIt As Action) As String
        Dim said As String = Nothing
        WhenShown(Function(f) f.GetType.Name = "MessageBoxForm",
                  Sub(f)
                      said = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                      f.DialogResult = answer
                  End Sub)
        opensIt()
        WaitFor(Function() said IsNot Nothing)
        Return said
    End Function

    ''' <summary>Answers each message box that shows, on any thread, and adds it to boxes, until the returned timer is stopped.</summary>
    Function CountMessageBoxes(ByVal boxes As List(Of Form)) As Windows.Forms.Timer
        Dim closer As Windows.Forms.Timer = Nothing
        closer = WhenShown(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso Not boxes.Contains(f),
                           Sub(f)
                               boxes.Add(f)
                               f.DialogResult = DialogResult.OK
                               closer.Start()
                           End Sub)
        Return closer
    End Function

    ''' <summary>Pumps messages until done is true or the seconds run out.</summary>
    Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return done()
    End Function

End Module

''' <summary>Serves fixed pages from 127.0.0.1 on a free port, each path its bytes.</summary>
Class LocalServer
    Implements IDisposable

    Private ReadOnly Listener As New HttpListener
    Friend ReadOnly Pages As New Dictionary(Of String, Byte())
    Friend ReadOnly Root As String

    Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Root = "http://127.0.0.1:" & port & "/"
        Listener.Prefixes.Add(Root)
        Listener.Start()
        Dim worker As New Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Function Add(ByVal name As String, ByVal text As String) As String
        Return Add(name, System.Text.Encoding.UTF8.GetBytes(text))
    End Function

    Function Add(ByVal name As String, ByVal data As Byte()) As String
        SyncLock Pages
            Pages(name) = data
        End SyncLock
        Return Root & name
    End Function

    Private Sub Serve()
        While Listener.IsListening
            Try
                Dim ctx As HttpListenerContext = Listener.GetContext()
                Dim data As Byte() = Nothing
                SyncLock Pages
                    Pages.TryGetValue(ctx.Request.Url.AbsolutePath.TrimStart("/"c), data)
                End SyncLock
                If data Is Nothing Then
                    ctx.Response.StatusCode = 404
                Else
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                End If
                ctx.Response.Close()
            Catch
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub

End Class

''' <summary>An RSS feed with one item per enclosure URL.</summary>
Module Feeds
    Function Rss(ByVal title As String, ByVal link As String, ByVal description As String, ParamArray enclosures As String()) As String
        Dim items As New System.Text.StringBuilder
        For Each url As String In enclosures
            items.AppendFormat("<item><title>{0}</title><description>About {0}</description><enclosure url=""{0}"" type=""audio/mpeg"" length=""""/></item>", url)
        Next
        Return String.Format("<?xml version=""1.0""?><rss version=""2.0""><channel><title>{0}</title><link>{1}</link><description>{2}</description>{3}</channel></rss>",
                             title, link, description, items)
    End Function
End Module

''' <summary>Fills Mono's open and save file dialogs.</summary>
Module FileDialogs
    ''' <summary>The next open or save file dialog gets filePath as its file name and is confirmed.</summary>
    Sub WhenFileDialog(ByVal filePath As String)
        WhenShown(Function(f) f.GetType.Name = "DialogForm" AndAlso AllControls(f).OfType(Of ComboBox).Any,
                  Sub(f)
                      AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = filePath
                      AllControls(f).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                  End Sub)
    End Sub

    Private Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function
End Module
