Option Strict Off
Option Explicit On
Partial Class frmTrackView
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chdContact As System.Windows.Forms.ColumnHeader
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    Friend WithEvents chdOwner As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdProject As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdName As System.Windows.Forms.ColumnHeader
    Friend WithEvents mniDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mniNew As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewDoc As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewNote As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewTask As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewApp As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewMail As System.Windows.Forms.MenuItem
    Friend WithEvents mniRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mniFilter As System.Windows.Forms.MenuItem
    Friend WithEvents chkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents lstProjects As System.Windows.Forms.ListBox
    Friend WithEvents mnuProj As System.Windows.Forms.ContextMenu
    Friend WithEvents fraOptions As System.Windows.Forms.GroupBox
    Friend WithEvents fraTrack As System.Windows.Forms.GroupBox
    Friend WithEvents mnuTrack As System.Windows.Forms.ContextMenu
    Friend WithEvents lvwTracks As System.Windows.Forms.ListView

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTrackView))
        Me.lvwTracks = New System.Windows.Forms.ListView()
        Me.chdIcon = New System.Windows.Forms.ColumnHeader()
        Me.chdName = New System.Windows.Forms.ColumnHeader()
        Me.chdProject = New System.Windows.Forms.ColumnHeader()
        Me.chdDate = New System.Windows.Forms.ColumnHeader()
        Me.chdOwner = New System.Windows.Forms.ColumnHeader()
        Me.chdContact = New System.Windows.Forms.ColumnHeader()
        Me.mnuTrack = New System.Windows.Forms.ContextMenu()
        Me.mniRefresh = New System.Windows.Forms.MenuItem()
        Me.mniDelete = New System.Windows.Forms.MenuItem()
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.fraTrack = New System.Windows.Forms.GroupBox()
        Me.fraOptions = New System.Windows.Forms.GroupBox()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.lstProjects = New System.Windows.Forms.ListBox()
        Me.mnuProj = New System.Windows.Forms.ContextMenu()
        Me.mniFilter = New System.Windows.Forms.MenuItem()
        Me.mniNew = New System.Windows.Forms.MenuItem()
        Me.mniNewMail = New System.Windows.Forms.MenuItem()
        Me.mniNewApp = New System.Windows.Forms.MenuItem()
        Me.mniNewTask = New System.Windows.Forms.MenuItem()
        Me.mniNewNote = New System.Windows.Forms.MenuItem()
        Me.mniNewDoc = New System.Windows.Forms.MenuItem()
        Me.fraTrack.SuspendLayout()
        Me.fraOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwTracks
        '
        Me.lvwTracks.AllowDrop = True
        Me.lvwTracks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdIcon, Me.chdName, Me.chdProject, Me.chdDate, Me.chdOwner, Me.chdContact})
        Me.lvwTracks.ContextMenu = Me.mnuTrack
        Me.lvwTracks.FullRowSelect = True
        Me.lvwTracks.Location = New System.Drawing.Point(8, 16)
        Me.lvwTracks.MultiSelect = False
        Me.lvwTracks.Name = "lvwTracks"
        Me.lvwTracks.Size = New System.Drawing.Size(560, 248)
        Me.lvwTracks.SmallImageList = Me.imlIcons
        Me.lvwTracks.TabIndex = 0
        Me.lvwTracks.View = System.Windows.Forms.View.Details
        '
        'chdIcon
        '
        Me.chdIcon.Text = ""
        Me.chdIcon.Width = 20
        '
        'chdName
        '
        Me.chdName.Text = "Name"
        Me.chdName.Width = 200
        '
        'chdProject
        '
        Me.chdProject.Text = "Project"
        Me.chdProject.Width = 80
        '
        'chdDate
        '
        Me.chdDate.Text = "Date"
        Me.chdDate.Width = 80
        '
        'chdOwner
        '
        Me.chdOwner.Text = "Owner"
        Me.chdOwner.Width = 80
        '
        'chdContact
        '
        Me.chdContact.Text = "Contact"
        Me.chdContact.Width = 80
        '
        'mnuTrack
        '
        Me.mnuTrack.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniRefresh, Me.mniDelete})
        '
        'mniRefresh
        '
        Me.mniRefresh.Index = 0
        Me.mniRefresh.Text = "Refresh"
        '
        'mniDelete
        '
        Me.mniDelete.Index = 1
        Me.mniDelete.Text = "Delete"
        '
        'imlIcons
        '
        Me.imlIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'fraTrack
        '
        Me.fraTrack.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvwTracks})
        Me.fraTrack.Location = New System.Drawing.Point(0, 8)
        Me.fraTrack.Name = "fraTrack"
        Me.fraTrack.Size = New System.Drawing.Size(576, 272)
        Me.fraTrack.TabIndex = 1
        Me.fraTrack.TabStop = False
        Me.fraTrack.Text = "Tracked Items"
        '
        'fraOptions
        '
        Me.fraOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkFilter, Me.lstProjects})
        Me.fraOptions.Location = New System.Drawing.Point(584, 8)
        Me.fraOptions.Name = "fraOptions"
        Me.fraOptions.Size = New System.Drawing.Size(128, 272)
        Me.fraOptions.TabIndex = 2
        Me.fraOptions.TabStop = False
        Me.fraOptions.Text = "Project Options"
        '
        'chkFilter
        '
        Me.chkFilter.Location = New System.Drawing.Point(8, 240)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Size = New System.Drawing.Size(48, 24)
        Me.chkFilter.TabIndex = 6
        Me.chkFilter.Text = "Filter"
        '
        'lstProjects
        '
        Me.lstProjects.ContextMenu = Me.mnuProj
        Me.lstProjects.Location = New System.Drawing.Point(8, 16)
        Me.lstProjects.Name = "lstProjects"
        Me.lstProjects.Size = New System.Drawing.Size(112, 225)
        Me.lstProjects.TabIndex = 3
        '
        'mnuProj
        '
        Me.mnuProj.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniFilter, Me.mniNew})
        '
        'mniFilter
        '
        Me.mniFilter.Index = 0
        Me.mniFilter.Text = "Filter"
        '
        'mniNew
        '
        Me.mniNew.Index = 1
        Me.mniNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniNewMail, Me.mniNewApp, Me.mniNewTask, Me.mniNewNote, Me.mniNewDoc})
        Me.mniNew.Text = "New"
        '
        'mniNewMail
        '
        Me.mniNewMail.Index = 0
        Me.mniNewMail.Text = "Mail..."
        '
        'mniNewApp
        '
        Me.mniNewApp.Index = 1
        Me.mniNewApp.Text = "Appointment..."
        '
        'mniNewTask
        '
        Me.mniNewTask.Index = 2
        Me.mniNewTask.Text = "Task..."
        '
        'mniNewNote
        '
        Me.mniNewNote.Index = 3
        Me.mniNewNote.Text = "Note..."
        '
        'mniNewDoc
        '
        Me.mniNewDoc.Index = 4
        Me.mniNewDoc.Text = "Document..."
        '
        'frmTrackView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 285)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.fraOptions, Me.fraTrack})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTrackView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tracked Items"
        Me.fraTrack.ResumeLayout(False)
        Me.fraOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
