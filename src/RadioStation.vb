''' <summary>
''' Holds one radio stream as a URL, title and comment, serializable so it can be saved within
''' RadioStationList. ToString shows the title, or the URL when the title is blank, which is what a
''' listbox displays. PlayStation opens a new frmPlayingRadioStation as an MDI child of
''' Globals.MainForm. It passes the URL as FileName, empty display text and IsLocalFile False, and
''' uses the station title as the window caption. Errors from either step are shown as warnings and
''' not rethrown.
''' </summary>
<Serializable()> Public Class RadioStation

    Sub New()
        MyBase.New()
    End Sub

    Private _url As String = ""
    Private _title As String = ""
    Private _comment As String = ""

    Friend Property Url() As String
        Get
            Return _url
        End Get
        Set(ByVal Value As String)
            _url = Value
        End Set
    End Property

    Friend Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = Value
        End Set
    End Property

    Friend Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal Value As String)
            _comment = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        If Title <> "" Then
            Return Title
        Else
            Return Url
        End If
    End Function

    Friend Sub PlayStation()
        Try
            PlayAudioFile(_url, "", False)
        Catch ex As Exception
            MessageBox.Show("Unable to connect to Radio Station at " & _url & _
            ":" & vbCrLf & vbCrLf & ex.ToString, "Unable to connect", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Friend Sub PlayAudioFile(ByVal filename As String, _
    Optional ByVal DisplayText As String = "", Optional ByVal islocalfile As Boolean = False)

        Try

            Dim sp As frmPlayingRadioStation = New frmPlayingRadioStation
            sp.MdiParent = Globals.MainForm
            sp.Text = Me._title
            sp.IsLocalFile = islocalfile

            sp.FileName = filename
            sp.DisplayText = DisplayText
            sp.Show()
            sp.Refresh()

        Catch ex As Exception
            MessageBox.Show("Error in 'Play Internet Radio Station':" & vbCrLf & vbCrLf & ex.ToString, "Audio error", _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
