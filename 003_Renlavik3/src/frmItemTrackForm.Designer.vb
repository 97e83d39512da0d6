Option Strict Off
Option Explicit On
Partial Class frmItemTrackForm
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents frmTrackData As System.Windows.Forms.GroupBox
    Public WithEvents cmbProject As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents lblCompany As System.Windows.Forms.Label
	Public WithEvents lblProject As System.Windows.Forms.Label
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmbCompany As System.Windows.Forms.ComboBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.frmTrackData = New System.Windows.Forms.GroupBox()
        Me.cmbProject = New System.Windows.Forms.ComboBox()
        Me.cmbCompany = New System.Windows.Forms.ComboBox()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.frmTrackData.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmTrackData
        '
        Me.frmTrackData.BackColor = System.Drawing.SystemColors.Control
        Me.frmTrackData.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbProject, Me.cmbCompany, Me.lblProject, Me.lblCompany})
        Me.frmTrackData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmTrackData.Location = New System.Drawing.Point(5, 120)
        Me.frmTrackData.Name = "frmTrackData"
        Me.frmTrackData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmTrackData.Size = New System.Drawing.Size(235, 80)
        Me.frmTrackData.TabIndex = 12
        Me.frmTrackData.TabStop = False
        Me.frmTrackData.Text = "Tracking Data"
        '
        'cmbProject
        '
        Me.cmbProject.BackColor = System.Drawing.SystemColors.Window
        Me.cmbProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbProject.Location = New System.Drawing.Point(72, 48)
        Me.cmbProject.Name = "cmbProject"
        Me.cmbProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbProject.Size = New System.Drawing.Size(152, 21)
        Me.cmbProject.Sorted = True
        Me.cmbProject.TabIndex = 11
        '
        'cmbCompany
        '
        Me.cmbCompany.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCompany.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCompany.Location = New System.Drawing.Point(72, 16)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCompany.Size = New System.Drawing.Size(152, 21)
        Me.cmbCompany.Sorted = True
        Me.cmbCompany.TabIndex = 10
        '
        'lblProject
        '
        Me.lblProject.BackColor = System.Drawing.SystemColors.Control
        Me.lblProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProject.Location = New System.Drawing.Point(8, 48)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProject.Size = New System.Drawing.Size(56, 21)
        Me.lblProject.TabIndex = 13
        Me.lblProject.Text = "Project:"
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompany.Location = New System.Drawing.Point(8, 16)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompany.Size = New System.Drawing.Size(56, 21)
        Me.lblCompany.TabIndex = 12
        Me.lblCompany.Text = "Company:"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(64, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(49, 25)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(8, 208)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(48, 25)
        Me.cmdOk.TabIndex = 10
        Me.cmdOk.Text = "&Track"
        '
        'frmItemTrackForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(245, 238)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.frmTrackData, Me.cmdCancel, Me.cmdOk})
        Me.Name = "frmItemTrackForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "itemTrackForm"
        Me.frmTrackData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
