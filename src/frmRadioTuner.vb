''' <summary>The internet radio tuner contained in the main window: a dial over the station list.</summary>
Public Class frmRadioTuner
    Inherits frmPlayer

    Public Sub New()
        MyBase.New()
        Me.Text = "Radio Tuner"
        ShowDial()
        DialToSelectedStation()
    End Sub

    Protected Overrides Sub Tune()
        PlayStationAt(tbTuner.Value)
    End Sub

    Friend Overrides Sub Restart()
        DialToSelectedStation()
    End Sub

End Class
