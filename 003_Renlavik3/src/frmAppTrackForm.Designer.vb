Partial Public Class frmAppTrackForm

    Friend WithEvents fraAppData As System.Windows.Forms.GroupBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents txtCreator As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblCreator As System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAppTrackForm))
        Me.fraAppData = New System.Windows.Forms.GroupBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtCreator = New System.Windows.Forms.TextBox
        Me.lblSubject = New System.Windows.Forms.Label
        Me.lblContact = New System.Windows.Forms.Label
        Me.lblCreator = New System.Windows.Forms.Label
        Me.frmTrackData.SuspendLayout()
        Me.fraAppData.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Visible = True
        '
        'cmbProject
        '
        Me.cmbProject.ItemHeight = 13
        Me.cmbProject.Size = New System.Drawing.Size(152, 21)
        Me.cmbProject.Visible = True
        '
        'cmdCancel
        '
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
        Me.frmTrackData.Location = New System.Drawing.Point(8, 120)
        Me.frmTrackData.Size = New System.Drawing.Size(232, 80)
        Me.frmTrackData.Visible = True
        '
        'fraAppData
        '
        Me.fraAppData.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSubject, Me.txtContact, Me.txtCreator, Me.lblSubject, Me.lblContact, Me.lblCreator})
        Me.fraAppData.Location = New System.Drawing.Point(8, 0)
        Me.fraAppData.Name = "fraAppData"
        Me.fraAppData.Size = New System.Drawing.Size(232, 120)
        Me.fraAppData.TabIndex = 13
        Me.fraAppData.TabStop = False
        Me.fraAppData.Text = "Appointment Data"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(56, 88)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(168, 20)
        Me.txtSubject.TabIndex = 5
        Me.txtSubject.Text = ""
        '
        'txtContact
        '
        Me.txtContact.Location = New System.Drawing.Point(56, 56)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(168, 20)
        Me.txtContact.TabIndex = 4
        Me.txtContact.Text = ""
        '
        'txtCreator
        '
        Me.txtCreator.Location = New System.Drawing.Point(56, 24)
        Me.txtCreator.Name = "txtCreator"
        Me.txtCreator.Size = New System.Drawing.Size(168, 20)
        Me.txtCreator.TabIndex = 3
        Me.txtCreator.Text = ""
        '
        'lblSubject
        '
        Me.lblSubject.Location = New System.Drawing.Point(8, 88)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(48, 16)
        Me.lblSubject.TabIndex = 2
        Me.lblSubject.Text = "Subject:"
        '
        'lblContact
        '
        Me.lblContact.Location = New System.Drawing.Point(8, 56)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(48, 16)
        Me.lblContact.TabIndex = 1
        Me.lblContact.Text = "Contact:"
        '
        'lblCreator
        '
        Me.lblCreator.Location = New System.Drawing.Point(8, 24)
        Me.lblCreator.Name = "lblCreator"
        Me.lblCreator.Size = New System.Drawing.Size(48, 24)
        Me.lblCreator.TabIndex = 0
        Me.lblCreator.Text = "Creator:"
        '
        'frmAppTrackForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(245, 238)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.frmTrackData, Me.cmdCancel, Me.cmdOk, Me.fraAppData})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAppTrackForm"
        Me.Text = "Track Appointment"
        Me.frmTrackData.ResumeLayout(False)
        Me.fraAppData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
