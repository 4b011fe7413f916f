''' <summary>Tests of browsing the web for podcasts, About, Windows menu, double-click preference, list tabs.</summary>
Public Class BrowseAboutWindowsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own main form from
    ''' StartMainForm, and Dispose closes everything through CloseAll afterwards.
    ''' </summary>
    Private ReadOnly Main As frmContainer = StartMainForm()

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Function SiteWindow() As frmPodcastDirectoryWebsites
        ' Single throws unless exactly one site window is an MDI child, so each call also checks
        ' that no second one was opened.
        Return Main.MdiChildren.OfType(Of frmPodcastDirectoryWebsites).Single
    End Function

    Private Sub Raise(ByVal method As String, ByVal target As Control, ByVal e As EventArgs)
        ' Calls a protected On... method of Control by name through reflection, which raises that
        ' event's handlers on target as if the user had acted. A name that matches no method makes
        ' GetMethod return Nothing, and Invoke on it then throws.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    <Fact>
    Public Sub BrowseOpensOneSiteWindowWhereSitesAreAddedDeletedAndVisited()
        Main.btnBrowseForPodcasts.PerformClick()
        Dim w As frmPodcastDirectoryWebsites = SiteWindow()
        Assert.True(SiteBrowserOpen)
        For Each name As String In {"one", "two", "three"}
            w.txtTitle.Text = name
            w.txtURL.Text = "http://127.0.0.1:9/" & name
            w.btnAdd.PerformClick()
        Next
        ' Index 1 is "two", so the delete must leave "one,three" both in the shared
        ' PodcastDirectoryWebsites list and in the window's list box.
        w.lstSites.SelectedIndex = 1
        w.btnDelete.PerformClick()
        Assert.Equal("one,three", String.Join(",", PodcastDirectoryWebsites.List.Cast(Of Object)))
        Assert.Equal("one,three", String.Join(",", w.lstSites.Items.Cast(Of Object)))

        ' With nothing selected, Visit must return quietly: the check below finds no open form
        ' whose type is named MessageBoxForm.
        w.lstSites.SelectedIndex = -1
        w.btnVisit.PerformClick()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.GetType.Name = "MessageBoxForm")

        ' The menu item reaches the same window the button opened instead of making a second one.
        Main.mnuBrowseForPodcasts.PerformClick()
        Assert.Same(w, SiteWindow())
        w.Close()
        Assert.False(SiteBrowserOpen)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsNameAndOkClosesIt()
        Dim shown As String = Nothing
        WhenShown(Of frmTitle2)(Sub(d)
                                    shown = d.lblTitle.Text
                                    Assert.True(d.FromAboutMenu)
                                    d.btnOK.PerformClick()
                                End Sub)
        Main.mnuAbout.PerformClick()
        Assert.Equal("Golden Ear", shown)
    End Sub

    <Fact>
    Public Sub WindowsMenuTilesAndClosesTheChildWindows()
        Main.btnBrowseForPodcasts.PerformClick()
        Dim w As frmPodcastDirectoryWebsites = SiteWindow()
        ' Moving and shrinking the window first makes the tiling visible: after Tile Vertical the
        ' only child sits at the client origin.
        w.SetBounds(200, 150, 300, 200)
        Main.MnuTileVertical.PerformClick()
        Assert.Equal(New Drawing.Point(0, 0), w.Location)
        Main.MnuCloseAll.PerformClick()
        Assert.Empty(Main.MdiChildren)
        Assert.False(SiteBrowserOpen)
    End Sub

    <Fact>
    Public Sub TheTwoDoubleClickPreferencesExcludeEachOtherAndDecideWhatADoubleClickDoes()
        Main.mnuDblClickOpensPodcastList.PerformClick()
        Assert.True(DoubleClickOpensPodcastList)
        Assert.False(Main.mnuDblClickPlaysRadio.Checked)
        ' With an empty subscription list and the podcast-list preference on, a double click opens
        ' no child window.
        Raise("OnDoubleClick", Main.lstSubscriptions, EventArgs.Empty)
        Assert.Empty(Main.MdiChildren)

        Main.mnuDblClickPlaysRadio.PerformClick()
        Assert.False(DoubleClickOpensPodcastList)
        Assert.False(Main.mnuDblClickOpensPodcastList.Checked)
        ' Under the radio preference the same double click reports the empty list;
        ' AnswerMessageBox answers it with OK and returns its text.
        Dim said As String = AnswerMessageBox(DialogResult.OK, Sub() Raise("OnDoubleClick", Main.lstSubscriptions, EventArgs.Empty))
        Assert.StartsWith("There are no podcast channels in your subscription list.", said)
    End Sub

    <Fact>
    Public Sub AltF11HidesAndAltF12ShowsTheListTabs()
        ' Keys.Alt Or Keys.F12 gives KeyData with the Alt modifier and key code F12. Shown tabs
        ' carry their captions, and hidden ones have empty text.
        Raise("OnKeyUp", Main, New KeyEventArgs(Keys.Alt Or Keys.F12))
        Assert.True(ShowTabs)
        Assert.Equal("Podcasts", Main.tbctlLists.TabPages(0).Text)
        Raise("OnKeyUp", Main, New KeyEventArgs(Keys.Alt Or Keys.F11))
        Assert.False(ShowTabs)
        Assert.Equal("", Main.tbctlLists.TabPages(1).Text)
    End Sub

End Class
