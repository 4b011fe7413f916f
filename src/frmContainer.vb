Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Drawing.Imaging

Partial Public Class frmContainer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is true, meaning an explicit Dispose
    ''' call rather than finalization.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        ' Base form cleanup runs in both cases, after the component container is released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
