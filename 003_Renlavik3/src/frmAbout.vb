' Shows an about box: on load it attaches a web address to each link label and shows the version
' from IfVersion, and a click on either link opens its address.
Option Strict Off
Option Explicit On
Friend Class frmAbout
    Inherits System.Windows.Forms.Form
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()

    End Sub

    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The link spans the label's whole text, from 0 to its length, so a click anywhere on it
        ' opens the stored address.
        lnkRenlavik.Links.Add(0, lnkRenlavik.Text.Length, "http://www.salestrack.example")
        lnkMelraTra.Links.Add(0, lnkMelraTra.Text.Length, "http://www.brightline-software.example")
        lblVersion.Text = "Version " & IfVersion

    End Sub

    Private Sub lnkRenlavik_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRenlavik.LinkClicked
        ' Process.Start with an address hands it to the system's default handler for that scheme.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub lnkMelraTra_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMelraTra.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub
End Class
