''' <summary>Plays a podcast file in the main window.</summary>
Public Class frmFileTuner
    Inherits frmPlayer

    Public Sub New(ByVal Fname As String)
        MyBase.New()
        Me.Text = "Podcast File"
        FileName = Fname
    End Sub

End Class
