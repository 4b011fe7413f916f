''' <summary>
''' Wraps an ArrayList of Podcast objects behind add, insert, remove, indexed fetch, clear and count
''' calls. GetPodcast casts each item back to Podcast, and the List property hands out the same
''' inner list, so edits made through it change this collection.
''' </summary>
<Serializable()> _
Public Class PodcastList
    Private _list As ArrayList

    Public Sub New()
        Me._list = New ArrayList
    End Sub

    Public Sub Add(ByVal p As Podcast)
        Me._list.Add(p)
    End Sub

    Public Sub RemoveAt(ByVal i As Integer)
        Me._list.RemoveAt(i)
    End Sub

    Public Sub InsertPodcast(ByVal i As Integer, ByVal p As Podcast)
        Me._list.Insert(i, p)
    End Sub

    Public Function GetPodcast(ByVal index As Integer) As Podcast
        Return CType(Me._list.Item(index), Podcast)
    End Function

    Public Sub Clear()
        Me._list.Clear()
    End Sub

    Public Function Count() As Integer
        Return Me._list.Count
    End Function

    Public ReadOnly Property List() As ArrayList
        Get
            Return Me._list
        End Get
    End Property

End Class
