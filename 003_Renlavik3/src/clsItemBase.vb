''' <summary>
''' Shared base for window wrappers. It stores the window's slot index, whether the item is new, and
''' the window itself. The window's Close and Activate events reach empty overridable handlers that
''' subclasses replace.
''' </summary>
Public Class clsItemBase

    Protected m_newItem As Boolean
    Protected m_index As Integer
    Protected WithEvents m_inspector As Outlook.InspectorClass

    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        m_index = index
        m_newItem = newItem
        m_inspector = inspector
    End Sub

    Protected Overridable Sub m_inspector_InspectorEvents_Event_Close() Handles m_inspector.InspectorEvents_Event_Close
    End Sub

    Protected Overridable Sub m_inspector_InspectorEvents_Event_Activate() Handles m_inspector.InspectorEvents_Event_Activate
    End Sub

End Class
