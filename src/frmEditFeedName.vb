''' <summary>Edits a subscription's title and comment; its feed URL is shown only.</summary>
Public Class frmEditFeedName
    Inherits frmOkCancelDialog

    Friend WithEvents rtxtFeedName As New RichTextBox
    Friend WithEvents lblFeedURL As New Label
    Friend WithEvents txtComment As New TextBox

    Public Sub New()
        MyBase.New()
        Me.Text = "Edit subscription"
        AddField("Title:", rtxtFeedName, 40)
        AddField("Feed URL:", lblFeedURL)
        AddField("Comment:", txtComment)
        AddButtons()
    End Sub

End Class
