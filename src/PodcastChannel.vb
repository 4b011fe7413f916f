' Reads an RSS feed into a channel object. The channel title, description, build date, link and
' generator go into properties, and each item whose enclosure URL starts with "http" becomes a
' Podcast added to the channel's PodcastList. The file-or-URL overloads load an XmlDocument with
' no resolver, store the source in _rssfilename, and pass the document to the XmlDocument
' overloads, so the parameterless overloads reuse the last source. Podcast holds one episode's
' enclosure data and takes its file name from the URL. It can open the file, play it through
' Windows Media Player, or download it either inline or through a PodcastSaver whose byte counts
' it raises again.
Option Strict On
Option Explicit On 

Imports System.Diagnostics

''' <summary>
''' Marked Serializable, so every field it holds, including the PodcastList, must itself be
''' serializable for a channel to be saved.
''' </summary>
<Serializable()> Public Class PodcastChannel
#Region "Member variables"
    Private _channel_description As String = ""
    Private _channel_title As String = ""
    Private _channel_lastbuilddate As String = ""
    Private _channel_link As String = ""
    Private _channel_generator As String = ""
    Private _rssversion As String = ""
    ''' <summary>
    ''' Starts as an empty list, so AddPodcast and PodcastArrayList have an object to work on before
    ''' any feed is read.
    ''' </summary>
    Private _podcastlist As New PodcastList
    Private _rssfilename As String = ""

#End Region

#Region "Properties"
    Public Property RssFilename() As String
        Get
            Return _rssfilename
        End Get
        Set(ByVal Value As String)
            _rssfilename = Value
        End Set
    End Property
    Public Property RssVersion() As String
        Get
            Return _rssversion
        End Get
        Set(ByVal Value As String)
            _rssversion = Value
        End Set
    End Property

    Public Property ChannelDescription() As String
        Get
            Return _channel_description
        End Get
        Set(ByVal Value As String)
            ' The description passes through CleanUp before it is stored, so the getter may return
            ' different text from what was set.
            _channel_description = CleanUp(Value)
        End Set
    End Property

    Public Property ChannelTitle() As String
        Get
            Return _channel_title
        End Get
        Set(ByVal Value As String)
            _channel_title = Value
        End Set
    End Property
    Public Property ChannelLastBuildDate() As String
        Get
            Return _channel_lastbuilddate
        End Get
        Set(ByVal Value As String)
            _channel_lastbuilddate = Value
        End Set
    End Property
    Public Property ChannelLink() As String
        Get
            Return _channel_link
        End Get
        Set(ByVal Value As String)
            _channel_link = Value
        End Set
    End Property
    Public Property ChannelGenerator() As String
        Get
            Return _channel_generator
        End Get
        Set(ByVal Value As String)
            _channel_generator = Value
        End Set
    End Property


    Public ReadOnly Property PodcastArrayList() As ArrayList
        Get
            Return _podcastlist.List
        End Get
    End Property
    Public ReadOnly Property PodcastList() As PodcastList
        Get
            Return _podcastlist
        End Get
    End Property

    Public Sub AddPodcast(ByVal sfi As Podcast)
        _podcastlist.Add(sfi)
    End Sub

    Public Function FetchPodcast(ByVal index As Integer) As Podcast
        Return _podcastlist.GetPodcast(index)
    End Function
    ''' <summary>
    ''' AudioFileList and PodcastList return the same object. Setting AudioFileList replaces it, so
    ''' a reference taken earlier from PodcastList still points at the old list.
    ''' </summary>
    Public Property AudioFileList() As PodcastList
        Get
            Return _podcastlist
        End Get
        Set(ByVal Value As PodcastList)
            _podcastlist = Value
        End Set
    End Property
#End Region '------------------------------------------------------------------------------------------------

