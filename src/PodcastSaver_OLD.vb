' Downloads a podcast's Url to FilePath as a background task in 1024-byte chunks, raising
' BytesRead with the running byte total after each chunk. DoTask picks the path from the
' constructor flags: the form overload runs DownloadCalledFromForm, and otherwise qmode chooses
' DownloadQuietly or the windowed Download. Download builds and updates its own frmDownloading and
' closes it when the copy ends or fails. Every loop checks StopSaving before each read, and
' DownloadEnded turns the base TaskComplete into DownloadDone. Option Strict Off permits implicit
' number-to-string assignments, such as setting label Text from count.
Option Strict Off

Friend Class PodcastSaver_OLD
    Inherits ThreadWrapperBase

    Friend Event BytesRead(ByVal NumberOfBytes As Long)
    Friend Event DownloadDone()

    Friend FilePath As String
    Friend Downloading As frmDownloading

    ''' <summary>
    ''' Running byte total for the current download; it is reset to 0 before each loop and passed to
    ''' BytesRead.
    ''' </summary>
    Private count As Long = 0
    Friend Podcast As Podcast

    ''' <summary>
    ''' Summary text of status, elapsed time and size, built after the windowed and form paths; the
    ''' quiet path sets it to an empty string.
    ''' </summary>
    Private _msg As String = ""
    Private QuietMode As Boolean = False
    Private CalledFromForm As Boolean = False
    ''' <summary>
    ''' Written only by DownloadCalledFromForm, from just before the first read to the end of the
    ''' loop.
    ''' </summary>
    Friend DownloadTime As TimeSpan


    ''' <summary>
    ''' qmode True selects DownloadQuietly, and False selects the windowed Download.
    ''' </summary>
    Public Sub New(ByVal fp As String, ByVal p As Podcast, ByVal qmode As Boolean)
        FilePath = fp
        Me.Podcast = p
        QuietMode = qmode
    End Sub


    Public Sub New(ByVal fp As String, ByVal p As Podcast, ByVal df As frmDownloading)
        CalledFromForm = True
        Downloading = df

        FilePath = fp
        Me.Podcast = p
    End Sub


    ''' <summary>
    ''' There is no handler here; each path has its own Try block, so a failure shows a message
    ''' inside that path.
    ''' </summary>
    Protected Overrides Sub DoTask()
        If CalledFromForm Then
            DownloadCalledFromForm()
        Else
            If Not QuietMode Then Download() Else DownloadQuietly()
        End If
    End Sub


    Public Sub DownloadQuietly()
        ' Any failure ends this method with a message and no summary.
        Dim sr As System.IO.Stream = Nothing
        Dim f As System.IO.Stream = Nothing
        Try
            Dim Buffer() As Byte
            Dim BytesRead%
            Dim TotalLength&
            Dim PercentDone%
            Dim downloadstarttime As Date
            ' Empty Length means the size is unknown; otherwise the value is converted to a Long
            ' and used for the percentage.
            If Me.Podcast.Length = "" Then
                TotalLength = 0
            Else
                TotalLength = Me.Podcast.Length
            End If
            Dim wr As System.Net.WebRequest = System.Net.WebRequest.Create(Me.Podcast.Url)
            Dim tmpResp As System.Net.WebResponse = wr.GetResponse
            sr = tmpResp.GetResponseStream
            Dim Fil As New System.IO.FileInfo(FilePath)
            If Fil.Exists Then Fil.Delete()
            f = System.IO.File.Create(FilePath)
            ' Read may return fewer than 1024 bytes, so only BytesRead bytes are written and
            ' counted; a return of 0 at the end of the stream ends the loop.
            Buffer = New Byte(1023) {}
            count = 0
            PercentDone = -1
            downloadstarttime = Now
            Do
                If StopSaving Then Exit Do

                BytesRead = sr.Read(Buffer, 0, Buffer.Length)
                f.Write(Buffer, 0, BytesRead)
                count += BytesRead

                If TotalLength > 0 Then
                    ' For example, 1,250,000 of 5,000,000 bytes gives 25; the result is not capped
                    ' at 100 here.
                    PercentDone = CType(100 * count / Me.Podcast.Length, Int32)
                End If

                RaiseEvent BytesRead(count)
                ' Window messages are processed after each chunk's event is raised.
                Application.DoEvents()

            Loop While BytesRead > 0

            Dim downloadendtime As Date
            downloadendtime = Now

            Dim dtime As TimeSpan = downloadendtime.Subtract(downloadstarttime)

            Me._msg = ""

        Catch ex As Exception
            MessageBox.Show("Error in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
        Finally
            If Not sr Is Nothing Then sr.Close()
            If Not f Is Nothing Then f.Close()
        End Try
    End Sub


    Public Sub Download()
        Dim sr As System.IO.Stream = Nothing
        Dim f As System.IO.Stream = Nothing
        Try
            ' A fresh window is made on each call and replaces whatever the Downloading field
            ' held.
            Downloading = New frmDownloading
            Downloading.TopMost = True
            Downloading.lblPercent.Visible = True
            Downloading.pb1.Visible = True
            Downloading.txtFilePath.Text = Me.FilePath

            Downloading.Text = "Downloading: " & Me.Podcast.FileName
            Downloading.TitleText = Me.Podcast.FileName
            Dim TotalLength As Long

            ' An empty Length hides the bar and the percent label, and the size label shows
            ' ConvertBytes(0).
            If Me.Podcast.Length = "" Then
                TotalLength = 0
                Downloading.lblPercent.Visible = False
                Downloading.pb1.Visible = False
            Else
                TotalLength = Me.Podcast.Length
            End If

            Downloading.lblFilesize.Text = ConvertBytes(TotalLength)
            Downloading.Show()
            Downloading.Refresh()

            'Lets start the download by 
            'getting the web response from
            'the web server and getting
            'that as a stream
            Dim wr As System.Net.WebRequest = System.Net.WebRequest.Create(Me.Podcast.Url)
            Dim tmpResp As System.Net.WebResponse = wr.GetResponse
            sr = tmpResp.GetResponseStream

            'We need a file stream to save the 
            'download to
            f = System.IO.File.Create(FilePath)

            'This chunk of code initializes the 
            'buffer, counts, etc.
            Dim Buffer(1023) As Byte
            Dim BytesRead As Int32
            count = 0
            Dim PercentDone As Int32
            Dim downloadstarttime As DateTime
            Dim downloadendtime As DateTime

            downloadstarttime = Now

            Do
                If StopSaving Then Exit Do 'If StopSaving is true, the user has clicked the "Cancel Downloading" button on the frmDownloading form.

                BytesRead = sr.Read(Buffer, 0, Buffer.Length)
                f.Write(Buffer, 0, BytesRead)
                count += BytesRead
                Downloading.lblBytesDownloaded.Text = count
                ' The title uses the percentage from the previous pass, since PercentDone is
                ' updated below; on the first pass it shows 0.
                Downloading.Text = Me.Podcast.FileName & " " & PercentDone & "%"

                Downloading.lblBytesDownloaded.Refresh()

                If TotalLength > 0 Then
                    ' Capped by Math.Min so the bar never goes past 100: 6,000 bytes of a stated
                    ' 5,000 gives 120, which is shown as 100.
                    PercentDone = Math.Min(CType(100 * count / Me.Podcast.Length, Int32), 100)

                    Downloading.pb1.Value = PercentDone
                    Downloading.pb1.Refresh()

                    Downloading.lblPercent.Text = PercentDone & "%"
                Else
                    Downloading.lblPercent.Text = "unknown"
                End If

                Downloading.lblPercent.Refresh()
                RaiseEvent BytesRead(count)
            Loop While BytesRead > 0

            ' The window closes on a normal end or a stop; the Catch block closes it on failure.
            Downloading.Close()
            downloadendtime = Now

            Dim dtime As TimeSpan = downloadendtime.Subtract(downloadstarttime)
            ' The stop request is cleared once used so the next run on this instance can read past
            ' the first chunk.
            If StopSaving Then
                StopSaving = False
                Me._msg = "Download of file '" & FilePath & "' stopped by user."
            Else
                Me._msg = "Download of file '" & FilePath & "' is complete."
            End If

            Dim dummy As String = ""

            Dim durationmsg As String = ""
            Dim hrs As String = ""
            ' Hours show only when non-zero, and minutes and seconds are zero-padded: 1 h 5 m 7 s
            ' gives 1:05:07, and 45 s gives 00:45.
            If dtime.Hours > 0 Then hrs = dtime.Hours & ":"
            Dim mins As String = dtime.Minutes
            If dtime.Minutes < 10 Then mins = "0" & mins
            Dim secs As String = dtime.Seconds
            If dtime.Seconds < 10 Then secs = "0" & secs
            durationmsg = hrs & mins & ":" & secs
            dummy = "Downloading time: " & durationmsg

            Me._msg = Me._msg & vbCrLf & vbCrLf & dummy

            Me._msg &= vbCrLf & vbCrLf

            Me._msg &= ConvertBytes(count) & " downloaded."

        Catch ex As Exception
            MessageBox.Show("Error in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
            ' Closing the window here means a failed download does not leave it open; the streams
            ' are still closed in Finally.
            If Not Downloading Is Nothing Then Downloading.Close()
        Finally
            If Not sr Is Nothing Then sr.Close()
            If Not f Is Nothing Then f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the stream with no window updates and no message pumping; the elapsed time is kept in
    ''' DownloadTime for callers.
    ''' </summary>
    Public Sub DownloadCalledFromForm()
        Dim sr As System.IO.Stream = Nothing
        Dim f As System.IO.Stream = Nothing
        Try
            'Lets start the download by 
            'getting the web response from
            'the web server and getting
            'that as a stream
            Dim wr As System.Net.WebRequest = System.Net.WebRequest.Create(Me.Podcast.Url)
            Dim tmpResp As System.Net.WebResponse = wr.GetResponse
            sr = tmpResp.GetResponseStream

            'We need a file stream to save the 
            'download to
            f = System.IO.File.Create(FilePath)

            'This chunk of code initializes the 
            'buffer, counts, etc.
            Dim Buffer(1023) As Byte
            Dim BytesRead As Int32
            count = 0
            Dim downloadstarttime As DateTime
            Dim downloadendtime As DateTime

            downloadstarttime = Now

            Do
                If StopSaving Then Exit Do 'If StopSaving is true, the user has clicked the "Cancel Downloading" button on the frmDownloading form.

                BytesRead = sr.Read(Buffer, 0, Buffer.Length)
                f.Write(Buffer, 0, BytesRead)
                count += BytesRead
                RaiseEvent BytesRead(count)
            Loop While BytesRead > 0

            downloadendtime = Now

            ' Stored in the field, not a local, so the elapsed time can be read after the method
            ' returns.
            DownloadTime = downloadendtime.Subtract(downloadstarttime)
            If StopSaving Then
                StopSaving = False
                Me._msg = "Download of file '" & FilePath & "' stopped by user."
            Else
                Me._msg = "Download of file '" & FilePath & "' is complete."
            End If

            Dim dummy As String = ""

            Dim durationmsg As String = ""
            Dim hrs As String = ""
            If DownloadTime.Hours > 0 Then hrs = DownloadTime.Hours & ":"
            Dim mins As String = DownloadTime.Minutes
            If DownloadTime.Minutes < 10 Then mins = "0" & mins
            Dim secs As String = DownloadTime.Seconds
            If DownloadTime.Seconds < 10 Then secs = "0" & secs
            durationmsg = hrs & mins & ":" & secs
            dummy = "Downloading time: " & durationmsg

            Me._msg = Me._msg & vbCrLf & vbCrLf & dummy

            Me._msg &= vbCrLf & vbCrLf

            Me._msg &= ConvertBytes(count) & " downloaded."

        Catch ex As Exception
            MessageBox.Show("Error in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
        Finally
            If Not sr Is Nothing Then sr.Close()
            If Not f Is Nothing Then f.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Passes the base TaskComplete event on as DownloadDone.
    ''' </summary>
    Public Sub DownloadEnded() Handles Me.TaskComplete
        RaiseEvent DownloadDone()
    End Sub


End Class
