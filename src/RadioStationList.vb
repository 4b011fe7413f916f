Imports System.IO

''' <summary>
''' Serializable ArrayList wrapper of RadioStation items, saved and loaded as one object through
''' saveSoapData and loadSoapData.
''' </summary>
<Serializable()> Public Class RadioStationList

    Private _list As ArrayList

    Sub New()
        MyBase.New()
        _list = New ArrayList
    End Sub

    Public Sub Add(ByVal p As RadioStation)
        _list.Add(p)
    End Sub

    Public Sub RemoveAt(ByVal i As Integer)
        _list.RemoveAt(i)
    End Sub

    Public Sub InsertStation(ByVal i As Integer, _
                                ByVal p As RadioStation)

        _list.Insert(i, p)

    End Sub

    Public Function GetStation(ByVal index As Int32) As RadioStation
        Return CType(_list.Item(index), RadioStation)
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

    Friend Sub AddListItemsToListbox(ByVal lb As ListBox)
        If _list.Count > 0 Then
            For i As Integer = 0 To _list.Count - 1
                lb.Items.Add(_list.Item(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears this list first, so afterwards it matches the listbox contents in listbox order; any
    ''' item that is not a RadioStation throws InvalidCastException in the typed loop.
    ''' </summary>
    Friend Sub GetItemsFromListbox(ByVal lb As ListBox)
        Me.Clear()
        If lb.Items.Count > 0 Then
            Dim rstat As RadioStation
            For Each rstat In lb.Items
                Add(rstat)
            Next
        End If

    End Sub

    ''' <summary>
    ''' An empty filename falls back to StartupRadioStationsFilename; returns the number of stations
    ''' written, or 0 after a caught error.
    ''' </summary>
    Public Function Save(Optional ByVal filename As String = "") As Int32
        Try
            If filename = "" Then
                filename = StartupRadioStationsFilename
            End If
            HH_ObjectFileHandler.saveSoapData(filename, Me)
            Return Me.Count
        Catch ex As Exception
            MessageBox.Show("Error Saving Website List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new deserialized list and leaves this instance unchanged; gives Nothing when the
    ''' file is missing or after a caught error.
    ''' </summary>
    Public Function Load(Optional ByVal filename As String = "") As RadioStationList
        Try
            If filename = "" Then
                filename = StartupRadioStationsFilename
            End If
            Dim fi As New IO.FileInfo(filename)
            If fi.Exists Then
                Return CType(HH_ObjectFileHandler.loadSoapData(filename), RadioStationList)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Error Loading Radio Station List:" & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Function
End Class
