''' <summary>Plays one podcast of a channel in a floating window.</summary>
Public Class frmSinglePodcastTuner2
    Inherits frmSinglePodcastTuner

    Public Sub New(ByVal Fname As String)
        MyBase.New(Fname)
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        KeepFloatingState(open, FloatingSinglePodcastRadioOpen, SinglePodcastTunerX, SinglePodcastTunerY)
    End Sub

End Class
