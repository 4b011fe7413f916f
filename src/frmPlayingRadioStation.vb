' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmPlayingRadioStation
    Inherits System.Windows.Forms.Form

    Friend FileName As String = ""
    Friend DisplayText As String = ""
    Friend IsLocalFile As Boolean

End Class
