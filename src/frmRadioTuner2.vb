' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmRadioTuner2
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbTuner As New TrackBar
    Friend Sub PlayStation(ByVal index As Integer)
    End Sub

End Class
