Option Strict On
Option Explicit On
Imports DAO
Imports Outlook
Imports Redemption

''' <summary>
''' Form that records one mail item in the email table, taking its date and incoming flag from the
''' mail type.
''' </summary>
Public Class frmMailTrackForm
    Inherits frmItemTrackForm
    '********************************************************
    'Purpose: The idea here is to keep track of e-mail that 
    '         comes in. So, when an e-mail is selected to be 
    '         tracked, this form is shown to collect the info
    '         so that a records can be entered into the email
    '         table for tracking.
    '
    'Calls:   frmItemTrackForm - base class for all 3 forms,
    '********************************************************
    'module level variables
    Private m_mailType As enmMailType   'if we are tracking a mail that has
    'come in, has been sent, or is a new mail that is being created
    Private m_safeMail As SafeMailItem    'ensure that we are not accessing the email by
    'the addin's security alerts occur

    'must recieve the current mail message from outlook
    'as well as the type of mail we are tracking
    'so that the correct properties can be used
    Public Sub New(ByRef sm As SafeMailItem, ByVal mt As enmMailType)
        ' The base constructor must run first, because InitializeComponent sets properties on
        ' controls that the base form owns.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_safeMail = sm
        m_mailType = mt

    End Sub

    ''' <summary>
    ''' Fills the mail's subject, sender and recipients, the companies and projects, marks the
    ''' form open and shows it. A new mail has no sender yet: it is the user.
    ''' </summary>
    Public Overrides Sub Init()
        Dim recipients As New List(Of String)
        Dim i As Integer

        txtSubject.Text = CType(m_safeMail.Item, MailItem).Subject
        If m_mailType = enmMailType.mtNew Then
            txtFrom.Text = safeCurrentUser.Name
        Else
            txtFrom.Text = m_safeMail.SenderName
        End If
        For i = 1 To m_safeMail.Recipients.Count
            recipients.Add(m_safeMail.Recipients.Item(i).Name)
        Next
        txtTo.Text = String.Join("; ", recipients)
        FillCompanies()
        FillProjects()
        ChooseFromMileage(CType(m_safeMail.Item, MailItem).Mileage)
        m_formOpen = True
        MakeTopWindow()
        Me.Show()
    End Sub

