''' <summary>The podcast tuner contained in the main window: a dial over the subscription list.</summary>
Public Class frmTuner2
    Inherits frmPlayer

    Public Sub New()
        MyBase.New()
        Me.Text = "Podcast Tuner"
        ShowDial()
    End Sub

    Protected Overrides Sub Tune()
        PlaySubscription(tbTuner.Value)
    End Sub

    Friend Overrides Sub Restart()
        DialToSelectedSubscription()
    End Sub

End Class
