' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmFileTuner2
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal Fname As String)
    End Sub
    Friend Sub PlayStation(ByVal Fname As String)
    End Sub

End Class
