''' <summary>
''' Lists the podcast directory websites (Globals.PodcastDirectoryWebsites): add a site, delete
''' the selected one, visit it with the system's browser. SiteBrowserOpen is set while it is open.
''' </summary>
Public Class frmPodcastDirectoryWebsites
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstSites As New ListBox
    Friend WithEvents lblTitle As New Label
    Friend WithEvents txtTitle As New TextBox
    Friend WithEvents lblURL As New Label
    Friend WithEvents txtURL As New TextBox
    Friend WithEvents btnAdd As New Button
    Friend WithEvents btnDelete As New Button
    Friend WithEvents btnVisit As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = "Browse the web for podcasts"
        Me.Font = New Font("Arial", 8.25!)
        Me.ClientSize = New Size(420, 300)
        lstSites.SetBounds(8, 8, 404, 170)
        ' Only the list is anchored on all four sides, so it takes up any resize. The boxes and
        ' buttons below are anchored bottom-left and keep their distance from the bottom edge.
        lstSites.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblTitle.Text = "Title:"
        lblTitle.SetBounds(8, 188, 40, 16)
        txtTitle.SetBounds(50, 186, 362, 20)
        lblURL.Text = "URL:"
        lblURL.SetBounds(8, 214, 40, 16)
        txtURL.SetBounds(50, 212, 362, 20)
        btnAdd.Text = "Add site"
        btnAdd.SetBounds(8, 244, 100, 23)
        btnDelete.Text = "Delete site"
        btnDelete.SetBounds(114, 244, 100, 23)
        btnVisit.Text = "Visit site"
        btnVisit.SetBounds(220, 244, 100, 23)
        For Each c As Control In New Control() {lblTitle, txtTitle, lblURL, txtURL, btnAdd, btnDelete, btnVisit}
            c.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Next
        Me.Controls.AddRange(New Control() {lstSites, lblTitle, txtTitle, lblURL, txtURL, btnAdd, btnDelete, btnVisit})
        ' The list and PodcastDirectoryWebsites must stay in the same order, because Add appends
        ' to both and Delete removes the same position from both.
        PodcastDirectoryWebsites.AddListItemsToListbox(lstSites)
    End Sub

    Private Sub frmPodcastDirectoryWebsites_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag is set on Load, not in the constructor, so a window that was created but never
        ' shown does not count as open.
        SiteBrowserOpen = True
    End Sub

    Private Sub frmPodcastDirectoryWebsites_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        SiteBrowserOpen = False
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' A blank URL adds nothing, while an empty title is accepted. The URL is stored trimmed,
        ' but the title is stored as typed.
        If txtURL.Text.Trim = "" Then Exit Sub
        Dim link As New WebsiteLink
        link.Title = txtTitle.Text
        link.Url = txtURL.Text.Trim
        PodcastDirectoryWebsites.Add(link)
        ' Items.Add returns the new item's index, so the site just added becomes the selection.
        lstSites.SelectedIndex = lstSites.Items.Add(link)
        txtTitle.Text = ""
        txtURL.Text = ""
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i As Integer = lstSites.SelectedIndex
        If i < 0 Then Exit Sub
        PodcastDirectoryWebsites.RemoveAt(i)
        lstSites.Items.RemoveAt(i)
        ' The selection moves to the item above the deleted one, or stays at the top when the
        ' first was deleted: deleting index 0 of 3 selects 0, and deleting index 2 selects 1. An
        ' emptied list keeps no selection.
        If lstSites.Items.Count > 0 Then lstSites.SelectedIndex = Math.Max(i - 1, 0)
    End Sub

    ''' <summary>
    ''' A double-click on the list visits the selected site, as the button does. With nothing
    ''' selected, nothing happens.
    ''' </summary>
    Private Sub btnVisit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVisit.Click, lstSites.DoubleClick
        If lstSites.SelectedItem Is Nothing Then Exit Sub
        CType(lstSites.SelectedItem, WebsiteLink).VisitWebsite()
    End Sub

End Class
