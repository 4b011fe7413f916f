''' <summary>Plays one internet radio station without a radio dial, as the podcast playing window does.</summary>
Public Class frmPlayingRadioStation
    Inherits frmPlayingLocalPodcast

End Class
