Partial Public Class frmContainer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents tbctlLists As System.Windows.Forms.TabControl
    Friend WithEvents tbPodcasts As System.Windows.Forms.TabPage
    Friend WithEvents btnDisplayTuner As System.Windows.Forms.Button
    Friend WithEvents lblSubscriptionsTitle As System.Windows.Forms.Label
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents BtnListPodcasts As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSubscription As System.Windows.Forms.Button
    Friend WithEvents btnVisitWebsite As System.Windows.Forms.Button
    Friend WithEvents btnAddSubscription As System.Windows.Forms.Button
    Friend WithEvents txtChannelDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSubscriptionsCount As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlPodcastsUpDown As System.Windows.Forms.Panel
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents lstSubscriptions As System.Windows.Forms.ListBox
    Friend WithEvents cmLstSubscriptions As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuListPodcasts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVisitWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxAddSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxtEditSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBringToTop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBringToBottom As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyFeedUrl As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListenWithRadio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddChannelToPlaylist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMiscellaneous As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewPlaylist As System.Windows.Forms.MenuItem
    Friend WithEvents btnScheduleDownloads As System.Windows.Forms.Button
    Friend WithEvents tbRadioStations As System.Windows.Forms.TabPage
    Friend WithEvents btnEditStation As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteAllRadioStations As System.Windows.Forms.Button
    Friend WithEvents lstStations As System.Windows.Forms.ListBox
    Friend WithEvents cmListStations As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddStation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteStation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditStationListing As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBringStationToTop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBringStationToBottom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortStations As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListenToStation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyStationUrl As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAddSite As System.Windows.Forms.Button
    Friend WithEvents btnListenToStation As System.Windows.Forms.Button
    Friend WithEvents pnlStationsUpDown As System.Windows.Forms.Panel
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents lblStationCount As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnPlayPodcastFile As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnBrowseForPodcasts As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile_podCasts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenSubscriptionFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveSubscriptionFileAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayRadioStations As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBrowseForPodcasts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteSub As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileCopyFeedUrl As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainListPodcasts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayPodcastFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWorkWithPlaylists As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddPodcastDirectory As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInternetRadioStationList As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_radioStations As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenRadioStationList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveRadioStationList As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayPodcastSubscriptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainAddRadioStation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainDeleteRadioStation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainEditRadioStation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainListenToStation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainQuit2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPreferences As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectPodcastDirectory As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDblClickPlaysRadio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDblClickOpensPodcastList As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRadioOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleRadios As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSingleradio As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMinimizeFloatingRadio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMinimizeMainForm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPermitMultipleAudioWindows As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCascade As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTileHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTileVertical As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCloseAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuWindows As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents BTnTest As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmContainer))
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.tbctlLists = New System.Windows.Forms.TabControl
        Me.tbPodcasts = New System.Windows.Forms.TabPage
        Me.btnDisplayTuner = New System.Windows.Forms.Button
        Me.lblSubscriptionsTitle = New System.Windows.Forms.Label
        Me.btnClearList = New System.Windows.Forms.Button
        Me.BtnListPodcasts = New System.Windows.Forms.Button
        Me.btnDeleteSubscription = New System.Windows.Forms.Button
        Me.btnVisitWebsite = New System.Windows.Forms.Button
        Me.btnAddSubscription = New System.Windows.Forms.Button
        Me.txtChannelDescription = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSubscriptionsCount = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlPodcastsUpDown = New System.Windows.Forms.Panel
        Me.BtnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.lstSubscriptions = New System.Windows.Forms.ListBox
        Me.cmLstSubscriptions = New System.Windows.Forms.ContextMenu
        Me.mnuListPodcasts = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuVisitWebsite = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuCtxAddSubscription = New System.Windows.Forms.MenuItem
        Me.mnuDeleteSubscription = New System.Windows.Forms.MenuItem
        Me.mnuCtxtEditSubscription = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuSortList = New System.Windows.Forms.MenuItem
        Me.mnuBringToTop = New System.Windows.Forms.MenuItem
        Me.mnuBringToBottom = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuCopyFeedUrl = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuListenWithRadio = New System.Windows.Forms.MenuItem
        Me.mnuAddChannelToPlaylist = New System.Windows.Forms.MenuItem
        Me.mnuMiscellaneous = New System.Windows.Forms.MenuItem
        Me.mnuNewPlaylist = New System.Windows.Forms.MenuItem
        Me.btnScheduleDownloads = New System.Windows.Forms.Button
        Me.tbRadioStations = New System.Windows.Forms.TabPage
        Me.btnEditStation = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnDeleteAllRadioStations = New System.Windows.Forms.Button
        Me.lstStations = New System.Windows.Forms.ListBox
        Me.cmListStations = New System.Windows.Forms.ContextMenu
        Me.mnuAddStation = New System.Windows.Forms.MenuItem
        Me.mnuDeleteStation = New System.Windows.Forms.MenuItem
        Me.mnuEditStationListing = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuBringStationToTop = New System.Windows.Forms.MenuItem
        Me.mnuBringStationToBottom = New System.Windows.Forms.MenuItem
        Me.mnuSortStations = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuListenToStation = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuCopyStationUrl = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnDelete = New System.Windows.Forms.Button
        Me.btnAddSite = New System.Windows.Forms.Button
        Me.btnListenToStation = New System.Windows.Forms.Button
        Me.pnlStationsUpDown = New System.Windows.Forms.Panel
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.lblStationCount = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPlayPodcastFile = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.btnBrowseForPodcasts = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile_podCasts = New System.Windows.Forms.MenuItem
        Me.mnuOpenSubscriptionFile = New System.Windows.Forms.MenuItem
        Me.mnuSaveSubscriptionFileAs = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.mnuDisplayRadioStations = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuBrowseForPodcasts = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuAddSubscription = New System.Windows.Forms.MenuItem
        Me.mnuDeleteSub = New System.Windows.Forms.MenuItem
        Me.mnuEditSubscription = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuFileCopyFeedUrl = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuMainListPodcasts = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuPlayPodcastFile = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuWorkWithPlaylists = New System.Windows.Forms.MenuItem
        Me.mnuAddPodcastDirectory = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuInternetRadioStationList = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.mnuFile_radioStations = New System.Windows.Forms.MenuItem
        Me.mnuOpenRadioStationList = New System.Windows.Forms.MenuItem
        Me.mnuSaveRadioStationList = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuDisplayPodcastSubscriptions = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.mnuMainAddRadioStation = New System.Windows.Forms.MenuItem
        Me.mnuMainDeleteRadioStation = New System.Windows.Forms.MenuItem
        Me.mnuMainEditRadioStation = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuMainListenToStation = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuMainQuit2 = New System.Windows.Forms.MenuItem
        Me.mnuPreferences = New System.Windows.Forms.MenuItem
        Me.mnuSelectPodcastDirectory = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnuDblClickPlaysRadio = New System.Windows.Forms.MenuItem
        Me.mnuDblClickOpensPodcastList = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.mnuRadioOptions = New System.Windows.Forms.MenuItem
        Me.mnuMultipleRadios = New System.Windows.Forms.MenuItem
        Me.mnuSingleradio = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnuMinimizeFloatingRadio = New System.Windows.Forms.MenuItem
        Me.mnuMinimizeMainForm = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuPermitMultipleAudioWindows = New System.Windows.Forms.MenuItem
        Me.mnuWindow = New System.Windows.Forms.MenuItem
        Me.MnuCascade = New System.Windows.Forms.MenuItem
        Me.MnuTileHorizontal = New System.Windows.Forms.MenuItem
        Me.MnuTileVertical = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MnuCloseAll = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MnuWindows = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.BTnTest = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.pnlLeft.SuspendLayout()
        Me.tbctlLists.SuspendLayout()
        Me.tbPodcasts.SuspendLayout()
        Me.pnlPodcastsUpDown.SuspendLayout()
        Me.tbRadioStations.SuspendLayout()
        Me.pnlStationsUpDown.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.Wheat
        Me.pnlLeft.Controls.Add(Me.tbctlLists)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.ForeColor = System.Drawing.Color.SaddleBrown
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(280, 693)
        Me.pnlLeft.TabIndex = 1
        '
        'tbctlLists
        '
        Me.tbctlLists.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbctlLists.Controls.Add(Me.tbPodcasts)
        Me.tbctlLists.Controls.Add(Me.tbRadioStations)
        Me.tbctlLists.ItemSize = New System.Drawing.Size(1, 1)
        Me.tbctlLists.Location = New System.Drawing.Point(-4, -4)
        Me.tbctlLists.Multiline = True
        Me.tbctlLists.Name = "tbctlLists"
        Me.tbctlLists.SelectedIndex = 0
        Me.tbctlLists.ShowToolTips = True
        Me.tbctlLists.Size = New System.Drawing.Size(299, 698)
        Me.tbctlLists.TabIndex = 47
        '
        'tbPodcasts
        '
        Me.tbPodcasts.BackColor = System.Drawing.Color.Tan
        Me.tbPodcasts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPodcasts.Controls.Add(Me.btnDisplayTuner)
        Me.tbPodcasts.Controls.Add(Me.lblSubscriptionsTitle)
        Me.tbPodcasts.Controls.Add(Me.btnClearList)
        Me.tbPodcasts.Controls.Add(Me.BtnListPodcasts)
        Me.tbPodcasts.Controls.Add(Me.btnDeleteSubscription)
        Me.tbPodcasts.Controls.Add(Me.btnVisitWebsite)
        Me.tbPodcasts.Controls.Add(Me.btnAddSubscription)
        Me.tbPodcasts.Controls.Add(Me.txtChannelDescription)
        Me.tbPodcasts.Controls.Add(Me.Label2)
        Me.tbPodcasts.Controls.Add(Me.lblSubscriptionsCount)
        Me.tbPodcasts.Controls.Add(Me.Label1)
        Me.tbPodcasts.Controls.Add(Me.pnlPodcastsUpDown)
        Me.tbPodcasts.Controls.Add(Me.lstSubscriptions)
        Me.tbPodcasts.Controls.Add(Me.btnScheduleDownloads)
        Me.tbPodcasts.Location = New System.Drawing.Point(4, 5)
        Me.tbPodcasts.Name = "tbPodcasts"
        Me.tbPodcasts.Size = New System.Drawing.Size(291, 689)
        Me.tbPodcasts.TabIndex = 0
        '
        'btnDisplayTuner
        '
        Me.btnDisplayTuner.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnDisplayTuner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplayTuner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDisplayTuner.ForeColor = System.Drawing.Color.Sienna
        Me.btnDisplayTuner.Location = New System.Drawing.Point(140, 28)
        Me.btnDisplayTuner.Name = "btnDisplayTuner"
        Me.btnDisplayTuner.Size = New System.Drawing.Size(132, 20)
        Me.btnDisplayTuner.TabIndex = 54
        Me.btnDisplayTuner.Text = "Listen to podcast"
        Me.ToolTip1.SetToolTip(Me.btnDisplayTuner, "Play podcast with a virtual radio - see Radio Options menu for more")
        '
        'lblSubscriptionsTitle
        '
        Me.lblSubscriptionsTitle.BackColor = System.Drawing.Color.Wheat
        Me.lblSubscriptionsTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSubscriptionsTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubscriptionsTitle.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblSubscriptionsTitle.Location = New System.Drawing.Point(-4, -1)
        Me.lblSubscriptionsTitle.Name = "lblSubscriptionsTitle"
        Me.lblSubscriptionsTitle.Size = New System.Drawing.Size(283, 24)
        Me.lblSubscriptionsTitle.TabIndex = 53
        Me.lblSubscriptionsTitle.Text = "Podcast Subscriptions"
        Me.lblSubscriptionsTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClearList
        '
        Me.btnClearList.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnClearList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearList.Location = New System.Drawing.Point(4, 76)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(132, 20)
        Me.btnClearList.TabIndex = 51
        Me.btnClearList.Text = "Delete all..."
        Me.ToolTip1.SetToolTip(Me.btnClearList, "Clear the subscription list")
        '
        'BtnListPodcasts
        '
        Me.BtnListPodcasts.BackColor = System.Drawing.Color.AntiqueWhite
        Me.BtnListPodcasts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnListPodcasts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnListPodcasts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnListPodcasts.Location = New System.Drawing.Point(140, 52)
        Me.BtnListPodcasts.Name = "BtnListPodcasts"
        Me.BtnListPodcasts.Size = New System.Drawing.Size(132, 20)
        Me.BtnListPodcasts.TabIndex = 48
        Me.BtnListPodcasts.Text = "&List podcasts"
        Me.ToolTip1.SetToolTip(Me.BtnListPodcasts, "List all podcasts available at selected channel")
        '
        'btnDeleteSubscription
        '
        Me.btnDeleteSubscription.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnDeleteSubscription.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteSubscription.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteSubscription.Location = New System.Drawing.Point(4, 52)
        Me.btnDeleteSubscription.Name = "btnDeleteSubscription"
        Me.btnDeleteSubscription.Size = New System.Drawing.Size(132, 20)
        Me.btnDeleteSubscription.TabIndex = 50
        Me.btnDeleteSubscription.Text = "Delete subscription"
        Me.ToolTip1.SetToolTip(Me.btnDeleteSubscription, "Delete selected list item")
        '
        'btnVisitWebsite
        '
        Me.btnVisitWebsite.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnVisitWebsite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVisitWebsite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVisitWebsite.Location = New System.Drawing.Point(140, 76)
        Me.btnVisitWebsite.Name = "btnVisitWebsite"
        Me.btnVisitWebsite.Size = New System.Drawing.Size(132, 20)
        Me.btnVisitWebsite.TabIndex = 47
        Me.btnVisitWebsite.Text = "Visit website"
        Me.ToolTip1.SetToolTip(Me.btnVisitWebsite, "Go to the channel website")
        '
        'btnAddSubscription
        '
        Me.btnAddSubscription.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnAddSubscription.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddSubscription.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSubscription.Location = New System.Drawing.Point(4, 28)
        Me.btnAddSubscription.Name = "btnAddSubscription"
        Me.btnAddSubscription.Size = New System.Drawing.Size(132, 20)
        Me.btnAddSubscription.TabIndex = 49
        Me.btnAddSubscription.Text = "Add Subscription..."
        Me.ToolTip1.SetToolTip(Me.btnAddSubscription, "Add a new podcast channel subscription to the list")
        '
        'txtChannelDescription
        '
        Me.txtChannelDescription.BackColor = System.Drawing.Color.Wheat
        Me.txtChannelDescription.Location = New System.Drawing.Point(0, 112)
        Me.txtChannelDescription.Name = "txtChannelDescription"
        Me.txtChannelDescription.ReadOnly = True
        Me.txtChannelDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtChannelDescription.Size = New System.Drawing.Size(280, 62)
        Me.txtChannelDescription.TabIndex = 46
        Me.txtChannelDescription.Text = ""
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label2.Location = New System.Drawing.Point(0, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 12)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubscriptionsCount
        '
        Me.lblSubscriptionsCount.BackColor = System.Drawing.Color.Tan
        Me.lblSubscriptionsCount.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSubscriptionsCount.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblSubscriptionsCount.Location = New System.Drawing.Point(236, 100)
        Me.lblSubscriptionsCount.Name = "lblSubscriptionsCount"
        Me.lblSubscriptionsCount.Size = New System.Drawing.Size(40, 16)
        Me.lblSubscriptionsCount.TabIndex = 44
        Me.lblSubscriptionsCount.Text = "0"
        Me.lblSubscriptionsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(188, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 12)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Count:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlPodcastsUpDown
        '
        Me.pnlPodcastsUpDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlPodcastsUpDown.BackColor = System.Drawing.Color.Wheat
        Me.pnlPodcastsUpDown.Controls.Add(Me.BtnDown)
        Me.pnlPodcastsUpDown.Controls.Add(Me.btnUp)
        Me.pnlPodcastsUpDown.Location = New System.Drawing.Point(240, 172)
        Me.pnlPodcastsUpDown.Name = "pnlPodcastsUpDown"
        Me.pnlPodcastsUpDown.Size = New System.Drawing.Size(44, 517)
        Me.pnlPodcastsUpDown.TabIndex = 42
        '
        'BtnDown
        '
        Me.BtnDown.BackColor = System.Drawing.Color.Bisque
        Me.BtnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDown.Image = CType(resources.GetObject("BtnDown.Image"), System.Drawing.Image)
        Me.BtnDown.Location = New System.Drawing.Point(6, 64)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(28, 48)
        Me.BtnDown.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.BtnDown, "Move selected list item down")
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.Color.Bisque
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(6, 8)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(28, 48)
        Me.btnUp.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.btnUp, "Move selected list item up")
        '
        'lstSubscriptions
        '
        Me.lstSubscriptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSubscriptions.BackColor = System.Drawing.Color.Beige
        Me.lstSubscriptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSubscriptions.ContextMenu = Me.cmLstSubscriptions
        Me.lstSubscriptions.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lstSubscriptions.HorizontalScrollbar = True
        Me.lstSubscriptions.IntegralHeight = False
        Me.lstSubscriptions.ItemHeight = 14
        Me.lstSubscriptions.Location = New System.Drawing.Point(0, 176)
        Me.lstSubscriptions.Name = "lstSubscriptions"
        Me.lstSubscriptions.Size = New System.Drawing.Size(240, 515)
        Me.lstSubscriptions.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstSubscriptions, "Use the right mouse button to see a menu")
        '
        'cmLstSubscriptions
        '
        Me.cmLstSubscriptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuListPodcasts, Me.MenuItem14, Me.mnuVisitWebsite, Me.MenuItem10, Me.mnuCtxAddSubscription, Me.mnuDeleteSubscription, Me.mnuCtxtEditSubscription, Me.MenuItem11, Me.mnuSortList, Me.mnuBringToTop, Me.mnuBringToBottom, Me.MenuItem12, Me.mnuCopyFeedUrl, Me.MenuItem13, Me.mnuListenWithRadio, Me.mnuAddChannelToPlaylist})
        '
        'mnuListPodcasts
        '
        Me.mnuListPodcasts.Index = 0
        Me.mnuListPodcasts.Text = "List podcasts"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "-"
        '
        'mnuVisitWebsite
        '
        Me.mnuVisitWebsite.Index = 2
        Me.mnuVisitWebsite.Text = "Visit website"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'mnuCtxAddSubscription
        '
        Me.mnuCtxAddSubscription.Index = 4
        Me.mnuCtxAddSubscription.Text = "Add subscription..."
        '
        'mnuDeleteSubscription
        '
        Me.mnuDeleteSubscription.Index = 5
        Me.mnuDeleteSubscription.Text = "Delete subscription"
        '
        'mnuCtxtEditSubscription
        '
        Me.mnuCtxtEditSubscription.Index = 6
        Me.mnuCtxtEditSubscription.Text = "Change subscription title ..."
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 7
        Me.MenuItem11.Text = "-"
        '
        'mnuSortList
        '
        Me.mnuSortList.Index = 8
        Me.mnuSortList.Text = "Sort this list"
        '
        'mnuBringToTop
        '
        Me.mnuBringToTop.Index = 9
        Me.mnuBringToTop.Text = "Bring selected item to top of list"
        '
        'mnuBringToBottom
        '
        Me.mnuBringToBottom.Index = 10
        Me.mnuBringToBottom.Text = "Bring selected item to bottom of list"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 11
        Me.MenuItem12.Text = "-"
        '
        'mnuCopyFeedUrl
        '
        Me.mnuCopyFeedUrl.Index = 12
        Me.mnuCopyFeedUrl.Text = "Copy feed URL to clipboard"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 13
        Me.MenuItem13.Text = "-"
        '
        'mnuListenWithRadio
        '
        Me.mnuListenWithRadio.Index = 14
        Me.mnuListenWithRadio.Text = "Listen with radio"
        '
        'mnuAddChannelToPlaylist
        '
        Me.mnuAddChannelToPlaylist.Index = 15
        Me.mnuAddChannelToPlaylist.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMiscellaneous, Me.mnuNewPlaylist})
        Me.mnuAddChannelToPlaylist.Text = "Add channel to a play list"
        Me.mnuAddChannelToPlaylist.Visible = False
        '
        'mnuMiscellaneous
        '
        Me.mnuMiscellaneous.Index = 0
        Me.mnuMiscellaneous.Text = "Miscellaneous"
        '
        'mnuNewPlaylist
        '
        Me.mnuNewPlaylist.Index = 1
        Me.mnuNewPlaylist.Text = "New play list..."
        '
        'btnScheduleDownloads
        '
        Me.btnScheduleDownloads.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnScheduleDownloads.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnScheduleDownloads.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScheduleDownloads.Location = New System.Drawing.Point(140, 76)
        Me.btnScheduleDownloads.Name = "btnScheduleDownloads"
        Me.btnScheduleDownloads.Size = New System.Drawing.Size(132, 20)
        Me.btnScheduleDownloads.TabIndex = 52
        Me.btnScheduleDownloads.Text = "Schedule updates..."
        Me.btnScheduleDownloads.Visible = False
        '
        'tbRadioStations
        '
        Me.tbRadioStations.BackColor = System.Drawing.Color.Tan
        Me.tbRadioStations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbRadioStations.Controls.Add(Me.btnEditStation)
        Me.tbRadioStations.Controls.Add(Me.Label3)
        Me.tbRadioStations.Controls.Add(Me.btnDeleteAllRadioStations)
        Me.tbRadioStations.Controls.Add(Me.lstStations)
        Me.tbRadioStations.Controls.Add(Me.Label4)
        Me.tbRadioStations.Controls.Add(Me.BtnDelete)
        Me.tbRadioStations.Controls.Add(Me.btnAddSite)
        Me.tbRadioStations.Controls.Add(Me.btnListenToStation)
        Me.tbRadioStations.Controls.Add(Me.pnlStationsUpDown)
        Me.tbRadioStations.Controls.Add(Me.lblStationCount)
        Me.tbRadioStations.Location = New System.Drawing.Point(4, 5)
        Me.tbRadioStations.Name = "tbRadioStations"
        Me.tbRadioStations.Size = New System.Drawing.Size(291, 533)
        Me.tbRadioStations.TabIndex = 1
        Me.tbRadioStations.Visible = False
        '
        'btnEditStation
        '
        Me.btnEditStation.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnEditStation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditStation.ForeColor = System.Drawing.Color.SaddleBrown
        Me.btnEditStation.Location = New System.Drawing.Point(144, 52)
        Me.btnEditStation.Name = "btnEditStation"
        Me.btnEditStation.Size = New System.Drawing.Size(132, 20)
        Me.btnEditStation.TabIndex = 56
        Me.btnEditStation.Text = "Edit selected station..."
        Me.ToolTip1.SetToolTip(Me.btnEditStation, "Edit name or URL of selected station")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Wheat
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label3.Location = New System.Drawing.Point(-4, -1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(283, 24)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Internet Radio Stations"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDeleteAllRadioStations
        '
        Me.btnDeleteAllRadioStations.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnDeleteAllRadioStations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteAllRadioStations.Location = New System.Drawing.Point(4, 76)
        Me.btnDeleteAllRadioStations.Name = "btnDeleteAllRadioStations"
        Me.btnDeleteAllRadioStations.Size = New System.Drawing.Size(132, 20)
        Me.btnDeleteAllRadioStations.TabIndex = 55
        Me.btnDeleteAllRadioStations.Text = "Delete all..."
        Me.ToolTip1.SetToolTip(Me.btnDeleteAllRadioStations, "Clear the subscription list")
        '
        'lstStations
        '
        Me.lstStations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstStations.BackColor = System.Drawing.Color.Beige
        Me.lstStations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstStations.ContextMenu = Me.cmListStations
        Me.lstStations.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lstStations.HorizontalScrollbar = True
        Me.lstStations.IntegralHeight = False
        Me.lstStations.ItemHeight = 14
        Me.lstStations.Location = New System.Drawing.Point(0, 108)
        Me.lstStations.Name = "lstStations"
        Me.lstStations.Size = New System.Drawing.Size(240, 425)
        Me.lstStations.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lstStations, "Use the right mouse button to see a menu")
        '
        'cmListStations
        '
        Me.cmListStations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddStation, Me.mnuDeleteStation, Me.mnuEditStationListing, Me.MenuItem21, Me.mnuBringStationToTop, Me.mnuBringStationToBottom, Me.mnuSortStations, Me.MenuItem18, Me.mnuListenToStation, Me.MenuItem19, Me.mnuCopyStationUrl})
        '
        'mnuAddStation
        '
        Me.mnuAddStation.Index = 0
        Me.mnuAddStation.Text = "Add station..."
        '
        'mnuDeleteStation
        '
        Me.mnuDeleteStation.Index = 1
        Me.mnuDeleteStation.Text = "Delete station"
        '
        'mnuEditStationListing
        '
        Me.mnuEditStationListing.Index = 2
        Me.mnuEditStationListing.Text = "Edit station listing..."
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 3
        Me.MenuItem21.Text = "-"
        '
        'mnuBringStationToTop
        '
        Me.mnuBringStationToTop.Index = 4
        Me.mnuBringStationToTop.Text = "Bring selected item to top"
        '
        'mnuBringStationToBottom
        '
        Me.mnuBringStationToBottom.Index = 5
        Me.mnuBringStationToBottom.Text = "Bring Selected item to bottom"
        '
        'mnuSortStations
        '
        Me.mnuSortStations.Index = 6
        Me.mnuSortStations.Text = "Sort"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 7
        Me.MenuItem18.Text = "-"
        '
        'mnuListenToStation
        '
        Me.mnuListenToStation.Index = 8
        Me.mnuListenToStation.Text = "Listen to station"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 9
        Me.MenuItem19.Text = "-"
        '
        'mnuCopyStationUrl
        '
        Me.mnuCopyStationUrl.Index = 10
        Me.mnuCopyStationUrl.Text = "Copy station web address (URL) to clipboard"
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(164, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Count:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnDelete
        '
        Me.BtnDelete.BackColor = System.Drawing.Color.AntiqueWhite
        Me.BtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDelete.Location = New System.Drawing.Point(4, 52)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(132, 20)
        Me.BtnDelete.TabIndex = 47
        Me.BtnDelete.Text = "Delete station"
        Me.ToolTip1.SetToolTip(Me.BtnDelete, "Click to delete the selected site")
        '
        'btnAddSite
        '
        Me.btnAddSite.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnAddSite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddSite.Location = New System.Drawing.Point(4, 28)
        Me.btnAddSite.Name = "btnAddSite"
        Me.btnAddSite.Size = New System.Drawing.Size(132, 20)
        Me.btnAddSite.TabIndex = 46
        Me.btnAddSite.Text = "Add a station..."
        Me.ToolTip1.SetToolTip(Me.btnAddSite, "Click to add a web site to the list")
        '
        'btnListenToStation
        '
        Me.btnListenToStation.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnListenToStation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnListenToStation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnListenToStation.ForeColor = System.Drawing.Color.SaddleBrown
        Me.btnListenToStation.Location = New System.Drawing.Point(144, 28)
        Me.btnListenToStation.Name = "btnListenToStation"
        Me.btnListenToStation.Size = New System.Drawing.Size(132, 20)
        Me.btnListenToStation.TabIndex = 45
        Me.btnListenToStation.Text = "Listen to station"
        Me.ToolTip1.SetToolTip(Me.btnListenToStation, "Visit the selected site with your default browser")
        '
        'pnlStationsUpDown
        '
        Me.pnlStationsUpDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlStationsUpDown.BackColor = System.Drawing.Color.Wheat
        Me.pnlStationsUpDown.Controls.Add(Me.btnMoveDown)
        Me.pnlStationsUpDown.Controls.Add(Me.btnMoveUp)
        Me.pnlStationsUpDown.Location = New System.Drawing.Point(240, 108)
        Me.pnlStationsUpDown.Name = "pnlStationsUpDown"
        Me.pnlStationsUpDown.Size = New System.Drawing.Size(40, 437)
        Me.pnlStationsUpDown.TabIndex = 43
        '
        'btnMoveDown
        '
        Me.btnMoveDown.BackColor = System.Drawing.Color.Bisque
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(6, 68)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(28, 48)
        Me.btnMoveDown.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.btnMoveDown, "Move selected list item down")
        '
        'btnMoveUp
        '
        Me.btnMoveUp.BackColor = System.Drawing.Color.Bisque
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(6, 12)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(28, 48)
        Me.btnMoveUp.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.btnMoveUp, "Move selected list item up")
        '
        'lblStationCount
        '
        Me.lblStationCount.BackColor = System.Drawing.Color.Tan
        Me.lblStationCount.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblStationCount.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblStationCount.Location = New System.Drawing.Point(212, 92)
        Me.lblStationCount.Name = "lblStationCount"
        Me.lblStationCount.Size = New System.Drawing.Size(40, 16)
        Me.lblStationCount.TabIndex = 49
        Me.lblStationCount.Text = "0"
        Me.lblStationCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPlayPodcastFile
        '
        Me.btnPlayPodcastFile.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnPlayPodcastFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayPodcastFile.ForeColor = System.Drawing.Color.Sienna
        Me.btnPlayPodcastFile.Location = New System.Drawing.Point(4, 4)
        Me.btnPlayPodcastFile.Name = "btnPlayPodcastFile"
        Me.btnPlayPodcastFile.Size = New System.Drawing.Size(124, 20)
        Me.btnPlayPodcastFile.TabIndex = 1
        Me.btnPlayPodcastFile.Text = "Play podcast file..."
        Me.ToolTip1.SetToolTip(Me.btnPlayPodcastFile, "Open a file dialog and select an audio file to play")
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.BackColor = System.Drawing.Color.OldLace
        Me.btnQuit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuit.ForeColor = System.Drawing.Color.Sienna
        Me.btnQuit.Location = New System.Drawing.Point(584, 4)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 20)
        Me.btnQuit.TabIndex = 3
        Me.btnQuit.Text = "Quit"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "Exit the program")
        '
        'btnBrowseForPodcasts
        '
        Me.btnBrowseForPodcasts.BackColor = System.Drawing.Color.AntiqueWhite
        Me.btnBrowseForPodcasts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseForPodcasts.ForeColor = System.Drawing.Color.Sienna
        Me.btnBrowseForPodcasts.Location = New System.Drawing.Point(132, 4)
        Me.btnBrowseForPodcasts.Name = "btnBrowseForPodcasts"
        Me.btnBrowseForPodcasts.Size = New System.Drawing.Size(172, 20)
        Me.btnBrowseForPodcasts.TabIndex = 2
        Me.btnBrowseForPodcasts.Text = "Browse the web for podcasts..."
        Me.ToolTip1.SetToolTip(Me.btnBrowseForPodcasts, "Open a window with a list of links to podcast directory websites")
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnPlayPodcastFile)
        Me.pnlTop.Controls.Add(Me.btnQuit)
        Me.pnlTop.Controls.Add(Me.btnBrowseForPodcasts)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(280, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(668, 28)
        Me.pnlTop.TabIndex = 8
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile_podCasts, Me.mnuFile_radioStations, Me.mnuPreferences, Me.mnuWindow, Me.mnuAbout})
        '
        'mnuFile_podCasts
        '
        Me.mnuFile_podCasts.Index = 0
        Me.mnuFile_podCasts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenSubscriptionFile, Me.mnuSaveSubscriptionFileAs, Me.MenuItem2, Me.MenuItem7, Me.MenuItem27, Me.mnuDisplayRadioStations, Me.MenuItem23, Me.mnuBrowseForPodcasts, Me.MenuItem15, Me.mnuAddSubscription, Me.mnuDeleteSub, Me.mnuEditSubscription, Me.MenuItem9, Me.mnuFileCopyFeedUrl, Me.MenuItem4, Me.mnuMainListPodcasts, Me.MenuItem22, Me.mnuPlayPodcastFile, Me.MenuItem1, Me.mnuWorkWithPlaylists, Me.mnuAddPodcastDirectory, Me.MenuItem3, Me.mnuInternetRadioStationList, Me.MenuItem16, Me.mnuQuit})
        Me.mnuFile_podCasts.Text = "&File"
        '
        'mnuOpenSubscriptionFile
        '
        Me.mnuOpenSubscriptionFile.Index = 0
        Me.mnuOpenSubscriptionFile.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuOpenSubscriptionFile.Text = "Open podcast subscription file..."
        '
        'mnuSaveSubscriptionFileAs
        '
        Me.mnuSaveSubscriptionFileAs.Index = 1
        Me.mnuSaveSubscriptionFileAs.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSaveSubscriptionFileAs.Text = "Save podcast subscription file as..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "Append subscription file..."
        Me.MenuItem7.Visible = False
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 4
        Me.MenuItem27.Text = "-"
        Me.MenuItem27.Visible = False
        '
        'mnuDisplayRadioStations
        '
        Me.mnuDisplayRadioStations.Index = 5
        Me.mnuDisplayRadioStations.Text = "Display internet radio stations list"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 6
        Me.MenuItem23.Text = "-"
        '
        'mnuBrowseForPodcasts
        '
        Me.mnuBrowseForPodcasts.Index = 7
        Me.mnuBrowseForPodcasts.Text = "Browse the web for podcasts"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 8
        Me.MenuItem15.Text = "-"
        '
        'mnuAddSubscription
        '
        Me.mnuAddSubscription.Index = 9
        Me.mnuAddSubscription.Text = "Add podcast subscription... "
        '
        'mnuDeleteSub
        '
        Me.mnuDeleteSub.Index = 10
        Me.mnuDeleteSub.Text = "Delete selected subscription"
        '
        'mnuEditSubscription
        '
        Me.mnuEditSubscription.Index = 11
        Me.mnuEditSubscription.Text = "Edit Subscription..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 12
        Me.MenuItem9.Text = "-"
        '
        'mnuFileCopyFeedUrl
        '
        Me.mnuFileCopyFeedUrl.Index = 13
        Me.mnuFileCopyFeedUrl.Text = "Copy podcast channel feed URL to clipboard"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 14
        Me.MenuItem4.Text = "-"
        '
        'mnuMainListPodcasts
        '
        Me.mnuMainListPodcasts.Index = 15
        Me.mnuMainListPodcasts.Text = "List podcasts"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 16
        Me.MenuItem22.Text = "-"
        '
        'mnuPlayPodcastFile
        '
        Me.mnuPlayPodcastFile.Index = 17
        Me.mnuPlayPodcastFile.Text = "Play a podcast file..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 18
        Me.MenuItem1.Text = "-"
        '
        'mnuWorkWithPlaylists
        '
        Me.mnuWorkWithPlaylists.Index = 19
        Me.mnuWorkWithPlaylists.Text = "Create and edit playlists..."
        '
        'mnuAddPodcastDirectory
        '
        Me.mnuAddPodcastDirectory.Index = 20
        Me.mnuAddPodcastDirectory.Text = "Add a podcast directory website to browsing list"
        Me.mnuAddPodcastDirectory.Visible = False
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 21
        Me.MenuItem3.Text = "-"
        Me.MenuItem3.Visible = False
        '
        'mnuInternetRadioStationList
        '
        Me.mnuInternetRadioStationList.Index = 22
        Me.mnuInternetRadioStationList.Text = "Internet radio stations..."
        Me.mnuInternetRadioStationList.Visible = False
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 23
        Me.MenuItem16.Text = "-"
        '
        'mnuQuit
        '
        Me.mnuQuit.Index = 24
        Me.mnuQuit.Text = "Quit"
        '
        'mnuFile_radioStations
        '
        Me.mnuFile_radioStations.Index = 1
        Me.mnuFile_radioStations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenRadioStationList, Me.mnuSaveRadioStationList, Me.MenuItem20, Me.mnuDisplayPodcastSubscriptions, Me.MenuItem24, Me.mnuMainAddRadioStation, Me.mnuMainDeleteRadioStation, Me.mnuMainEditRadioStation, Me.MenuItem5, Me.mnuMainListenToStation, Me.MenuItem17, Me.mnuMainQuit2})
        Me.mnuFile_radioStations.Text = "&File"
        Me.mnuFile_radioStations.Visible = False
        '
        'mnuOpenRadioStationList
        '
        Me.mnuOpenRadioStationList.Index = 0
        Me.mnuOpenRadioStationList.Text = "Open radio station list..."
        '
        'mnuSaveRadioStationList
        '
        Me.mnuSaveRadioStationList.Index = 1
        Me.mnuSaveRadioStationList.Text = "Save radio station list as..."
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 2
        Me.MenuItem20.Text = "-"
        '
        'mnuDisplayPodcastSubscriptions
        '
        Me.mnuDisplayPodcastSubscriptions.Index = 3
        Me.mnuDisplayPodcastSubscriptions.Text = "Display podcast subscriptions list"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 4
        Me.MenuItem24.Text = "-"
        '
        'mnuMainAddRadioStation
        '
        Me.mnuMainAddRadioStation.Index = 5
        Me.mnuMainAddRadioStation.Text = "Add radio station..."
        '
        'mnuMainDeleteRadioStation
        '
        Me.mnuMainDeleteRadioStation.Index = 6
        Me.mnuMainDeleteRadioStation.Text = "Delete selected station"
        '
        'mnuMainEditRadioStation
        '
        Me.mnuMainEditRadioStation.Index = 7
        Me.mnuMainEditRadioStation.Text = "Edit selected station..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 8
        Me.MenuItem5.Text = "-"
        '
        'mnuMainListenToStation
        '
        Me.mnuMainListenToStation.Index = 9
        Me.mnuMainListenToStation.Text = "Listen to selected station"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 10
        Me.MenuItem17.Text = "-"
        '
        'mnuMainQuit2
        '
        Me.mnuMainQuit2.Index = 11
        Me.mnuMainQuit2.Text = "Quit"
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Index = 2
        Me.mnuPreferences.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSelectPodcastDirectory, Me.MenuItem26, Me.mnuDblClickPlaysRadio, Me.mnuDblClickOpensPodcastList, Me.MenuItem28, Me.mnuRadioOptions})
        Me.mnuPreferences.Text = "&Preferences"
        '
        'mnuSelectPodcastDirectory
        '
        Me.mnuSelectPodcastDirectory.Index = 0
        Me.mnuSelectPodcastDirectory.Text = "Select podcast directory..."
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 1
        Me.MenuItem26.Text = "-"
        '
        'mnuDblClickPlaysRadio
        '
        Me.mnuDblClickPlaysRadio.Checked = True
        Me.mnuDblClickPlaysRadio.Index = 2
        Me.mnuDblClickPlaysRadio.RadioCheck = True
        Me.mnuDblClickPlaysRadio.Text = "Double-click on podcast subscription plays radio"
        '
        'mnuDblClickOpensPodcastList
        '
        Me.mnuDblClickOpensPodcastList.Index = 3
        Me.mnuDblClickOpensPodcastList.RadioCheck = True
        Me.mnuDblClickOpensPodcastList.Text = "Double-click on podcast subscription opens podcast list"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 4
        Me.MenuItem28.Text = "-"
        '
        'mnuRadioOptions
        '
        Me.mnuRadioOptions.Index = 5
        Me.mnuRadioOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMultipleRadios, Me.mnuSingleradio, Me.MenuItem25, Me.mnuMinimizeFloatingRadio, Me.mnuMinimizeMainForm, Me.MenuItem29, Me.mnuPermitMultipleAudioWindows})
        Me.mnuRadioOptions.Text = "&Radio options"
        '
        'mnuMultipleRadios
        '
        Me.mnuMultipleRadios.Checked = True
        Me.mnuMultipleRadios.Index = 0
        Me.mnuMultipleRadios.RadioCheck = True
        Me.mnuMultipleRadios.Text = "Contain radio in main window"
        '
        'mnuSingleradio
        '
        Me.mnuSingleradio.Index = 1
        Me.mnuSingleradio.RadioCheck = True
        Me.mnuSingleradio.Text = "Use a floating radio"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 2
        Me.MenuItem25.Text = "-"
        '
        'mnuMinimizeFloatingRadio
        '
        Me.mnuMinimizeFloatingRadio.Checked = True
        Me.mnuMinimizeFloatingRadio.Index = 3
        Me.mnuMinimizeFloatingRadio.Text = "Minimize floating radios when main form is minimized"
        '
        'mnuMinimizeMainForm
        '
        Me.mnuMinimizeMainForm.Index = 4
        Me.mnuMinimizeMainForm.Text = "Minimize main form when a floating radio is displayed"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 5
        Me.MenuItem29.Text = "-"
        '
        'mnuPermitMultipleAudioWindows
        '
        Me.mnuPermitMultipleAudioWindows.Index = 6
        Me.mnuPermitMultipleAudioWindows.Text = "Permit multiple audio windows"
        '
        'mnuWindow
        '
        Me.mnuWindow.Index = 3
        Me.mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCascade, Me.MnuTileHorizontal, Me.MnuTileVertical, Me.MenuItem8, Me.MnuCloseAll, Me.MenuItem6, Me.MnuWindows})
        Me.mnuWindow.Text = "&Windows"
        '
        'MnuCascade
        '
        Me.MnuCascade.Index = 0
        Me.MnuCascade.Text = "&Cascade"
        '
        'MnuTileHorizontal
        '
        Me.MnuTileHorizontal.Index = 1
        Me.MnuTileHorizontal.Text = "Tile &Horizontal"
        '
        'MnuTileVertical
        '
        Me.MnuTileVertical.Index = 2
        Me.MnuTileVertical.Text = "Tile &Vertical"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'MnuCloseAll
        '
        Me.MnuCloseAll.Index = 4
        Me.MnuCloseAll.Text = "&Close all"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'MnuWindows
        '
        Me.MnuWindows.Index = 6
        Me.MnuWindows.MdiList = True
        Me.MnuWindows.Text = "Windows"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 4
        Me.mnuAbout.Text = "&About"
        '
        'BTnTest
        '
        Me.BTnTest.Location = New System.Drawing.Point(352, 84)
        Me.BTnTest.Name = "BTnTest"
        Me.BTnTest.Size = New System.Drawing.Size(56, 28)
        Me.BTnTest.TabIndex = 10
        Me.BTnTest.Text = "Test"
        Me.BTnTest.Visible = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(280, 673)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(668, 20)
        Me.StatusBar1.TabIndex = 12
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Startup
        '
        'frmContainer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Tan
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(948, 693)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.BTnTest)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Sienna
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frmContainer"
        Me.Text = "Golden Ear"
        Me.pnlLeft.ResumeLayout(False)
        Me.tbctlLists.ResumeLayout(False)
        Me.tbPodcasts.ResumeLayout(False)
        Me.pnlPodcastsUpDown.ResumeLayout(False)
        Me.tbRadioStations.ResumeLayout(False)
        Me.pnlStationsUpDown.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