#Region "Udf"
    Public Function GetRssVersion(ByVal Filename As String) As String
        Dim xmldoc As New Xml.XmlDocument
        ' With XmlResolver set to Nothing, external DTDs and entities are not resolved while
        ' loading. Unlike the channel and item loaders, this overload does not catch load errors.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(Filename)
        Return GetRssVersion(xmldoc)
    End Function

    ''' <summary>
    ''' Uses the source last stored in _rssfilename, either through RssFilename or by a successful
    ''' loading overload.
    ''' </summary>
    Public Function GetRssVersion() As String
        Return GetRssVersion(_rssfilename)
    End Function

    Public Function GetRssVersion(ByVal xmldoc As Xml.XmlDocument) As String
        Dim s As String = ""
        Dim nodes As Xml.XmlNodeList
        Dim Atr As Xml.XmlAttribute
        nodes = xmldoc.GetElementsByTagName("rss")
        ' Only the first rss element is examined; for example, an rss element with version="2.0"
        ' gives "2.0". If there is no rss element or no version attribute, the previous
        ' _rssversion is returned unchanged.
        If nodes.Count > 0 AndAlso nodes.Item(0).Attributes.Count > 0 Then
            For Each Atr In nodes.Item(0).Attributes
                If Atr.Name = "version" Then
                    _rssversion = Atr.Value
                    Exit For
                End If
            Next
        End If
        Return _rssversion
    End Function
    Public Sub GetRssChannelData()
        GetRssChannelData(_rssfilename)
    End Sub

    Public Sub GetRssChannelData(ByVal Url As String)
        Try
            Dim xmldoc As New Xml.XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(Url)
            ' The source is stored only after Load succeeds, so a failed load keeps the previous
            ' source for the parameterless overloads.
            _rssfilename = Url
            GetRssChannelData(xmldoc)
        Catch ex As Exception
            MessageBox.Show("Error in 'GetRssChannelData(Filename)'" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each value comes from the first matching element anywhere in the document. InnerXml keeps
    ''' markup and entity escapes as written in the feed. The link alone is read as text, so an
    ''' escaped ampersand in its query string opens as a plain ampersand. A missing element leaves
    ''' the old value in place, and an error partway through keeps the fields already set.
    ''' </summary>
    Public Sub GetRssChannelData(ByVal xmlDoc As Xml.XmlDocument)
        Try
            Dim xnodeItem As Xml.XmlNode
            Dim x As String = "//channel/title"
            xnodeItem = xmlDoc.SelectSingleNode(x)
            If Not xnodeItem Is Nothing Then
                ' The title is stored as given, while the description below also goes through
                ' CleanUp in its setter.
                ChannelTitle = xnodeItem.InnerXml
            End If

            x = "//channel/description"
            xnodeItem = xmlDoc.SelectSingleNode(x)
            If Not xnodeItem Is Nothing Then
                ChannelDescription = xnodeItem.InnerXml
            End If

            x = "//channel/lastBuildDate"
            xnodeItem = xmlDoc.SelectSingleNode(x)
            If Not xnodeItem Is Nothing Then
                ChannelLastBuildDate = xnodeItem.InnerXml
            End If

            x = "//channel/link"
            xnodeItem = xmlDoc.SelectSingleNode(x)
            If Not xnodeItem Is Nothing Then
                ChannelLink = xnodeItem.InnerText
            End If

            x = "//channel/generator"
            xnodeItem = xmlDoc.SelectSingleNode(x)
            If Not xnodeItem Is Nothing Then
                ChannelGenerator = xnodeItem.InnerXml
            End If

        Catch ex As Exception
            MessageBox.Show("Error in 'GetRSSChannelData(xmldocument)'" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Items are appended, not replaced, so reading the same feed twice adds each podcast twice.
    ''' </summary>
    Public Sub GetRssItems()
        GetRssItems(_rssfilename)
    End Sub

    Public Sub GetRssItems(ByVal Filename As String)
        Try
            Dim xmldoc As New Xml.XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(Filename)
            ' As with the channel data, the source is stored only after a successful load.
            _rssfilename = Filename
            GetRssItems(xmldoc)
        Catch ex As Exception
            MessageBox.Show("Error in 'GetRssItems(Filename)'" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub
    Public Sub GetRssItems(ByVal XMLDoc As Xml.XmlDocument)
        Try

            Dim nodelist As Xml.XmlNodeList
            ' The leading // matches item elements at any depth, not only those directly under a
            ' channel.
            Dim x As String = "//item"
            nodelist = XMLDoc.SelectNodes(x)

            '-------------
            'For each item node (podcast)...
            '-------------
            Dim xnode As Xml.XmlNode
            Dim nodelist0 As Xml.XmlNodeList
            Dim p As Podcast
            Dim url_test As String
            For Each xnode In nodelist
                ' A new Podcast is made for each item, and its constructor also creates that
                ' podcast's PodcastDownloadInfo.
                p = New Podcast
                nodelist0 = xnode.ChildNodes
                ' Clearing Url first means an item without an enclosure fails the http test below
                ' and is dropped.
                p.Url = ""
                '-------------------
                'For each item in each item node
                '-------------------
                Dim parameter As Xml.XmlNode
                Dim att As Xml.XmlAttribute
                For Each parameter In nodelist0
                    ' Child names are matched case-sensitively, so pubDate is read but pubdate is
                    ' not. Enclosure attribute names are lowercased before matching. Other
                    ' children, such as title, are ignored.
                    Select Case parameter.Name
                        Case "description"
                            p.Description = parameter.InnerXml
                        Case "pubDate"
                            p.PubDate = parameter.InnerXml
                        Case "guid"
                            p.Guid = parameter.InnerXml
                        ' If an item has several enclosures, each one overwrites the previous
                        ' values, so the last one wins.
                        Case "enclosure"
                            '----------------
                            'Attributes of enclosure
                            '----------------
                            For Each att In parameter.Attributes
                                Select Case att.Name.ToLower
                                    Case "url"
                                        ' Setting Url also recomputes FileName from the text after
                                        ' the last slash.
                                        p.Url = att.Value
                                    Case "type"
                                        p.Type = att.Value
                                    Case "length"
                                        p.Length = att.Value
                                End Select
                            Next
                    End Select
                Next

                '---------------
                'Test the string to see if its a URL
                '---------------
                url_test = ""
                If p.Url.Length >= 5 Then
                    url_test = p.Url.Substring(0, 4)
                    If url_test.ToLower = "http" Then
                        AddPodcast(p)
                    End If
                End If

            Next

        Catch ex As Exception
            ' An error partway through keeps the podcasts already added to the list.
            MessageBox.Show("Error in 'GetRssItems(xmlDoc)'" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub ExecuteFile(ByVal filepath As String)
        mdlUsefulFunctions.ExecuteFile(filepath)
    End Sub

    Private Shared Function IsWebUrl(ByVal value As String) As Boolean
        Dim parsed As Uri = Nothing
        Return Uri.TryCreate(value.Trim, UriKind.Absolute, parsed) AndAlso _
            (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Opens the channel link through mdlUsefulFunctions.ExecuteFile only when it is a web URL, and
    ''' returns that link. Otherwise it returns an empty string without opening anything.
    ''' </summary>
    Friend Function VisitWebsite() As String
        Try
            If (Me.ChannelLink.Length > 0) AndAlso IsWebUrl(Me.ChannelLink) Then
                ExecuteFile(Me.ChannelLink)
                Return ChannelLink
            End If
            Return ""
        Catch ex As Exception
            MessageBox.Show("Error in 'VisitWebsite'" & vbCrLf & vbCrLf & ex.ToString)
        End Try

    End Function
#End Region

End Class

''' <summary>
''' Holds one feed item's enclosure data together with the objects used to download it.
''' </summary>
<Serializable()> Public Class Podcast
#Region "Structure"
    Public Structure SoundFileInfo
        ' not implemented
        Friend url As String
        Friend type As String
        Friend length As String
        Friend description As String
        Friend pubDate As String
        Friend guid As String
        Friend isPerm As String
    End Structure
#End Region

#Region "Member variables"
    Private _url As String = ""
    Private _filename As String = ""
    Private _feedtitle As String = ""
    ''' <summary>
    ''' Has no initializer, so it stays DateTime.MinValue until it is set.
    ''' </summary>
    Private _lastdownloadtime As DateTime
    Private _type As String = ""
    Private _length As String = ""
    Private _description As String = ""
    Private _pubDate As String = ""
    Private _guid As String = ""
    Private _isperm As String = ""
    Private _localfilepath As String = ""

    ''' <summary>
    ''' WithEvents links Podcastsaver_bytesRead to whichever PodcastSaver is currently assigned.
    ''' Assigning a new saver moves the handler off the previous one.
    ''' </summary>
    Friend WithEvents Ps As PodcastSaver
    Friend DownloadInfo As PodcastDownloadInfo
#End Region

#Region "Events"
    Friend Event BytesRead(ByVal BytesRead As Long)

#End Region

#Region "Construct/dispose"
    Public Sub New()
        ' DownloadInfo is created with a reference back to this Podcast.
        DownloadInfo = New PodcastDownloadInfo(Me)
    End Sub
#End Region

#Region "Properties"
    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            _type = Value
        End Set
    End Property
    ''' <summary>
    ''' The length is kept as the raw attribute text and is not parsed as a number.
    ''' </summary>
    Public Property Length() As String
        Get
            Return _length
        End Get
        Set(ByVal Value As String)
            _length = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = CleanUp(Value)
        End Set
    End Property
    Public Property PubDate() As String
        Get
            Return _pubDate
        End Get
        Set(ByVal Value As String)
            _pubDate = Value
        End Set
    End Property
    Public Property Guid() As String
        Get
            Return _guid
        End Get
        Set(ByVal Value As String)
            _guid = Value
        End Set
    End Property
    Public Property IsPerm() As String
        Get
            Return _isperm
        End Get
        Set(ByVal Value As String)
            _isperm = Value
        End Set
    End Property
    Public Property Url() As String
        Get
            Return _url
        End Get
        Set(ByVal Value As String)
            _url = Value
            ' Each change of Url recomputes the cached file name, which is why FileName needs no
            ' setter.
            _filename = GetFileName()
        End Set
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return _filename
        End Get
    End Property
    ''' <summary>
    ''' Returns the text after the last slash; for example, "x/shows/ep1.mp3" gives "ep1.mp3". With
    ''' no slash, LastIndexOf gives -1 and the whole URL is returned. A URL ending in a slash gives
    ''' an empty name.
    ''' </summary>
    Private Function GetFileName() As String
        Try
            If Url.Length > 0 Then
                Dim index As Integer = Url.LastIndexOf("/")
                Dim tail As String = Url.Substring(index + 1)
                Return tail
            End If
        Catch ex As Exception
            MsgBox("URL String is: " & Url & vbCrLf & vbCrLf & ex.ToString)
        End Try

    End Function
    Public Property LocalFilePath() As String
        Get
            Return _localfilepath
        End Get
        Set(ByVal Value As String)
            _localfilepath = Value
        End Set
    End Property

    Public Property FeedTitle() As String
        Get
            Return _feedtitle
        End Get
        Set(ByVal Value As String)
            _feedtitle = Value
        End Set
    End Property
    Public Property LastDownloadTime() As DateTime
        Get
            Return _lastdownloadtime
        End Get
        Set(ByVal Value As DateTime)
            _lastdownloadtime = Value
        End Set
    End Property
#End Region

#Region "Udf"
    Private Shared Function IsWebUrl(ByVal value As String) As Boolean
        Dim parsed As Uri = Nothing
        Return Uri.TryCreate(value.Trim, UriKind.Absolute, parsed) AndAlso _
            (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Passes the URL to Process.Start only for http or https, so the system's handler for web
    ''' links opens it. Any other value does nothing.
    ''' </summary>
    Public Sub PlayPodcast()
        If IsWebUrl(Url) Then
            Process.Start(Url)
        End If
    End Sub
    Public Sub PlayPodcastWithWmp()
        Try
            ' Creates a new Windows Media Player object on each call; setting URL and then calling
            ' play starts the stream.
            Dim myplayer As WMPLib.WindowsMediaPlayer = New WMPLib.WindowsMediaPlayerClass
            myplayer.URL = Url
            myplayer.controls.play()
        Catch ex As Exception
            MessageBox.Show("Error in 'PlayPodcastWithWmp':" & vbCrLf & vbCrLf & ex.ToString, "Media Player Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ExecuteFile(ByVal filepath As String)
        If filepath.Trim.Length > 0 Then
            Process.Start(filepath)
        End If
    End Sub

    ''' <summary>
    ''' Passes on the saver's running count unchanged, so listeners on this Podcast see the same
    ''' figure PodcastSaver reports.
    ''' </summary>
    Public Sub Podcastsaver_bytesRead(ByVal count As Long) Handles Ps.BytesRead
        RaiseEvent BytesRead(count)
    End Sub

    Public Sub Download_threaded(ByVal FilePath As String, Optional ByVal Quietmode As Boolean = False)
        ' The saver receives this Podcast and the quiet-mode flag, and replaces any saver from an
        ' earlier call.
        Ps = New PodcastSaver(FilePath, Me, Quietmode)
        Ps.Start()
    End Sub
    Public Sub Download(ByVal filePath As String)
        Dim instream As System.IO.Stream = Nothing
        Dim outstream As System.IO.Stream = Nothing
        Try
            Dim req As System.Net.WebRequest
            req = System.Net.WebRequest.Create(Url)
            Dim resp As System.Net.WebResponse = req.GetResponse()
            instream = resp.GetResponseStream()
            outstream = System.IO.File.Create(filePath)

            ' Reads up to 1024 bytes at a time and raises BytesRead with the running total after
            ' each read. If each read fills the buffer, a 2500-byte file raises 1024, 2048, 2500,
            ' then 2500 again for the final zero-byte read.
            Dim inbuf(1023) As Byte
            Dim bytesread As Integer
            Dim totalbytesread As Long = 0
            Do
                ' Read from the input stream
                If Globals.StopSaving Then Exit Do
                bytesread = instream.Read(inbuf, 0, inbuf.Length)

                ' Write to the output stream
                outstream.Write(inbuf, 0, bytesread)
                totalbytesread += bytesread
                ' raise bytesread event
                RaiseEvent BytesRead(totalbytesread)
            Loop While (bytesread > 0)

            ' Closed before the message box so the file is complete while the user reads it. The
            ' Finally block closes the streams again, which streams allow.
            instream.Close()
            outstream.Close()
            Dim p As String = ""
            If Globals.StopSaving = True Then
                Globals.StopSaving = False
                p = "Download of file '" & FileName & "' stopped by user."
            Else
                p = "Download of file '" & FileName & "' is complete."
            End If
            p = p & vbCrLf & vbCrLf
            MessageBox.Show(p & "Total bytes downloaded=" & CStr(totalbytesread), "File download", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error in Download Podcast: " & vbCrLf & vbCrLf & ex.ToString)
        Finally
            If Not instream Is Nothing Then instream.Close()
            If Not outstream Is Nothing Then outstream.Close()
        End Try
    End Sub

    Public Overrides Function ToString() As String
        ' In VB, a FileName of Nothing also compares equal to "", so a podcast with no URL shows
        ' the placeholder text.
        Dim temp As String = FileName
        If temp = "" Then
            temp = "Podcast URL not provided."
        End If
        Return temp
    End Function


#End Region

End Class
