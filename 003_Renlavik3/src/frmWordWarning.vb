''' <summary>
''' A dialog about Word whose OK button closes it; if the "no warning" box is ticked, it first
''' clears the shared showWordWarning flag and saves "0" under ShowWordWarning through IfKey.
''' </summary>
Public Class frmWordWarning
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub
#End Region


    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        If chkNoWarning.Checked Then
            showWordWarning = False
            IfKey.saveString("ShowWordWarning", "0")
        End If
        Me.Close()
    End Sub
End Class
