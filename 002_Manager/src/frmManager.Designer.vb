Partial Public Class frmManager
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    Friend WithEvents cmhStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmManager))
        Me.gbxProjects = New System.Windows.Forms.GroupBox
        Me.lvwProjects = New System.Windows.Forms.ListView
        Me.cmhName = New System.Windows.Forms.ColumnHeader
        Me.cmhOriginator = New System.Windows.Forms.ColumnHeader
        Me.cmhStatus = New System.Windows.Forms.ColumnHeader
        Me.cmhTurnover = New System.Windows.Forms.ColumnHeader
        Me.cmhOpportunity = New System.Windows.Forms.ColumnHeader
        Me.cmhDescription = New System.Windows.Forms.ColumnHeader
        Me.cmhStartDate = New System.Windows.Forms.ColumnHeader
        Me.cmhEndDate = New System.Windows.Forms.ColumnHeader
        Me.cmhCompleted = New System.Windows.Forms.ColumnHeader
        Me.cmdNewProject = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.gbxProjects.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxProjects
        '
        Me.gbxProjects.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvwProjects})
        Me.gbxProjects.Location = New System.Drawing.Point(8, 8)
        Me.gbxProjects.Name = "gbxProjects"
        Me.gbxProjects.Size = New System.Drawing.Size(616, 200)
        Me.gbxProjects.TabIndex = 0
        Me.gbxProjects.TabStop = False
        Me.gbxProjects.Text = "Projecs"
        '
        'lvwProjects
        '
        Me.lvwProjects.AllowColumnReorder = True
        Me.lvwProjects.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cmhName, Me.cmhOriginator, Me.cmhStatus, Me.cmhTurnover, Me.cmhOpportunity, Me.cmhDescription, Me.cmhStartDate, Me.cmhEndDate, Me.cmhCompleted})
        Me.lvwProjects.FullRowSelect = True
        Me.lvwProjects.LabelEdit = True
        Me.lvwProjects.Location = New System.Drawing.Point(8, 16)
        Me.lvwProjects.MultiSelect = False
        Me.lvwProjects.Name = "lvwProjects"
        Me.lvwProjects.Size = New System.Drawing.Size(600, 176)
        Me.lvwProjects.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lvwProjects.TabIndex = 0
        Me.lvwProjects.View = System.Windows.Forms.View.Details
        '
        'cmhName
        '
        Me.cmhName.Text = "Name"
        Me.cmhName.Width = 85
        '
        'cmhOriginator
        '
        Me.cmhOriginator.Text = "Originator"
        '
        'cmhStatus
        '
        Me.cmhStatus.Text = "Status"
        Me.cmhStatus.Width = 50
        '
        'cmhTurnover
        '
        Me.cmhTurnover.Text = "Turnover"
        '
        'cmhOpportunity
        '
        Me.cmhOpportunity.Text = "Opportunity"
        Me.cmhOpportunity.Width = 70
        '
        'cmhDescription
        '
        Me.cmhDescription.Text = "Description"
        Me.cmhDescription.Width = 85
        '
        'cmhStartDate
        '
        Me.cmhStartDate.Text = "Start Date"
        '
        'cmhEndDate
        '
        Me.cmhEndDate.Text = "End Date"
        '
        'cmhCompleted
        '
        Me.cmhCompleted.Text = "Completed"
        Me.cmhCompleted.Width = 65
        '
        'cmdNewProject
        '
        Me.cmdNewProject.Location = New System.Drawing.Point(8, 216)
        Me.cmdNewProject.Name = "cmdNewProject"
        Me.cmdNewProject.TabIndex = 1
        Me.cmdNewProject.Text = "New Project"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(552, 216)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        '
        'frmManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 245)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdClose, Me.cmdNewProject, Me.gbxProjects})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManager"
        Me.Text = "Renlavik Manager"
        Me.gbxProjects.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region " Object declarations "
    Friend WithEvents gbxProjects As System.Windows.Forms.GroupBox
    Friend WithEvents cmdNewProject As System.Windows.Forms.Button
    Friend WithEvents lvwProjects As System.Windows.Forms.ListView
    Friend WithEvents cmhName As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhCompleted As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhOriginator As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhTurnover As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhEndDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhOpportunity As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmhStartDate As System.Windows.Forms.ColumnHeader

#End Region

End Class
