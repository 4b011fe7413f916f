' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmRadioTuner
    Inherits System.Windows.Forms.Form

    Friend Sub Restart()
    End Sub

End Class
