''' <summary>Edits a radio station's title, URL and comment.</summary>
Public Class frmEditRadioStationListing
    Inherits frmOkCancelDialog

    Friend WithEvents rtxtFeedName As New RichTextBox
    Friend WithEvents txtURL As New TextBox
    Friend WithEvents txtComment As New TextBox

    Public Sub New()
        MyBase.New()
        Me.Text = "Edit station listing"
        ' The title box is 40 pixels high instead of the default 20, and AddField then places URL
        ' and Comment below it in that order.
        AddField("Title:", rtxtFeedName, 40)
        AddField("URL:", txtURL)
        AddField("Comment:", txtComment)
        AddButtons()
    End Sub

End Class
