' Wraps a mail window so that its Track button hands the message to the mail tracking form. The
' constructor starts the mail as sent and makes it received when its folder equals OlInboxFolder.
' It makes the mail new, with a Track and Send caption, when it is a new item whose folder equals
' the default Inbox. A click saves a new mail and stops if there is no recipient. Otherwise it
' hides the open forms of other windows and opens frmMailTrackForm over a Redemption SafeMailItem.
' On activation the button is reset from trackedMail unless the form is open.
Imports Redemption
Public Class clsEmailTrack
    Inherits Renlavik3.clsItemTrack

    Private m_fromDefaultInbox As Boolean
    Private m_fromInbox As Boolean
    Private m_mailType As enmMailType
    Private m_OlMailItem As Outlook.MailItem

    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        MyBase.New(inspector, index, newItem)
        m_OlMailItem = m_inspector.CurrentItem
        m_fromInbox = equalFolders(m_OlMailItem.Parent, OlInboxFolder)
        m_fromDefaultInbox = equalFolders(m_OlMailItem.Parent, clsAddin.OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox))
        m_mailType = enmMailType.mtSent
        m_OfTrackControl.TooltipText = "Add this email to the salestrack."

        If m_fromInbox Then m_mailType = enmMailType.mtReceived
        ' This check runs last. Example: a new item in a folder that is both OlInboxFolder and the
        ' default Inbox is first set to received, then to new.
        If m_newItem And m_fromDefaultInbox Then
            m_OfTrackControl.Caption = "&Track and Send"
            m_OfTrackControl.TooltipText = "Add this email to the salestrack and send the email."
            m_mailType = enmMailType.mtNew

        End If

    End Sub

    Public Overrides ReadOnly Property entryId() As String
        Get
            Return m_OlMailItem.EntryID
        End Get
    End Property

    Protected Overrides Sub m_OfTrackControl_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean)
        MyBase.m_OfTrackControl_Click(Ctrl, CancelDefault)

        Dim safeMail As New SafeMailItem
        safeMail.Item = m_OlMailItem

        If m_mailType = enmMailType.mtNew Then
            m_OlMailItem.Save()
            If safeMail.Recipients.Count = 0 Then
                MsgBox("Email must have a recipient.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Renlavik")
                ' Returns before the form is built and before the button is disabled, so the user
                ' can add a recipient and click again.
                Exit Sub
            End If
        End If


        Me.hideInactive()

        m_formOpening = True
        m_trackForm = New frmMailTrackForm(safeMail, m_mailType)
        m_trackForm.Init()
        If Not m_OfTrackControl Is Nothing Then
            m_OfTrackControl.Enabled = False
        End If

    End Sub

    Protected Overrides Sub m_inspector_InspectorEvents_Event_Activate()
        MyBase.m_inspector_InspectorEvents_Event_Activate()
        ' Recomputed on every activation, after the base handler, from trackedMail for this
        ' EntryID; while the tracking form is open the button stays disabled.
        If m_trackForm Is Nothing OrElse Not m_trackForm.FormOpen Then m_OfTrackControl.Enabled = Not trackedMail(m_OlMailItem.EntryID)
    End Sub

End Class
