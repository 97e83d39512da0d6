Option Strict Off
Option Explicit On
Partial Class frmAbout
#Region "Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
        'Do not call Release(Me) from the overridable Dispose method.
        'Use the Terminate Event instead or override finalize as needed.
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents picRenlavik As System.Windows.Forms.PictureBox
    Friend WithEvents lnkMelraTra As System.Windows.Forms.LinkLabel
    Friend WithEvents picWord As System.Windows.Forms.PictureBox
    Private WithEvents lnkRenlavik As System.Windows.Forms.LinkLabel
    Friend WithEvents picHelp As System.Windows.Forms.PictureBox
    Friend WithEvents picOptions As System.Windows.Forms.PictureBox
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents picTrackView As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents picIcon As System.Windows.Forms.PictureBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblDescription As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lnkRenlavik = New System.Windows.Forms.LinkLabel
        Me.lnkMelraTra = New System.Windows.Forms.LinkLabel
        Me.picRenlavik = New System.Windows.Forms.PictureBox
        Me.picWord = New System.Windows.Forms.PictureBox
        Me.picHelp = New System.Windows.Forms.PictureBox
        Me.picOptions = New System.Windows.Forms.PictureBox
        Me.picTrackView = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.SystemColors.Control
        Me.picIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.picIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Bitmap)
        Me.picIcon.Location = New System.Drawing.Point(8, 8)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picIcon.Size = New System.Drawing.Size(49, 47)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIcon.TabIndex = 1
        Me.picIcon.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(224, 136)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(84, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(64, 56)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(227, 14)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Copyright© 2000-2003 by Brightline Software."
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(64, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(243, 16)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "RenlaVik Sales Tracking For Microsoft® Outlook®."
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(64, 32)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(243, 15)
        Me.lblVersion.TabIndex = 2
        '
        'lnkRenlavik
        '
        Me.lnkRenlavik.AutoSize = True
        Me.lnkRenlavik.Location = New System.Drawing.Point(64, 80)
        Me.lnkRenlavik.Name = "lnkRenlavik"
        Me.lnkRenlavik.Size = New System.Drawing.Size(103, 14)
        Me.lnkRenlavik.TabIndex = 4
        Me.lnkRenlavik.TabStop = True
        Me.lnkRenlavik.Text = "RenlaVik on the web"
        '
        'lnkMelraTra
        '
        Me.lnkMelraTra.AutoSize = True
        Me.lnkMelraTra.Location = New System.Drawing.Point(64, 112)
        Me.lnkMelraTra.Name = "lnkMelraTra"
        Me.lnkMelraTra.Size = New System.Drawing.Size(156, 14)
        Me.lnkMelraTra.TabIndex = 11
        Me.lnkMelraTra.TabStop = True
        Me.lnkMelraTra.Text = "Brightline Software on the web"
        '
        'picRenlavik
        '
        Me.picRenlavik.Image = CType(resources.GetObject("picRenlavik.Image"), System.Drawing.Bitmap)
        Me.picRenlavik.Location = New System.Drawing.Point(16, 64)
        Me.picRenlavik.Name = "picRenlavik"
        Me.picRenlavik.Size = New System.Drawing.Size(16, 16)
        Me.picRenlavik.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picRenlavik.TabIndex = 12
        Me.picRenlavik.TabStop = False
        Me.picRenlavik.Visible = False
        '
        'picWord
        '
        Me.picWord.Image = CType(resources.GetObject("picWord.Image"), System.Drawing.Bitmap)
        Me.picWord.Location = New System.Drawing.Point(16, 96)
        Me.picWord.Name = "picWord"
        Me.picWord.Size = New System.Drawing.Size(16, 16)
        Me.picWord.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picWord.TabIndex = 13
        Me.picWord.TabStop = False
        Me.picWord.Visible = False
        '
        'picHelp
        '
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), System.Drawing.Bitmap)
        Me.picHelp.Location = New System.Drawing.Point(16, 120)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(16, 16)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHelp.TabIndex = 14
        Me.picHelp.TabStop = False
        Me.picHelp.Visible = False
        '
        'picOptions
        '
        Me.picOptions.Image = CType(resources.GetObject("picOptions.Image"), System.Drawing.Bitmap)
        Me.picOptions.Location = New System.Drawing.Point(16, 144)
        Me.picOptions.Name = "picOptions"
        Me.picOptions.Size = New System.Drawing.Size(16, 16)
        Me.picOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOptions.TabIndex = 15
        Me.picOptions.TabStop = False
        Me.picOptions.Visible = False
        '
        'picTrackView
        '
        Me.picTrackView.Image = CType(resources.GetObject("picTrackView.Image"), System.Drawing.Bitmap)
        Me.picTrackView.Location = New System.Drawing.Point(56, 144)
        Me.picTrackView.Name = "picTrackView"
        Me.picTrackView.Size = New System.Drawing.Size(16, 16)
        Me.picTrackView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTrackView.TabIndex = 16
        Me.picTrackView.TabStop = False
        Me.picTrackView.Visible = False
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(319, 167)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picTrackView, Me.picOptions, Me.picHelp, Me.picWord, Me.picRenlavik, Me.lnkMelraTra, Me.lnkRenlavik, Me.picIcon, Me.cmdOK, Me.lblDescription, Me.lblTitle, Me.lblVersion})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(156, 129)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "About RenlaVik"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
