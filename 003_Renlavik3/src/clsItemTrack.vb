' Keeps one tracking form per mail or appointment window and coordinates the forms across open
' windows. The constructor rebuilds the bar with a Track button, and subclasses supply entryId and
' the click behaviour. hideInactive scans slots 1 to MAXTRACKITEMS, skips slots listed in
' itemTrackIndices, and hides the form of every other wrapper in openTrackItems whose entryId
' differs. As a result, windows on the same item keep their forms. Activation either brings this
' window's open form back to the top or re-enables Track once the form has closed, and Close
' returns the slot to itemTrackIndices.
Imports Office = Microsoft.Office.Core
''' <summary>
''' Base for mail and appointment inspectors. It puts one Track button on a temporary "Renlavik" bar
''' and owns the tracking form.
''' </summary>
Public Class clsItemTrack
    Inherits Renlavik3.clsItemBase

    Protected WithEvents m_OfTrackControl As Office.CommandBarButton
    Protected m_closing As Boolean
    Protected m_activating As Boolean
    Protected m_formOpening As Boolean

    Protected m_trackForm As frmItemTrackForm

    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        MyBase.New(inspector, index, newItem)
        m_closing = False
        m_activating = False
        makeControl()

    End Sub

    Private Sub makeControl()

        Dim i As Integer

        ' Counts down so that deleting a bar does not shift the index of the bars still to be
        ' checked.
        For i = m_inspector.CommandBars.Count To 1 Step -1
            If m_inspector.CommandBars(i).Name = "Renlavik" Then
                m_inspector.CommandBars(i).Delete()
            End If
        Next i

        Dim cbr As Office.CommandBar
        cbr = m_inspector.CommandBars.Add("Renlavik", Office.MsoBarPosition.msoBarTop, False, True)
        m_OfTrackControl = cbr.Controls.Add(Office.MsoControlType.msoControlButton, , , , True)
        m_OfTrackControl.Caption = "&Track"
        m_OfTrackControl.Style = Office.MsoButtonStyle.msoButtonIconAndCaption
        clsAddin.OfButBarTrack.CopyFace()
        m_OfTrackControl.PasteFace()
        cbr.Visible = True

    End Sub

    Public Overridable ReadOnly Property entryId() As String
        Get
            ' Empty in the base. hideInactive compares these values, so subclasses return their
            ' item's EntryID.
            Return ""
        End Get
    End Property

    Public Sub hideForm()
        ' Hides without closing, so the Activate handler can show the same form again.
        If Not m_trackForm Is Nothing AndAlso m_trackForm.FormOpen Then m_trackForm.Hide()
    End Sub

    Protected Sub hideInactive()

        Dim i As Integer
        Dim j As Integer
        Dim itemsCurrentlyOpen As Boolean

        For i = 1 To MAXTRACKITEMS
            itemsCurrentlyOpen = False
            ' A slot listed in itemTrackIndices is free, so it holds no live wrapper to hide.
            For Each j In itemTrackIndices
                If i = j Then
                    itemsCurrentlyOpen = True
                End If

            Next
            If itemsCurrentlyOpen = False Then
                If openTrackItems(i).entryId <> entryId Then
                    openTrackItems(i).hideForm()

                End If
            End If
        Next i

    End Sub

    Protected Overridable Sub m_OfTrackControl_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_OfTrackControl.Click

    End Sub

    Protected Overrides Sub m_inspector_InspectorEvents_Event_Activate()

        If Not m_trackForm Is Nothing Then
            If m_trackForm.FormOpen Then
                Me.hideInactive()
                m_trackForm.MakeTopWindow()
                If Not m_trackForm.Visible Then
                    m_trackForm.Show()
                End If
            Else
                ' The form was opened and has since closed, so Track is usable again; subclass
                ' handlers run after this one and may disable it for items already tracked.
                m_OfTrackControl.Enabled = True
            End If

        End If

    End Sub

    Protected Overrides Sub m_inspector_InspectorEvents_Event_Close()

        If Not m_trackForm Is Nothing Then
            m_trackForm.Close()
            m_trackForm = Nothing
        End If

        ' The window's slot is free again for the next tracked window.
        itemTrackIndices.Add(m_index)
        Me.Finalize()

    End Sub


End Class
