''' <summary>Asks for a new radio station; OK adds it to StationList, the list box it was given.</summary>
Public Class frmAddRadioStation
    Inherits frmOkCancelDialog

    Friend StationList As ListBox
    Friend WithEvents txtTitle As New TextBox
    Friend WithEvents txtURL As New TextBox
    Friend WithEvents txtComment As New TextBox

    Public Sub New()
        MyBase.New()
        Me.Text = "Add a radio station"
        AddField("Title:", txtTitle)
        AddField("URL:", txtURL)
        AddField("Comment:", txtComment)
        AddButtons()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim station As New RadioStation
        station.Title = txtTitle.Text
        station.Url = txtURL.Text
        station.Comment = txtComment.Text
        StationList.Items.Add(station)
    End Sub

End Class
