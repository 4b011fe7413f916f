' SKELETON: members its callers use, so the build passes; the window itself is still to be written.
Public Class frmPodcastDirectoryWebsites
    Inherits System.Windows.Forms.Form



End Class
