Partial Class frmNoteTrackForm
    Inherits Renlavik3.frmItemTrackForm

    'Form overrides dispose to clean up the component list.

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNoteTrackForm))
        Me.fraNoteData = New System.Windows.Forms.GroupBox
        Me.txtText = New System.Windows.Forms.TextBox
        Me.txtCreator = New System.Windows.Forms.TextBox
        Me.lblText = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.frmTrackData.SuspendLayout()
        Me.fraNoteData.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(8, 344)
        Me.cmdOk.Visible = True
        '
        'cmbProject
        '
        Me.cmbProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProject.ItemHeight = 13
        Me.cmbProject.Visible = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(64, 344)
        Me.cmdCancel.Visible = True
        '
        'lblCompany
        '
        Me.lblCompany.Visible = True
        '
        'lblProject
        '
        Me.lblProject.Visible = True
        '
        'cmbCompany
        '
        Me.cmbCompany.ItemHeight = 13
        Me.cmbCompany.Visible = True
        '
        'frmTrackData
        '
        Me.frmTrackData.Location = New System.Drawing.Point(8, 256)
        Me.frmTrackData.Visible = True
        '
        'fraNoteData
        '
        Me.fraNoteData.BackColor = System.Drawing.SystemColors.Control
        Me.fraNoteData.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtText, Me.txtCreator, Me.lblText, Me.lblFrom})
        Me.fraNoteData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNoteData.Location = New System.Drawing.Point(8, 8)
        Me.fraNoteData.Name = "fraNoteData"
        Me.fraNoteData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraNoteData.Size = New System.Drawing.Size(233, 241)
        Me.fraNoteData.TabIndex = 13
        Me.fraNoteData.TabStop = False
        Me.fraNoteData.Text = "Note Data"
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.AutoSize = False
        Me.txtText.BackColor = System.Drawing.SystemColors.Window
        Me.txtText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtText.Location = New System.Drawing.Point(8, 64)
        Me.txtText.MaxLength = 0
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtText.Size = New System.Drawing.Size(217, 169)
        Me.txtText.TabIndex = 1
        Me.txtText.Text = ""
        '
        'txtCreator
        '
        Me.txtCreator.AcceptsReturn = True
        Me.txtCreator.AutoSize = False
        Me.txtCreator.BackColor = System.Drawing.SystemColors.Window
        Me.txtCreator.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCreator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCreator.Location = New System.Drawing.Point(56, 24)
        Me.txtCreator.MaxLength = 0
        Me.txtCreator.Name = "txtCreator"
        Me.txtCreator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCreator.Size = New System.Drawing.Size(168, 19)
        Me.txtCreator.TabIndex = 0
        Me.txtCreator.Text = ""
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.SystemColors.Control
        Me.lblText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText.Location = New System.Drawing.Point(8, 48)
        Me.lblText.Name = "lblText"
        Me.lblText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblText.Size = New System.Drawing.Size(49, 17)
        Me.lblText.TabIndex = 11
        Me.lblText.Text = "Text:"
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(8, 24)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFrom.Size = New System.Drawing.Size(48, 17)
        Me.lblFrom.TabIndex = 7
        Me.lblFrom.Text = "Creator:"
        '
        'frmNoteTrackForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(245, 373)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.fraNoteData, Me.frmTrackData, Me.cmdCancel, Me.cmdOk})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNoteTrackForm"
        Me.Text = "Track Note"
        Me.frmTrackData.ResumeLayout(False)
        Me.fraNoteData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents fraNoteData As System.Windows.Forms.GroupBox
    Public WithEvents txtCreator As System.Windows.Forms.TextBox
    Public WithEvents txtText As System.Windows.Forms.TextBox
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents lblFrom As System.Windows.Forms.Label
End Class
