''' <summary>The floating internet radio tuner: a dial over the station list.</summary>
Public Class frmRadioTuner2
    Inherits frmRadioTuner

    Friend Sub PlayStation(ByVal index As Integer)
        SetDial(MainForm.lstStations.Items.Count, index)
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        KeepFloatingState(open, FloatingRadioOpen, RadioTunerX, RadioTunerY)
    End Sub

End Class
