Partial Class frmConfig
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdBrowseOutlook As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents gpbDatabase As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConfig))
        Me.gpbDatabase = New System.Windows.Forms.GroupBox
        Me.cmdBrowseDatabase = New System.Windows.Forms.Button
        Me.txtDatabaseLoc = New System.Windows.Forms.TextBox
        Me.lblDatabaseLoc = New System.Windows.Forms.Label
        Me.gpbOutlook = New System.Windows.Forms.GroupBox
        Me.cmdBrowseOutlook = New System.Windows.Forms.Button
        Me.txtIfFolder = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.gpbDatabase.SuspendLayout()
        Me.gpbOutlook.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbDatabase
        '
        Me.gpbDatabase.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdBrowseDatabase, Me.txtDatabaseLoc, Me.lblDatabaseLoc})
        Me.gpbDatabase.Location = New System.Drawing.Point(8, 8)
        Me.gpbDatabase.Name = "gpbDatabase"
        Me.gpbDatabase.Size = New System.Drawing.Size(280, 112)
        Me.gpbDatabase.TabIndex = 0
        Me.gpbDatabase.TabStop = False
        Me.gpbDatabase.Text = "Database"
        '
        'cmdBrowseDatabase
        '
        Me.cmdBrowseDatabase.Location = New System.Drawing.Point(208, 80)
        Me.cmdBrowseDatabase.Name = "cmdBrowseDatabase"
        Me.cmdBrowseDatabase.Size = New System.Drawing.Size(64, 24)
        Me.cmdBrowseDatabase.TabIndex = 2
        Me.cmdBrowseDatabase.Text = "Browse..."
        '
        'txtDatabaseLoc
        '
        Me.txtDatabaseLoc.Location = New System.Drawing.Point(8, 80)
        Me.txtDatabaseLoc.Name = "txtDatabaseLoc"
        Me.txtDatabaseLoc.Size = New System.Drawing.Size(192, 20)
        Me.txtDatabaseLoc.TabIndex = 1
        Me.txtDatabaseLoc.Text = ""
        '
        'lblDatabaseLoc
        '
        Me.lblDatabaseLoc.Location = New System.Drawing.Point(8, 16)
        Me.lblDatabaseLoc.Name = "lblDatabaseLoc"
        Me.lblDatabaseLoc.Size = New System.Drawing.Size(264, 56)
        Me.lblDatabaseLoc.TabIndex = 0
        Me.lblDatabaseLoc.Text = "Please specify the directory where you would like to store the Renlavik database." & _
        " This location should be on a network drive, unless you wish to use Renlavik on a " & _
        "single computer (standalone)."
        '
        'gpbOutlook
        '
        Me.gpbOutlook.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdBrowseOutlook, Me.txtIfFolder, Me.Label1})
        Me.gpbOutlook.Location = New System.Drawing.Point(8, 128)
        Me.gpbOutlook.Name = "gpbOutlook"
        Me.gpbOutlook.Size = New System.Drawing.Size(280, 120)
        Me.gpbOutlook.TabIndex = 1
        Me.gpbOutlook.TabStop = False
        Me.gpbOutlook.Text = "Outlook"
        '
        'cmdBrowseOutlook
        '
        Me.cmdBrowseOutlook.Location = New System.Drawing.Point(208, 88)
        Me.cmdBrowseOutlook.Name = "cmdBrowseOutlook"
        Me.cmdBrowseOutlook.Size = New System.Drawing.Size(64, 23)
        Me.cmdBrowseOutlook.TabIndex = 2
        Me.cmdBrowseOutlook.Text = "Browse..."
        '
        'txtIfFolder
        '
        Me.txtIfFolder.Enabled = False
        Me.txtIfFolder.Location = New System.Drawing.Point(8, 88)
        Me.txtIfFolder.Name = "txtIfFolder"
        Me.txtIfFolder.Size = New System.Drawing.Size(192, 20)
        Me.txtIfFolder.TabIndex = 1
        Me.txtIfFolder.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 64)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please specify the Outlook folder that Renlavik will install its tracking folders " & _
        "under. Copies of tracked mails, appointments and tasks will be stored here. Unles" & _
        "s you are using Renlavik on a standalone computer, you should specify a public fo" & _
        "lder. "
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(104, 256)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "Ok"
        '
        'frmConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 285)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdOk, Me.gpbOutlook, Me.gpbDatabase})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Renlavik Configuration"
        Me.gpbDatabase.ResumeLayout(False)
        Me.gpbOutlook.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents gpbOutlook As System.Windows.Forms.GroupBox
    Friend WithEvents lblDatabaseLoc As System.Windows.Forms.Label
    Friend WithEvents txtDatabaseLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseDatabase As System.Windows.Forms.Button
    Friend WithEvents txtIfFolder As System.Windows.Forms.TextBox
End Class
