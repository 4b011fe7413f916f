' Downloads a subscription's feed with an HTMLPageRetriever and passes the parsed XML to the
' Subscription so it can rebuild its channel. GetChannelData starts the download, and the result
' arrives later in the finished handler. That handler raises ChannelDataRetrieved with the
' channel, or with Nothing when no page came back or parsing failed.
Imports System.Web
Imports System.Xml
Class ChannelDataRetriever
    Private WithEvents hpr As HTMLPageRetriever
    'Class level Variables
    Private pl As New PodcastList
    Private s As Subscription

    Friend Event ChannelDataRetrieved(ByVal Channel As PodcastChannel)
    Friend Sub New(ByVal subscr As Subscription)
        s = subscr
    End Sub

    Friend Sub GetChannelData()
        hpr = New HTMLPageRetriever(s.FeedUrl)
        hpr.Start()
    End Sub

    Private Sub XMLPageRetrieved(ByVal Xmlpage As String) Handles hpr.HTMLPageRetrieverFinished
        Try
            ' The list is cleared before parsing, so an empty or failed download leaves the
            ' channel with no podcasts.
            s.Channel.PodcastArrayList.Clear()
            Dim xmlDoc As New System.Xml.XmlDocument()
            Dim PC As PodcastChannel
            If Not Xmlpage Is Nothing Then
                xmlDoc.LoadXml(Xmlpage)
                s.GetChannelData(xmlDoc)
                PC = s.Channel
            Else
                PC = Nothing
            End If

            RaiseEvent ChannelDataRetrieved(PC)
        Catch Ex As Exception
            RaiseEvent ChannelDataRetrieved(Nothing)
        End Try
    End Sub

End Class
