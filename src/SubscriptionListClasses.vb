Imports System.Xml
Imports System.Net
Imports System.Text

''' <summary>
''' Serializable list of Subscription objects; Save and Load prompt for a file when no name is
''' given.
''' </summary>
<Serializable()> Public Class SubscriptionList

    Private _list As ArrayList
    Private _filepath As String

    Sub New()
        _list = New ArrayList
    End Sub

    Public Sub Add(ByVal p As Subscription)
        _list.Add(p)
    End Sub

    Public Sub RemoveAt(ByVal i As Integer)
        _list.RemoveAt(i)
    End Sub

    Public Sub InsertPodcast(ByVal i As Integer, _
                                ByVal p As Subscription)

        _list.Insert(i, p)

    End Sub

    Public Function GetPodcast(ByVal index As Int32) As Subscription
        Return CType(_list.Item(index), Subscription)
    End Function

    Public Sub Clear()
        _list.Clear()
    End Sub

    Public Function Count() As Int32
        Return _list.Count
    End Function

    Public ReadOnly Property List() As ArrayList
        Get
            Return _list
        End Get
    End Property

    ''' <summary>
    ''' Builds one line per subscription with thirteen values, each followed by a comma, so every
    ''' line ends in a trailing comma and then CRLF. Values are joined without quoting or escaping,
    ''' and an empty filename falls back to StartupSubscriptionTextFileName.
    ''' </summary>
    Public Sub SaveDataAsText(Optional ByVal Filename As String = "")
        Dim s As String = ""
        Dim sub1 As Subscription

        For Each sub1 In _list
            s = s & sub1.Title & ","
            s = s & sub1.FeedUrl & ","
            s = s & sub1.Comment & ","
            s = s & sub1.LastDownloadTime & ","
            s = s & sub1.MaxDownloads & ","
            s = s & sub1.ScanThis & ","
            s = s & sub1.Channel.ChannelDescription & ","
            s = s & sub1.Channel.ChannelTitle & ","
            s = s & sub1.Channel.ChannelLastBuildDate & ","
            s = s & sub1.Channel.ChannelLink & ","
            s = s & sub1.Channel.ChannelGenerator & ","
            s = s & sub1.Channel.RssVersion & ","
            s = s & sub1.Channel.RssFilename & ","
            s = s & vbCrLf
        Next

        If Filename = "" Then
            Filename = StartupSubscriptionTextFileName
        End If

        SaveTextFile(Filename, s)
    End Sub

    ''' <summary>
    ''' With no filename, a save dialog seeded with StartupSubscriptionFileName asks for one; Cancel
    ''' returns -1. Otherwise returns the count saved, or 0 after a caught error.
    ''' </summary>
    Public Function Save(Optional ByVal filename As String = "") As Integer
        Try
            If filename = "" Then
                Dim fd As New Windows.Forms.SaveFileDialog
                fd.Filter = "Subscription list files (*.sub)|*.sub|all files (*.*)|*.*"
                fd.CheckPathExists = True
                fd.DefaultExt = "sub"
                fd.FileName = StartupSubscriptionFileName
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    filename = fd.FileName
                Else
                    Return -1
                End If
            End If
            ' Empties each subscription's podcast item list before serializing so those items are
            ' not written; this also clears them in memory. Null entries are skipped.
            Dim pcast As Subscription
            For Each pcast In Me.List
                If pcast IsNot Nothing Then
                    pcast.PodCastArrayList.Clear()
                End If
            Next
            HH_ObjectFileHandler.saveSoapData(filename, Me)
            Return Me.Count
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Save':" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' With no filename, an open dialog requiring an existing file asks for one; Cancel, a missing
    ''' file or a caught error all give Nothing.
    ''' </summary>
    Public Function Load(Optional ByVal filename As String = "") As SubscriptionList
        Try
            If filename = "" Then
                Dim fd As New Windows.Forms.OpenFileDialog
                fd.Filter = "Subscription list files (*.sub)|*.sub|all files (*.*)|*.*"
                fd.FileName = StartupSubscriptionFileName
                fd.CheckFileExists = True
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    filename = fd.FileName
                Else
                    Return Nothing
                End If
            End If
            Dim fi As New IO.FileInfo(filename)
            If fi.Exists Then
                Return CType(HH_ObjectFileHandler.loadSoapData(filename), SubscriptionList)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Function 'Load':" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function
End Class

<Serializable()> Public Class Subscription

    Sub New()
        MyBase.New()
    End Sub

#Region "privates"

    Private _scanthis As Boolean = True
    Private _lastdownload As Date
    Private _maxdownloads As Integer = 1
    Private _comment As String = ""
    Private _feedurl As String = ""
    Private _title As String = ""
    ''' <summary>
    ''' Starts with an empty channel so Title, WebPageURL and PodCastArrayList never dereference
    ''' Nothing; the Channel setter keeps it that way.
    ''' </summary>
    Private _channel As PodcastChannel = New PodcastChannel

#End Region

    ''' <summary>
    ''' Goes through the Channel setter, so passing Nothing leaves the current channel in place.
    ''' </summary>
    Public Sub UpdateChannel(ByVal chan As PodcastChannel)
        Channel = chan
    End Sub


    Public ReadOnly Property WebPageURL() As String
        Get
            Return Me._channel.ChannelLink
        End Get
    End Property

    Friend Function GetPodcastURLCount() As Int32
        Return Me._channel.PodcastList.Count
    End Function

    
    Public Property Channel() As PodcastChannel
        Get
            Return _channel
        End Get
        Set(ByVal Value As PodcastChannel)
            ' Nothing is ignored rather than stored.
            If Value IsNot Nothing Then
                _channel = Value
            End If
        End Set
    End Property

    Public Property ScanThis() As Boolean
        Get
            Return _scanthis
        End Get
        Set(ByVal Value As Boolean)
            _scanthis = Value
        End Set
    End Property

    Public Property FeedUrl() As String
        Get
            Return _feedurl
        End Get
        Set(ByVal Value As String)
            _feedurl = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and taken from the channel, so it stays empty until channel data has been parsed.
    ''' </summary>
    Public ReadOnly Property Title() As String
        Get
            Return _channel.ChannelTitle
        End Get
    End Property

    Public Property MaxDownloads() As Integer
        Get
            Return _maxdownloads
        End Get
        Set(ByVal Value As Integer)
            ' Values below 1 are ignored; for example, setting 0 on a new subscription leaves it
            ' at 1.
            If Value >= 1 Then
                _maxdownloads = Value
            End If
        End Set
    End Property

    Public Property LastDownloadTime() As Date
        Get
            Return _lastdownload
        End Get
        Set(ByVal Value As Date)
            _lastdownload = Value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal Value As String)
            _comment = Value
        End Set
    End Property

    ''' <summary>
    ''' Downloads the raw bytes and always decodes them as UTF-8, whatever encoding the page
    ''' declares. On failure it shows the message and returns Nothing.
    ''' </summary>
    Public Function GetPageHTML(ByVal url As String) As String
        Dim wc As New WebClient
        Try
            Return New System.Text.UTF8Encoding().GetString(wc.DownloadData(url))
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Each read performs a new download of FeedUrl.
    ''' </summary>
    Friend ReadOnly Property PageHTML() As String
        Get
            Return Me.GetPageHTML(Me.FeedUrl)
        End Get
    End Property

    Public Overrides Function ToString() As String
        If Me.Title.Length > 0 Then
            Return Me.Title
        Else
            Return Me.FeedUrl
        End If
    End Function

    ''' <summary>
    ''' Fills the existing channel in place with header data and then items, and returns that same
    ''' object, so Channel already holds the result.
    ''' </summary>
    Friend Function GetChannelData(ByVal xmldoc As XmlDocument) As PodcastChannel
        _channel.GetRssChannelData(xmldoc)
        _channel.GetRssItems(xmldoc)
        Return _channel
    End Function

    ''' <summary>
    ''' Parses only the channel header and leaves the item list as it was.
    ''' </summary>
    Friend Function GetChannelInfoOnly(ByVal xmldoc As XmlDocument) As PodcastChannel
        _channel.GetRssChannelData(xmldoc)
        Return _channel
    End Function

    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property PodCastArrayList() As ArrayList
        Get
            Return Me.Channel.PodcastArrayList
        End Get
    End Property

End Class

''' <summary>
''' Fetches channel data for each subscription one at a time. RetrieveFirstList starts at Index 0
''' with a new ChannelDataRetriever. When its ChannelDataRetrieved event fires, PodcastListReceived
''' stores the channel at the current Index, raises channelRetrievalComplete and calls
''' RetrieveNextList. That method moves to the next entry or, past the end, raises
''' AllChannelDataRetrieved once. Index is the shared cursor tying each reply to its subscription,
''' so it must not change while a retrieval is running.
''' </summary>
Public Class SubscribedChannelsPodcastRetriever

    'Event declarations
    Friend Event AllChannelDataRetrieved(ByVal subList As SubscriptionList)
    Friend Event channelRetrievalComplete(ByVal channel As PodcastChannel, ByVal index As Int32)

    Friend WithEvents Cdata As ChannelDataRetriever
    ''' <summary>
    ''' Declared WithEvents, so each assignment in GetPodcastList moves the ChannelDataRetrieved
    ''' handler to the newest retriever.
    ''' </summary>
    Friend WithEvents cdr As ChannelDataRetriever

    'Internal variable declarations 
    Friend Index As Int32 = 0
    Friend Subscriptions As SubscriptionList
    Friend RetrievalComplete As Boolean = False

    Public Sub New(ByVal slist As SubscriptionList)
        MyBase.New()
        Subscriptions = slist
    End Sub

    ''' <summary>
    ''' Requests data for a new empty Subscription, not a list entry; its reply still goes through
    ''' PodcastListReceived and is stored at the current Index.
    ''' </summary>
    Public Sub RetrievePodcastLists()
        Dim sub1 As New Subscription
        GetPodcastList(sub1)
    End Sub

    Public Sub RetrieveFirstList()
        Index = 0
        ' Throws on an empty subscription list, because item 0 does not exist.
        GetPodcastList(CType(Subscriptions.List.Item(Index), Subscription))
    End Sub

    Public Sub RetrieveNextList()
        If RetrievalComplete = False Then
            Index = Index + 1
            ' With three subscriptions, after index 2 finishes, Index becomes 3, which is at least
            ' Count, so the completion event is raised and RetrievalComplete blocks further
            ' advancing.
            If Index >= Subscriptions.Count Then
                RaiseEvent AllChannelDataRetrieved(Subscriptions)
                RetrievalComplete = True
                Exit Sub
            Else
                GetPodcastList(CType(Subscriptions.List.Item(Index), Subscription))
            End If
        End If
    End Sub

    Public Sub GetPodcastList(ByVal subscript As Subscription)
        cdr = New ChannelDataRetriever(subscript)
        cdr.GetChannelData()
    End Sub

    ''' <summary>
    ''' A Nothing channel leaves the stored channel unchanged, but the per-channel event is still
    ''' raised with Nothing before moving on.
    ''' </summary>
    Public Sub PodcastListReceived(ByVal chan As PodcastChannel) Handles cdr.ChannelDataRetrieved
        If chan IsNot Nothing Then
            CType(Subscriptions.List.Item(Index), Subscription).Channel = chan
        End If
        RaiseEvent channelRetrievalComplete(chan, Index)
        RetrieveNextList()
    End Sub

    
End Class
