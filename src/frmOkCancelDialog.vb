''' <summary>
''' The program's small OK / Cancel dialogs: captioned fields one under another, then OK and
''' Cancel, which are the dialog's AcceptButton and CancelButton.
''' </summary>
Public Class frmOkCancelDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button
    ''' <summary>
    ''' This is the top of the next caption. Each AddField moves it down by the box's height plus 24
    ''' (16 for the caption, 8 of gap), and AddButtons places the buttons under it, so every field
    ''' must be added before AddButtons.
    ''' </summary>
    Private NextTop As Integer = 12

    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Font = New Font("Arial", 8.25!)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Protected Sub AddField(ByVal caption As String, ByVal box As Control, Optional ByVal height As Integer = 20)
        Dim lbl As New Label
        lbl.Text = caption
        lbl.SetBounds(12, NextTop, 360, 16)
        box.SetBounds(12, NextTop + 16, 360, height)
        Me.Controls.Add(lbl)
        Me.Controls.Add(box)
        ' With the default height of 20, fields start at 12, 56 and 100. A 40-high first field
        ' moves the second one to 76.
        NextTop += height + 24
    End Sub

    Protected Sub AddButtons()
        btnOK.SetBounds(216, NextTop + 4, 75, 23)
        btnCancel.SetBounds(297, NextTop + 4, 75, 23)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        ' The window's height follows the last field: 4 pixels above the 23-high buttons, and 13
        ' below them.
        Me.ClientSize = New Size(384, NextTop + 40)
    End Sub

End Class
