Partial Class frmAddProject
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents chkCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblTurnover As System.Windows.Forms.Label
    Friend WithEvents lblOpportunity As System.Windows.Forms.Label
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtOriginator As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtOpportunity As System.Windows.Forms.TextBox
    Friend WithEvents txtTurnover As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAddProject))
        Me.lblName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblTurnover = New System.Windows.Forms.Label()
        Me.lblOpportunity = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.chkCompleted = New System.Windows.Forms.CheckBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtOriginator = New System.Windows.Forms.TextBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.txtTurnover = New System.Windows.Forms.TextBox()
        Me.txtOpportunity = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(48, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Originator:"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 56)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(56, 16)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Status:"
        '
        'lblTurnover
        '
        Me.lblTurnover.Location = New System.Drawing.Point(8, 80)
        Me.lblTurnover.Name = "lblTurnover"
        Me.lblTurnover.Size = New System.Drawing.Size(56, 16)
        Me.lblTurnover.TabIndex = 3
        Me.lblTurnover.Text = "Turnover:"
        '
        'lblOpportunity
        '
        Me.lblOpportunity.Location = New System.Drawing.Point(8, 104)
        Me.lblOpportunity.Name = "lblOpportunity"
        Me.lblOpportunity.Size = New System.Drawing.Size(72, 16)
        Me.lblOpportunity.TabIndex = 4
        Me.lblOpportunity.Text = "Opportunity:"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(8, 128)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(72, 16)
        Me.lblDescription.TabIndex = 5
        Me.lblDescription.Text = "Desciption:"
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(8, 152)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(64, 16)
        Me.lblStartDate.TabIndex = 6
        Me.lblStartDate.Text = "Start Date:"
        '
        'lblEndDate
        '
        Me.lblEndDate.Location = New System.Drawing.Point(8, 176)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(56, 16)
        Me.lblEndDate.TabIndex = 7
        Me.lblEndDate.Text = "End Date:"
        '
        'chkCompleted
        '
        Me.chkCompleted.Location = New System.Drawing.Point(80, 200)
        Me.chkCompleted.Name = "chkCompleted"
        Me.chkCompleted.Size = New System.Drawing.Size(80, 16)
        Me.chkCompleted.TabIndex = 8
        Me.chkCompleted.Text = "Completed"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(40, 232)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(120, 232)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(80, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(144, 20)
        Me.txtName.TabIndex = 10
        Me.txtName.Text = ""
        '
        'txtOriginator
        '
        Me.txtOriginator.Location = New System.Drawing.Point(80, 32)
        Me.txtOriginator.Name = "txtOriginator"
        Me.txtOriginator.Size = New System.Drawing.Size(144, 20)
        Me.txtOriginator.TabIndex = 11
        Me.txtOriginator.Text = ""
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(80, 56)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(144, 20)
        Me.txtStatus.TabIndex = 12
        Me.txtStatus.Text = ""
        '
        'txtTurnover
        '
        Me.txtTurnover.Location = New System.Drawing.Point(80, 80)
        Me.txtTurnover.Name = "txtTurnover"
        Me.txtTurnover.Size = New System.Drawing.Size(144, 20)
        Me.txtTurnover.TabIndex = 13
        Me.txtTurnover.Text = ""
        '
        'txtOpportunity
        '
        Me.txtOpportunity.Location = New System.Drawing.Point(80, 104)
        Me.txtOpportunity.Name = "txtOpportunity"
        Me.txtOpportunity.Size = New System.Drawing.Size(144, 20)
        Me.txtOpportunity.TabIndex = 14
        Me.txtOpportunity.Text = ""
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(80, 128)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(144, 20)
        Me.txtDescription.TabIndex = 15
        Me.txtDescription.Text = ""
        '
        'dtpStart
        '
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStart.Location = New System.Drawing.Point(80, 152)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(144, 20)
        Me.dtpStart.TabIndex = 18
        '
        'dtpEnd
        '
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(80, 176)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(144, 20)
        Me.dtpEnd.TabIndex = 19
        '
        'frmAddProject
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(232, 269)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dtpEnd, Me.dtpStart, Me.txtDescription, Me.txtOpportunity, Me.txtTurnover, Me.txtStatus, Me.txtOriginator, Me.txtName, Me.cmdCancel, Me.cmdOk, Me.chkCompleted, Me.lblEndDate, Me.lblStartDate, Me.lblDescription, Me.lblOpportunity, Me.lblTurnover, Me.lblStatus, Me.Label1, Me.lblName})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddProject"
        Me.Text = "Project"
        Me.ResumeLayout(False)

    End Sub

End Class
