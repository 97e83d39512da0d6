Option Strict Off
Option Explicit On

Partial Public Class frmAppTrackForm
    Inherits frmItemTrackForm

    Private m_appType As enmAppType
    Private m_safeApp As Redemption.SafeAppointmentItem
    Private m_linkItem As Outlook.ContactItemClass

    Public Sub New(ByRef sa As Redemption.SafeAppointmentItem, ByVal at As enmAppType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_safeApp = sa
        m_appType = at
        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property LinkItem() As Outlook.ContactItemClass
        Get
            Return m_linkItem
        End Get
        Set(ByVal value As Outlook.ContactItemClass)
            m_linkItem = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the appointment's subject and creator, the companies and projects, and the linked
    ''' contact with its company; marks the form open and shows it.
    ''' </summary>
    Public Overrides Sub Init()
        txtSubject.Text = CType(m_safeApp.Item, Outlook.AppointmentItem).Subject
        txtCreator.Text = CType(m_safeApp.Item, Outlook.AppointmentItem).Organizer
        FillCompanies()
        FillProjects()
        ChooseFromMileage(CType(m_safeApp.Item, Outlook.AppointmentItem).Mileage)
        If Not m_linkItem Is Nothing Then
            txtContact.Text = m_linkItem.FullName
            cmbCompany.Text = m_linkItem.CompanyName
        End If
        m_formOpen = True
        MakeTopWindow()
        Me.Show()
    End Sub

    Protected Overrides Sub Track(Optional ByVal projectId As Integer = -1, Optional ByVal compId As Integer = -1)
        Dim sSql As String
        Dim endDateTime As Date
        Dim startDateTime As Date
        Dim proID As String
        Dim cID As String

        Dim tmpAppItem As Outlook.AppointmentItem

        cID = CheckCompany(compId)
        proID = CheckProject(projectId)

        startDateTime = CType(m_safeApp.Item, Outlook.AppointmentItem).Start

        endDateTime = CType(m_safeApp.Item, Outlook.AppointmentItem).End

        tmpAppItem = CType(m_safeApp.Item, Outlook.AppointmentItem).Copy

        tmpAppItem.Subject = tmpAppItem.Subject & "(copy)"

        tmpAppItem = tmpAppItem.Move(OlPublicCalendarFolder)

        sSql = "INSERT INTO appointment (comp_id, "

        'If the user has selected a project ID then the ProID will contain the
        'Project ID of the item selected from the dialog form Project names
        'other wise the ProID will be = to "0" and will not be added.
        If proID <> "0" Then
            sSql = sSql & "proj_id, subject, creator, contact, start_date, end_date, entryid, orig_entryid) VALUES (" _
                                  & cID & ", " & proID & ", '" & dbString(txtSubject.Text, "") & "', '" & dbString(txtCreator.Text, "") & "', '" & dbString(txtContact.Text, "") & "', " & dbDate(startDateTime) _
                                  & ", " & dbDate(endDateTime) & ", '" & tmpAppItem.EntryID & "', '" & CType(m_safeApp.Item, Outlook.AppointmentItem).EntryID & "')"
        Else
            sSql = sSql & "subject, creator, contact, start_date, end_date, entryid, orig_entryid) VALUES (" _
                                  & cID & ", '" & dbString(txtSubject.Text, "") & "', '" & dbString(txtCreator.Text, "") & "', '" & dbString(txtContact.Text, "") & "', " & dbDate(startDateTime) _
                                  & ", " & dbDate(endDateTime) & ", '" & tmpAppItem.EntryID & "', '" & CType(m_safeApp.Item, Outlook.AppointmentItem).EntryID & "')"
        End If

        IfDb.Execute(sSql)
        'Cleanup variables
        Cleanup()

        'close this appointment Inspector
        CType(clsAddin.OlApp.ActiveInspector, Outlook.InspectorClass).Close(Outlook.OlInspectorClose.olDiscard)
        tmpAppItem = Nothing

    End Sub
End Class
