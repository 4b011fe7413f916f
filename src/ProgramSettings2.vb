Imports System.IO

''' <summary>
''' Collects floating window positions, list selections, volume, file names and view options from
''' Globals only when saved, then writes them with saveSoapData. GetSettings returns a separate
''' instance read back from disk and does not copy anything into Globals, so the caller must apply
''' the values itself.
''' </summary>
<Serializable()> Public Class ProgramSettings2

    Public Sub New()
        MyBase.New()
    End Sub

    Friend PsMdiRadioDisplay As Boolean
    Friend PsMinimizeContainerForSingleRadio As Boolean 'If True, the MDI Parent form will shrink around the only audio controls

    Friend FloatingRadioTop As Integer
    Friend FloatingRadioLeft As Integer

    Friend SubListIndex As Integer
    Friend Volume As Integer

    Friend UserPodcastDirectory As String = ""
    Friend PlayListCollectionFileName As String = ""
    Friend RadioStationsFilename As String = ""

    Friend DeviceToPlay As Mode

    Friend RadioListIndex As Integer

    Friend FloatingInternetRadioTop As Integer
    Friend FloatingInternetRadioLeft As Integer
    Friend FloatingFileRadioTop As Integer
    Friend FloatingFileRadioLeft As Integer
    Friend FloatingSinglePodcastTunerLeft As Integer
    Friend FloatingSinglePodcastTunerTop As Integer

    Friend MinimizeFloatingRadios As Boolean
    Friend DoubleClickOpensPodcastList As Boolean
    Friend UseMultipleAudioWindows As Boolean
    Friend UseTabs As Boolean

    ''' <summary>
    ''' Uses SaveSettings2Filename as the default path.
    ''' </summary>
    Friend Sub SaveSettings()
        SaveSettings(SaveSettings2Filename)
    End Sub

    ''' <summary>
    ''' Writes the file twice. The first write holds fresh values for the first group but older
    ''' values for MinimizeFloatingRadios, UseMultipleAudioWindows, DoubleClickOpensPodcastList and
    ''' UseTabs. The second write replaces it with every field current.
    ''' </summary>
    Friend Sub SaveSettings(ByVal filename As String)
        FloatingRadioTop = Globals.TunerY
        FloatingRadioLeft = Globals.TunerX

        FloatingInternetRadioTop = Globals.RadioTunerY
        FloatingInternetRadioLeft = Globals.RadioTunerX
        FloatingFileRadioTop = Globals.FileTunerY
        FloatingFileRadioLeft = Globals.FileTunerX
        FloatingSinglePodcastTunerLeft = Globals.SinglePodcastTunerX
        FloatingSinglePodcastTunerTop = Globals.SinglePodcastTunerY

        ' SelectedIndex is -1 when nothing is selected, so that value can be stored and later read
        ' back.
        SubListIndex = Globals.MainForm.lstSubscriptions.SelectedIndex
        RadioListIndex = Globals.MainForm.lstStations.SelectedIndex
        PsMdiRadioDisplay = Globals.MdiRadioDisplay
        PsMinimizeContainerForSingleRadio = Globals.MinimizeContainerForSingleRadio
        Volume = Globals.PlayerVolume

        UserPodcastDirectory = Globals.PodcastDirectory
        PlayListCollectionFileName = Globals.StartupPlaylistCollectionFileName
        RadioStationsFilename = Globals.StartupRadioStationsFilename
        DeviceToPlay = Globals.PlayMode
        HH_ObjectFileHandler.saveSoapData(filename, Me)

        MinimizeFloatingRadios = Globals.MainForm.mnuMinimizeFloatingRadio.Checked
        UseMultipleAudioWindows = Globals.PermitMultipleAudioWindows
        DoubleClickOpensPodcastList = Globals.DoubleClickOpensPodcastList
        UseTabs = Globals.ShowTabs
        HH_ObjectFileHandler.saveSoapData(filename, Me)

    End Sub

    ''' <summary>
    ''' Any exception is swallowed here and the caller gets Nothing, the same as for a missing file.
    ''' </summary>
    Friend Function GetSettings() As ProgramSettings2
        Try
            Return GetSettings(SaveSettings2Filename)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing in three cases: when the file does not exist, when FileNotFoundException is
    ''' raised, and, after a message box, for any other error such as a file that cannot be
    ''' deserialized as ProgramSettings2.
    ''' </summary>
    Friend Function GetSettings(ByVal Filename As String) As ProgramSettings2
        Try
            Dim fi As New FileInfo(Filename)
            If fi.Exists Then
                Dim ret As ProgramSettings2
                ret = CType(HH_ObjectFileHandler.loadSoapData(Filename), ProgramSettings2)
                Return ret
            Else
                Return Nothing
            End If
        Catch fe As FileNotFoundException

        Catch ex As Exception
            MsgBox("Problem retrieving settings data.", MsgBoxStyle.Exclamation)
        End Try
    End Function
End Class

''' <summary>
''' Holds main window bounds and state plus data, podcast and subscription file locations, copied
''' from Globals and MainForm when saved.
''' </summary>
<Serializable()> Class ProgramSettings

    Public MainWindowState As FormWindowState
    Public MainWindowLeft As Integer
    Public MainWindowTop As Integer
    Public MainWindowWidth As Integer
    Public MainWindowHeight As Integer
    Public DataDirectory As String = ""
    Public PodcastDirectory As String = ""
    Public StartupSubscriptionFileName As String = ""

    Friend Sub SaveSettings()
        SaveSettings(SaveSettingsFilename)
    End Sub

    ''' <summary>
    ''' Left, Top, Width and Height are read as they are at save time, together with WindowState.
    ''' </summary>
    Friend Sub SaveSettings(ByVal filename As String)
        MainWindowLeft = Globals.MainForm.Left
        MainWindowTop = Globals.MainForm.Top
        MainWindowWidth = Globals.MainForm.Width
        MainWindowHeight = Globals.MainForm.Height
        MainWindowState = Globals.MainForm.WindowState

        DataDirectory = Globals.DataDirectory
        PodcastDirectory = Globals.PodcastDirectory
        StartupSubscriptionFileName = Globals.StartupSubscriptionFileName

        StartupSubscriptionFileName = Globals.StartupSubscriptionFileName
        HH_ObjectFileHandler.saveSoapData(filename, Me)
    End Sub

    Friend Function GetSettings() As ProgramSettings
        Return GetSettings(SaveSettingsFilename)
    End Function

    ''' <summary>
    ''' Follows the same rules as ProgramSettings2.GetSettings: Nothing for a missing file,
    ''' FileNotFoundException or an unreadable file, with a message shown only in the last case.
    ''' </summary>
    Friend Function GetSettings(ByVal Filename As String) As ProgramSettings
        Try
            Dim fi As New FileInfo(Filename)
            If fi.Exists Then
                Dim ret As ProgramSettings
                ret = CType(HH_ObjectFileHandler.loadSoapData(Filename), ProgramSettings)
                Return ret
            Else
                Return Nothing
            End If
        Catch fe As FileNotFoundException

        Catch ex As Exception
            MsgBox("Problem retrieving settings data.", MsgBoxStyle.Exclamation)
        End Try
    End Function

End Class
