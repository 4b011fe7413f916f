''' <summary>Asks for the feed URL of a new podcast subscription, and a comment.</summary>
Public Class frmSubscription
    Inherits frmOkCancelDialog

    Friend WithEvents txtURL As New TextBox
    Friend WithEvents txtComment As New TextBox

    Public Sub New()
        MyBase.New()
        Me.Text = "Add podcast subscription"
        AddField("Feed URL:", txtURL)
        AddField("Comment:", txtComment)
        AddButtons()
    End Sub

End Class
