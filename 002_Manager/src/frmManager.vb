' Reads a database path from the registry through clsRegKey, opens it with DAO into IfDb and ends
' the application if that fails, then lists the project table. RefreshProjects turns each record
' into a list row, reading fields by position and keeping field 0 in the item's Tag.
' Double-clicking a row opens frmAddProject filled from that row's subitems with ProjectId taken
' from the Tag. The new-project button opens the same form with ProjectId -1, the current user as
' originator and today's dates.
Partial Public Class frmManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim engine As New DAO.DBEngine
        Dim key As clsRegKey
        Dim subKey As String = "Software\SelriRo\RenlaVik"

        key = New clsRegKey(subKey)
        ' The database path is the "Database" value under this key; an empty string is passed when
        ' it is missing. A path that can't be opened leaves IfDb Nothing.
        Try
            IfDb = engine.OpenDatabase(key.getString("Database", ""))
        Catch exError As System.Runtime.InteropServices.COMException
        End Try

        If IfDb Is Nothing Then
            ' End stops the whole process at once, so RefreshProjects is reached only with an open
            ' database.
            MsgBox("Could not open database", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Renlavik")
            End
        End If
        RefreshProjects()
    End Sub

    Public Sub RefreshProjects()
        Dim i As Integer
        Dim Item As ListViewItem
        Dim recordset As DAO.Recordset
        Dim ID As Integer

        Call lvwProjects.Items.Clear()
        ' Fields are read by position: field 0 is the ID, field 1 the row text, fields 2 to 8 the
        ' subitems and field 9 a yes/no flag.
        recordset = IfDb.OpenRecordset("SELECT * FROM project")
        ' The loop runs once per counted record and moves forward with MoveNext at the end of each
        ' pass.
        For i = 0 To RecordCount(recordset) - 1
            Item = New ListViewItem
            Item.Text = CType(recordset.Fields(1).Value, String)
            ID = CInt(recordset.Fields(0).Value)

            Item.SubItems.Add(CType(recordset.Fields(2).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(3).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(4).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(5).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(6).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(7).Value, String))
            Item.SubItems.Add(CType(recordset.Fields(8).Value, String))
            ' The flag is stored as the text "yes" or "no", and the double-click handler turns it
            ' back into a checkbox state by comparing with "yes".
            If (CType(recordset.Fields(9).Value, Boolean)) Then
                Item.SubItems.Add("yes")
            Else
                Item.SubItems.Add("no")
            End If
            Item.Tag = ID
            Call lvwProjects.Items.Add(Item)
            recordset.MoveNext()
        Next
        recordset.Close()
    End Sub

    Private Sub lvwProjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwProjects.SelectedIndexChanged

    End Sub

    Private Sub lvwProjects_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwProjects.ColumnClick

    End Sub

    Private Sub lvwProjects_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwProjects.DoubleClick
        Dim frmEdit As New frmAddProject
        Dim item As ListViewItem

        ' The first selected row is edited.
        item = lvwProjects.SelectedItems.Item(0)

        ' SubItems(0) is the row's own text, so SubItems(n) holds field n+1; for example,
        ' SubItems(6) is field 7.
        frmEdit.txtName.Text = item.SubItems(0).Text
        frmEdit.txtOriginator.Text = item.SubItems(1).Text
        frmEdit.txtStatus.Text = item.SubItems(2).Text
        frmEdit.txtTurnover.Text = item.SubItems(3).Text
        frmEdit.txtOpportunity.Text = item.SubItems(4).Text
        frmEdit.txtDescription.Text = item.SubItems(5).Text
        ' CDate parses the list text back, so these columns must hold date text readable in the
        ' current culture.
        frmEdit.dtpStart.Value = CDate(item.SubItems(6).Text)
        frmEdit.dtpEnd.Value = CDate(item.SubItems(7).Text)
        frmEdit.chkCompleted.Checked = item.SubItems(8).Text = "yes"

        frmEdit.Text = "Edit Project"
        frmEdit.Owner = Me
        frmEdit.ProjectId = CInt(item.Tag)
        frmEdit.Show()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewProject.Click
        Dim frmNew As New frmAddProject
        frmNew.txtOriginator.Text = Environment.UserName
        frmNew.Text = "Add Project"
        frmNew.Owner = Me
        ' -1 marks a new project, while the edit path passes the record ID kept in the Tag.
        frmNew.ProjectId = -1
        frmNew.dtpStart.Value = Now.Date
        frmNew.dtpEnd.Value = Now.Date
        frmNew.Show()
    End Sub

End Class
