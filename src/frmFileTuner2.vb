''' <summary>Plays a podcast file in a floating window.</summary>
Public Class frmFileTuner2
    Inherits frmPlayer

    Public Sub New(ByVal Fname As String)
        MyBase.New()
        Me.Text = "Podcast File"
        FileName = Fname
    End Sub

    Friend Sub PlayStation(ByVal Fname As String)
        FileName = Fname
        Restart()
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        FloatingFileRadioOpen = open
        If open Then
            Me.Location = New Point(FileTunerX, FileTunerY)
        Else
            FileTunerX = Me.Left
            FileTunerY = Me.Top
        End If
    End Sub

End Class
