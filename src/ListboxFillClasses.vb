Option Explicit On 


Public Class WebsiteVisiter

    ''' <summary>
    ''' Shows any exception from ExecuteFile in a message box with its full details, so a bad URL
    ''' never propagates to the caller; no return value is ever assigned.
    ''' </summary>
    Friend Function VisitWebsite(ByVal url As String) As String
        Try
            Me.ExecuteFile(url)
        Catch ex As Exception
            MessageBox.Show("Error in 'VisitWebsite'" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Strings that are empty or only whitespace are skipped; anything else goes to Process.Start,
    ''' which hands it to the shell so a URL opens in the default browser and a path opens with its
    ''' associated program.
    ''' </summary>
    Private Sub ExecuteFile(ByVal filepath As String)
        If filepath.Trim.Length > 0 Then
            Diagnostics.Process.Start(filepath)
        End If
    End Sub
End Class


''' <summary>
''' Serializable wrapper over an ArrayList of WebsiteLink items, so saveSoapData can write the whole
''' list and its links in one call.
''' </summary>
<Serializable()> Public Class WebsiteLinkList

    Private _list As ArrayList

    Sub New()
        MyBase.New()
        _list = New ArrayList
    End Sub

    Public Sub Add(ByVal p As WebsiteLink)
        _list.Add(p)
    End Sub

    Public Sub RemoveAt(ByVal i As Integer)
        _list.RemoveAt(i)
    End Sub

    Public Sub InsertLink(ByVal i As Integer, _
                                ByVal p As WebsiteLink)

        _list.Insert(i, p)

    End Sub

    Public Function GetLink(ByVal index As Int32) As WebsiteLink
        Return CType(_list.Item(index), WebsiteLink)
    End Function

    Public Sub Clear()
        _list.Clear()
    End Sub

    Public Function Count() As Int32
        Return _list.Count
    End Function

    ''' <summary>
    ''' Returns the internal ArrayList itself, not a copy, so changes made through it change this
    ''' list directly.
    ''' </summary>
    Public ReadOnly Property List() As ArrayList
        Get
            Return _list
        End Get
    End Property

    ''' <summary>
    ''' Appends every link to the listbox without clearing it first; the listbox shows each one
    ''' through WebsiteLink.ToString.
    ''' </summary>
    Friend Sub AddListItemsToListbox(ByVal lb As ListBox)
        If _list.Count > 0 Then
            For i As Integer = 0 To _list.Count - 1
                lb.Items.Add(_list.Item(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends the listbox items after whatever this list already holds, because nothing is cleared
    ''' first; the typed loop throws InvalidCastException if any item is not a WebsiteLink.
    ''' </summary>
    Friend Sub GetItemsFromListbox(ByVal lb As ListBox)
        If lb.Items.Count > 0 Then
            Dim w As WebsiteLink
            For Each w In lb.Items
                Add(w)
            Next
        End If

    End Sub

    ''' <summary>
    ''' An empty filename falls back to StartupWebsiteFilename; returns the number of links written,
    ''' or 0 after a caught error.
    ''' </summary>
    Public Function Save(Optional ByVal filename As String = "") As Int32
        Try
            If filename = "" Then
                filename = StartupWebsiteFilename
            End If
            HH_ObjectFileHandler.saveSoapData(filename, Me)
            Return Me.Count
        Catch ex As Exception
            MessageBox.Show("Error Saving Website List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new deserialized list rather than filling this one; gives Nothing when the file
    ''' does not exist or after a caught error.
    ''' </summary>
    Public Function Load(Optional ByVal filename As String = "") As WebsiteLinkList
        Try
            If filename = "" Then
                filename = StartupWebsiteFilename
            End If
            Dim fi As New IO.FileInfo(filename)
            If fi.Exists Then
                Return CType(HH_ObjectFileHandler.loadSoapData(filename), WebsiteLinkList)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Error Loading Website Directory List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function
End Class

<Serializable()> Public Class WebsiteLink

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

    ''' <summary>
    ''' Title when set, else the URL, so untitled links still have a readable listbox entry.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Title <> "" Then
            Return Title
        Else
            Return Url
        End If
    End Function

    ''' <summary>
    ''' Failures are reported in a warning box that names the URL and does not rethrow.
    ''' </summary>
    Friend Sub VisitWebsite()
        Try
            ExecuteFile(_url)
        Catch ex As Exception
            MessageBox.Show("Unable to connect to website at " & _url & ":" & vbCrLf & vbCrLf & ex.ToString, "Unable to connect", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
