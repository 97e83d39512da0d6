Partial Class frmWordWarning
	Inherits System.Windows.Forms.Form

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

    Public WithEvents OKButton As System.Windows.Forms.Button
    Public WithEvents lblDescr As System.Windows.Forms.Label
    Public WithEvents chkNoWarning As System.Windows.Forms.CheckBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWordWarning))
        Me.chkNoWarning = New System.Windows.Forms.CheckBox
        Me.OKButton = New System.Windows.Forms.Button
        Me.lblDescr = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkNoWarning
        '
        Me.chkNoWarning.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoWarning.Location = New System.Drawing.Point(8, 56)
        Me.chkNoWarning.Name = "chkNoWarning"
        Me.chkNoWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoWarning.Size = New System.Drawing.Size(129, 17)
        Me.chkNoWarning.TabIndex = 5
        Me.chkNoWarning.Text = "Don't warn me again."
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(144, 80)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(81, 25)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "OK"
        '
        'lblDescr
        '
        Me.lblDescr.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescr.Location = New System.Drawing.Point(8, 8)
        Me.lblDescr.Name = "lblDescr"
        Me.lblDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescr.Size = New System.Drawing.Size(361, 41)
        Me.lblDescr.TabIndex = 4
        Me.lblDescr.Text = "Renlavik Email tracking does not work when Word is used as Email editor. To turn t" & _
            "his option off, go to Tools->Options->Mail Format and uncheck ""Use Word as Email " & _
            "Editor""."
        '
        'frmWordWarning
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(378, 109)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkNoWarning, Me.OKButton, Me.lblDescr})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWordWarning"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Renlavik"
        Me.ResumeLayout(False)

    End Sub
End Class
