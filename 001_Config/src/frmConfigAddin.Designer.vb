Partial Class frmConfigAddin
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
    Friend WithEvents gpbDatabase As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConfigAddin))
        Me.gpbDatabase = New System.Windows.Forms.GroupBox
        Me.cmdBrowseDatabase = New System.Windows.Forms.Button
        Me.txtDatabaseLoc = New System.Windows.Forms.TextBox
        Me.lblDatabaseLoc = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.gpbDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbDatabase
        '
        Me.gpbDatabase.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdBrowseDatabase, Me.txtDatabaseLoc, Me.lblDatabaseLoc})
        Me.gpbDatabase.Location = New System.Drawing.Point(8, 8)
        Me.gpbDatabase.Name = "gpbDatabase"
        Me.gpbDatabase.Size = New System.Drawing.Size(280, 96)
        Me.gpbDatabase.TabIndex = 1
        Me.gpbDatabase.TabStop = False
        Me.gpbDatabase.Text = "Database"
        '
        'cmdBrowseDatabase
        '
        Me.cmdBrowseDatabase.Location = New System.Drawing.Point(208, 64)
        Me.cmdBrowseDatabase.Name = "cmdBrowseDatabase"
        Me.cmdBrowseDatabase.Size = New System.Drawing.Size(64, 24)
        Me.cmdBrowseDatabase.TabIndex = 2
        Me.cmdBrowseDatabase.Text = "Browse..."
        '
        'txtDatabaseLoc
        '
        Me.txtDatabaseLoc.Location = New System.Drawing.Point(8, 64)
        Me.txtDatabaseLoc.Name = "txtDatabaseLoc"
        Me.txtDatabaseLoc.Size = New System.Drawing.Size(192, 20)
        Me.txtDatabaseLoc.TabIndex = 1
        Me.txtDatabaseLoc.Text = ""
        '
        'lblDatabaseLoc
        '
        Me.lblDatabaseLoc.Location = New System.Drawing.Point(8, 16)
        Me.lblDatabaseLoc.Name = "lblDatabaseLoc"
        Me.lblDatabaseLoc.Size = New System.Drawing.Size(264, 48)
        Me.lblDatabaseLoc.TabIndex = 0
        Me.lblDatabaseLoc.Text = "Please specify the directory where the Renlavik database is stored. Contact your n" & _
        "etwork administrator if you dont't know this location."
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(112, 112)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "Ok"
        '
        'frmConfigAddin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 141)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdOk, Me.gpbDatabase})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigAddin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Renlavik Configuration"
        Me.gpbDatabase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtDatabaseLoc As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseDatabase As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblDatabaseLoc As System.Windows.Forms.Label
End Class
