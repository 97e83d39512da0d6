Imports Redemption
Imports System.Windows.Forms

Public Class clsTaskTrack
    Inherits Renlavik3.clsItemTrack
    Private m_taskType As enmTaskType
    Private m_OlTaskItem As Outlook.TaskItem

    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        MyBase.New(inspector, index, newItem)

        ' Only a task item is kept in m_OlTaskItem.
        If TypeName(m_inspector.CurrentItem) = "TaskItemClass" Then
            m_OlTaskItem = m_inspector.CurrentItem
        Else
            Finalize()
        End If

        m_taskType = enmTaskType.ttSaved
        m_OfTrackControl.TooltipText = "Add this task to the salestrack."

        If m_newItem Then
            m_taskType = enmTaskType.ttNew
        End If

        ' The button is enabled only while this task is not yet on the sales track.
        m_OfTrackControl.Enabled = Not trackedTask(m_OlTaskItem.EntryID)
    End Sub

    Public Overrides ReadOnly Property entryId() As String
        Get
            Return m_OlTaskItem.EntryID
        End Get
    End Property

    Protected Overrides Sub m_OfTrackControl_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean)
        Dim olContact As Outlook.ContactItemClass
        Dim safeItem As SafeTaskItem
        Dim LinkedToContact As Boolean = False

        MyBase.m_OfTrackControl_Click(Ctrl, CancelDefault)

        safeItem = New SafeTaskItemClass()

        safeItem.Item = m_OlTaskItem

        ' saveTask
        If m_taskType = enmTaskType.ttNew Then m_OlTaskItem.Save()

        ' check if Task is linked to contact
        If (m_OlTaskItem.Links.Count > 0) Then
            ' Only the first link is considered.
            olContact = TryCast(m_OlTaskItem.Links.Item(1).Item, Outlook.ContactItemClass)
            ' The contact goes with the task only when it is a contact in the contacts folder.
            ' Otherwise the task is tracked without it.
            If Not olContact Is Nothing AndAlso equalFolders(olContact.Parent, OlContactsFolder) Then LinkedToContact = True
        End If

        hideInactive()

        m_formOpening = True
        m_trackForm = New frmTaskTrackForm(safeItem, m_taskType)

        If LinkedToContact Then CType(m_trackForm, frmTaskTrackForm).LinkItem = olContact

        m_trackForm.Init()

        ' disable the track control until form is closed.
        If Not m_OfTrackControl Is Nothing Then
            m_OfTrackControl.Enabled = False
        End If

    End Sub

    Protected Overrides Sub m_inspector_InspectorEvents_Event_Activate()
        MyBase.m_inspector_InspectorEvents_Event_Activate()
        ' Tracking may have changed while another window was active, so the button state is
        ' checked again, unless the tracking form is open.
        If m_trackForm Is Nothing OrElse Not m_trackForm.FormOpen Then m_OfTrackControl.Enabled = Not trackedTask(m_OlTaskItem.EntryID)
    End Sub
End Class
