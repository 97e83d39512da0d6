''' <summary>
''' Wraps an appointment window so its Track button can hand the appointment to the tracking form.
''' The constructor keeps the window's current item only when it is an appointment and marks it as
''' new or saved. It enables the button only while trackedApp reports the EntryID as not yet
''' tracked. A click saves a new appointment first and hides the open forms of other windows through
''' hideInactive. It then opens frmAppTrackForm over a Redemption SafeAppointmentItem, passing along
''' the first linked contact when that contact sits in OlContactsFolder. On every activation the
''' base handler runs first, and this class then resets the button from the tracked state unless the
''' form is open.
''' </summary>
Public Class clsAppTrack
    Inherits Renlavik3.clsItemTrack

    Private m_appType As enmAppType
    Private m_OlAppItem As Outlook.AppointmentItem



    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        MyBase.New(inspector, index, newItem)


        If TypeName(m_inspector.CurrentItem) = "AppointmentItemClass" Then
            m_OlAppItem = m_inspector.CurrentItem()
        Else
            Finalize()
            Exit Sub
        End If

        m_appType = enmAppType.atSaved
        m_OfTrackControl.TooltipText = "Add this appointment to the salestrack."
        If m_newItem Then m_appType = enmAppType.atNew
        m_OfTrackControl.Enabled = Not trackedApp(m_OlAppItem.EntryID)

    End Sub

    Public Overrides ReadOnly Property entryId() As String
        Get
            Return m_OlAppItem.EntryID
        End Get
    End Property

    Protected Overrides Sub m_OfTrackControl_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean)
        MyBase.m_OfTrackControl_Click(Ctrl, CancelDefault)

        Dim OlContact As Outlook.ContactItemClass
        Dim apptOfEditedContact As Boolean
        Dim safeAppt As New Redemption.SafeAppointmentItem
        safeAppt.Item = m_OlAppItem

        If m_appType = enmAppType.atNew Then
            m_OlAppItem.Save()
        End If

        ' Only the first link is checked. It is passed to the form only when it is a contact that
        ' lives in OlContactsFolder.
        If m_OlAppItem.Links.Count > 0 Then
            OlContact = TryCast(m_OlAppItem.Links.Item(1).Item, Outlook.ContactItemClass)
            If Not OlContact Is Nothing AndAlso equalFolders(OlContact.Parent, OlContactsFolder) = True Then
                apptOfEditedContact = True
            End If
        End If

        Me.hideInactive()

        m_formOpening = True
        m_trackForm = New frmAppTrackForm(safeAppt, m_appType)
        If apptOfEditedContact = True Then
            CType(m_trackForm, frmAppTrackForm).LinkItem = OlContact
        End If

        m_trackForm.Init()
        If Not m_OfTrackControl Is Nothing Then
            m_OfTrackControl.Enabled = False
        End If

    End Sub

    Protected Overrides Sub m_inspector_InspectorEvents_Event_Activate()
        MyBase.m_inspector_InspectorEvents_Event_Activate()
        ' Runs after the base handler, so the tracked state decides the final enabled value while
        ' the tracking form is not open.
        If m_trackForm Is Nothing OrElse Not m_trackForm.FormOpen Then m_OfTrackControl.Enabled = Not trackedApp(m_OlAppItem.EntryID)
    End Sub

End Class
