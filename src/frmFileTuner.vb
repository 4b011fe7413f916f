' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmFileTuner
    Inherits System.Windows.Forms.Form

    Friend FileName As String = ""
    Public Sub New(ByVal Fname As String)
        FileName = Fname
    End Sub
    Friend Sub Restart()
    End Sub

End Class
