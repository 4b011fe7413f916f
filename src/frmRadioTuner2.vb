''' <summary>The floating internet radio tuner: a dial over the station list.</summary>
Public Class frmRadioTuner2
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

    Friend Sub PlayStation(ByVal index As Integer)
        SetDial(MainForm.lstStations.Items.Count, index)
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        FloatingRadioOpen = open
        If open Then
            Me.Location = New Point(RadioTunerX, RadioTunerY)
        Else
            RadioTunerX = Me.Left
            RadioTunerY = Me.Top
        End If
    End Sub

End Class
