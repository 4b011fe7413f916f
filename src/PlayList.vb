''' <summary>
''' Keeps an ordered list of playlist items in an ArrayList, copies it to and from a ListBox, and
''' saves or loads the whole object through HH_ObjectFileHandler. If no file name is given, it uses
''' Globals.StartupPlaylistFileName. Load does not fill this instance; it returns a new one read
''' from the file, so callers must use its return value. An empty PlayList class is declared beside
''' it.
''' </summary>
<System.Serializable()> Public Class PlayList_OLD

#Region "Member Variables"
    Private _list As New ArrayList
#End Region


#Region "Udf"
    Sub New()

    End Sub
    Sub Add(ByVal p As PlayListItem)
        _list.Add(p)

    End Sub
    Sub RemoveAt(ByVal i As Integer)
        _list.RemoveAt(i)
    End Sub
    Sub InsertItem(ByVal i As Integer, ByVal p As PlayListItem)
        _list.Insert(i, p)
    End Sub
    Function GetItem(ByVal index As Integer) As PlayListItem
        Return (DirectCast(_list(index), PlayListItem))
    End Function
    Sub Clear()
        _list.Clear()
    End Sub
    Function Count() As Integer
        Return _list.Count
    End Function
    ReadOnly Property List() As ArrayList
        Get
            Return _list
        End Get
    End Property
    Friend Sub AddListItemsToListbox(ByVal lb As ListBox)
        If _list.Count > 0 Then
            For i As Integer = 0 To _list.Count - 1
                lb.Items.Add(_list.Item(i))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Replaces the contents only when the ListBox has items, so an empty ListBox leaves the
    ''' current list as it was. Each entry is cast to PlayListItem as it is read.
    ''' </summary>
    Friend Sub GetItemsFromListbox(ByVal lb As ListBox)
        If lb.Items.Count > 0 Then
            Dim li As PlayListItem
            Clear()
            For Each li In lb.Items
                Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Serializes this object itself and returns the item count at the time of saving.
    ''' </summary>
    Function Save(Optional ByVal filename As String = "") As Integer
        Try
            If filename = "" Then
                filename = Globals.StartupPlaylistFileName
            End If
            HH_ObjectFileHandler.saveSoapData(filename, Me)
            Return Count()
        Catch ex As Exception
            MessageBox.Show("Error Saving Website List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function

    Function Load(Optional ByVal filename As String = "") As PlayList_OLD
        Try
            If filename = "" Then
                filename = Globals.StartupPlaylistFileName
            End If
            Dim fi As New IO.FileInfo(filename)
            ' A file that does not exist gives Nothing, so callers must check the result before
            ' using it.
            If fi.Exists Then
                Return DirectCast(HH_ObjectFileHandler.loadSoapData(filename), PlayList_OLD)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Error Loading Website Directory List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function

#End Region

End Class

Public Class PlayList

End Class
