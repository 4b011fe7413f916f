''' <summary>Tests of the internet radio station list on the main window.</summary>
Public Class StationTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new main form. The constructor then switches it to the radio station list,
    ''' the state that TheFileMenuSwitchesBetweenTheTwoLists checks first.
    ''' </summary>
    Private ReadOnly Main As frmContainer = StartMainForm()

    Public Sub New()
        Main.mnuDisplayRadioStations.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Sub AddStation(ByVal title As String, Optional ByVal ok As Boolean = True)
        ' The handler, set before the click, fills all three fields and presses OK or Cancel;
        ' Cancel must add nothing.
        WhenShown(Of frmAddRadioStation)(Sub(d)
                                             d.txtTitle.Text = title
                                             d.txtURL.Text = "http://127.0.0.1:9/" & title
                                             d.txtComment.Text = "about " & title
                                             If ok Then d.btnOK.PerformClick() Else d.btnCancel.PerformClick()
                                         End Sub)
        Main.btnAddSite.PerformClick()
    End Sub

    Private Function Titles() As String
        ' List box items are joined by their ToString, which shows a station's title or else its
        ' URL.
        Return String.Join(",", Main.lstStations.Items.Cast(Of Object))
    End Function

    <Fact>
    Public Sub TheFileMenuSwitchesBetweenTheTwoLists()
        Assert.Equal(1, Main.tbctlLists.SelectedIndex)
        Assert.Equal(Mode.Radio, PlayMode)
        Assert.True(Main.mnuFile_radioStations.Visible)
        Assert.False(Main.mnuFile_podCasts.Visible)
        Main.mnuDisplayPodcastSubscriptions.PerformClick()
        Assert.Equal(0, Main.tbctlLists.SelectedIndex)
        Assert.True(Main.mnuFile_podCasts.Visible)
    End Sub

    <Fact>
    Public Sub AddStationAddsOnOkAndNothingOnCancel()
        AddStation("Jazz")
        AddStation("Rock")
        AddStation("Pop", ok:=False)
        Assert.Equal("Jazz,Rock", Titles())
        Assert.Equal("2", Main.lblStationCount.Text)
        ' The newly added station, Rock at index 1, is selected, and its title becomes the window
        ' caption; its comment reaches the shared RadioStations list.
        Assert.Equal(1, Main.lstStations.SelectedIndex)
        Assert.Equal("Rock", Main.Text)
        Assert.Equal("about Rock", RadioStations.GetStation(1).Comment)
    End Sub

    <Fact>
    Public Sub EditStationKeepsTheChanges()
        AddStation("Jazz")
        ' The edit dialog opens on the selected station showing its URL; title and URL changes
        ' both reach the list.
        WhenShown(Of frmEditRadioStationListing)(Sub(d)
                                                     Assert.Equal("http://127.0.0.1:9/Jazz", d.txtURL.Text)
                                                     d.rtxtFeedName.Text = "Smooth"
                                                     d.txtURL.Text = "http://127.0.0.1:9/smooth"
                                                     d.btnOK.PerformClick()
                                                 End Sub)
        Main.btnEditStation.PerformClick()
        Assert.Equal("Smooth", Titles())
        Assert.Equal("http://127.0.0.1:9/smooth", RadioStations.GetStation(0).Url)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedOneAndDeleteAllAsksThenSavesTheEmptyList()
        AddStation("Jazz")
        AddStation("Rock")
        AddStation("Pop")
        ' Index 1 is Rock, so Jazz,Pop remain in the list box, the count label and the shared
        ' list.
        Main.lstStations.SelectedIndex = 1
        Main.mnuDeleteStation.PerformClick()
        Assert.Equal("Jazz,Pop", Titles())
        Assert.Equal("2", Main.lblStationCount.Text)
        Assert.Equal("Jazz,Pop", String.Join(",", RadioStations.List.Cast(Of Object)))

        ' Answering No keeps both stations. Yes empties the list and saves it, which a freshly
        ' loaded list confirms with 0 entries.
        AnswerMessageBox(DialogResult.No, Sub() Main.btnDeleteAllRadioStations.PerformClick())
        Assert.Equal(2, Main.lstStations.Items.Count)
        AnswerMessageBox(DialogResult.Yes, Sub() Main.btnDeleteAllRadioStations.PerformClick())
        Assert.Equal("0", Main.lblStationCount.Text)
        Assert.Equal(0, New RadioStationList().Load("").Count)

        ' Deleting the last station one by one empties the list too.
        AddStation("Jazz")
        ' The station just added is the only one and is selected, so Delete empties the list.
        Main.mnuDeleteStation.PerformClick()
        Assert.Equal(0, RadioStations.Count)
    End Sub

    <Fact>
    Public Sub MoveButtonsBringToTopOrBottomAndSortReorderTheStations()
        AddStation("B")
        AddStation("C")
        AddStation("A")
        ' Index 2 is A in B,C,A, and the selection follows A through each move, so every button
        ' acts on A: up gives B,A,C, down B,C,A, top A,B,C and bottom B,C,A.
        Main.lstStations.SelectedIndex = 2
        Main.btnMoveUp.PerformClick()
        Assert.Equal("B,A,C", Titles())
        Main.btnMoveDown.PerformClick()
        Assert.Equal("B,C,A", Titles())
        Main.mnuBringStationToTop.PerformClick()
        Assert.Equal("A,B,C", Titles())
        Main.mnuBringStationToBottom.PerformClick()
        Assert.Equal("B,C,A", Titles())
        ' Sort orders by title, and the shared list follows the list box.
        Main.mnuSortStations.PerformClick()
        Assert.Equal("A,B,C", Titles())
        Assert.Equal("A,B,C", String.Join(",", RadioStations.List.Cast(Of Object)))
    End Sub

    <Fact>
    Public Sub CopyStationUrlPutsItOnTheClipboard()
        AddStation("Jazz")
        Main.mnuCopyStationUrl.PerformClick()
        Assert.Equal("http://127.0.0.1:9/Jazz", Clipboard.GetText)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheStationsAndOpenShowsThemAgain()
        AddStation("Jazz")
        AddStation("Rock")
        Dim file As String = Path.Combine(DataDirectory, "mine.irs")
        ' WhenFileDialog is set before each menu click to give the path the dialog returns. The
        ' list box is cleared between save and open so the reload shows.
        WhenFileDialog(file)
        Main.mnuSaveRadioStationList.PerformClick()
        Main.lstStations.Items.Clear()
        WhenFileDialog(file)
        Main.mnuOpenRadioStationList.PerformClick()
        Assert.Equal("Jazz,Rock", Titles())
        Assert.Equal("2", Main.lblStationCount.Text)
        ' Opening a list also makes it the startup station file.
        Assert.Equal(file, StartupRadioStationsFilename)
    End Sub

    <Fact>
    Public Sub StationListTakesTheListBoxOrderAndAStationShowsItsTitleOrElseItsUrl()
        Dim lb As New ListBox
        Dim a As New RadioStation
        a.Url = "http://127.0.0.1:9/a"
        Dim b As New RadioStation
        b.Title = "B"
        b.Url = "http://127.0.0.1:9/b"
        lb.Items.AddRange({b, a})
        Dim list As New RadioStationList
        list.Add(a)
        ' The list held only a. After reading the list box it holds b then a, the list box order,
        ' rather than a merge.
        list.GetItemsFromListbox(lb)
        ' b shows its title, while a has no title and shows its URL.
        Assert.Equal("B,http://127.0.0.1:9/a", String.Join(",", list.List.Cast(Of Object)))
    End Sub

End Class
