' Downloads one podcast's Url to FilePath as a background task, copying the response stream into a
' file in 1024-byte chunks and raising BytesRead with the running total after each chunk. The
' constructors choose the path: the form overload sets CalledFromForm and the copy runs without
' touching any window, while the other overload runs either Download, which creates and updates
' its own frmDownloading, or DownloadQuietly. Each copy loop checks StopSaving before every read,
' so setting it ends the copy. DownloadEnded passes the base TaskComplete on as DownloadDone.
' Option Strict Off lets numbers be assigned to strings and to Text properties implicitly.
Option Strict OFF
Option Explicit ON

Public Class PodcastSaver
    Inherits ThreadWrapperBase

    Friend Event BytesRead(ByVal NumberOfBytes As Long)
    Friend Event DownloadDone()

    ''' <summary>
    ''' Shared across all instances and threads; Interlocked.Increment in Download gives each window
    ''' a distinct Tag, so the third windowed download gets 3.
    ''' </summary>
    Friend Shared Counter As Integer
    Friend FilePath As String
    Friend Downloading As frmDownloading

    ''' <summary>
    ''' Running byte total for the current download; each path resets it to 0 before its loop and
    ''' passes it to BytesRead.
    ''' </summary>
    Private count As Long = 0
    Friend Podcast As Podcast

    ''' <summary>
    ''' Summary built after the windowed and form paths finish, made up of a status line, the time
    ''' taken and the size; the quiet path sets it to an empty string.
    ''' </summary>
    Private _msg As String = ""
    Private QuietMode As Boolean = False
    Private CalledFromForm As Boolean = False
    ''' <summary>
    ''' Set only by DownloadCalledFromForm, as the time from just before the first read to the end
    ''' of the loop.
    ''' </summary>
    Friend DownloadTime As TimeSpan


    ''' <summary>
    ''' qmode True selects DownloadQuietly; False or omitted selects the windowed Download.
    ''' </summary>
    Public Sub New(ByVal fp As String, ByVal p As Podcast, Optional ByVal qmode As Boolean = False)
        FilePath = fp
        Me.Podcast = p
        QuietMode = qmode
    End Sub


    ''' <summary>
    ''' The window passed in is stored, but DownloadCalledFromForm does not update it; progress
    ''' reaches the caller only through BytesRead.
    ''' </summary>
    Public Sub New(ByVal fp As String, ByVal p As Podcast, ByVal df As frmDownloading)
        CalledFromForm = True
        Downloading = df

        FilePath = fp
        Me.Podcast = p
    End Sub


    ''' <summary>
    ''' An exception escaping any of the three paths is caught and dropped here, so DoTask itself
    ''' does not throw.
    ''' </summary>
    Protected Overrides Sub DoTask()
        Try
            If CalledFromForm Then
                DownloadCalledFromForm()
            Else
                If Not QuietMode Then Download() Else DownloadQuietly()
            End If
        Catch ex As Exception
        End Try
    End Sub


    Public Sub DownloadQuietly()
        Dim sr As System.IO.Stream = Nothing
        Dim f As System.IO.Stream = Nothing
        Try
            Dim Buffer() As Byte
            Dim BytesRead%
            Dim TotalLength&
            Dim PercentDone%
            Dim downloadstarttime As Date
            ' Length is compared to an empty string and otherwise converted to a Long; empty means
            ' the size is unknown, so no percentage is computed.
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
            Buffer = New Byte(1023) {}
            count = 0
            PercentDone = -1
            downloadstarttime = Now
            ' Read returns 0 at the end of the stream; that last pass writes nothing and ends the
            ' loop, so the final BytesRead event repeats the full total.
            Do
                If StopSaving Then Exit Do

                BytesRead = sr.Read(Buffer, 0, Buffer.Length)
                f.Write(Buffer, 0, BytesRead)
                count += BytesRead

                If TotalLength > 0 Then
                    ' Floating-point division, then rounding to an Int32: 1,250,000 of 5,000,000
                    ' bytes gives 25. This path does not cap the value at 100.
                    PercentDone = CType(100 * count / Me.Podcast.Length, Int32)
                End If

                RaiseEvent BytesRead(count)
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
            ' Cleared first so that a stop request left over from an earlier run does not end this
            ' one before the first read.
            StopSaving = False

            Downloading = New frmDownloading
            Downloading.Tag = Threading.Interlocked.Increment(Counter)
            ' Collection keys are strings, so the Tag is converted. Add throws if the key is
            ' already present.
            Globals.MainForm.DownloadFormsCollection.Add(Downloading, Downloading.Tag)

            Downloading.TopMost = True
            Downloading.lblPercent.Visible = True
            Downloading.pb1.Visible = True
            Downloading.txtFilePath.Text = Me.FilePath

            Downloading.Text = "Downloading: " & Me.Podcast.FileName
            Downloading.TitleText = Me.Podcast.FileName
            Dim TotalLength As Long

            ' An empty Length hides the progress bar and the percent label, and the size label
            ' shows ConvertBytes(0).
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
                ' Messages are processed before the stop check, so a Cancel click on the window
                ' can set StopSaving in time for this pass.
                Application.DoEvents()
                If StopSaving Then Exit Do 'If StopSaving is true, the user has clicked the "Cancel Downloading" button on the frmDownloading form.

                ' A failed read or write shows a message and ends the loop.
                Try
                    BytesRead = sr.Read(Buffer, 0, Buffer.Length)
                    f.Write(Buffer, 0, BytesRead)
                    count += BytesRead
                    Downloading.lblBytesDownloaded.Text = count
                    ' The title shows the percentage from the previous pass, because PercentDone
                    ' is recomputed below; on the first pass it shows 0.
                    Downloading.Text = Me.Podcast.FileName & " " & PercentDone & "%"
                    Downloading.lblBytesDownloaded.Refresh()
                Catch ex As Exception
                    MessageBox.Show("Error reading stream in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
                    BytesRead = 0
                End Try

                If TotalLength > 0 Then
                    ' Math.Min keeps the bar at or below 100 if more bytes arrive than Length
                    ' states: 6,000 bytes of a stated 5,000 gives 120, which is shown as 100.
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

            downloadendtime = Now

            Dim dtime As TimeSpan = downloadendtime.Subtract(downloadstarttime)
            ' The stop request is cleared once used and the message records that the user stopped
            ' the download.
            If StopSaving Then
                StopSaving = False
                Me._msg = "Download of file '" & FilePath & "' stopped by user."
            Else
                Me._msg = "Download of file '" & FilePath & "' is complete."
            End If

            Dim dummy As String = ""

            Dim durationmsg As String = ""
            Dim hrs As String = ""
            ' Hours appear only when non-zero, and minutes and seconds are zero-padded: 1 h 5 m 7
            ' s gives 1:05:07, and 45 s gives 00:45. Only these three components are used.
            If dtime.Hours > 0 Then hrs = dtime.Hours & ":"
            Dim mins As String = dtime.Minutes
            If dtime.Minutes < 10 Then mins = "0" & mins
            Dim secs As String = dtime.Seconds
            If dtime.Seconds < 10 Then secs = "0" & secs
            durationmsg = hrs & mins & ":" & secs
            dummy = "Downloading time: " & durationmsg

            Me._msg = Me._msg & vbCrLf & vbCrLf & dummy

            Me._msg &= vbCrLf & vbCrLf

            ' The finished text reads: status line, blank line, "Downloading time: 00:45", blank
            ' line, then ConvertBytes(count) followed by " downloaded."
            Me._msg &= ConvertBytes(count) & " downloaded."

        Catch ex2 As System.ObjectDisposedException
            MessageBox.Show("Object Disposing Error in Download Podcast: " & vbCrLf & vbCrLf & ex2.ToString)
        Catch ex As Exception
            MessageBox.Show("Error in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
        Finally
            If Not sr Is Nothing Then sr.Close()
            If Not f Is Nothing Then f.Close()
            ' The window belongs to this thread: without a message loop here it no longer repaints
            ' or takes a click once the download ends or fails. The loop ends when the user closes it.
            If Not Downloading Is Nothing AndAlso Downloading.Visible Then Application.Run(Downloading)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the stream with no window updates, no message pumping and no Length check; the
    ''' elapsed time stays readable in DownloadTime after the call.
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
