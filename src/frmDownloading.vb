''' <summary>
''' The progress window of one windowed download. PodcastSaver creates it on its worker thread and
''' fills it in: the file path, the size, the bytes so far, the percent and the bar.
''' </summary>
Public Class frmDownloading
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPercent As New Label
    Friend WithEvents pb1 As New ProgressBar
    Friend WithEvents txtFilePath As New TextBox
    Friend TitleText As String = ""
    Friend WithEvents lblFilesize As New Label
    Friend WithEvents lblBytesDownloaded As New Label
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Font = New Font("Arial", 8.25!)
        Me.ClientSize = New Size(384, 150)
        AddCaption("Saving to:", 12)
        txtFilePath.ReadOnly = True
        ' Not a tab stop, so the window takes focus without a text caret: Mono keeps one caret
        ' for all threads, and this window runs on the download's thread.
        txtFilePath.TabStop = False
        txtFilePath.SetBounds(84, 10, 288, 20)
        AddCaption("File size:", 40)
        lblFilesize.SetBounds(84, 40, 288, 16)
        AddCaption("Downloaded:", 62)
        lblBytesDownloaded.SetBounds(84, 62, 288, 16)
        pb1.SetBounds(12, 88, 310, 20)
        lblPercent.SetBounds(328, 91, 44, 16)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(297, 118, 75, 23)
        Me.Controls.AddRange(New Control() {txtFilePath, lblFilesize, lblBytesDownloaded, pb1, lblPercent, btnCancel})
    End Sub

    Private Sub AddCaption(ByVal caption As String, ByVal top As Integer)
        Dim lbl As New Label
        lbl.Text = caption
        lbl.SetBounds(12, top, 70, 16)
        Me.Controls.Add(lbl)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' PodcastSaver tests this flag before each read and stops the download.
        StopSaving = True
        Me.Close()
    End Sub

    Private Sub frmDownloading_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' PodcastSaver added this window under its Tag as a string key. CStr keeps Remove from
        ' taking the number as a position.
        Globals.MainForm.DownloadFormsCollection.Remove(CStr(Me.Tag))
    End Sub

End Class
