#Region " NameSpace Imports "

Imports System.ComponentModel

Imports System.Windows.Forms
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports SpecialStatusBar

Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Web.Services
Imports System.Drawing

Imports System.Data.OleDb

#End Region

Partial Public Class frmContainer
    Inherits System.Windows.Forms.Form

#Region " Form Objects "

    ''' <summary>
    ''' Holds the open download windows that MinimizeDownloadForms and RestoreDownloadForms walk
    ''' through. Each item is read back as a frmDownloading in their For Each loops, so any other
    ''' kind of object stored here would make those loops throw an InvalidCastException.
    ''' </summary>
    Friend DownloadFormsCollection As New Collection

#End Region

#Region " Ignore this code "

    ''' <summary>
    ''' Toggles between the two radio display choices and keeps them mutually exclusive: one item is
    ''' always checked and the other unchecked. MdiRadioDisplay follows the multiple-radios item.
    ''' For example, if multiple was checked, a click leaves single checked and sets MdiRadioDisplay
    ''' to False.
    ''' </summary>
    Private Sub mnuMultipleRadios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleRadios.Click
        If mnuMultipleRadios.Checked Then
            mnuMultipleRadios.Checked = False
            mnuSingleradio.Checked = True
        Else
            mnuMultipleRadios.Checked = True
            mnuSingleradio.Checked = False
        End If
        MdiRadioDisplay = mnuMultipleRadios.Checked
    End Sub

    ''' <summary>
    ''' Mirrors the handler above from the single-radio side. Clicking single when it is already
    ''' checked does not leave both items unchecked; it switches back to multiple. MdiRadioDisplay
    ''' is again taken from the multiple-radios item.
    ''' </summary>
    Private Sub mnuSingleradio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSingleradio.Click
        If mnuSingleradio.Checked Then
            mnuMultipleRadios.Checked = True
            mnuSingleradio.Checked = False
        Else
            mnuMultipleRadios.Checked = False
            mnuSingleradio.Checked = True
        End If
        MdiRadioDisplay = mnuMultipleRadios.Checked
    End Sub

    ''' <summary>
    ''' Rebuilds the check marks from the stored settings each time the submenu opens. This keeps
    ''' them correct even when MdiRadioDisplay or MinimizeContainerForSingleRadio was changed
    ''' outside these click handlers, for example when settings are restored.
    ''' </summary>
    Private Sub mnuRadioOptions_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRadioOptions.Popup
        If MdiRadioDisplay Then
            mnuMultipleRadios.Checked = True
        Else
            mnuMultipleRadios.Checked = False
        End If
        mnuSingleradio.Checked = Not mnuMultipleRadios.Checked
        mnuMinimizeMainForm.Checked = MinimizeContainerForSingleRadio
    End Sub

#End Region

#Region " cmLstSubscriptions_Popup "

    Private Sub cmLstSubscriptions_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region " Top menu item functions "

#Region " File menu "

    ''' <summary>
    ''' Routes the menu command through the button so the tuner logic stays in the button's Click
    ''' handler. PerformClick only raises Click when the button can be clicked; the station menus
    ''' below call the handler directly for that reason.
    ''' </summary>
    Private Sub mnuListenWithRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListenWithRadio.Click
        btnDisplayTuner.PerformClick()
    End Sub

#End Region

