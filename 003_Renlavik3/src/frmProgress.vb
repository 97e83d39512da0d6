''' <summary>
''' Progress dialog: each DoStep call advances the bar by its step size, and closing resets the bar
''' to maximum 100, value 0.
''' </summary>
Public Class frmProgress
    Inherits System.Windows.Forms.Form

    Private Sub frmProgress_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmProgress_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        pgbProgress.Maximum = 100
        pgbProgress.Value = 0

    End Sub

    Public Sub DoStep()
        pgbProgress.PerformStep()
    End Sub
End Class
