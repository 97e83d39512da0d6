Partial Class frmNoteViewForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNoteViewForm))
        Me.fraNoteData = New System.Windows.Forms.GroupBox
        Me.txtText = New System.Windows.Forms.TextBox
        Me.txtCreator = New System.Windows.Forms.TextBox
        Me.lblText = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.frmTrackData = New System.Windows.Forms.GroupBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.txtProject = New System.Windows.Forms.TextBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.lblProject = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.fraNoteData.SuspendLayout()
        Me.frmTrackData.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraNoteData
        '
        Me.fraNoteData.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtText, Me.txtCreator, Me.lblText, Me.lblFrom})
        Me.fraNoteData.Location = New System.Drawing.Point(8, 8)
        Me.fraNoteData.Name = "fraNoteData"
        Me.fraNoteData.Size = New System.Drawing.Size(233, 241)
        Me.fraNoteData.TabIndex = 0
        Me.fraNoteData.TabStop = False
        Me.fraNoteData.Text = "Note Data"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(8, 64)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.Size = New System.Drawing.Size(217, 169)
        Me.txtText.TabIndex = 1
        '
        'txtCreator
        '
        Me.txtCreator.Location = New System.Drawing.Point(56, 24)
        Me.txtCreator.Name = "txtCreator"
        Me.txtCreator.ReadOnly = True
        Me.txtCreator.Size = New System.Drawing.Size(168, 19)
        Me.txtCreator.TabIndex = 0
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(8, 48)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(49, 17)
        Me.lblText.Text = "Text:"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(8, 24)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(48, 17)
        Me.lblFrom.Text = "Creator:"
        '
        'frmTrackData
        '
        Me.frmTrackData.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtCompany, Me.txtProject, Me.lblCompany, Me.lblProject})
        Me.frmTrackData.Location = New System.Drawing.Point(8, 256)
        Me.frmTrackData.Name = "frmTrackData"
        Me.frmTrackData.Size = New System.Drawing.Size(233, 80)
        Me.frmTrackData.TabIndex = 1
        Me.frmTrackData.TabStop = False
        Me.frmTrackData.Text = "Tracking Data"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(72, 16)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.ReadOnly = True
        Me.txtCompany.Size = New System.Drawing.Size(152, 21)
        Me.txtCompany.TabIndex = 0
        '
        'txtProject
        '
        Me.txtProject.Location = New System.Drawing.Point(72, 48)
        Me.txtProject.Name = "txtProject"
        Me.txtProject.ReadOnly = True
        Me.txtProject.Size = New System.Drawing.Size(152, 21)
        Me.txtProject.TabIndex = 1
        '
        'lblCompany
        '
        Me.lblCompany.Location = New System.Drawing.Point(8, 16)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(56, 21)
        Me.lblCompany.Text = "Company:"
        '
        'lblProject
        '
        Me.lblProject.Location = New System.Drawing.Point(8, 48)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(56, 21)
        Me.lblProject.Text = "Project:"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(8, 344)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(49, 25)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        '
        'frmNoteViewForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(249, 377)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.fraNoteData, Me.frmTrackData, Me.cmdClose})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNoteViewForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Note"
        Me.fraNoteData.ResumeLayout(False)
        Me.frmTrackData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents fraNoteData As System.Windows.Forms.GroupBox
    Public WithEvents txtText As System.Windows.Forms.TextBox
    Public WithEvents txtCreator As System.Windows.Forms.TextBox
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents lblFrom As System.Windows.Forms.Label
    Public WithEvents frmTrackData As System.Windows.Forms.GroupBox
    Public WithEvents txtCompany As System.Windows.Forms.TextBox
    Public WithEvents txtProject As System.Windows.Forms.TextBox
    Public WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents lblProject As System.Windows.Forms.Label
    Public WithEvents cmdClose As System.Windows.Forms.Button
End Class