#Region " Options menu "

    Private Sub mnuAddSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSubscription.Click
        btnAddSubscription.PerformClick()
    End Sub

    ''' <summary>
    ''' PodcastDirectory is changed only when the user confirms with OK; cancelling leaves it as it
    ''' was. Browsing starts at My Computer so any drive can be chosen.
    ''' </summary>
    Private Sub mnuSelectPodcastDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectPodcastDirectory.Click
        Try
            Dim FolderDialog As New FolderBrowserDialog
            FolderDialog.Description = "Select a directory for saving downloaded podcast files:"
            FolderDialog.RootFolder = Environment.SpecialFolder.MyComputer
            If FolderDialog.ShowDialog = DialogResult.OK Then
                PodcastDirectory = FolderDialog.SelectedPath
                MsgBox("PodcastDirectory is now " & PodcastDirectory)
            End If
        Catch ex As Exception
            ' Any exception from building or showing the dialog is reported here in full, with its
            ' stack trace, instead of ending the program.
            MessageBox.Show("Error in Function 'mnuSelectPodcastDirectory':" & ControlChars.NewLine & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

#Region " Context menu stuff for the ListBox "

    Private Sub mnuSortList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortList.Click
        'This technique for sorting is worth noting, because most of the time, having
        'a listbox sorted is completely unnecessary. This one time it's needed (since
        'the list box only reorganizes every time the podcast program is restarted).
        lstSubscriptions.Sorted = True
        ' Turning Sorted back off right away keeps the alphabetical order but stops the ListBox
        ' from re-sorting later inserts. Without this, the up, down, top and bottom moves would be
        ' undone, because a sorted ListBox puts inserted items in sorted position.
        lstSubscriptions.Sorted = False
        ' Hands the newly sorted list box to PopulateSubcriptionListFromListBox together with
        ' CurrentSubscriptionList, as every reorder handler here does after changing the list box.
        PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        'move subscription item up
        MoveListBoxItemUp(lstSubscriptions)
        ' This call has to come after the move so that CurrentSubscriptionList is given the new
        ' order, not the old one.
        PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
    End Sub

    Private Sub BtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDown.Click
        'move subscription item down
        MoveListBoxItemDown(lstSubscriptions)
        ' Same order of steps as btnUp_Click: move first, then pass the list box to
        ' PopulateSubcriptionListFromListBox.
        PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
    End Sub

    Private Sub txtChannelDescription_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtChannelDescription.LinkClicked
        'Allow clicks on item's URL to open in browser
        ExecuteFile(e.LinkText)
    End Sub

    Private Sub mnuBringToTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBringToTop.Click
        'move subscription item to the top
        MoveListBoxItemToTop(lstSubscriptions)
        PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
        ' Setting SelectedIndex to 0 on an empty ListBox throws ArgumentOutOfRangeException, so
        ' the moved item is selected only when items exist.
        If lstSubscriptions.Items.Count > 0 Then
            lstSubscriptions.SelectedIndex = 0
        End If
    End Sub

    Private Sub mnuBringToBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBringToBottom.Click
        'move subscription item to the bottom
        MoveListBoxItemToBottom(lstSubscriptions)
        PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
        If lstSubscriptions.Items.Count > 0 Then
            ' The last valid index is Count - 1. With 5 subscriptions, the item moved to the
            ' bottom is selected at index 4.
            lstSubscriptions.SelectedIndex = lstSubscriptions.Items.Count - 1
        End If
    End Sub

#End Region

#End Region

#Region " Context menu options for subscription item "

    Private Sub mnuCtxAddSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCtxAddSubscription.Click
        btnAddSubscription.PerformClick()
    End Sub

    Private Sub mnuEditSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditSubscription.Click
        ' The index is captured before the dialog opens so the edited object can be written back
        ' into the same slot afterwards.
        Dim intSelectedIndex As Integer = lstSubscriptions.SelectedIndex

        'show dialog with a textbox, so user can specify new name for subscription
        Dim CurrentSubscription As Subscription = CType(lstSubscriptions.SelectedItem, Subscription)
        ' With nothing selected, SelectedItem is Nothing and CType returns Nothing, so the handler
        ' stops before opening the dialog.
        If CurrentSubscription Is Nothing Then
            Exit Sub
        End If
        ' The dialog is filled with the current title and comment. The feed URL goes into a label,
        ' so it is shown but cannot be edited here.
        Dim strNewName As String = CurrentSubscription.Channel.ChannelTitle
        Dim strFeedURL As String = CurrentSubscription.FeedUrl
        Dim strComment As String = CurrentSubscription.Comment
        Dim dlgEditFeedName As New frmEditFeedName
        dlgEditFeedName.rtxtFeedName.Text = strNewName
        dlgEditFeedName.lblFeedURL.Text = strFeedURL
        dlgEditFeedName.txtComment.Text = strComment

        ' Changes are copied back only on OK. Any other result leaves the Subscription object
        ' exactly as it was.
        Dim dlgResult As DialogResult = dlgEditFeedName.ShowDialog
        If dlgResult = Windows.Forms.DialogResult.OK Then
            'get new properties from dialog
            CurrentSubscription.Channel.ChannelTitle = dlgEditFeedName.rtxtFeedName.Text
            ' The same object is then assigned back into its own slot in Items. This makes the
            ' ListBox re-read the item's display text, so the changed title shows without
            ' rebuilding the list.
            CurrentSubscription.Comment = dlgEditFeedName.txtComment.Text

            'update listbox item
            lstSubscriptions.Items(intSelectedIndex) = CurrentSubscription

            'reflect changes
            PopulateSubcriptionListFromListBox(lstSubscriptions, CurrentSubscriptionList)
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here after its fields have been read.
        dlgEditFeedName.Dispose()
    End Sub

    ''' <summary>
    ''' The context-menu edit item reuses the main edit handler, so both go through the same dialog
    ''' and write-back steps.
    ''' </summary>
    Private Sub mnuChangeSubscriptionDisplayName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCtxtEditSubscription.Click
        mnuEditSubscription_Click(sender, e)
    End Sub

    Private Sub mnuDeleteSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSub.Click
        btnDeleteSubscription.PerformClick()
    End Sub

    Private Sub mnuBrowseForPodcasts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrowseForPodcasts.Click
        btnBrowseForPodcasts.PerformClick()
    End Sub

    ''' <summary>
    ''' The DoubleClickOpensPodcastList setting, kept by the Options menu handlers further down,
    ''' decides whether a double-click lists the subscription's podcasts or opens the tuner.
    ''' </summary>
    Private Sub lstSubscriptions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSubscriptions.DoubleClick
        If DoubleClickOpensPodcastList Then
            BtnListPodcasts.PerformClick()
        Else
            btnDisplayTuner.PerformClick()
        End If
    End Sub

#End Region

#Region " TabControl "

    ''' <summary>
    ''' Tab index 0 is the podcast list; any other index is treated as the radio list. The handler
    ''' switches PlayMode, shows only the File menu and buttons that belong to that mode, and copies
    ''' the selected item's Title into the window caption. For example, selecting tab 1 with a
    ''' station selected hides the podcast browse and play buttons and shows that station's title.
    ''' CType expects the selected items to be Subscription and RadioStation objects respectively.
    ''' </summary>
    Private Sub tbctlLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbctlLists.SelectedIndexChanged
        If tbctlLists.SelectedIndex = 0 Then        'subscribed podcasts
            PlayMode = Mode.Podcast

            mnuFile_podCasts.Visible = True
            mnuFile_radioStations.Visible = False
            btnBrowseForPodcasts.Visible = True
            btnPlayPodcastFile.Visible = True

            If lstSubscriptions.SelectedIndex >= 0 Then
                Me.Text = CType(lstSubscriptions.SelectedItem, Subscription).Title
            End If
        Else
            PlayMode = Mode.Radio
            mnuFile_podCasts.Visible = False
            mnuFile_radioStations.Visible = True
            btnBrowseForPodcasts.Visible = False
            btnPlayPodcastFile.Visible = False
            If lstStations.SelectedIndex >= 0 Then
                Me.Text = CType(lstStations.SelectedItem, RadioStation).Title
            End If
        End If
    End Sub

#Region " Radio stations tab "

    ''' <summary>
    ''' The dialog is given the station ListBox itself as StationList. On OK the last entry is
    ''' selected, RadioStations is re-read from the list box, and the count label is updated.
    ''' Nothing changes on Cancel.
    ''' </summary>
    Private Sub btnAddSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSite.Click
        Dim dialogAddRadioStation As New frmAddRadioStation
        dialogAddRadioStation.StationList = lstStations
        Dim dlgResult As DialogResult = dialogAddRadioStation.ShowDialog
        If dlgResult = Windows.Forms.DialogResult.OK Then
            If lstStations.Items.Count > 0 Then
                lstStations.SelectedIndex = lstStations.Items.Count - 1
                lblStationCount.Text = lstStations.Items.Count
            End If
            RadioStations.GetItemsFromListbox(lstStations)
            lblStationCount.Text = lstStations.Items.Count
        End If

    End Sub

    ''' <summary>
    ''' The caption here uses the item's ToString, while the tab handler uses its Title property.
    ''' With no selection, for example right after Items.Clear, the caption is left unchanged.
    ''' </summary>
    Private Sub lstStations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStations.SelectedIndexChanged
        If lstStations.SelectedItem IsNot Nothing Then
            'show radio station title at top of form
            Me.Text = lstStations.SelectedItem.ToString
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected station first, then re-reads RadioStations from the list box so the
    ''' stored list follows the new order.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        'move radio station item up
        MoveListBoxItemUp(lstStations)
        'sync radiostations objectcollection with Radiostations listbox
        RadioStations.GetItemsFromListbox(lstStations)
    End Sub

    ''' <summary>
    ''' Same order as moving up: change the list box, then sync RadioStations from it.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        'move radio station item down
        MoveListBoxItemDown(lstStations)
        'sync radiostations objectcollection with Radiostations listbox
        RadioStations.GetItemsFromListbox(lstStations)
    End Sub

    ''' <summary>
    ''' Goes through btnListenToStation, which does nothing when no station is selected.
    ''' </summary>
    Private Sub lstStations_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStations.DoubleClick
        btnListenToStation.PerformClick()
    End Sub

    ''' <summary>
    ''' After removal the selection moves to the previous entry, so the user stays near the same
    ''' spot. Deleting index 3 selects index 2, and deleting index 0 selects the new first entry.
    ''' When the last remaining station is deleted, nothing is selected. With no selection, the
    ''' handler does nothing.
    ''' </summary>
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        'make sure we at least one item in the listbox
        If lstStations.Items.Count > 0 Then
            'delete the selected station link
            Dim intStationIndex As Integer = lstStations.SelectedIndex
            If intStationIndex >= 0 Then
                lstStations.Items.RemoveAt(intStationIndex)
                lblStationCount.Text = lstStations.Items.Count

                'set the new selected item (if there are any items left)
                If lstStations.Items.Count > 0 Then
                    If intStationIndex >= 1 Then
                        lstStations.SelectedIndex = intStationIndex - 1
                    Else
                        lstStations.SelectedIndex = 0
                    End If
                End If

                'sync radiostations object with Radiostations listbox
                RadioStations.GetItemsFromListbox(lstStations)
                lblStationCount.Text = lstStations.Items.Count
            End If
        End If

    End Sub

#End Region

#End Region

#Region " Station context menu "

    ''' <summary>
    ''' Uses the same turn-sorting-on-then-off step as the subscription list, then re-reads
    ''' RadioStations so the saved list keeps the alphabetical order.
    ''' </summary>
    Private Sub mnuSortStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortStations.Click
        'This technique for sorting is worth noting, because most of the time, having
        'a listbox sorted is completely unnecessary. This one time it's needed (since
        'the list box only reorganizes every time the podcast program is restarted).
        lstStations.Sorted = True
        lstStations.Sorted = False

        RadioStations.GetItemsFromListbox(lstStations)
    End Sub

    ''' <summary>
    ''' A move only happens when the selected index is above 0. Index 0 is already at the top, and
    ''' -1 means nothing is selected. RadioStations is re-synced either way.
    ''' </summary>
    Private Sub mnuBringStationToTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBringStationToTop.Click
        'move radio station item up
        'but only if there's at least one other item
        If lstStations.Items.Count <= 1 Then
            Exit Sub
        End If
        If lstStations.SelectedIndex > 0 Then
            MoveListBoxItemToTop(lstStations)
            lstStations.SelectedIndex = 0
        End If
        'sync radiostations object with Radiostations listbox
        RadioStations.GetItemsFromListbox(lstStations)
    End Sub

    ''' <summary>
    ''' Unlike moving to the top, any selected index, including the last one, is passed to
    ''' MoveListBoxItemToBottom. The last index (Count - 1) is then selected. Lists of zero or one
    ''' item exit early because there is nothing to reorder.
    ''' </summary>
    Private Sub MenuBringStationToBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBringStationToBottom.Click
        'move radio station item down
        'but only if there's at least one other item
        If lstStations.Items.Count <= 1 Then
            Exit Sub
        End If
        If lstStations.SelectedIndex >= 0 Then
            MoveListBoxItemToBottom(lstStations)
            lstStations.SelectedIndex = lstStations.Items.Count - 1
        End If

        'sync radiostations object with Radiostations listbox
        RadioStations.GetItemsFromListbox(lstStations)
    End Sub

    Private Sub mnuListenToStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListenToStation.Click
        btnDisplayTuner_Click(sender, e)     '-- the button is on the podcast tab, hidden here: PerformClick would do nothing
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteStation.Click
        BtnDelete.PerformClick()
    End Sub

    ''' <summary>
    ''' Copies the selected station's Url text to the clipboard. Nothing is copied when no station
    ''' is selected.
    ''' </summary>
    Private Sub mnuCopyUrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyStationUrl.Click
        If lstStations.SelectedItem IsNot Nothing Then
            'Place the url on the clipboard.
            Clipboard.SetDataObject(CType(lstStations.SelectedItem, RadioStation).Url)
        End If
    End Sub

    Private Sub mnuAddStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddStation.Click
        btnAddSite.PerformClick()
    End Sub

    ''' <summary>
    ''' Edits the selected station in place. Unlike the subscription edit, the URL is editable here.
    ''' On OK, the title, comment and URL are written back to the same RadioStation object, and that
    ''' object is re-assigned to its slot so the list shows the new text.
    ''' </summary>
    Private Sub mnuEditStationListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditStationListing.Click
        Dim intSelectedIndex As Integer = lstStations.SelectedIndex

        'show dialog with a textbox, so user can specify new name for subscription
        Dim currentRadioStation As RadioStation = CType(lstStations.SelectedItem, RadioStation)
        ' No selection means CType gave Nothing, so no dialog is shown.
        If currentRadioStation Is Nothing Then
            Exit Sub
        End If
        Dim strNewName As String = currentRadioStation.Title
        Dim strURL As String = currentRadioStation.Url
        Dim strComment As String = currentRadioStation.Comment
        Dim dlgEditRadioStation As New frmEditRadioStationListing

        dlgEditRadioStation.rtxtFeedName.Text = strNewName
        dlgEditRadioStation.txtURL.Text = strURL
        dlgEditRadioStation.txtComment.Text = strComment

        Dim dlgResult As DialogResult = dlgEditRadioStation.ShowDialog
        If dlgResult = Windows.Forms.DialogResult.OK Then
            'get new properties from dialog
            currentRadioStation.Title = dlgEditRadioStation.rtxtFeedName.Text
            currentRadioStation.Comment = dlgEditRadioStation.txtComment.Text
            currentRadioStation.Url = dlgEditRadioStation.txtURL.Text

            'update listbox item
            lstStations.Items(intSelectedIndex) = currentRadioStation
        End If
        ' The modal dialog is disposed after its values have been read, whether or not the user
        ' pressed OK.
        dlgEditRadioStation.Dispose()
    End Sub

#End Region

#Region " MainMenu context menu "

    ''' <summary>
    ''' These main-menu items forward to the station context-menu items with PerformClick, so each
    ''' action keeps a single implementation.
    ''' </summary>
    Private Sub mnuMainAddRadioStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainAddRadioStation.Click
        mnuAddStation.PerformClick()
    End Sub

    Private Sub mnuMainDeleteRadioStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainDeleteRadioStation.Click
        mnuDeleteStation.PerformClick()
    End Sub

    Private Sub mnuMainEditRadioStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainEditRadioStation.Click
        mnuEditStationListing.PerformClick()
    End Sub

    Private Sub mnuMainListenToStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainListenToStation.Click
        btnDisplayTuner_Click(sender, e)     '-- the button is on the podcast tab, hidden here: PerformClick would do nothing
    End Sub

    ''' <summary>
    ''' Quitting goes through mnuQuit, so both quit items take the same exit path.
    ''' </summary>
    Private Sub mnuMainQuit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainQuit2.Click
        mnuQuit.PerformClick()
    End Sub

    ''' <summary>
    ''' Loads a whole station list from the chosen file and replaces the current one. RadioStations
    ''' is assigned only after loadSoapData returns and its result casts to RadioStationList. If
    ''' either step throws, the old list and list box stay as they were and the exception is shown.
    ''' </summary>
    Private Sub mnuOpenRadioStationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenRadioStationList.Click
        Try
            Dim dlgOpenFileDialog As New OpenFileDialog
            With dlgOpenFileDialog
                .Filter = "Internet radio station list files (*.irs)|*.irs|all files (*.*)|*.*"
                ' The dialog starts on the last file opened or saved. CheckFileExists makes the
                ' dialog itself reject names of files that do not exist.
                .FileName = StartupRadioStationsFilename
                .CheckFileExists = True
            End With

            If dlgOpenFileDialog.ShowDialog = DialogResult.OK Then
                RadioStations = CType(HH_ObjectFileHandler.loadSoapData(dlgOpenFileDialog.FileName), RadioStationList)
                StartupRadioStationsFilename = dlgOpenFileDialog.FileName

                ' The list box is cleared before the loaded stations are added so entries from the
                ' previous list are not kept alongside the new ones.
                lstStations.Items.Clear()
                RadioStations.AddListItemsToListbox(lstStations)
                lblStationCount.Text = lstStations.Items.Count
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Load':" & ControlChars.NewLine & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes RadioStations to the chosen file and remembers that file name for the next open or
    ''' save. DefaultExt adds .irs when the user types a name without an extension, and
    ''' CheckPathExists rejects folders that do not exist.
    ''' </summary>
    Private Sub mnuSaveRadioStationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveRadioStationList.Click
        Try
            Dim dlgSaveFileDialog As New SaveFileDialog
            With dlgSaveFileDialog
                .Filter = "Internet radio station list files (*.irs)|*.irs|all files (*.*)|*.*"
                .CheckPathExists = True
                .DefaultExt = "irs"
                .FileName = StartupRadioStationsFilename
            End With

            If dlgSaveFileDialog.ShowDialog = DialogResult.OK Then
                HH_ObjectFileHandler.saveSoapData(dlgSaveFileDialog.FileName, RadioStations)
                StartupRadioStationsFilename = dlgSaveFileDialog.FileName
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Save':" & ControlChars.NewLine & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, empties both the list box and RadioStations and then writes the
    ''' empty list through RadioStations.Save. Answering No changes nothing.
    ''' </summary>
    Private Sub btnDeleteAllRadioStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAllRadioStations.Click
        Dim strMessage As String = _
        "This operation is not undoable. Do you want to delete all internet radio stations from the list?"
        Dim dlgResult As DialogResult = MessageBox.Show(strMessage, MainForm.Text, MessageBoxButtons.YesNo)

        If dlgResult = DialogResult.Yes Then
            'clear listbox and object
            lstStations.Items.Clear()
            RadioStations.Clear()

            'save empty object list
            Dim intRetVal As Integer = RadioStations.Save("")

            lblStationCount.Text = lstStations.Items.Count
        End If
    End Sub

    Private Sub mnuMainListPodcasts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainListPodcasts.Click
        BtnListPodcasts.PerformClick()
    End Sub

    ''' <summary>
    ''' Changing SelectedTab raises tbctlLists.SelectedIndexChanged, so the mode, menus, buttons and
    ''' caption switch along with the tab.
    ''' </summary>
    Private Sub mnuDisplayRadioStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayRadioStations.Click
        tbctlLists.SelectedTab = tbRadioStations
    End Sub

    Private Sub mnuDisplayPodcastSubscriptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayPodcastSubscriptions.Click
        tbctlLists.SelectedTab = tbPodcasts
    End Sub

#End Region

#Region " Window menu handlers "

    ''' <summary>
    ''' Flips this option. Checking it also unchecks the floating-radio option, so the two are never
    ''' both checked through this handler. MinimizeContainerForSingleRadio then stores the new
    ''' state.
    ''' </summary>
    Private Sub mnuMinimizeMainForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMinimizeMainForm.Click
        mnuMinimizeMainForm.Checked = Not (mnuMinimizeMainForm.Checked)
        If mnuMinimizeMainForm.Checked Then
            mnuMinimizeFloatingRadio.Checked = False
        End If

        'set global variable so this option is saved and restored
        MinimizeContainerForSingleRadio = mnuMinimizeMainForm.Checked
    End Sub

    ''' <summary>
    ''' Checking this option unchecks the main-form option and clears
    ''' MinimizeContainerForSingleRadio. Unchecking it leaves that setting as it was. For example,
    ''' with both options off, checking this one sets the setting to False; unchecking it again
    ''' still leaves False.
    ''' </summary>
    Private Sub mnuMinimizeFloatingRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMinimizeFloatingRadio.Click
        mnuMinimizeFloatingRadio.Checked = Not (mnuMinimizeFloatingRadio.Checked)
        If mnuMinimizeFloatingRadio.Checked Then
            mnuMinimizeMainForm.Checked = False

            'set global variable so this option is saved and restored
            MinimizeContainerForSingleRadio = False
        End If
    End Sub

    ''' <summary>
    ''' SizeChanged fires on every resize, not only on minimize and restore, so the Normal/Maximized
    ''' branch also runs on plain resizes. Download forms always follow the main window. The
    ''' floating tuners follow it only when mnuMinimizeFloatingRadio is checked, and each one is
    ''' tested for Nothing because it may not exist.
    ''' </summary>
    Private Sub frmContainer_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        'LOGIC FOR MINIMIZING DOWNLOAD FORMS WHEN THIS FORM 'MINIMIZED
        If Me.WindowState = FormWindowState.Maximized _
            Or Me.WindowState = FormWindowState.Normal Then
            RestoreDownloadForms()
            ' Saves the last non-minimized state of the main window; a minimized state is never
            ' stored here.
            MainFormSavedWindowState = Me.WindowState
            If mnuMinimizeFloatingRadio.Checked = True Then
                If Not AudioPlayerDisplay.FloatingPodcastTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingPodcastTuner.WindowState = FormWindowState.Normal
                End If
                If Not AudioPlayerDisplay.FloatingInternetRadioTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingInternetRadioTuner.WindowState = FormWindowState.Normal
                End If
                If Not AudioPlayerDisplay.FloatingLocalFileTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingLocalFileTuner.WindowState = FormWindowState.Normal
                End If
                If Not AudioPlayerDisplay.FloatingSinglePodcastTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingSinglePodcastTuner.WindowState = FormWindowState.Normal
                End If
            End If
        End If
        ' Minimizing hides the download forms and, when the floating-radio option is on, each
        ' tuner window that exists.
        If Me.WindowState = FormWindowState.Minimized Then
            MinimizeDownloadForms()
            If mnuMinimizeFloatingRadio.Checked = True Then
                If Not AudioPlayerDisplay.FloatingPodcastTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingPodcastTuner.WindowState = FormWindowState.Minimized
                End If
                If Not AudioPlayerDisplay.FloatingInternetRadioTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingInternetRadioTuner.WindowState = FormWindowState.Minimized
                End If
                If Not AudioPlayerDisplay.FloatingLocalFileTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingLocalFileTuner.WindowState = FormWindowState.Minimized
                End If
                If Not AudioPlayerDisplay.FloatingSinglePodcastTuner Is Nothing Then
                    AudioPlayerDisplay.FloatingSinglePodcastTuner.WindowState = FormWindowState.Minimized
                End If
            End If
        End If
    End Sub

    Private Sub btnEditStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditStation.Click
        mnuEditStationListing.PerformClick()
    End Sub

#Region " Options menu "

    ''' <summary>
    ''' Flips this item and sets the podcast-list item to the opposite, so exactly one is checked.
    ''' DoubleClickOpensPodcastList follows the podcast-list item. For example, checking plays-radio
    ''' sets the setting to False, and a double-click on a subscription then opens the tuner.
    ''' </summary>
    Private Sub mnuDblClickPlaysRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDblClickPlaysRadio.Click

        If mnuDblClickPlaysRadio.Checked Then
            mnuDblClickPlaysRadio.Checked = False
        Else
            mnuDblClickPlaysRadio.Checked = True
        End If
        mnuDblClickOpensPodcastList.Checked = Not (mnuDblClickPlaysRadio.Checked)
        DoubleClickOpensPodcastList = mnuDblClickOpensPodcastList.Checked
    End Sub

    ''' <summary>
    ''' Mirror of the handler above: the two items stay opposite, and the setting again follows the
    ''' podcast-list item.
    ''' </summary>
    Private Sub mnuDblClickOpensPodcastList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuDblClickOpensPodcastList.Click

        If mnuDblClickOpensPodcastList.Checked Then
            mnuDblClickOpensPodcastList.Checked = False
        Else
            mnuDblClickOpensPodcastList.Checked = True
        End If
        mnuDblClickPlaysRadio.Checked = Not (mnuDblClickOpensPodcastList.Checked)
        DoubleClickOpensPodcastList = mnuDblClickOpensPodcastList.Checked
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on the menu's Popup. It refreshes the check marks from the
    ''' stored settings each time the menu opens.
    ''' </summary>
    Private Sub mnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuPreferences.Popup

        mnuDblClickOpensPodcastList.Checked = DoubleClickOpensPodcastList
        mnuDblClickPlaysRadio.Checked = Not (DoubleClickOpensPodcastList)
        mnuPermitMultipleAudioWindows.Checked = PermitMultipleAudioWindows
    End Sub

#End Region

#Region " Options menu "

    'checkbox for deciding the single-window/multiple-window question
    Private Sub mnuPermitMultipleAudioWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuPermitMultipleAudioWindows.Click

        ' A checked item means the user is turning the option off. Cancel is the default button,
        ' and choosing it exits before the toggle at the end, so the setting stays unchanged.
        ' Turning the option on shows no prompt. After OK, player windows are closed and then
        ' every MDI child, before the checkbox and setting change.
        If mnuPermitMultipleAudioWindows.Checked Then
            'user wants to disable multiple audio windows. See if we need
            'to closes any audio players and podcast lstints or prompt
            Dim strPrompt As String = _
            "Deselecting the option to permit multiple audio windows will now cause any open audio players and podcast list windows to close." & vbCrLf & vbCrLf
            strPrompt &= "Do you want to continue?"
            Dim dlgResult As DialogResult = MessageBox.Show(strPrompt, _
                    "Deselecting Multiple Audio Windows", _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            'user has elected to keep current setting(s)
            If dlgResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            'use has elected to disable multiple windows
            AudioPlayerDisplay.CloseAllPlayerWindows()

            'close all MDI children forms
            Try
                Dim intAsset As Integer
                ' The loop counts down from the highest index. Each read of MdiChildren gives the
                ' current children, and after each close that array is shorter, so counting down
                ' keeps intLoop valid. With 3 children, indexes 2, 1 and 0 are closed in turn.
                intAsset = MdiChildren.Length
                If intAsset > 0 Then
                    For intLoop As Integer = intAsset - 1 To 0 Step -1
                        MdiChildren(intLoop).Close()
                    Next
                End If

            Catch ex As Exception
                MessageBox.Show("Error in 'mnuPermitMultipleWindows:" & ControlChars.NewLine & ControlChars.NewLine & ex.ToString, _
                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If

        'toggle checkbox
        mnuPermitMultipleAudioWindows.Checked = Not mnuPermitMultipleAudioWindows.Checked

        'set global variable so this option is saved and restored
        PermitMultipleAudioWindows = mnuPermitMultipleAudioWindows.Checked
    End Sub

#End Region

#End Region

#End Region

#Region " Download forms "

    ''' <summary>
    ''' Returns at once when no download forms are registered. Otherwise it minimizes each form in
    ''' the collection.
    ''' </summary>
    Public Sub MinimizeDownloadForms()
        If DownloadFormsCollection.Count = 0 Then
            Exit Sub
        End If
        Dim DownloadForm As frmDownloading
        For Each DownloadForm In DownloadFormsCollection
            DownloadForm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' Restores every download form to Normal and skips entries that are Nothing. It runs on each
    ''' normal or maximized resize of the main window.
    ''' </summary>
    Public Sub RestoreDownloadForms()
        If DownloadFormsCollection.Count = 0 Then
            Exit Sub
        End If
        Dim DownloadForm As frmDownloading
        For Each DownloadForm In DownloadFormsCollection
            If Not DownloadForm Is Nothing Then
                DownloadForm.WindowState = FormWindowState.Normal
            End If
        Next
    End Sub

#End Region

#Region " Keyboard commands "

    Private Sub frmContainer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' KeyCode 122 is Keys.F11, and Modifiers must be exactly Alt. Shrinking the tab headers to
        ' 1 by 1 pixel and clearing their text hides the tabs, and ShowTabs records this.
        If e.Modifiers = Keys.Alt And e.KeyCode = 122 Then        'ALT-F11
            Dim ItemSize As New Size
            ItemSize.Height = 1
            ItemSize.Width = 1
            tbctlLists.ItemSize = ItemSize
            tbctlLists.TabPages(0).Text = ""
            tbctlLists.TabPages(1).Text = ""
            ShowTabs = False
        ElseIf e.Modifiers = Keys.Alt And e.KeyCode = 123 Then        'ALT-F12
            Dim ItemSize As New Size
            ItemSize.Height = 17
            ItemSize.Width = 85
            tbctlLists.ItemSize = ItemSize
            tbctlLists.TabPages(0).Text = "Podcasts"
            tbctlLists.TabPages(1).Text = "Radio"
            ShowTabs = True
        Else
            Exit Sub
        End If
    End Sub

#End Region

#Region " Handle clicks "

    ''' <summary>
    ''' Runs the tuner handler directly, and only when a station is selected, so a double-click or
    ''' click on an empty list does nothing.
    ''' </summary>
    Private Sub btnListenToStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListenToStation.Click
        If Me.lstStations.SelectedItem IsNot Nothing Then
            btnDisplayTuner_Click(sender, e)
        End If
    End Sub

#End Region

End Class
