Imports System.IO

''' <summary>
''' The program's start and the state that every window shares. Every data file lives in
''' DataDirectory, so a first start needs no dialog.
''' </summary>
Module Globals

    Friend MainForm As frmContainer

    Friend DataDirectory As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SOLRANIX")
    Friend PodcastDirectory As String = Path.Combine(DataDirectory, "Podcasts")
    Friend StartupSubscriptionFileName As String = Path.Combine(DataDirectory, "Subscriptions.sub")
    Friend StartupSubscriptionTextFileName As String = Path.Combine(DataDirectory, "Subscriptions.txt")
    Friend StartupRadioStationsFilename As String = Path.Combine(DataDirectory, "RadioStations.irs")
    Friend StartupWebsiteFilename As String = Path.Combine(DataDirectory, "Websites.xml")
    Friend StartupPlaylistFileName As String = Path.Combine(DataDirectory, "Playlist.xml")
    Friend StartupPlaylistCollectionFileName As String = Path.Combine(DataDirectory, "Playlists.xml")
    Friend SaveSettingsFilename As String = Path.Combine(DataDirectory, "Settings.xml")
    Friend SaveSettings2Filename As String = Path.Combine(DataDirectory, "Settings2.xml")

    Friend DefaultPlayListName As String = "Miscellaneous"
    ' Seconds that HTMLPageRetriever waits at least for a page.
    Friend DocumentTimeout As Integer = 15

    Friend PlayMode As Mode = Mode.Podcast
    Friend MdiRadioDisplay As Boolean = True
    Friend MinimizeContainerForSingleRadio As Boolean = False
    Friend PermitMultipleAudioWindows As Boolean = False
    Friend DoubleClickOpensPodcastList As Boolean = False
    Friend ShowTabs As Boolean = False
    Friend PlayerVolume As Integer = 50
    ' Set by a download window's Cancel button; PodcastSaver stops at its next chunk.
    Friend StopSaving As Boolean = False
    Friend MainFormSavedWindowState As FormWindowState = FormWindowState.Normal

    Friend RadioStations As RadioStationList
    Friend PodcastDirectoryWebsites As WebsiteLinkList

    Friend TunerOpen As Boolean
    Friend FloatingRadioOpen As Boolean
    Friend FloatingFileRadioOpen As Boolean
    Friend FloatingSinglePodcastRadioOpen As Boolean
    Friend SiteBrowserOpen As Boolean

    Friend TunerX, TunerY As Integer
    Friend RadioTunerX, RadioTunerY As Integer
    Friend FileTunerX, FileTunerY As Integer
    Friend SinglePodcastTunerX, SinglePodcastTunerY As Integer

    Sub Main()
        MainForm = New frmContainer
        Application.Run(MainForm)
    End Sub

End Module

''' <summary>What the main window shows and plays: podcast subscriptions or radio stations.</summary>
Public Enum Mode
    Podcast
    Radio
End Enum
