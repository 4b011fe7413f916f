Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports System.ComponentModel

Partial Public Class frmContainer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " INITIALIZATION PROCEDURES "

    ''' <summary>
    ''' Startup runs in a fixed order: make sure the data folder exists, apply the first settings
    ''' file (window bounds, podcast folder, subscription file), load subscriptions and the website
    ''' list, apply the second settings file, set up tabs and play mode, then load radio stations.
    ''' Everything sits in one Try, so an exception at any step shows one message and skips every
    ''' later step, leaving the remaining globals at their defaults.
    ''' </summary>
    Private Sub frmContainer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-- initialize items

        Try
            Dim s As String = "Setup a schedule for regular downloads from selected site"
            ToolTip1.SetToolTip(btnScheduleDownloads, s)

            ' The window is forced to Normal first so that the Left, Top, Width and Height set
            ' below change the normal bounds the user will see.
            Me.WindowState = FormWindowState.Normal

            ' Every data file named in Globals is built from DataDirectory, so the folder is
            ' created before anything is read from it or written to it.
            Dim di As DirectoryInfo = New DirectoryInfo(DataDirectory)
            '-- It creates the data directory if it doesn't exist -- not a problem if it does
            If Not di.Exists Then di.Create()

            '-- Load Program settings
            Dim saveSettings As ProgramSettings = New ProgramSettings
            ' A Nothing result means no saved settings are applied, and the window and file names
            ' keep their designer and Globals defaults.
            Dim thesettings As ProgramSettings = saveSettings.GetSettings
            If Not thesettings Is Nothing Then
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                If thesettings.MainWindowState = FormWindowState.Normal Then
                    ' Max clamps a saved position that is off the left or top edge, so a saved
                    ' Left of -8 becomes 0. Bounds are restored only when the window was saved in
                    ' the Normal state.
                    Me.Left = Max(thesettings.MainWindowLeft, 0)
                    Me.Top = Max(thesettings.MainWindowTop, 0)
                    Me.Width = thesettings.MainWindowWidth
                    Me.Height = thesettings.MainWindowHeight
                End If
                PodcastDirectory = thesettings.PodcastDirectory
                StartupSubscriptionFileName = thesettings.StartupSubscriptionFileName
                ' Keeping the current file name equal to the startup name means deletes, adds and
                ' the save at close all write back to the file that was just loaded.
                Me.CurrentSubscriptionListFilename = thesettings.StartupSubscriptionFileName
            End If
            '-- because radio also uses a subscription list, and if the list is updated in the
            '   menu (or elsewhere) and a podcasts is NEXT downloaded,
            '   then the current list must be saved with updates quickly, not just when closing
            Me.lstSubscriptions.Sorted = False      'order is necessary

            '--------------------------------------------
            '-- Load subscriptions & Global Podcast Directory
            Me.CurrentSubscriptionList = CurrentSubscriptionList.Load(StartupSubscriptionFileName)
            ' Load can return Nothing. An empty list is used instead, so later code can call
            ' Clear, Add and Save on it without null checks.
            If Me.CurrentSubscriptionList Is Nothing Then Me.CurrentSubscriptionList = New SubscriptionList
            ' The list box is filled from the list, and both then hold the same Subscription
            ' objects in the same order.
            Me.PopulateSubscriptionListbox(Me.CurrentSubscriptionList)

            '-- load site directory
            PodcastDirectoryWebsites = New WebsiteLinkList
            ' The freshly made instance is used only to call Load. Its result replaces it, and a
            ' Nothing result falls back to an empty list on the next line.
            PodcastDirectoryWebsites = PodcastDirectoryWebsites.Load("")
            If PodcastDirectoryWebsites Is Nothing Then PodcastDirectoryWebsites = New WebsiteLinkList

            Dim ps As New ProgramSettings2
            Dim bigsettings As New ProgramSettings2
            ' The instance from the previous line is discarded and replaced by whatever
            ' GetSettings returns, which may be Nothing.
            bigsettings = ps.GetSettings

            If Not bigsettings Is Nothing Then
                DoubleClickOpensPodcastList = bigsettings.DoubleClickOpensPodcastList
                TunerY = bigsettings.FloatingRadioTop
                TunerX = bigsettings.FloatingRadioLeft
                RadioTunerX = bigsettings.FloatingInternetRadioLeft
                RadioTunerY = bigsettings.FloatingInternetRadioTop

                FileTunerX = bigsettings.FloatingFileRadioLeft
                FileTunerY = bigsettings.FloatingFileRadioTop

                SinglePodcastTunerX = bigsettings.FloatingSinglePodcastTunerLeft
                SinglePodcastTunerY = bigsettings.FloatingSinglePodcastTunerTop

                If lstSubscriptions.Items.Count > bigsettings.SubListIndex Then lstSubscriptions.SelectedIndex = bigsettings.SubListIndex
                PlayerVolume = bigsettings.Volume
                MdiRadioDisplay = bigsettings.PsMdiRadioDisplay
                MinimizeContainerForSingleRadio = bigsettings.PsMinimizeContainerForSingleRadio
                ' MainForm is assigned in Sub Main before Application.Run, so during Load it is
                ' this same window.
                MainForm.mnuMinimizeFloatingRadio.Checked = bigsettings.MinimizeFloatingRadios
                PodcastDirectory = bigsettings.UserPodcastDirectory
                PlayMode = bigsettings.DeviceToPlay
                StartupRadioStationsFilename = bigsettings.RadioStationsFilename
                PermitMultipleAudioWindows = bigsettings.UseMultipleAudioWindows
            End If


            '-- determines if we use tabs
            If Not bigsettings Is Nothing Then ShowTabs = bigsettings.UseTabs

            ' Tabs are hidden by shrinking the tab headers to 1x1 pixels and blanking their text,
            ' not by removing pages. Both pages stay, so selecting index 0 or 1 below still
            ' switches the view.
            Dim s11 As New Size
            If Globals.ShowTabs Then
                s11.Height = 17
                s11.Width = 85
                Me.tbctlLists.ItemSize = s11

                'LINES for main view
                tbctlLists.TabPages(0).Text = "Podcasts"
                tbctlLists.TabPages(1).Text = "Radio"
            Else
                s11.Height = 1
                s11.Width = 1
                Me.tbctlLists.ItemSize = s11
                tbctlLists.TabPages(0).Text = ""
                tbctlLists.TabPages(1).Text = ""
            End If

            '-------------------- set shown device --------------------
            If PlayMode = Mode.Podcast Then
                ' Page 0 holds podcasts and page 1 holds radio. Only the File menu entry for the
                ' active mode is shown.
                Me.tbctlLists.SelectedIndex = 0    '-- shows podcasts
                mnuFile_podCasts.Visible = True
                mnuFile_radioStations.Visible = False
            Else
                mnuFile_podCasts.Visible = False
                mnuFile_radioStations.Visible = True
                Me.tbctlLists.SelectedIndex = 1      '-- SHOWS RADIOSTN
            End If

            '-------------------- load radio stations --------------------
            RadioStations = New RadioStationList()
            ' Same pattern as the website list: the result of Load replaces the new instance, and
            ' Nothing falls back to an empty list.
            RadioStations = RadioStations.Load("")
            If RadioStations Is Nothing Then RadioStations = New RadioStationList()

            ' The list box is refilled from RadioStations. At close it becomes the source that is
            ' copied back into RadioStations.
            lstStations.Items.Clear()     '-- load from XML file
            RadioStations.AddListItemsToListbox(lstStations)
            lblStationCount.Text = CStr(lstStations.Items.Count)

            ' The first station is selected, then the saved index replaces it only when it is in
            ' range. With 5 stations a saved index of 7 leaves station 0 selected.
            If lstStations.Items.Count > 0 Then
                Try
                    lstStations.SelectedIndex = 0
                    lblStationCount.Text = CStr(lstStations.Items.Count)
                    If Not bigsettings Is Nothing Then
                        If lstStations.Items.Count <= bigsettings.RadioListIndex Then
                        Else
                            lstStations.SelectedIndex = bigsettings.RadioListIndex
                        End If
                    Else
                        If lstStations.Items.Count > 0 Then lstStations.SelectedIndex = 0
                    End If
                Catch ex As Exception
                    ' This inner handler reports a failure while restoring the station selection
                    ' separately from the general startup message.
                    MessageBox.Show("Error in Loading Radio Station List:" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString, _
                        "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show("Error in 'frmMain_Load'" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        End Try
    End Sub
#End Region
#Region " process main form closing "
    '-- gets here before main form handler. This form's close ends the program;
    Private Sub frmContainer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '-- makes sure current file info is sent to correct file (even after 'save as')
        If CurrentSubscriptionListFilename = "" Then CurrentSubscriptionListFilename = StartupSubscriptionFileName
        ' The list box is the working copy during a session. It is copied into
        ' CurrentSubscriptionList just before the save on the next line, so reordering and edits
        ' made in the list box reach the file.
        Me.PopulateSubcriptionListFromListBox(Me.lstSubscriptions, Me.CurrentSubscriptionList)

        Dim ret As Integer = Me.CurrentSubscriptionList.Save(Me.CurrentSubscriptionListFilename)
        '-- SAVE SITE DIRECTORY

        If Not AudioPlayerDisplay.FloatingPodcastTuner Is Nothing Then
            ' Each open tuner window is closed and its reference cleared, so a later check against
            ' Nothing does not find a closed form.
            AudioPlayerDisplay.FloatingPodcastTuner.Close()
            AudioPlayerDisplay.FloatingPodcastTuner = Nothing
        End If
        If Not AudioPlayerDisplay.MdiPodcastTuner Is Nothing Then
            AudioPlayerDisplay.MdiPodcastTuner.Close()
            AudioPlayerDisplay.MdiPodcastTuner = Nothing
        End If

        If Not PodcastDirectoryWebsites Is Nothing Then PodcastDirectoryWebsites.Save("")

        If Not AudioPlayerDisplay.FloatingLocalFileTuner Is Nothing Then
            AudioPlayerDisplay.FloatingLocalFileTuner.Close()
            AudioPlayerDisplay.FloatingLocalFileTuner = Nothing
        End If
        If Not AudioPlayerDisplay.FloatingInternetRadioTuner Is Nothing Then
            AudioPlayerDisplay.FloatingInternetRadioTuner.Close()
            AudioPlayerDisplay.FloatingInternetRadioTuner = Nothing
        End If
        If Not AudioPlayerDisplay.FloatingSinglePodcastTuner Is Nothing Then
            AudioPlayerDisplay.FloatingSinglePodcastTuner.Close()
            AudioPlayerDisplay.FloatingSinglePodcastTuner = Nothing
        End If
        Try
            RadioStations.Clear()
            RadioStations.GetItemsFromListbox(lstStations)
        Catch ex As Exception
            MessageBox.Show("Error in closing Radio Station List:" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString, _
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        If Not RadioStations Is Nothing Then RadioStations.Save("")

        ' Fresh settings objects are created only to call SaveSettings, so anything they record is
        ' gathered inside those classes. The End statement that follows stops the process at once.
        Dim saveSettings As ProgramSettings = New ProgramSettings
        saveSettings.SaveSettings()
        Dim savesettings2 As ProgramSettings2 = New ProgramSettings2
        savesettings2.SaveSettings()
        End
    End Sub
#End Region
#Region " subscriptions popup menu handlers "

    ''' <summary>
    ''' This list holds the same Subscription objects as lstSubscriptions. Index-based edits must
    ''' change both in the same order, which is why the list box's Sorted is switched off at load.
    ''' </summary>
    Friend  CurrentSubscriptionList As New SubscriptionList
    Friend  Podcasts As frmPodcasts
    Friend  ChannelForDisplay As PodcastChannel
    ''' <summary>
    ''' The initializer reads StartupSubscriptionFileName when the form is constructed, and Load
    ''' overwrites the value from saved settings.
    ''' </summary>
    Friend  CurrentSubscriptionListFilename As String = StartupSubscriptionFileName
    ''' <summary>
    ''' This flag is set to True when Cdr raises ChannelDataRetrieved.
    ''' </summary>
    Private ChannelDataReceivedFlag As Boolean

    Friend PodcastSiteListForm As frmPodcastDirectoryWebsites
    ''' <summary>
    ''' This becomes True the first time the list box is copied into the subscription list.
    ''' btnDisplayTuner_Click makes that copy only while the flag is still False.
    ''' </summary>
    Friend SubscriptionListBoxSynchronized As Boolean

    ''' <summary>
    ''' A blank Comment is replaced by DefaultPlayListName on the Subscription object itself, so the
    ''' default is stored with the list on its next save. Selecting the first item raises
    ''' SelectedIndexChanged, which fills the description and caption.
    ''' </summary>
    Public Sub PopulateSubscriptionListbox(ByVal sl As SubscriptionList)
        lstSubscriptions.Items.Clear()
        Dim s As New Subscription
        For Each s In sl.List()
            If s.Comment = "" Then s.Comment = DefaultPlayListName
            lstSubscriptions.Items.Add(s)
        Next
        If lstSubscriptions.Items.Count > 0 Then lstSubscriptions.SelectedIndex = 0
        UpdateSubscriptionCount()
    End Sub
    ''' <summary>
    ''' The target list is cleared first, so it ends up holding exactly the list box's items in list
    ''' box order. With an empty list box it stays empty and the synchronized flag is left
    ''' unchanged.
    ''' </summary>
    Public Sub PopulateSubcriptionListFromListBox(ByVal lb As ListBox, ByVal sl As SubscriptionList)
        sl.Clear()
        If lb.Items.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim s As New Subscription
        For Each s In lb.Items
            i += 1
            sl.Add(s)
        Next
        Me.SubscriptionListBoxSynchronized = True
    End Sub

    ''' <summary>
    ''' The same index is removed from the list box and the list, which relies on both being in the
    ''' same order. The selection moves to the previous item, so deleting index 2 of 5 selects index
    ''' 1, and deleting index 0 selects the new index 0. The file is saved immediately.
    ''' </summary>
    Private Sub btnDeleteSubscription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteSubscription.Click
        Try
            If lstSubscriptions.Items.Count = 0 Then Exit Sub

            Dim ret As Integer
            Dim TempCurrr_Index As Integer = lstSubscriptions.SelectedIndex
            If TempCurrr_Index < 0 Then Exit Sub
            lstSubscriptions.Items.RemoveAt(TempCurrr_Index)
            CurrentSubscriptionList.RemoveAt(TempCurrr_Index)
            If lstSubscriptions.Items.Count > 0 Then
                If TempCurrr_Index > 0 Then
                    lstSubscriptions.SelectedIndex = TempCurrr_Index - 1
                Else
                    lstSubscriptions.SelectedIndex = 0
                End If
            End If
            UpdateSubscriptionCount()
            ret = CurrentSubscriptionList.Save(CurrentSubscriptionListFilename)
        Catch ex As Exception
            MessageBox.Show("Error in 'btnDeleteSubscription'" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        End Try
    End Sub
    Private Sub btnVisitWebsite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVisitWebsite.Click
        If lstSubscriptions.SelectedItem Is Nothing Then Exit Sub
        'let's see if we put the wait cursor up for this ...
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' VisitWebsite returns a string, and an empty result is reported as a feed that has not
        ' been downloaded yet.
        Dim z As String = CType(lstSubscriptions.SelectedItem, Subscription).Channel.VisitWebsite
        Me.Cursor = System.Windows.Forms.Cursors.Default
        If z = "" Then MessageBox.Show("The URL for this feed has not been downloaded yet.")
    End Sub

    '-- object used to communicate with other classes
    Friend WithEvents Cdr As ChannelDataRetriever

    ''' <summary>
    ''' Cdr is declared WithEvents, so assigning a new retriever moves the ChannelDataRetrieved
    ''' handler to it. The result arrives later through PodcastsRetrieved, not as a return value.
    ''' </summary>
    Public Sub GetPodcastList(ByVal s As Subscription)
        Me.Cdr = New ChannelDataRetriever(s)
        Cdr.GetChannelData()
    End Sub

    ''' <summary>
    ''' The channel is only stored here and the wait cursor reset. Displaying it is left to
    ''' DisplayPodcastList.
    ''' </summary>
    Public Sub PodcastsRetrieved(ByVal chan As PodcastChannel) Handles Cdr.ChannelDataRetrieved
        Me.ChannelForDisplay = chan
        Me.ChannelDataReceivedFlag = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Podcasts with an empty Url are left out. The label falls back to ChannelLink when the title
    ''' is empty, while the window caption always uses ChannelTitle.
    ''' </summary>
    Public Sub DisplayPodcastList(ByVal chan As PodcastChannel)

        Dim podcasts As New frmPodcasts

        podcasts.MdiParent = Me
        podcasts.lblSubscriptionTitle.Text = chan.ChannelTitle

        Dim p As Podcast
        For Each p In chan.PodcastArrayList
            If p.Url <> "" Then podcasts.lstPodcasts.Items.Add(p)
        Next
        If podcasts.lstPodcasts.Items.Count > 0 Then podcasts.lstPodcasts.SelectedIndex = 0
        If chan.ChannelTitle <> "" Then
            podcasts.lblSubscriptionTitle.Text = chan.ChannelTitle
        Else
            podcasts.lblSubscriptionTitle.Text = chan.ChannelLink
        End If
        podcasts.txtChannelDescription.Text = chan.ChannelDescription
        podcasts.Text = chan.ChannelTitle
        podcasts.UpdatePodcastsCount()
        podcasts.Show()
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. It checks that a list and a selection exist, then passes
    ''' the Subscription and its stored channel title and description to frmPodcasts without filling
    ''' the podcast list here.
    ''' </summary>
    Private Sub BtnListPodcasts_Click_THREADED(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim podcasts As New frmPodcasts
        If lstSubscriptions.Items.Count <= 0 Then
            MessageBox.Show("You must subscribe to at least one podcast channel before any podcasts can be listed.", _
                    "No podcasts available", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf lstSubscriptions.SelectedIndex < 0 Then
            MessageBox.Show("You must select a podcast subscription in the list before any podcasts can be listed.", _
                "No subscription selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim CurrentSubscription As Subscription = CType(lstSubscriptions.SelectedItem(), Subscription)
        podcasts.Subscrip = CurrentSubscription
        podcasts.MdiParent = Me
        podcasts.lblSubscriptionTitle.Text = CurrentSubscription.Title
        podcasts.ChannelTitle = CurrentSubscription.Channel.ChannelTitle
        podcasts.txtChannelDescription.Text = CurrentSubscription.Channel.ChannelDescription
        podcasts.Show()
    End Sub
    ''' <summary>
    ''' Any exception is reported, and the Finally block always restores the cursor. With no
    ''' selection the first subscription is used.
    ''' </summary>
    Private Sub BtnListPodcasts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnListPodcasts.Click
        Try
            If lstSubscriptions.Items.Count = 0 Then Exit Sub
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim podcasts As New frmPodcasts
            podcasts.MdiParent = Me
            Dim doc As New Xml.XmlDocument
            ' With XmlResolver set to Nothing, LoadXml does not fetch external DTDs or entities
            ' named in the feed.
            doc.XmlResolver = Nothing
            If lstSubscriptions.SelectedIndex < 0 Then lstSubscriptions.SelectedIndex = 0
            Dim ActiveSubscription As Subscription = CType(Me.lstSubscriptions.SelectedItem, Subscription)
            '-- channel contains podcasts at p_c.Url
            '-- must setup to download a channel at ?URL, but file
            '   is not yet downloaded. can be done at load or here
            ActiveSubscription.Channel.PodcastArrayList.Clear()
            ' Trim is needed because LoadXml rejects whitespace before an XML declaration. The
            ' podcast list was cleared just above, so listing the same subscription twice does not
            ' duplicate entries.
            doc.LoadXml(ActiveSubscription.PageHTML.Trim)
            ActiveSubscription.GetChannelData(doc)
            podcasts.lblSubscriptionTitle.Text = ActiveSubscription.Channel.ChannelTitle

            podcasts.lstPodcasts.Items.Clear()
            Dim p As Podcast
            For Each p In ActiveSubscription.PodCastArrayList
                If p.Url <> "" Then podcasts.lstPodcasts.Items.Add(p)
            Next
            If podcasts.lstPodcasts.Items.Count > 0 Then podcasts.lstPodcasts.SelectedIndex = 0
            If ActiveSubscription.Channel.ChannelTitle <> "" Then
                podcasts.lblSubscriptionTitle.Text = ActiveSubscription.Channel.ChannelTitle
            Else
                podcasts.lblSubscriptionTitle.Text = ActiveSubscription.Channel.ChannelLink
            End If
            podcasts.txtChannelDescription.Text = ActiveSubscription.Channel.ChannelDescription
            podcasts.Text = ActiveSubscription.Channel.ChannelTitle
            podcasts.Show()
            ' The count is updated after Show, once the list box has been filled.
            podcasts.UpdatePodcastsCount()
        Catch ex As Xml.XmlException
            MessageBox.Show("Unable to get podcasts because an XML error has occurred. The most likely cause is a badly formed XML file at the remote server.")
        Catch ex As Exception
            MessageBox.Show("From: BtnListPodcasts_Click" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Friend Sub UpdateSubscriptionCount()
        lblSubscriptionsCount.Text = CStr(lstSubscriptions.Items.Count)
    End Sub

    ''' <summary>
    ''' Changing the selection shows that subscription's channel description in the main window and
    ''' its channel title in the caption.
    ''' </summary>
    Private Sub lstSubscriptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSubscriptions.SelectedIndexChanged
        If lstSubscriptions.SelectedItem Is Nothing Then Exit Sub

        txtChannelDescription.Text = CType(lstSubscriptions.SelectedItem, Subscription).Channel.ChannelDescription.Trim
        Me.Text = CType(lstSubscriptions.SelectedItem, Subscription).Channel.ChannelTitle.Trim
    End Sub
    ''' <summary>
    ''' Cancel, or an empty URL, adds nothing, and the Finally block still resets the cursor and
    ''' count. Duplicates are found by exact FeedUrl text, so the same URL with an extra trailing
    ''' slash counts as new. Exceptions other than XmlException are caught and dropped without a
    ''' message.
    ''' </summary>
    Private Sub btnAddSubscription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSubscription.Click
        Dim subscription1 As New frmSubscription
        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        If subscription1.ShowDialog() = DialogResult.Cancel Then Exit Sub

        Try
            Dim newSubscription As New Subscription()
            newSubscription.FeedUrl = subscription1.txtURL.Text
            If newSubscription.FeedUrl = "" Then Exit Sub
            newSubscription.Comment = subscription1.txtComment.Text

            Me.Cursor = Cursors.WaitCursor
            ' Refresh and DoEvents let the wait cursor and repaint appear before the feed is read
            ' and parsed on this thread.
            Me.Refresh()
            Application.DoEvents()

            doc.LoadXml(newSubscription.PageHTML.Trim)
            newSubscription.GetChannelInfoOnly(doc)

            Dim index As Integer = -1 ' not found is index = -1 
            If lstSubscriptions.Items.Count > 0 Then
                Dim s As Subscription
                '-- find duplicate
                Dim n As Integer
                For n = 0 To lstSubscriptions.Items.Count - 1
                    s = CType(lstSubscriptions.Items(n), Subscription)
                    If s.FeedUrl = newSubscription.FeedUrl Then
                        index = n
                        Exit For
                    End If
                Next
            End If
            If index = -1 Then
                ' A new subscription goes to the top of the list box, and the list is rebuilt from
                ' the box so both keep the same order before saving.
                lstSubscriptions.Items.Insert(0, newSubscription)
                PopulateSubcriptionListFromListBox(Me.lstSubscriptions, Me.CurrentSubscriptionList)
                index = lstSubscriptions.FindString(newSubscription.ToString)
                ' Clearing the selection first makes the next assignment raise
                ' SelectedIndexChanged even when index is already 0, so the description and
                ' caption refresh.
                lstSubscriptions.SelectedIndex = -1
                lstSubscriptions.SelectedIndex = index
                Dim ret As Integer = CurrentSubscriptionList.Save(CurrentSubscriptionListFilename)
            Else
                lstSubscriptions.SelectedIndex = index
                Dim s As String = "The feed URL for this channel is: " & newSubscription.FeedUrl
                s += ControlChars.CrLf & ControlChars.CrLf & "You are already subscribed."
                MessageBox.Show(s)
            End If
        Catch ex As Xml.XmlException
            MessageBox.Show("Unable to add this subscription because an XML error has occurred. The most likely cause is a badly formed XML file at the remote server.")
        Catch
        Finally
            UpdateSubscriptionCount()
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' After confirmation both the list box and the list are emptied, and the empty list is saved
    ''' over the current file.
    ''' </summary>
    Private Sub btnClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearList.Click
        Dim t As String = "Delete all subscriptions from the list?"
        Dim ans As DialogResult = MessageBox.Show(t, MainForm.Text, MessageBoxButtons.YesNo)
        If ans = DialogResult.Yes Then
            lstSubscriptions.Items.Clear()
            CurrentSubscriptionList.Clear()
            txtChannelDescription.Text = ""
            Dim ret As Integer = CurrentSubscriptionList.Save(CurrentSubscriptionListFilename)
            UpdateSubscriptionCount()
        End If
    End Sub
    ''' <summary>
    ''' A new directory window is made only when SiteBrowserOpen is False. Otherwise the existing
    ''' one is restored from minimized and brought to the front.
    ''' </summary>
    Private Sub btnBrowseForPodcasts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseForPodcasts.Click
        If SiteBrowserOpen = False Then
            PodcastSiteListForm = New frmPodcastDirectoryWebsites
            PodcastSiteListForm.MdiParent = Me
            PodcastSiteListForm.Show()
        Else
            PodcastSiteListForm.WindowState = FormWindowState.Normal
            PodcastSiteListForm.Show()
            PodcastSiteListForm.Activate()
        End If

    End Sub
#End Region
#Region " yet more new menu items suitable for toolbar "
    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Closing this window runs frmContainer_Closing, which saves everything and ends the
        ' program.
        Me.Close()
    End Sub

    Private Sub btnPlayPodcastFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlayPodcastFile.Click
        ' The player display is recreated only if it has been set to Nothing. Closing the form
        ' clears its tuner fields, not the display itself.
        If AudioPlayerDisplay Is Nothing Then AudioPlayerDisplay = New DisplayAudioPlayer
        AudioPlayerDisplay.PlayLocalFile()

    End Sub
    Private Sub mnuOpenSubscriptionFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenSubscriptionFile.Click
        Try
            Dim ofd As New OpenFileDialog()
            ofd.Filter = "Subscription list files (*.sub)|*.sub|all files (*.*)|*.*"
            ofd.FileName = StartupSubscriptionFileName
            ofd.CheckFileExists = True
            If ofd.ShowDialog() = DialogResult.OK Then
                ' The file is deserialized directly. A file that does not hold a SubscriptionList
                ' fails the CType and is reported by the Catch. Both file names then point at the
                ' opened file, so later saves go there.
                Me.CurrentSubscriptionList = CType(HH_ObjectFileHandler.loadSoapData(ofd.FileName), SubscriptionList)
                txtChannelDescription.Text = ""
                Me.PopulateSubscriptionListbox(Me.CurrentSubscriptionList)
                CurrentSubscriptionListFilename = ofd.FileName
                StartupSubscriptionFileName = ofd.FileName
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Load':" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        End Try
    End Sub
    Private Sub mnuSaveSubscriptionFileAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSubscriptionFileAs.Click
        '-- save current list
        '   !! if another menu modifies the current subscription list, then it will be saved out
        '   !! with this current save!
        Try
            Dim sfd As New SaveFileDialog
            sfd.Filter = "Subscription list files (*.sub)|*.sub|all files (*.*)|*.*"
            sfd.CheckPathExists = True
            sfd.DefaultExt = "sub"
            sfd.FileName = CurrentSubscriptionListFilename
            If sfd.ShowDialog = DialogResult.OK Then
                ' The list is written as it stands, without first copying from the list box.
                ' Afterwards both names point at the new file.
                CurrentSubscriptionList.Save(sfd.FileName)
                CurrentSubscriptionListFilename = sfd.FileName
                StartupSubscriptionFileName = sfd.FileName
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Save':" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString)
        End Try
    End Sub

    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        ' Each menu item triggers its button with PerformClick, so the button handlers hold the
        ' only copy of the logic.
        Me.btnQuit.PerformClick()
    End Sub

    Private Sub mnuListPodcasts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListPodcasts.Click
        Me.BtnListPodcasts.PerformClick()
    End Sub

    Private Sub mnuVisitWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitWebsite.Click
        Me.btnVisitWebsite.PerformClick()
    End Sub

    Private Sub mnuDeleteSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSubscription.Click
        Me.btnDeleteSubscription.PerformClick()
    End Sub

    Private Sub mnuPlayPodcastFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlayPodcastFile.Click
        Me.btnPlayPodcastFile.PerformClick()
    End Sub
    ''' <summary>
    ''' For a local file the caption shows only the file name taken from the path. Otherwise the
    ''' full string passed in is shown.
    ''' </summary>
    Friend Sub PlayPodcastFile(ByVal filename As String, Optional ByVal DisplayText As String = "",
            Optional ByVal islocalfile As Boolean = False)
        Try
            Dim podcast As New frmPlayingLocalPodcast()
            podcast.MdiParent = Me
            If islocalfile Then
                podcast.Text = mdlUsefulFunctions.FilenameFromPath(filename)
                podcast.IsLocalFile = True
            Else
                podcast.Text = filename
                podcast.IsLocalFile = False
            End If
            podcast.FileName = filename
            podcast.DisplayText = DisplayText
            podcast.Show()
            podcast.Refresh()

        Catch ex As Exception
            MessageBox.Show("Error in 'PlayPodcastFile':" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString, _
                    "Audio error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' This is Shared, so every frmContainer instance uses the same display and the tuner windows
    ''' it tracks.
    ''' </summary>
    Friend Shared AudioPlayerDisplay As New DisplayAudioPlayer

    ''' <summary>
    ''' This handler has no Handles clause, and it always opens the podcast tuner whatever PlayMode
    ''' is.
    ''' </summary>
    Private Sub btnDisplayTuner_Click_WORKING_FOR_PODCASTS_ONLY(ByVal sender As Object, ByVal e As System.EventArgs)
        If AudioPlayerDisplay Is Nothing Then AudioPlayerDisplay = New DisplayAudioPlayer
        AudioPlayerDisplay.PlayPodcastChannelWithRadio()

    End Sub
    ''' <summary>
    ''' The list box is copied into the subscription list before the first tuner opens, so the tuner
    ''' sees current subscriptions. PlayMode then chooses podcast or radio playback.
    ''' </summary>
    Private Sub btnDisplayTuner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplayTuner.Click

        '-- repeat sync lstSubscriptions to CurrentSubList
        '   in case other changes have been made to podcast subscriptions
        If SubscriptionListBoxSynchronized = False Then PopulateSubcriptionListFromListBox(lstSubscriptions, Me.CurrentSubscriptionList)
        If AudioPlayerDisplay Is Nothing Then AudioPlayerDisplay = New DisplayAudioPlayer
        Select Case PlayMode
            Case Mode.Podcast
                AudioPlayerDisplay.PlayPodcastChannelWithRadio()
            Case Mode.Radio
                AudioPlayerDisplay.PlayInternetRadio()
            Case Else
        End Select

    End Sub
#End Region

#Region " { copy feed url to clipboard } "

    Friend Sub CopyFeedUrlToClipBoard(ByVal s As Subscription)
        If s Is Nothing Then Exit Sub
        ' Passing False means the clipboard does not keep the URL after the program exits. A
        ' missing selection is handled by the Nothing check above.
        Clipboard.SetDataObject(s.FeedUrl, False)
    End Sub

    Private Sub mnuCopyFeedUrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyFeedUrl.Click
        Dim s As Subscription = CType(Me.lstSubscriptions.SelectedItem, Subscription)
        CopyFeedUrlToClipBoard(s)
    End Sub

    Private Sub mnuFileCopyFeedUrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCopyFeedUrl.Click
        Dim s As Subscription = CType(Me.lstSubscriptions.SelectedItem, Subscription)
        CopyFeedUrlToClipBoard(s)
    End Sub
#End Region


#Region " MDI Fucntions - Added 04/30/2006"

    Private Sub MnuTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTileHorizontal.Click
        ' These three menu items arrange the open child windows with the standard MDI layouts.
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub MnuCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub MnuTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub


    Private Sub MnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCloseAll.Click
        '-- close everything EXCEPT this parent form.
        '-- the parent form HAS to be closed by the exec, not threads running in EVENTS

        '-- should be closed last in case other windows need it!

        '-- close ALL
        Try
            Dim i As Integer
            ' MdiChildren is read again on each pass and shrinks as children close. Walking from
            ' the last index down keeps each index valid: with 3 children, closing index 2 leaves
            ' 2, and index 1 still exists.
            Dim maxIndex As Integer = Me.MdiChildren.Length
            If maxIndex > 0 Then
                For i = maxIndex - 1 To 0 Step -1
                    Me.MdiChildren(i).Close()
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Error in 'mnuCloseAll_click':" & ControlChars.CrLf & ControlChars.CrLf & ex.ToString, _
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' The title window is shown modally with FromAboutMenu set, so it opens as the About box.
        Dim t1 As New frmTitle2
        t1.FromAboutMenu = True
        t1.ShowDialog()

    End Sub

#End Region

End Class
