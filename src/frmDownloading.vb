' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmDownloading
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPercent As New Label
    Friend WithEvents pb1 As New ProgressBar
    Friend WithEvents txtFilePath As New TextBox
    Friend TitleText As String = ""
    Friend WithEvents lblFilesize As New Label
    Friend WithEvents lblBytesDownloaded As New Label

End Class
