''' <summary>The floating podcast tuner: a dial over the subscription list.</summary>
Public Class frmTuner2A
    Inherits frmTuner2

    Friend Sub GetPodcastList()
        Restart()
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        KeepFloatingState(open, TunerOpen, TunerX, TunerY)
    End Sub

End Class
