' Lists the emails, appointments, tasks, documents and notes tracked in a DAO database for the
' company shown in the add-in's company combo box, and lets the user open, create, filter and
' delete them. Init resolves that company to m_compId, creating it if absent, and rebuilds the
' list through RefreshView. It then refills lstProjects together with the parallel m_projIds
' collection. Each list row stores a Collection in its Tag, keyed by "type", "projid", "sortdate",
' "createditem" and a per-type id, and the selection, double-click and delete handlers read these
' keys back. m_filter narrows every query to one project, and closing the form only hides it so
' Init can be called again.
Option Strict Off
Option Explicit On
Imports Redemption
Public Class frmTrackView

    ''' <summary>
    ''' Item kinds stored under the "type" key of each row's Tag. The double-click and delete
    ''' handlers switch on this value to choose how a row is opened or removed.
    ''' </summary>
    Private Enum enmItemType
        itMail
        itApp
        itTask
        itNote
        itDoc
    End Enum

    ''' <summary>
    ''' Set by Init. Every refresh query limits rows to this company, and new Outlook items get it
    ''' appended to their Mileage text.
    ''' </summary>
    Private m_compId As Integer

    Private WithEvents m_OlMailItems As Outlook.Items
    Private WithEvents m_OlAppItems As Outlook.Items
    Private WithEvents m_OlTaskItems As Outlook.Items

    ''' <summary>
    ''' Loaded by Init only when a contact entry ID is passed, and Nothing otherwise. newMail
    ''' addresses the mail to this contact, and newApp and newTask link it to the new item.
    ''' </summary>
    Private m_thisContact As Redemption.SafeContactItem = Nothing
    Private m_thisCompany As String
    ''' <summary>
    ''' -1 means no project filter. Any other value is a proj_id taken from m_projIds and appended
    ''' as an extra AND condition to each refresh query.
    ''' </summary>
    Private m_filter As Integer
    Private m_projIds As New Collection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Adds one row per email of the current company, showing subject, project name, date, sender
    ''' and recipient, with image 0 or 1 depending on direction.
    ''' </summary>
    Private Sub refreshMail()
        Dim i As Integer
        Dim lvwItem As ListViewItem
        Dim lvwSubItem As ListViewItem.ListViewSubItem

        Dim rst As DAO.Recordset
        Dim str As String

        str = "SELECT e.incoming, e.subject, p.name, e.mail_date, e.entryid, " & _
              "p.proj_id, e.sender, e.recipient, e.mail_id FROM email AS e " & _
              "LEFT JOIN project AS p ON e.proj_id = p.proj_id " & _
              "WHERE e.comp_id = " & m_compId
        If m_filter <> -1 Then
            str = str & " AND e.proj_id = " & m_filter
        End If

        rst = IfDb.OpenRecordset(str)
        ' The loop runs RecordCount times and calls MoveNext at the end of each pass, so the row
        ' count must be complete before iterating.
        For i = 0 To RecordCount(rst) - 1
            Dim col As New Collection
            col.Add(rst.Fields(8).Value, "mail_id")
            col.Add(enmItemType.itMail, "type")
            col.Add(rst.Fields(4).Value, "entryid")
            lvwItem = New ListViewItem
            If rst.Fields(0).Value Then
                lvwItem.ImageIndex = 0
            Else
                lvwItem.ImageIndex = 1
            End If

            lvwSubItem = lvwItem.SubItems.Add(rst.Fields(1).Value)
            If TypeName(rst.Fields(2).Value) = "DBNull" Then
                lvwSubItem = lvwItem.SubItems.Add("<none>")
                col.Add(0, "projid")
            Else
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(2).Value)
                col.Add(CInt(rst.Fields(5).Value), "projid")
            End If
            lvwSubItem = lvwItem.SubItems.Add(FormatDateTime(rst.Fields(3).Value, DateFormat.ShortDate))

            ' The digits run year, month, day, hour, minute, second with fixed widths, so
            ' comparing these strings as text gives chronological order.
            col.Add(Format(rst.Fields(3).Value, "yyyymmddhhmmss"), "sortdate")
            ' For outgoing mail the two columns are filled with recipient first and then sender,
            ' the reverse of incoming mail.
            If rst.Fields(0).Value Then
                'sender
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(6).Value)
                'recipient
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(7).Value)
            Else
                'sender
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(7).Value)
                'recipient
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(6).Value)
            End If

            ' lvwSubItem is the last column added, so the comparison is made against e.recipient
            ' for incoming mail and against e.sender for outgoing mail. IndexChanged uses this
            ' flag to enable Delete.
            col.Add(safeCurrentUser.Name = lvwSubItem.Text, "createditem")
            lvwItem.Tag = col
            lvwTracks.Items.Add(lvwItem)
            rst.MoveNext()
        Next i
        rst.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per appointment of the current company, with image 2, showing subject, project,
    ''' end date and creator.
    ''' </summary>
    Private Sub refreshApps()
        Dim i As Integer
        Dim fnd As Boolean
        Dim appItem As Outlook.AppointmentItem
        Dim lvwItem As ListViewItem
        Dim rst As DAO.Recordset
        Dim str As String

        str = "SELECT a.subject, p.name, a.end_date, a.entryid, " & _
              "p.proj_id, a.orig_entryid, a.creator, " & _
              "a.app_id, a.contact FROM appointment AS a " & _
              "LEFT JOIN project AS p ON a.proj_id = p.proj_id " & _
              "WHERE a.comp_id = " & m_compId

        If m_filter <> -1 Then
            str = str & " AND a.proj_id = " & m_filter
        End If

        rst = IfDb.OpenRecordset(str)
        For i = 0 To RecordCount(rst) - 1
            Dim col As New Collection
            col.Add(rst.Fields(7).Value, "app_id")
            col.Add(enmItemType.itApp, "type")

            lvwItem = New ListViewItem
            lvwItem.ImageIndex = 2
            lvwItem.SubItems.Add(rst.Fields(0).Value)
            ' On Error Resume Next stays in force for the rest of the procedure, so an error in
            ' any later row is passed over as well.
            On Error Resume Next
            ' An orig_entryid found in the calendar store becomes the row's entryid and sets
            ' createditem True. Otherwise the stored entryid is kept and createditem is False.
            ' The double-click handler uses that flag to choose which store to search.
            appItem = Nothing
            ' The reset just above matters. Under Resume Next a failed GetItemFromID leaves the
            ' variable unchanged, so without the reset the previous row's item would count as
            ' found.
            appItem = clsAddin.OlNS.GetItemFromID(rst.Fields(5).Value, OlCalendarFolder.StoreID)
            If appItem Is Nothing Then
                col.Add(rst.Fields(3).Value, "entryid")
                fnd = False
            Else
                col.Add(rst.Fields(5).Value, "entryid")
                fnd = True
            End If

            If TypeName(rst.Fields(1).Value) = "DBNull" Then
                lvwItem.SubItems.Add("<none>")
                col.Add(0, "projid")
            Else
                lvwItem.SubItems.Add(rst.Fields(1).Value)
                col.Add(CInt(rst.Fields(4).Value), "projid")
            End If
            lvwItem.SubItems.Add(FormatDateTime(rst.Fields(2).Value, DateFormat.ShortDate))
            ' The sort key comes from end_date, the same date that is shown in the date column.
            col.Add(Format(rst.Fields(2).Value, "yyyymmddhhmmss"), "sortdate")
            lvwItem.SubItems.Add(rst.Fields(6).Value)
            col.Add(fnd, "createditem")
            lvwItem.Tag = col
            lvwTracks.Items.Add(lvwItem)
            rst.MoveNext()
        Next i
        rst.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per task of the current company, with image 3, showing subject, project, due
    ''' date, owner and contact. Entry IDs are resolved the same way as in refreshApps.
    ''' </summary>
    Private Sub refreshTasks()
        Dim i As Integer
        Dim fnd As Boolean
        Dim lvwItem As ListViewItem
        Dim taskItem As Outlook.TaskItem
        Dim rst As DAO.Recordset
        Dim str As String

        str = "SELECT t.subject, p.name, t.due_date, t.entryid, " & _
              "p.proj_id, t.orig_entryid, t.owner, t.task_id, t.contact " & _
              "FROM task AS t LEFT JOIN project AS p ON t.proj_id = p.proj_id " & _
              "WHERE t.comp_id = " & m_compId

        If m_filter <> -1 Then
            str = str & " AND t.proj_id = " & m_filter
        End If

        rst = IfDb.OpenRecordset(str)
        For i = 0 To RecordCount(rst) - 1
            Dim col As New Collection
            col.Add(rst.Fields(7).Value, "task_id")
            col.Add(enmItemType.itTask, "type")

            lvwItem = New ListViewItem
            lvwItem.ImageIndex = 3
            lvwItem.SubItems.Add(rst.Fields(0).Value)
            On Error Resume Next
            ' Cleared before each lookup so that a failed lookup under Resume Next cannot reuse
            ' the previous row's task.
            taskItem = Nothing
            taskItem = clsAddin.OlNS.GetItemFromID(rst.Fields(5).Value, OlTaskFolder.StoreID)
            If taskItem Is Nothing Then
                col.Add(rst.Fields(3).Value, "entryid")
                fnd = False
            Else
                col.Add(rst.Fields(5).Value, "entryid")
                fnd = True
            End If

            If TypeName(rst.Fields(1).Value) = "DBNull" Then
                lvwItem.SubItems.Add("<none>")
                col.Add(0, "projid")
            Else
                lvwItem.SubItems.Add(rst.Fields(1).Value)
                col.Add(CInt(rst.Fields(4).Value), "projid")
            End If
            Dim dt As Date
            dt = rst.Fields(2).Value
            ' A due date in year 4501 is shown as "<?>". It is given the sort key 99991231000000
            ' so it orders after any real date.
            If dt.Year = 4501 Then
                lvwItem.SubItems.Add("<?>")
                col.Add("99991231000000", "sortdate")
            Else
                lvwItem.SubItems.Add(FormatDateTime(rst.Fields(2).Value, DateFormat.ShortDate))
                col.Add(Format(rst.Fields(2).Value, "yyyymmddhhmmss"), "sortdate")
            End If
            lvwItem.SubItems.Add(rst.Fields(6).Value)
            lvwItem.SubItems.Add(rst.Fields(8).Value)
            col.Add(fnd, "createditem")
            lvwItem.Tag = col
            lvwTracks.Items.Add(lvwItem)
            rst.MoveNext()
        Next i
        rst.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per note of the current company, read from the notitie table, with image 4,
    ''' showing text, project, date and creator.
    ''' </summary>
    Private Sub refreshNotes()
        Dim i As Integer
        Dim lvwItem As ListViewItem
        Dim lvwSubItem As ListViewItem.ListViewSubItem
        Dim rst As DAO.Recordset
        Dim str As String

        str = "SELECT n.note_text, p.name, n.note_date, p.proj_id, " & _
              "n.creator, n.note_id FROM notitie AS n " & _
              "LEFT JOIN project AS p ON n.proj_id = p.proj_id " & _
              "WHERE n.comp_id = " & m_compId

        If m_filter <> -1 Then
            str = str & " AND n.proj_id = " & m_filter
        End If

        rst = IfDb.OpenRecordset(str)
        For i = 0 To RecordCount(rst) - 1
            Dim col As New Collection
            col.Add(rst.Fields(5).Value, "note_id")
            col.Add(enmItemType.itNote, "type")

            lvwItem = New ListViewItem
            lvwItem.ImageIndex = 4
            ' Line breaks are replaced by spaces so the note fits on one row. The double-click
            ' handler copies this flattened text into the note forms.
            lvwSubItem = lvwItem.SubItems.Add(Replace(rst.Fields(0).Value, vbCrLf, " "))
            col.Add(CStr(rst.Fields(5).Value), "noteid")
            If TypeName(rst.Fields(1).Value) = "DBNull" Then
                lvwSubItem = lvwItem.SubItems.Add("<none>")
                col.Add(0, "projid")
            Else
                lvwSubItem = lvwItem.SubItems.Add(rst.Fields(1).Value)
                col.Add(CInt(rst.Fields(3).Value), "projid")
            End If
            lvwItem.SubItems.Add(FormatDateTime(rst.Fields(2).Value, DateFormat.ShortDate))
            col.Add(Format(rst.Fields(2).Value, "yyyymmddhhmmss"), "sortdate")
            lvwSubItem = lvwItem.SubItems.Add(rst.Fields(4).Value)
            ' The flag is True when the creator equals the current user. It makes the double-click
            ' open the editable note form instead of the read-only view, and it enables Delete.
            col.Add(safeCurrentUser.Name = lvwSubItem.Text, "createditem")
            lvwItem.Tag = col
            lvwTracks.Items.Add(lvwItem)
            rst.MoveNext()
        Next i
        rst.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per tracked document of the current company, with image 5, showing title,
    ''' project, date and author.
    ''' </summary>
    Private Sub refreshDocs()
        Dim i As Integer
        Dim lvwItem As ListViewItem
        Dim rst As DAO.Recordset
        Dim str As String

        str = "SELECT d.title, p.name, d.doc_date, p.proj_id, " & _
              "d.author, d.location, d.doc_id FROM document " & _
              "AS d LEFT JOIN project AS p ON d.proj_id = p.proj_id " & _
              "WHERE d.comp_id = " & m_compId

        If m_filter <> -1 Then
            str = str & " AND d.proj_id = " & m_filter
        End If

        rst = IfDb.OpenRecordset(str)
        For i = 0 To RecordCount(rst) - 1
            Dim col As New Collection
            col.Add(rst.Fields(6).Value, "doc_id")
            col.Add(enmItemType.itDoc, "type")

            lvwItem = New ListViewItem
            lvwItem.ImageIndex = 5
            lvwItem.SubItems.Add(rst.Fields(0).Value)
            ' The file path stored under "loc" is what the double-click handler checks for and
            ' opens.
            col.Add(CStr(rst.Fields(5).Value), "loc")
            If TypeName(rst.Fields(1).Value) = "DBNull" Then
                lvwItem.SubItems.Add("<none>")
                col.Add(0, "projid")
            Else
                lvwItem.SubItems.Add(rst.Fields(1).Value)
                col.Add(CInt(rst.Fields(3).Value), "projid")
            End If
            lvwItem.SubItems.Add(FormatDateTime(rst.Fields(2).Value, DateFormat.ShortDate))
            col.Add(Format(rst.Fields(2).Value, "yyyymmddhhmmss"), "sortdate")
            lvwItem.SubItems.Add(rst.Fields(4).Value)
            ' The flag compares the author field with the current user, and it decides whether
            ' Delete is enabled for this row.
            col.Add(safeCurrentUser.Name = CStr(rst.Fields(4).Value), "createditem")
            lvwItem.Tag = col
            lvwTracks.Items.Add(lvwItem)
            rst.MoveNext()
        Next i
        rst.Close()
    End Sub

    ''' <summary>
    ''' Clears the list, then appends mail, appointments, tasks, documents and notes in that order,
    ''' using the current m_compId and m_filter.
    ''' </summary>
    Public Sub RefreshView()
        lvwTracks.Items.Clear()
        Call refreshMail()
        Call refreshApps()
        Call refreshTasks()
        Call refreshDocs()
        Call refreshNotes()
        ' The rows were just recreated unselected, so this leaves Delete disabled until a new
        ' selection passes through IndexChanged.
        mniDelete.Enabled = lvwTracks.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' Creates a mail through the Redemption wrapper, addresses it to the current contact if there
    ''' is one, and tags it before showing it.
    ''' </summary>
    Private Sub newMail()
        Dim mailItem As Redemption.SafeMailItem
        mailItem = New SafeMailItemClass
        mailItem.Item = clsAddin.OlApp.CreateItem(Outlook.OlItemType.olMailItem)
        If Not m_thisContact Is Nothing Then
            mailItem.Recipients.Add(m_thisContact.Email1Address)
            ' Only the recipient just added, at index 1, is resolved, and only if it is not
            ' already resolved.
            If Not mailItem.Recipients.Item(1).Resolved Then
                mailItem.Recipients.Item(1).Resolve(False)
            End If
        End If
        ' Mileage carries "projid-compid". With list index 2 selected, m_projIds item 3 is used;
        ' if that is 7 and m_compId is 12, the result is "7-12". With no selection it becomes
        ' "0-12".
        If lstProjects.SelectedIndex = -1 Then
            CType(mailItem.Item, Outlook.MailItem).Mileage = "0"
        Else
            CType(mailItem.Item, Outlook.MailItem).Mileage = m_projIds.Item(lstProjects.SelectedIndex + 1)
        End If
        CType(mailItem.Item, Outlook.MailItem).Mileage = CType(mailItem.Item, Outlook.MailItem).Mileage & "-" & m_compId
        CType(mailItem.Item, Outlook.MailItem).Display()
    End Sub

    ''' <summary>
    ''' Same tagging as newMail, but the contact is attached as a link instead of a recipient.
    ''' </summary>
    Private Sub newApp()
        Dim appItem As Redemption.SafeAppointmentItem

        appItem = New SafeAppointmentItemClass
        appItem.Item = clsAddin.OlApp.CreateItem(Outlook.OlItemType.olAppointmentItem)
        If Not m_thisContact Is Nothing Then
            CType(appItem.Item, Outlook.AppointmentItem).Links.Add(m_thisContact)
        End If
        If lstProjects.SelectedIndex = -1 Then
            CType(appItem.Item, Outlook.AppointmentItem).Mileage = "0"
        Else
            CType(appItem.Item, Outlook.AppointmentItem).Mileage = m_projIds.Item(lstProjects.SelectedIndex + 1)
        End If
        CType(appItem.Item, Outlook.AppointmentItem).Mileage = CType(appItem.Item, Outlook.AppointmentItem).Mileage & "-" & m_compId
        CType(appItem.Item, Outlook.AppointmentItem).Display()
    End Sub

    ''' <summary>
    ''' Same tagging as newApp, applied to a new task item.
    ''' </summary>
    Private Sub newTask()
        Dim taskItem As Redemption.SafeTaskItem

        taskItem = New SafeTaskItemClass
        taskItem.Item = clsAddin.OlApp.CreateItem(Outlook.OlItemType.olTaskItem)
        If Not m_thisContact Is Nothing Then
            CType(taskItem.Item, Outlook.TaskItem).Links.Add(m_thisContact)
        End If
        If lstProjects.SelectedIndex = -1 Then
            CType(taskItem.Item, Outlook.TaskItem).Mileage = "0"
        Else
            CType(taskItem.Item, Outlook.TaskItem).Mileage = m_projIds.Item(lstProjects.SelectedIndex + 1)
        End If

        CType(taskItem.Item, Outlook.TaskItem).Mileage = CType(taskItem.Item, Outlook.TaskItem).Mileage & "-" & m_compId
        CType(taskItem.Item, Outlook.TaskItem).Display()
    End Sub

    ''' <summary>
    ''' Sets NoteId to -1 before Init, then copies in the company from the add-in combo box and the
    ''' project selected in lstProjects.
    ''' </summary>
    Private Sub newNote()
        Dim noteFrm As New frmNoteTrackForm

        noteFrm.NoteId = -1
        noteFrm.Init()
        noteFrm.cmbCompany.Text = clsAddin.OfCmbBarCompany.Text
        noteFrm.cmbProject.Text = lstProjects.SelectedItem

    End Sub

    ''' <summary>
    ''' Opens Explorer on the templates folder, or explains how to set that folder when templatesLoc
    ''' is empty.
    ''' </summary>
    Private Sub newDoc()
        On Error GoTo err
        If templatesLoc <> "" Then
            Shell("explorer.exe """ & templatesLoc & """", AppWinStyle.NormalFocus, False, -1)
        Else
            MsgBox("RenlaVik detected that you haven't yet specified a directory for your templates. Go to the RenlaVik properties (Tools menu -> Options in the main Outlook explorer) to change the template directory.", MsgBoxStyle.Information, "Renlavik")
        End If
        Exit Sub

' Any error, such as a failing Shell call, resumes at the next statement and the procedure ends
' quietly.
err:
        Resume Next

    End Sub

    ''' <summary>
    ''' Toggles the project filter. When the filter is switched on, the project selected in
    ''' lstProjects becomes m_filter; chkFilter is enabled only while a project is selected. Both
    ''' the menu item and the check box are kept in step before the list is rebuilt.
    ''' </summary>
    Private Sub filterClicked()
        If m_filter = -1 Then
            m_filter = m_projIds.Item(lstProjects.SelectedIndex + 1)
            mniFilter.Checked = True
            chkFilter.Checked = True
        Else
            m_filter = -1
            mniFilter.Checked = False
            chkFilter.Checked = False
        End If
        Call RefreshView()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the Outlook mail found in the public mail folder's store, if it
    ''' exists, and then the tracking rows.
    ''' </summary>
    Private Sub deleteMail()
        Dim mailItem As Outlook.MailItem
        Dim rst As DAO.Recordset

        If MsgBox("Are you sure you want to delete the tracking data for this email?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
            rst = IfDb.OpenRecordset("SELECT entryid FROM email WHERE mail_id = " & _
                                 lvwTracks.SelectedItems(0).Tag.Item("mail_id"))
            ' With Resume Next, a mail that cannot be found simply leaves mailItem as Nothing, and
            ' the database delete still runs.
            On Error Resume Next
            mailItem = clsAddin.OlNS.GetItemFromID(rst.Fields(0).Value, OlPublicMailFolder.StoreID)
            If Not mailItem Is Nothing Then
                mailItem.Delete()
            End If
            ' Deleting by entryid removes every email row that shares this entry ID, not only the
            ' selected mail_id.
            IfDb.Execute("DELETE * FROM email WHERE entryid = '" & rst.Fields(0).Value & "'")
        End If

        ' The view is refreshed whether or not the user confirmed, and mniDelete_Click refreshes
        ' once more after this returns.
        RefreshView()
        rst = Nothing

    End Sub

    ''' <summary>
    ''' Works like deleteMail, but always looks the appointment up in the public calendar folder's
    ''' store, whatever the row's createditem flag is.
    ''' </summary>
    Private Sub deleteApp()
        Dim appItem As Outlook.AppointmentItem
        Dim rst As DAO.Recordset

        If MsgBox("Are you sure you want to delete the tracking data for this appoinment?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
            rst = IfDb.OpenRecordset("SELECT entryid FROM appointment WHERE app_id = " & _
                                 lvwTracks.SelectedItems(0).Tag.Item("app_id"))
            On Error Resume Next
            appItem = clsAddin.OlNS.GetItemFromID(rst.Fields(0).Value, OlPublicCalendarFolder.StoreID)
            If Not appItem Is Nothing Then
                appItem.Delete()
            End If
            IfDb.Execute("DELETE * FROM appointment WHERE entryid = '" & rst.Fields(0).Value & "'")
        End If

        RefreshView()
        rst = Nothing

    End Sub

    ''' <summary>
    ''' Works like deleteMail, but always looks the task up in the public task folder's store.
    ''' </summary>
    Private Sub deleteTask()
        Dim taskItem As Outlook.TaskItem
        Dim rst As DAO.Recordset

        If MsgBox("Are you sure you want to delete the tracking data for this task?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
            rst = IfDb.OpenRecordset("SELECT entryid FROM task WHERE task_id = " & _
                                 lvwTracks.SelectedItems(0).Tag.Item("task_id"))
            On Error Resume Next
            taskItem = clsAddin.OlNS.GetItemFromID(rst.Fields(0).Value, OlPublicTaskFolder.StoreID)
            If Not taskItem Is Nothing Then
                taskItem.Delete()
            End If
            IfDb.Execute("DELETE * FROM task WHERE entryid = '" & rst.Fields(0).Value & "'")
        End If

        RefreshView()
        rst = Nothing

    End Sub

    ''' <summary>
    ''' Removes only the database row. Notes have no Outlook counterpart here.
    ''' </summary>
    Private Sub deleteNote()
        Dim str As String

        If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
            str = "DELETE * FROM notitie WHERE note_id = " & _
                  lvwTracks.SelectedItems(0).Tag.Item("note_id")
            IfDb.Execute(str)
        End If

        RefreshView()

    End Sub

    ''' <summary>
    ''' Removes only the tracking row. The document file on disk is left in place.
    ''' </summary>
    Private Sub deleteDoc()
        If MsgBox("Are you sure you want to delete the tracking data for this document?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
            IfDb.Execute("DELETE * FROM document WHERE doc_id = " & _
                                     lvwTracks.SelectedItems(0).Tag.Item("doc_id"))
        End If

        RefreshView()

    End Sub

    Private Sub trackView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Must run before the form is used. It resets the filter, loads the optional contact, resolves
    ''' the company, rebuilds the rows and refills the project list, in that order.
    ''' </summary>
    Public Sub Init(Optional ByVal entryId As String = "")
        Dim str As String
        Dim rst As DAO.Recordset
        Dim qdf As DAO.QueryDef
        Dim i As Integer

        m_filter = -1
        mniFilter.Checked = False
        chkFilter.Checked = False

        If entryId <> "" Then
            m_thisContact = New SafeContactItemClass
            m_thisContact.Item = clsAddin.OlNS.GetItemFromID(entryId, OlContactsFolder.StoreID)
        Else
            m_thisContact = Nothing
        End If

        'get company id
        str = clsAddin.OfCmbBarCompany.Text
        ' A parameter query is used, so company names containing quotes still match exactly.
        qdf = IfDb.CreateQueryDef("", "PARAMETERS pName Text(255); SELECT comp_id FROM company WHERE name = pName")
        qdf.Parameters("pName").Value = str
        rst = qdf.OpenRecordset()
        If RecordCount(rst) > 0 Then
            m_compId = rst.Fields(0).Value
        Else
            ' An unknown company name is added through addCompany, whose return value becomes
            ' m_compId.
            m_compId = addCompany(str)
        End If
        rst.Close()

        fraTrack.Text = "Tracked items for " & str
        Me.lstProjects.Enabled = True

        'bind controls
        Call RefreshView()

        lstProjects.Items.Clear()
        ' Removing item 1 Count times empties the collection. The loop bound is evaluated once,
        ' before any removal.
        For i = 1 To m_projIds.Count
            m_projIds.Remove(1)
        Next

        rst = IfDb.OpenRecordset("SELECT proj_id, name FROM project")
        For i = 0 To RecordCount(rst) - 1
            lstProjects.Items.Add(CStr(rst.Fields(1).Value))
            m_projIds.Add(CInt(rst.Fields(0).Value))
            rst.MoveNext()
        Next i
        rst.Close()
        lstProjects.SelectedIndex = lstProjects.Items.Add("<none>")
        m_projIds.Add(0)

        ' IndexChanged only acts when a row in lvwTracks is selected.
        If lvwTracks.Items.Count > 0 Then
            lstProjects.SelectedIndex = 0
            IndexChanged()
        End If

        ' In WinForms a width of -2 sizes column 0 to fit its header. The following lines share
        ' the rest of the width by fixed fractions.
        lvwTracks.Columns.Item(0).Width = -2
        ' For a list 600 pixels wide whose column 0 comes out at 40, column 1 gets 300 - 40 - 5 =
        ' 255, and columns 2 to 4 get 120, 90 and 90 pixels.
        lvwTracks.Columns.Item(1).Width = CInt(0.5 * lvwTracks.Width) - lvwTracks.Columns.Item(0).Width - 5
        lvwTracks.Columns.Item(2).Width = CInt(0.2 * lvwTracks.Width)
        lvwTracks.Columns.Item(3).Width = CInt(0.15 * lvwTracks.Width)
        lvwTracks.Columns.Item(4).Width = CInt(0.15 * lvwTracks.Width)
        mniDelete.Enabled = False

    End Sub

    Private Sub mniFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniFilter.Click

        Call filterClicked()

    End Sub

    ''' <summary>
    ''' The filter check box is usable only while a project is selected. If the filter is on,
    ''' choosing another project filters on it at once.
    ''' </summary>
    Private Sub lstProjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProjects.SelectedIndexChanged

        chkFilter.Enabled = lstProjects.SelectedIndex <> -1
        If mniFilter.Checked Then
            m_filter = m_projIds.Item(lstProjects.SelectedIndex + 1)
            RefreshView()
        End If

    End Sub

    Private Sub cmdNewApp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Call newApp()

    End Sub

    Private Sub cmdNewDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Call newDoc()

    End Sub

    Private Sub cmdNewMail_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Call newMail()

    End Sub

    Private Sub cmdNewNote_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Call newNote()

    End Sub

    Private Sub cmdNewTask_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Call newTask()

    End Sub

    ''' <summary>
    ''' Shares filterClicked with the menu item, which sets both check states itself.
    ''' </summary>
    Private Sub chkFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilter.Click

        Call filterClicked()

    End Sub

    Private Sub lvwTracks_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwTracks.ColumnClick

    End Sub

    Private Sub lvwTracks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwTracks.SelectedIndexChanged

        Call IndexChanged()

    End Sub

    ''' <summary>
    ''' Opens the selected row according to its type, using the entry ID, the createditem flag or
    ''' the file location kept in its Tag.
    ''' </summary>
    Private Sub lvwTracks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwTracks.DoubleClick
        Dim mailItem As Object
        Dim appItem As Outlook.AppointmentItem
        Dim taskItem As Outlook.TaskItem
        Dim noteFrm As frmNoteTrackForm
        Dim noteViewFrm As frmNoteViewForm
        Dim fn As String

        'show the item based on type
        If lvwTracks.SelectedItems.Count <> 0 Then
            Select Case lvwTracks.SelectedItems.Item(0).Tag.Item("type")
                Case enmItemType.itMail
                    ' Mail is always looked up in the public mail folder's store.
                    mailItem = clsAddin.OlNS.GetItemFromID(lvwTracks.SelectedItems.Item(0).Tag.Item("entryid"), OlPublicMailFolder.StoreID)
                    CType(mailItem, Outlook.MailItem).Display()
                Case enmItemType.itApp
                    ' The flag set in refreshApps tells whether "entryid" holds the orig_entryid
                    ' found in the user's calendar store or the stored entryid of the public
                    ' calendar.
                    If lvwTracks.SelectedItems.Item(0).Tag.Item("createditem") = True Then
                        appItem = clsAddin.OlNS.GetItemFromID(lvwTracks.SelectedItems.Item(0).Tag.Item("entryid"), OlCalendarFolder.StoreID)
                    Else
                        appItem = clsAddin.OlNS.GetItemFromID(lvwTracks.SelectedItems.Item(0).Tag.Item("entryid"), OlPublicCalendarFolder.StoreID)
                    End If
                    appItem.Display()
                Case enmItemType.itNote
                    ' Notes created by the current user open in the editable form with their
                    ' note_id. Other users' notes open in the read-only view. The project text
                    ' comes from lstProjects, which IndexChanged has aligned with this row.
                    If lvwTracks.SelectedItems.Item(0).Tag.Item("createditem") = True Then
                        noteFrm = New frmNoteTrackForm()
                        noteFrm.Init()
                        noteFrm.txtText.Text = lvwTracks.SelectedItems(0).SubItems(1).Text
                        noteFrm.cmbCompany.Text = clsAddin.OfCmbBarCompany.Text
                        noteFrm.txtCreator.Text = lvwTracks.SelectedItems(0).SubItems(4).Text
                        noteFrm.cmbProject.Text = lstProjects.SelectedItem
                        noteFrm.NoteId = lvwTracks.SelectedItems(0).Tag.Item("note_id")
                        noteFrm.Show()
                    Else
                        noteViewFrm = New frmNoteViewForm()
                        noteViewFrm.txtText.Text = lvwTracks.SelectedItems(0).SubItems(1).Text
                        noteViewFrm.txtCompany.Text = clsAddin.OfCmbBarCompany.Text
                        noteViewFrm.txtCreator.Text = lvwTracks.SelectedItems(0).SubItems(4).Text
                        noteViewFrm.txtProject.Text = lstProjects.SelectedItem
                        noteViewFrm.Show()
                    End If

                Case enmItemType.itTask
                    If lvwTracks.SelectedItems.Item(0).Tag.Item("createditem") = True Then
                        taskItem = clsAddin.OlNS.GetItemFromID(lvwTracks.SelectedItems.Item(0).Tag.Item("entryid"), OlTaskFolder.StoreID)
                    Else
                        taskItem = clsAddin.OlNS.GetItemFromID(lvwTracks.SelectedItems.Item(0).Tag.Item("entryid"), OlPublicTaskFolder.StoreID)
                    End If
                    taskItem.Display()
                Case enmItemType.itDoc
                    ' The path is checked first, and an existing file is passed to winword.exe in
                    ' quotes so paths with spaces stay intact.
                    fn = lvwTracks.SelectedItems.Item(0).Tag.Item("loc")
                    If System.IO.File.Exists(fn) Then
                        Shell("winword.exe """ & fn & """", AppWinStyle.NormalFocus, False, -1)
                    Else
                        MsgBox("File not found" & vbNewLine & vbNewLine & fn, MsgBoxStyle.Critical, "Renlavik")
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Moves the project list to the selected row's project and enables Delete only for rows
    ''' flagged as createditem.
    ''' </summary>
    Private Sub IndexChanged()
        Dim i As Integer
        Dim t As Integer
        If lvwTracks.SelectedItems.Count > 0 Then
            t = lvwTracks.SelectedItems.Item(0).Tag.Item("projid")
            For i = 0 To lstProjects.Items.Count - 1
                ' Every entry is checked, so the last match wins. A row with projid 7 and
                ' m_projIds holding 3, 7, 0 selects index 1. Setting SelectedIndex raises the
                ' lstProjects handler, which re-filters if the filter is on.
                If t = m_projIds.Item(i + 1) Then
                    lstProjects.SelectedIndex = i
                End If
            Next i
            mniDelete.Enabled = lvwTracks.SelectedItems.Item(0).Tag.Item("createditem")
        End If

    End Sub

    Private Sub mniRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniRefresh.Click

        RefreshView()

    End Sub

    Private Sub mniNewMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniNewMail.Click

        newMail()

    End Sub

    Private Sub mniNewApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniNewApp.Click


        newApp()

    End Sub

    Private Sub mniNewTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniNewTask.Click


        newTask()

    End Sub

    Private Sub mniNewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniNewNote.Click


        newNote()

    End Sub

    Private Sub mniNewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniNewDoc.Click

        Call newDoc()

    End Sub

    ''' <summary>
    ''' Dispatches on the row type. Each delete routine refreshes the list itself, and the view is
    ''' refreshed again afterwards.
    ''' </summary>
    Private Sub mniDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDelete.Click

        Select Case lvwTracks.SelectedItems.Item(0).Tag.Item("type")
            Case enmItemType.itMail
                deleteMail()
            Case enmItemType.itApp
                deleteApp()
            Case enmItemType.itTask
                deleteTask()
            Case enmItemType.itNote
                deleteNote()
            Case enmItemType.itDoc
                deleteDoc()
        End Select
        RefreshView()

    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding the form keeps this instance alive, so it can be shown again
    ''' after another Init.
    ''' </summary>
    Private Sub frmTrackView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub

    Private Sub frmTrackView_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub mnuProj_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProj.Popup

    End Sub

    Private Sub chkFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged

    End Sub
End Class
