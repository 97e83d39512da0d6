Partial Public Class frmTaskTrackForm
    Inherits Renlavik3.frmItemTrackForm

    Private m_taskType As enmTaskType
    ''' <summary>
    ''' Wrapped task that supplies the subject, owner, dates, mileage and original entry ID used by
    ''' Init and Track.
    ''' </summary>
    Private m_safeTask As Redemption.SafeTaskItem
    Private m_linkItem As Outlook.ContactItemClass

    ''' <summary>
    ''' Must be set before Init for the contact name and company to be filled from it.
    ''' </summary>
    Public Property LinkItem() As Outlook.ContactItemClass
        Get
            LinkItem = m_linkItem
        End Get
        Set(ByVal Value As Outlook.ContactItemClass)
            m_linkItem = Value
        End Set
    End Property


    ''' <summary>
    ''' Fills the task's subject and owner, the companies and projects, and the linked contact
    ''' with its company; marks the form open and shows it.
    ''' </summary>
    Public Overrides Sub Init()
        txtSubject.Text = CType(m_safeTask.Item, Outlook.TaskItem).Subject
        txtOwner.Text = m_safeTask.Owner
        FillCompanies()
        FillProjects()
        ChooseFromMileage(CType(m_safeTask.Item, Outlook.TaskItem).Mileage)
        ' With no linked contact, the contact box stays empty and the company text is left as the
        ' fills set it.
        If Not m_linkItem Is Nothing Then
            txtContact.Text = m_linkItem.FullName
            cmbCompany.Text = m_linkItem.CompanyName
        End If
        m_formOpen = True
        MakeTopWindow()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Resolves the company and project IDs, copies the task into the public task folder, records
    ''' one task row linking the copy and the original, then closes the inspector.
    ''' </summary>
    Protected Overrides Sub Track(Optional ByVal projectId As Integer = -1, Optional ByVal compId As Integer = -1)
        Dim strSQL As String
        Dim strProjId As String
        Dim strCompId As String
        Dim tmpTaskItem As Outlook.TaskItem
        Dim startDate As Date
        Dim dueDate As Date

        strCompId = CheckCompany(compId)
        strProjId = CheckProject(projectId)
        ' Dates are read from the original task.
        startDate = CType(m_safeTask.Item, Outlook.TaskItem).StartDate
        dueDate = CType(m_safeTask.Item, Outlook.TaskItem).DueDate

        tmpTaskItem = CType(m_safeTask.Item, Outlook.TaskItem).Copy
        tmpTaskItem.Subject = tmpTaskItem.Subject & "(copy)"
        ' Move returns the moved item, so the reassignment makes the stored EntryID the copy's ID
        ' in the public folder.
        tmpTaskItem = tmpTaskItem.Move(OlPublicTaskFolder)


        strSQL = "INSERT INTO task (comp_id, "
        ' When CheckProject gives "0", the proj_id column and value are left out, so the row holds
        ' seven columns instead of eight.
        If strProjId <> "0" Then
            ' Text fields pass through dbString inside quotes, dates through dbDate without
            ' quotes, and entry IDs are quoted as they are.
            strSQL = strSQL & "proj_id, subject, owner, contact, start_date, due_date, entryid, orig_entryid) VALUES (" & strCompId & ", " & strProjId & ", '" & dbString(txtSubject.Text, "") & "', '" & dbString(txtOwner.Text, "") & "', '" & dbString(txtContact.Text, "") & "', " & dbDate(startDate) & ", " & dbDate(dueDate) & ", '" & tmpTaskItem.EntryID & "', '" & CType(m_safeTask.Item, Outlook.TaskItem).EntryID & "')"
        Else
            strSQL = strSQL & "subject, owner, contact, start_date, due_date, entryid, orig_entryid) VALUES (" & strCompId & ", '" & dbString(txtSubject.Text, "") & "', '" & dbString(txtOwner.Text, "") & "', '" & dbString(txtContact.Text, "") & "', " & dbDate(startDate) & ", " & dbDate(dueDate) & ", '" & tmpTaskItem.EntryID & "', '" & CType(m_safeTask.Item, Outlook.TaskItem).EntryID & "')"
        End If

        IfDb.Execute(strSQL)
        Cleanup()
        ' Closes the active inspector and discards its unsaved changes.
        CType(clsAddin.OlApp.ActiveInspector, Outlook.InspectorClass).Close(Outlook.OlInspectorClose.olDiscard)
        tmpTaskItem = Nothing
    End Sub


    ''' <summary>
    ''' Only stores the task and type; Init must be called afterwards to fill and show the form.
    ''' </summary>
    Public Sub New(ByRef st As Redemption.SafeTaskItem, ByVal tt As enmTaskType)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_safeTask = st
        m_taskType = tt

    End Sub

End Class
