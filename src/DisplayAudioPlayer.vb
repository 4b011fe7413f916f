''' <summary>
''' Opens and reuses the audio player windows of nine kinds: local files, a podcast channel tuner, a
''' single-podcast tuner, a plain podcast window and internet radio, most in an MDI child form and a
''' floating top-most form. Each public Play method reads the MdiRadioDisplay setting to choose the
''' form type. When PermitMultipleAudioWindows is False, it first calls the matching CloseAllBut
''' method, then a Display method that either builds a new form or reloads the existing one. The
''' nine WithEvents fields are the shared state. Every Close raises Closed, and PlayerWindow_Closed
''' sets the field for that window back to Nothing, so the next Display call builds a new form.
''' </summary>
Class DisplayAudioPlayer
    ''' <summary>
    ''' Each field holds only the most recently created window of its kind. Because it is
    ''' WithEvents, assigning a new form moves the Closed handler to that form. An earlier window
    ''' left open while multiple windows are permitted is then no longer cleared or closed through
    ''' this field.
    ''' </summary>
    Friend WithEvents FloatingPodcastTuner As frmTuner2A
    Friend WithEvents MdiPodcastTuner As frmTuner2
    Friend WithEvents FloatingSinglePodcastTuner As frmSinglePodcastTuner2
    Friend WithEvents MdiSinglePodcastTuner As frmSinglePodcastTuner
    Friend WithEvents NonRadioPodcastPlayWindow As frmPlayingLocalPodcast
    Friend WithEvents MdiLocalFiletuner As frmFileTuner
    Friend WithEvents FloatingLocalFileTuner As frmFileTuner2
    Friend WithEvents MdiInternetRadioTuner As frmRadioTuner
    Friend WithEvents FloatingInternetRadioTuner As frmRadioTuner2
    ''' <summary>
    ''' Podcast, ChannelName and PodcastFileName are set by PlaySinglePodcastWithRadio and copied
    ''' into the single-podcast tuners by the two Display methods. They keep their last values
    ''' between calls.
    ''' </summary>
    Private Podcast As Podcast
    Private ChannelName As String
    Private PodcastFileName As String

    ' A closed player is not reused: the field that points at it is cleared.
    Private Sub PlayerWindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FloatingPodcastTuner.Closed, MdiPodcastTuner.Closed, FloatingSinglePodcastTuner.Closed, MdiSinglePodcastTuner.Closed, NonRadioPodcastPlayWindow.Closed, MdiLocalFiletuner.Closed, FloatingLocalFileTuner.Closed, MdiInternetRadioTuner.Closed, FloatingInternetRadioTuner.Closed
        ' All nine reference checks run, not just the first that matches. Windows closed by a
        ' CloseAllBut method also arrive here, so after such a call every closed kind reads
        ' Nothing.
        If sender Is FloatingPodcastTuner Then FloatingPodcastTuner = Nothing
        If sender Is MdiPodcastTuner Then MdiPodcastTuner = Nothing
        If sender Is FloatingSinglePodcastTuner Then FloatingSinglePodcastTuner = Nothing
        If sender Is MdiSinglePodcastTuner Then MdiSinglePodcastTuner = Nothing
        If sender Is NonRadioPodcastPlayWindow Then NonRadioPodcastPlayWindow = Nothing
        If sender Is MdiLocalFiletuner Then MdiLocalFiletuner = Nothing
        If sender Is FloatingLocalFileTuner Then FloatingLocalFileTuner = Nothing
        If sender Is MdiInternetRadioTuner Then MdiInternetRadioTuner = Nothing
        If sender Is FloatingInternetRadioTuner Then FloatingInternetRadioTuner = Nothing
    End Sub

    Friend Sub PlayLocalFile()
        Try
            Dim dlg As New OpenFileDialog
            ' The filter offers four choices, and the first, the default, shows both .mp3 and .wma
            ' files together.
            dlg.Filter = "MP3 files; WMA files (*.mp3;*.wma)|*.mp3;*.wma|MP3 files (*.mp3)|*.mp3|Windows Media files (*.wma)|*.wma|all files (*.*)|*.*"
            ' The integer 1 converts to True, so the dialog accepts only the name of a file that
            ' exists.
            dlg.CheckFileExists = 1
            ' An exception from the dialog or from starting playback goes to the message box below.
            Dim dr As DialogResult = DialogResult.None
            dr = dlg.ShowDialog
            ' Cancel or closing the dialog returns a result other than OK, so nothing plays and no
            ' message appears.
            If dr = DialogResult.OK Then
                ' The chosen path goes through PlayLocalFileWithRadio, so the same display setting
                ' and window-closing rules apply as for any other caller.
                PlayLocalFileWithRadio(dlg.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error in 'btnPlayPodcastFile':" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.ToString)
        End Try
    End Sub


    Sub PlayLocalFileWithRadio(ByVal Fname As String)
        ' The MdiRadioDisplay setting picks a child window inside MainForm when True and a
        ' floating window otherwise. PermitMultipleAudioWindows False closes every player kind
        ' except the one about to be shown.
        If MdiRadioDisplay = True Then
            If PermitMultipleAudioWindows = False Then
                CloseAllButMdiLocalFilePlayerWindow()
            End If
            DisplayMultiDocumentLocalFileTuner(Fname)
        Else
            If PermitMultipleAudioWindows = False Then
                CloseAllButFloatingLocalFilePlayerWindow()
            End If
            DisplayFloatingLocalFileTuner(Fname)
        End If
    End Sub

    Sub DisplayMultiDocumentLocalFileTuner(ByVal Fname As String)
        ' Or evaluates both sides. While multiple windows are permitted, each call builds a new
        ' child even when one exists, and the field then points at the newest.
        If (MdiLocalFiletuner Is Nothing) Or (PermitMultipleAudioWindows = True) Then
            MdiLocalFiletuner = New frmFileTuner(Fname)
            MdiLocalFiletuner.MdiParent = MainForm
            MdiLocalFiletuner.Show()
        Else
            ' On reuse, FileName is assigned before Show and Restart, so the existing child
            ' restarts with the new path already set.
            MdiLocalFiletuner.FileName = Fname
            MdiLocalFiletuner.Show()
            MdiLocalFiletuner.Restart()
        End If
    End Sub

    Sub DisplayFloatingLocalFileTuner(ByVal Fname As String)
        ' The FloatingFileRadioOpen flag, not the field, chooses between creating and reusing.
        ' PermitMultipleAudioWindows is not read here, unlike the MDI path.
        If FloatingFileRadioOpen = False Then
            FloatingLocalFileTuner = New frmFileTuner2(Fname)
            FloatingLocalFileTuner.TopMost = True
            FloatingLocalFileTuner.Show()
            ' MainForm is minimized only when a floating file tuner is created, never when an
            ' existing one is reused.
            If MinimizeContainerForSingleRadio = True Then
                MainForm.WindowState = FormWindowState.Minimized
            End If
        Else
            ' If the flag is set but the field is Nothing, this branch does nothing and the file
            ' does not play. Otherwise the window is restored from minimized, shown, given the new
            ' path through PlayStation and brought to the front.
            If Not (FloatingLocalFileTuner Is Nothing) Then
                FloatingLocalFileTuner.WindowState = FormWindowState.Normal
                FloatingLocalFileTuner.Show()
                FloatingLocalFileTuner.PlayStation(Fname)
                FloatingLocalFileTuner.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' DisplayText defaults to an empty string and islocalfile to False, so callers passing only a
    ''' path get a non-local file with no extra text.
    ''' </summary>
    Friend Sub PlayPodcastInNonRadioWindow(ByVal filename As String, Optional ByVal DisplayText As String = "", Optional ByVal islocalfile As Boolean = False)
        Try
            If PermitMultipleAudioWindows = False Then
                CloseAllButNonRadioPodcastWindow()
            End If
            ' The window is always a child of MainForm; this path has no floating variant.
            If (NonRadioPodcastPlayWindow Is Nothing) Or (PermitMultipleAudioWindows = True) Then
                NonRadioPodcastPlayWindow = New frmPlayingLocalPodcast
                NonRadioPodcastPlayWindow.MdiParent = MainForm
            Else
                ' On reuse, the new file plays here with its text; a new window plays on its first Show.
                NonRadioPodcastPlayWindow.DisplayText = DisplayText
                NonRadioPodcastPlayWindow.PlayPodcastWithWmp(filename)
            End If
            ' The caption, IsLocalFile, FileName and DisplayText are set on both paths, so a
            ' reused window also shows the new path as its title.
            NonRadioPodcastPlayWindow.Text = filename
            NonRadioPodcastPlayWindow.IsLocalFile = islocalfile
            NonRadioPodcastPlayWindow.FileName = filename
            NonRadioPodcastPlayWindow.DisplayText = DisplayText
            ' Show, Refresh and Activate run in that order so the window is visible, repainted and
            ' in front before the method returns.
            NonRadioPodcastPlayWindow.Show()
            NonRadioPodcastPlayWindow.Refresh()
            NonRadioPodcastPlayWindow.Activate()
        Catch ex As Exception
            MessageBox.Show("Error in 'PlayPodcastFile':" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.ToString, "Audio error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' ChanName and PcastFilename default to empty strings and are stored before the Try, so the
    ''' fields are updated even if displaying later fails.
    ''' </summary>
    Sub PlaySinglePodcastWithRadio(ByVal Fname As String, ByVal Pcast As Podcast, Optional ByVal ChanName As String = "", Optional ByVal PcastFilename As String = "")
        ChannelName = ChanName
        PodcastFileName = PcastFilename
        Try
            ' Podcast must be assigned before either Display method runs, because both copy this
            ' field into the tuner.
            Podcast = Pcast
            If MdiRadioDisplay = True Then
                If PermitMultipleAudioWindows = False Then
                    CloseAllButMdiSinglePodcastTuner()
                End If
                DisplayMultiDocumentSinglePodcastTuner(Fname)
            Else
                If PermitMultipleAudioWindows = False Then
                    CloseAllButFloatingSinglePodcastTuner()
                End If
                DisplayFloatingSinglePodcastTuner(Fname)
            End If
        Catch ex As Exception
            MessageBox.Show("Problem in routine 'PlaySinglePodcastWithRadio'." & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Sub DisplayMultiDocumentSinglePodcastTuner(ByVal Fname As String)
        ' A new MDI single-podcast tuner is built when none exists or when multiple windows are
        ' permitted. Otherwise the existing one is reloaded.
        If (MdiSinglePodcastTuner Is Nothing) Or (PermitMultipleAudioWindows = True) Then
            MdiSinglePodcastTuner = New frmSinglePodcastTuner(Fname)
            MdiSinglePodcastTuner.MdiParent = MainForm
            ' The three podcast properties are copied after construction and before Show, so the
            ' form has them before it first appears.
            MdiSinglePodcastTuner.Podcast = Podcast
            MdiSinglePodcastTuner.PodcastFileName = PodcastFileName
            MdiSinglePodcastTuner.ChannelName = ChannelName
            MdiSinglePodcastTuner.Show()
        Else
            ' On reuse, all four values are replaced before Show and then Restart.
            MdiSinglePodcastTuner.FileName = Fname
            MdiSinglePodcastTuner.Podcast = Podcast
            MdiSinglePodcastTuner.PodcastFileName = PodcastFileName
            MdiSinglePodcastTuner.ChannelName = ChannelName
            MdiSinglePodcastTuner.Show()
            MdiSinglePodcastTuner.Restart()
        End If
    End Sub

    Sub DisplayFloatingSinglePodcastTuner(ByVal Fname As String)
        ' This flag, not the field, decides whether a new floating tuner is created. If the flag is
        ' set but the field is Nothing, nothing is shown and nothing plays.
        If FloatingSinglePodcastRadioOpen = False Then
            ' The new floating tuner is made top-most before Show, and MainForm is minimized
            ' afterwards only when MinimizeContainerForSingleRadio is True.
            FloatingSinglePodcastTuner = New frmSinglePodcastTuner2(Fname)
            FloatingSinglePodcastTuner.TopMost = True
            FloatingSinglePodcastTuner.Podcast = Podcast
            FloatingSinglePodcastTuner.PodcastFileName = PodcastFileName
            FloatingSinglePodcastTuner.ChannelName = ChannelName
            FloatingSinglePodcastTuner.Show()
            If MinimizeContainerForSingleRadio = True Then
                MainForm.WindowState = FormWindowState.Minimized
            End If
        Else
            If Not (FloatingSinglePodcastTuner Is Nothing) Then
                FloatingSinglePodcastTuner.WindowState = FormWindowState.Normal
                ' On this reuse path, Restart is called before Show, the reverse of the MDI reuse
                ' path, and Activate comes last to bring the window forward.
                FloatingSinglePodcastTuner.FileName = Fname
                FloatingSinglePodcastTuner.Podcast = Podcast
                FloatingSinglePodcastTuner.PodcastFileName = PodcastFileName
                FloatingSinglePodcastTuner.ChannelName = ChannelName
                FloatingSinglePodcastTuner.Restart()
                FloatingSinglePodcastTuner.Show()
                FloatingSinglePodcastTuner.Activate()
            End If
        End If
    End Sub

    Friend Sub PlayPodcastChannelWithRadio()
        ' When the list box and the subscription list are out of step, the list is rebuilt first.
        ' Both tuners then read CurrentSubscriptionList.Count and lstSubscriptions.SelectedIndex.
        If MainForm.SubscriptionListBoxSynchronized = False Then MainForm.PopulateSubcriptionListFromListBox(MainForm.lstSubscriptions, MainForm.CurrentSubscriptionList)

        If MdiRadioDisplay = True Then
            If PermitMultipleAudioWindows = False Then
                CloseAllButMdiRadioPodcastWindow()
            End If
            DisplayMdiTuner()
        Else
            If PermitMultipleAudioWindows = False Then
                CloseAllButFloatingRadioPodcastWindow()
            End If
            DisplayFloatingTuner()
        End If
    End Sub

    Sub DisplayMdiTuner()

        Try
            ' With no subscriptions, a message is shown and Exit Sub leaves. The Finally block
            ' still runs, resetting the cursor of any existing tuner.
            If MainForm.CurrentSubscriptionList.Count() <= 0 Then
                MessageBox.Show("There are no podcast channels in your subscription list. Please subscribe to one or more podcasts before using the Podcast Tuner.", "Subscriptions required", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If (MdiPodcastTuner Is Nothing) Or (PermitMultipleAudioWindows = True) Then
                MdiPodcastTuner = New frmTuner2()
                MdiPodcastTuner.Cursor = Cursors.AppStarting
                ' The slider range follows the channel count. For example, with 4 subscriptions
                ' Maximum becomes 4 and Value takes the list box selection, such as 2.
                MdiPodcastTuner.tbTuner.Maximum = MainForm.CurrentSubscriptionList.Count()
                MdiPodcastTuner.tbTuner.Value = MainForm.lstSubscriptions.SelectedIndex
                MdiPodcastTuner.MdiParent = MainForm
                MdiPodcastTuner.Show()
            Else
                ' The reused tuner gets the busy cursor before Restart, and the Finally block
                ' returns it to Arrow once Restart finishes or throws.
                MdiPodcastTuner.Cursor = Cursors.AppStarting
                MdiPodcastTuner.Show()
                MdiPodcastTuner.Restart()
            End If
        Catch ex As Exception
            MessageBox.Show("Error in 'btnDisplayTuner.click':" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The field is checked because it may still be Nothing if construction failed.
            If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Cursor = Cursors.Arrow
        End Try
    End Sub

    Sub DisplayFloatingTuner()
        Try
            ' When TunerOpen is True, the existing floating tuner is moved to the selected channel
            ' and reloads its list. This early exit also skips the empty-subscription check.
            If TunerOpen = True Then
                FloatingPodcastTuner.tbTuner.Value = MainForm.lstSubscriptions.SelectedIndex
                FloatingPodcastTuner.GetPodcastList()
                Exit Sub
            End If
            If MainForm.CurrentSubscriptionList.Count() <= 0 Then
                MessageBox.Show("There are no podcast channels in your subscription list. Please subscribe to one or more podcasts before using the Podcast Tuner.", "Subscriptions required", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            FloatingPodcastTuner = New frmTuner2A
            FloatingPodcastTuner.tbTuner.Maximum = MainForm.CurrentSubscriptionList.Count()
            FloatingPodcastTuner.tbTuner.Value = MainForm.lstSubscriptions.SelectedIndex
            ' MainForm's window state is saved before it may be minimized. Only this path saves
            ' it.
            MainFormSavedWindowState = MainForm.WindowState
            If MinimizeContainerForSingleRadio = True Then
                MainForm.WindowState = FormWindowState.Minimized
            End If
            FloatingPodcastTuner.TopMost = True
            FloatingPodcastTuner.Show()
            ' The busy cursor is set after Show, and the Finally block sets it back to Arrow right
            ' away.
            FloatingPodcastTuner.Cursor = Cursors.AppStarting
        Catch ex As Exception
            MessageBox.Show("Error in 'btnDisplayTuner.click':" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Cursor = Cursors.Arrow
        End Try
    End Sub

    Friend Sub PlayInternetRadio()

        ' Internet radio follows the same pattern as the other Play methods: close the other kinds
        ' when needed, then display the MDI or floating tuner.
        If MdiRadioDisplay = True Then
            If PermitMultipleAudioWindows = False Then
                CloseAllButMDIInternetRadioWindow()
            End If
            DisplayMdiRadioTuner()
        Else
            If PermitMultipleAudioWindows = False Then
                CloseAllButFloatingInternetRadioWindow()
            End If
            DisplayFloatingRadioTuner()
        End If
    End Sub

    Friend Sub DisplayFloatingRadioTuner()
        ' The FloatingRadioOpen flag decides whether to create a tuner. An existing floating tuner
        ' is reused even when multiple windows are permitted.
        If FloatingRadioOpen = False Then
            FloatingInternetRadioTuner = New frmRadioTuner2
            FloatingInternetRadioTuner.TopMost = True
            FloatingInternetRadioTuner.Show()
            If MinimizeContainerForSingleRadio = True Then
                MainForm.WindowState = FormWindowState.Minimized
            End If
        Else
            If Not (FloatingInternetRadioTuner Is Nothing) Then
                FloatingInternetRadioTuner.WindowState = FormWindowState.Normal
                ' The slider and PlayStation both take lstStations.SelectedIndex, so the tuner
                ' plays whichever station is selected in MainForm.
                FloatingInternetRadioTuner.tbTuner.Value = MainForm.lstStations.SelectedIndex
                FloatingInternetRadioTuner.Show()
                FloatingInternetRadioTuner.PlayStation(MainForm.lstStations.SelectedIndex)
                FloatingInternetRadioTuner.Activate()
            End If
        End If
    End Sub

    Friend Sub DisplayMdiRadioTuner()
        ' The new form is only given its MDI parent here. The Show call after the If shows it on
        ' both paths.
        If (MdiInternetRadioTuner Is Nothing) Or (PermitMultipleAudioWindows = True) Then
            MdiInternetRadioTuner = New frmRadioTuner
            MdiInternetRadioTuner.MdiParent = MainForm
        Else
            ' On reuse, Restart runs before Show, so the existing window starts again before it is
            ' brought up.
            MdiInternetRadioTuner.Restart()
        End If
        MdiInternetRadioTuner.Show()
    End Sub

    ''' <summary>
    ''' Closes every player kind the fields point at. Nothing is skipped, and each Close clears its
    ''' field through PlayerWindow_Closed.
    ''' </summary>
    Sub CloseAllPlayerWindows()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Closes the other eight kinds and keeps MdiInternetRadioTuner, so DisplayMdiRadioTuner can
    ''' reuse it.
    ''' </summary>
    Sub CloseAllButMDIInternetRadioWindow()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps FloatingInternetRadioTuner, so its open flag and field stay valid for reuse by
    ''' DisplayFloatingRadioTuner.
    ''' </summary>
    Sub CloseAllButFloatingInternetRadioWindow()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        'FloatingInternetRadioTuner is excluded from this method
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps NonRadioPodcastPlayWindow open, so PlayPodcastInNonRadioWindow can load a new file
    ''' into it.
    ''' </summary>
    Sub CloseAllButNonRadioPodcastWindow()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        'Exclude NonRadioPodcastWindow from this routine
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps FloatingPodcastTuner, so the TunerOpen path of DisplayFloatingTuner can change its
    ''' channel.
    ''' </summary>
    Sub CloseAllButFloatingRadioPodcastWindow()

        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        'Exclude FloatingPodcastTuner from this routine
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps MdiPodcastTuner, so DisplayMdiTuner can restart it instead of building a new one.
    ''' </summary>
    Sub CloseAllButMdiRadioPodcastWindow()

        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        'Exclude MdiPodcastTuner from this routine
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps FloatingLocalFileTuner, so DisplayFloatingLocalFileTuner can pass it the new path
    ''' through PlayStation.
    ''' </summary>
    Sub CloseAllButFloatingLocalFilePlayerWindow()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        'Exclude FloatingLocalFileTuner from this routine
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps MdiLocalFiletuner, so DisplayMultiDocumentLocalFileTuner can set its FileName and
    ''' restart it.
    ''' </summary>
    Sub CloseAllButMdiLocalFilePlayerWindow()
        'Exclude MdiLocalFiletuner from this routine
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps MdiSinglePodcastTuner, so the reuse branch of DisplayMultiDocumentSinglePodcastTuner
    ''' still has a window to reload.
    ''' </summary>
    Sub CloseAllButMdiSinglePodcastTuner()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        'MdiSinglePodcastTuner is excluded in this routine
        If Not (FloatingSinglePodcastTuner Is Nothing) Then FloatingSinglePodcastTuner.Close()
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

    ''' <summary>
    ''' Keeps FloatingSinglePodcastTuner, so its field stays set for the reuse branch guarded by
    ''' FloatingSinglePodcastRadioOpen.
    ''' </summary>
    Sub CloseAllButFloatingSinglePodcastTuner()
        If Not (MdiLocalFiletuner Is Nothing) Then MdiLocalFiletuner.Close()
        If Not (FloatingLocalFileTuner Is Nothing) Then FloatingLocalFileTuner.Close()
        If Not (MdiPodcastTuner Is Nothing) Then MdiPodcastTuner.Close()
        If Not (FloatingPodcastTuner Is Nothing) Then FloatingPodcastTuner.Close()
        If Not (MdiSinglePodcastTuner Is Nothing) Then MdiSinglePodcastTuner.Close()
        'Exclude FloatingSinglePodcastTuner from this routine
        If Not (NonRadioPodcastPlayWindow Is Nothing) Then NonRadioPodcastPlayWindow.Close()
        If Not (MdiInternetRadioTuner Is Nothing) Then MdiInternetRadioTuner.Close()
        If Not (FloatingInternetRadioTuner Is Nothing) Then FloatingInternetRadioTuner.Close()
    End Sub

End Class
