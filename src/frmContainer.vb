Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Drawing.Imaging

Partial Public Class frmContainer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

End Class
