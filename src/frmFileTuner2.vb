''' <summary>Plays a podcast file in a floating window.</summary>
Public Class frmFileTuner2
    Inherits frmFileTuner

    Public Sub New(ByVal Fname As String)
        MyBase.New(Fname)
    End Sub

    Friend Sub PlayStation(ByVal Fname As String)
        FileName = Fname
        ' Restart is frmPlayer's here, which calls Tune, so the new file plays at once with its
        ' file name as the caption.
        Restart()
    End Sub

    Protected Overrides Sub KeepFloatingState(ByVal open As Boolean)
        KeepFloatingState(open, FloatingFileRadioOpen, FileTunerX, FileTunerY)
    End Sub

End Class
