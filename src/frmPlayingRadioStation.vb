''' <summary>Plays one internet radio station without a radio dial.</summary>
Public Class frmPlayingRadioStation
    Inherits frmPlayer

    Friend DisplayText As String = ""
    Friend IsLocalFile As Boolean

    Protected Overrides Function Caption() As String
        Return DisplayText
    End Function

End Class
