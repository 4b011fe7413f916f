''' <summary>The floating podcast tuner: a dial over the subscription list.</summary>
Public Class frmTuner2A
    Inherits frmPlayer

    Public Sub New()
        MyBase.New()
        Me.Text = "Podcast Tuner"
        ShowDial()
    End Sub

    Protected Overrides Sub Tune()
        PlaySubscription(tbTuner.Value)
    End Sub

    Friend Sub GetPodcastList()
        DialToSelectedSubscription()
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        TunerOpen = open
        If open Then
            Me.Location = New Point(TunerX, TunerY)
        Else
            TunerX = Me.Left
            TunerY = Me.Top
        End If
    End Sub

End Class