#Region " Event Procedures "
    ''' <summary>
    ''' Inserts one email row, files a copy in the public folder, and for a new mail stamps, sends
    ''' and closes it.
    ''' </summary>
    Protected Overrides Sub Track(Optional ByVal projectId As Integer = -1, Optional ByVal compId As Integer = -1)
        '********************************************************
        'Purpose: This method adds an email record to the email
        '          table in the Renlavik db.

        '  Pre:    The form's maildata textboxes are initialized with 
        '        the proper data eg... subject, sender, etc.

        'Parameters: integers representing the project and company
        '            with the default of -1 to imply that the only reason
        '            that the info is not completed is because the ComboBoxes
        '            are active regardless of whether or not we
        '            are tracking from a company or project's
        '            additem intraMenu events.!!!!!
        '********************************************************

        'DECLARATIONS**********************************************
        Dim sCompID As String = CheckCompany(compId)
        'check whether we are multi-tracker or not, if we are no company
        'then we check by project
        Dim msg As MailItem             'mail item from Outlook
        Dim strSQL As String                'appropriate project info sql
        Dim MailDate As Date            'date and time that the email was
        'sent or received, used in mail_date field in db
        Dim rsProj As DAO.Recordset     'project recordset

        '*********************************************************
        Dim sProjId As String = CheckProject(projectId)

        'determine if we are tracking a sent mail, a received mail
        'or a new mail, from the Mail to be tracked
        Select Case m_mailType
            ' A new message has no sent or received time yet, so today's date is used with the
            ' time dropped.
            Case enmMailType.mtNew
                MailDate = Now.Date
            Case enmMailType.mtReceived
                MailDate = CType(m_safeMail.Item, MailItem).ReceivedTime
            Case enmMailType.mtSent
                MailDate = CType(m_safeMail.Item, MailItem).SentOn
        End Select

        'create a temporary redemption copy of the tracked
        'message (and add subject text) to avoid 'different store'
        'error message when moving the e-mail later.
        msg = CType(CType(m_safeMail.Item, MailItem).Copy, MailItem)
        ' Only the filed copy gets the suffix, e.g. "Report" becomes "Report(copy)"; the stored
        ' subject comes from txtSubject.
        msg.Subject = msg.Subject & "(copy)"

        'move temporary message to the Public Folder
        msg = CType(msg.Move(OlPublicMailFolder), MailItem)
        msg.Save()

        'create a sql string that inserts the email record.
        '  Because projectid was passed in, do NOT add the 'All' info
        '  record unless there is a project specified too!
        strSQL = "INSERT INTO email (comp_id, "
        ' A project id of "0" means no project, so proj_id is left out of the insert.
        If sProjId <> "0" Then
            ' Only received mail is stored with incoming True; sent and new mail both store False.
            If m_mailType = enmMailType.mtReceived Then
                strSQL = strSQL & "proj_id, subject, sender, recipient, " & _
                 "mail_date, incoming, entryid, orig_entryid) VALUES (" & _
                  sCompID & ", " & sProjId & _
                  ", '" & dbString(txtSubject.Text) & "', '" & _
                   dbString(txtFrom.Text) & "', '" & _
                   dbString(txtTo.Text) & "', " & _
                   dbDate(MailDate) & ", " & _
                   "True, '" & msg.EntryID & "', '" & _
                   (CType(m_safeMail.Item, MailItem).EntryID) & "')"

            Else
                strSQL = strSQL & "proj_id, subject, sender, recipient, " & _
                    "mail_date, incoming, entryid, orig_entryid) VALUES (" & _
                    sCompID & ", " & sProjId & _
                    ", '" & dbString(txtSubject.Text) & "', '" & _
                    dbString(txtFrom.Text) & "', '" & _
                    dbString(txtTo.Text) & "', " & _
                     dbDate(MailDate) & ", " & _
                      "False, '" & msg.EntryID & "', '" & _
                      (CType(m_safeMail.Item, MailItem).EntryID) & "')"
            End If

        Else
            If m_mailType = enmMailType.mtReceived Then
                strSQL = strSQL & "subject, sender, recipient, " & _
                   "mail_date, incoming, entryid, orig_entryid) VALUES (" & _
                    sCompID & ", '" & _
                    dbString(txtSubject.Text) & "', '" & _
                    dbString(txtFrom.Text) & "', '" & _
                    dbString(txtTo.Text) & "', " & _
                    dbDate(MailDate) & ", True, " & _
                      "'" & msg.EntryID & "', '" & _
                      (CType(m_safeMail.Item, MailItem).EntryID) & "')"
            Else
                strSQL = strSQL & "subject, sender, recipient, " & _
                "mail_date, incoming, entryid, orig_entryid) VALUES (" & _
                 sCompID & ", '" & _
                 dbString(txtSubject.Text) & "', '" & _
                 dbString(txtFrom.Text) & "', '" & _
                 dbString(txtTo.Text) & "', " & _
                dbDate(MailDate) & ", False, " & _
                  "'" & msg.EntryID & "', '" & _
                  (CType(m_safeMail.Item, MailItem).EntryID) & "')"
            End If
        End If

        IfDb.Execute(strSQL)  ' add the record for the email

        ' SELECT @@Identity must run straight after the Execute on the same IfDb connection to
        ' return the id of the email row just added.
        rsProj = IfDb.OpenRecordset("SELECT @@Identity")
        'and create a mailitem.mileage entry in Outlook that has
        'the ID number of the tracked mail.  That way, OlSentItems_ItemAdd
        'in clsAddin can add in the corresponding copy record.

        'what mail id is this record???
        If m_mailType = enmMailType.mtNew Then
            ' The new record number goes into Mileage and is saved before Send, so the sent
            ' message carries it.
            DirectCast(m_safeMail.Item, MailItem).Mileage = CStr(rsProj.Fields(0).Value)
            DirectCast(m_safeMail.Item, MailItem).Save()
            'send mailitem
            m_safeMail.Send()
        End If
        rsProj.Close()

        Cleanup() 'just some housekeeping to do
        ' The inspector closes after Cleanup; olDiscard drops unsaved edits, and the message has
        ' already been sent.
        If m_mailType = enmMailType.mtNew Then
            'close new message in Outlook
            clsAddin.OlApp.ActiveInspector.Close(OlInspectorClose.olDiscard)
        End If

        'dispose of unneeded object
        msg = Nothing

    End Sub
#End Region
End Class
