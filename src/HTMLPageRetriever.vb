Imports System.Threading

''' <summary>
''' Fetches one page on a worker thread from ThreadWrapperBase and delivers the text through
''' HTMLPageRetrieverFinished.
''' </summary>
Friend Class HTMLPageRetriever
    Inherits ThreadWrapperBase
    

#Region "Variables"
    Friend Url As String = ""
   

#End Region

#Region "Properties"
    Friend HtmlText As String = ""
#End Region


#Region "Events"
    Friend Event HTMLPageRetrieverFinished(ByVal Html As String)
#End Region

#Region "Construct Dispose"
    ' Constructor.
    Public Sub New(ByVal Urn As String)
        Me.Url = Urn
    End Sub
#End Region

#Region "Udf"
    Protected Overrides Sub DoTask()
        HtmlText = GetPageHTML(Url)
    End Sub

    Friend Function GetPageHTML(ByVal URL As String, Optional ByVal TimeoutSeconds As Integer = 15) As String
        Dim respStream As System.IO.Stream
        Dim sourceStr As String = ""

        ' If the specified timeout in seconds is less than the minimum required time for a well working connection, then use the minimum value instead of
        ' the specified one
        TimeoutSeconds = Math.Max(Globals.DocumentTimeout, TimeoutSeconds)

        Dim resp As System.Net.WebResponse = Nothing
        Try
            ' Creates a System.Net.WebRequest object, catched in an abstract way
            Dim req As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
            ' Sets the request timeout in milliseconds. If reach this time request will be aborted, and an error will be generated
            req.Timeout = TimeoutSeconds * 1000

            ' A network error from GetResponse goes on to the WebException handler below. Other
            ' errors are dropped here, which leaves resp as Nothing and ends the method without a
            ' value.
            Try
                ' Response the resource indicated by the URL
                resp = req.GetResponse()
            Catch e As System.Net.WebException
                Throw
            Catch e As Exception

            End Try
            ' If the response is Nothing then something was wrong. So it's not necessary to open the stream
            If Not resp Is Nothing Then
                ' Opens the stream to read
                respStream = resp.GetResponseStream()

                ' The stream reading is performed considering the stream encoding. In the case of internet resources
                ' is a good approach to use UTF-8 encode as this is default encode used in the web and is supported
                ' in almost all browsers
                Dim encod As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
                ' To read the stream an StreamReader is used, into which the stream and encoding to use are passed
                Dim stread As New System.IO.StreamReader(respStream, encod)
                ' Stream reading
                sourceStr = stread.ReadToEnd

                Return sourceStr
            End If
        Catch expError As System.Net.WebException
            ' If a timeout error occurs
            Dim errstr As String = ""
            errstr = errstr & "Problem getting data from the Internet." & vbCrLf & vbCrLf
            errstr = errstr & "Unable to connect to website at URL: " & vbCrLf & URL & vbCrLf & vbCrLf
            errstr = errstr & expError.Message
            MessageBox.Show(errstr, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Closes the stream
            If Not resp Is Nothing Then
                resp.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Runs when the base task finishes. HtmlText is Nothing when the fetch did not return a page.
    ''' </summary>
    Public Sub DownloadEnded() Handles MyBase.TaskComplete
        RaiseEvent HTMLPageRetrieverFinished(HtmlText)
        Thread.Abort()
    End Sub
#End Region
    
End Class
