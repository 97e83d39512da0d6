''' <summary>
''' OK closes the warning; if the opt-out box is checked, it first clears showPublicWarning and
''' saves "0" under ShowPublicWarning.
''' </summary>
Public Class frmPublicWarning
    Inherits System.Windows.Forms.Form

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        If chkNoWarning.Checked = True Then
            showPublicWarning = False
            IfKey.saveString("ShowPublicWarning", "0")
        End If
        Me.Close()
    End Sub
End Class
