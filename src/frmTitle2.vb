''' <summary>The About window: the program's name, and OK.</summary>
Public Class frmTitle2
    Inherits frmOkCancelDialog

    Friend FromAboutMenu As Boolean
    Friend WithEvents lblTitle As New Label

    Public Sub New()
        MyBase.New()
        Me.Text = "About Golden Ear"
        lblTitle.Text = "Golden Ear"
        lblTitle.Font = New Font("Arial", 16.0!, FontStyle.Bold)
        lblTitle.TextAlign = ContentAlignment.MiddleCenter
        ' The empty caption still takes its 16 pixels, so the title sits at 28, is 40 high and is
        ' centred across the 360-pixel width.
        AddField("", lblTitle, 40)
        AddButtons()
        btnCancel.Visible = False
    End Sub

End Class
