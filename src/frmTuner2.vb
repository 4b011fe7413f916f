' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmTuner2
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbTuner As New TrackBar
    Friend Sub Restart()
    End Sub

End Class
