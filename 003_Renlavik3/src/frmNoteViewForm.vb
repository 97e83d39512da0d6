Option Strict Off
Option Explicit On

''' <summary>
''' Shows a note that someone else wrote, read-only: its text, company, creator and project.
''' </summary>
Partial Public Class frmNoteViewForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
