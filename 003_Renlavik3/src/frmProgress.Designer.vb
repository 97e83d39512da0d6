<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
    Inherits System.Windows.Forms.Form


#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public WithEvents lblContacts As System.Windows.Forms.Label
    Friend WithEvents pgbProgress As System.Windows.Forms.ProgressBar
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblContacts = New System.Windows.Forms.Label
        Me.pgbProgress = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'lblContacts
        '
        Me.lblContacts.BackColor = System.Drawing.SystemColors.Control
        Me.lblContacts.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContacts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblContacts.Location = New System.Drawing.Point(8, 8)
        Me.lblContacts.Name = "lblContacts"
        Me.lblContacts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContacts.Size = New System.Drawing.Size(192, 17)
        Me.lblContacts.TabIndex = 1
        Me.lblContacts.Text = "Scanning contacts..."
        '
        'pgbProgress
        '
        Me.pgbProgress.Location = New System.Drawing.Point(8, 32)
        Me.pgbProgress.Name = "pgbProgress"
        Me.pgbProgress.Size = New System.Drawing.Size(200, 16)
        Me.pgbProgress.Step = 1
        Me.pgbProgress.TabIndex = 2
        '
        'frmProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(219, 53)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pgbProgress, Me.lblContacts})
        Me.Name = "frmProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Renlavik"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
