' Watches an open contact window, adds a Renlavik bar with Trackview and Word buttons, and keeps
' the company table in step when the contact's company name changes. When the contact opens, a new
' item is replaced by a copy made in newContact, the bar is built, and the current company name is
' stored in m_oldCompany. On close, a changed company name goes through compNameChanged, after an
' optional save prompt for unsaved edits. compNameChanged asks whether to add, rename, merge or
' delete companies, and it may rewrite the company of matching contacts in OlContactsFolder
' through updateContacts. A Cancel answer there sets m_keepOpen, which cancels the close.
Imports Office = Microsoft.Office.Core
Public Class clsContactEdit
    Inherits Renlavik3.clsItemBase

    ''' <summary>
    ''' Declared WithEvents so that the Open and Close events of the contact drive the handlers
    ''' below; newContact points it at the copied item.
    ''' </summary>
    Private WithEvents m_OlContactItem As Outlook.ContactItemClass
    Private WithEvents m_OfWordControl As Office.CommandBarButton
    Private WithEvents m_OfTrackViewControl As Office.CommandBarButton

    ''' <summary>
    ''' Company name as it stood when the contact opened or after the last handled change. The close
    ''' handler compares against it to spot a change, and it is the name that gets renamed, merged,
    ''' deleted or replaced in other contacts.
    ''' </summary>
    Private m_oldCompany As String
    ''' <summary>
    ''' Set by compNameChanged when the user picks Cancel, which tells the Close handler to cancel
    ''' closing the window.
    ''' </summary>
    Private m_keepOpen As Boolean

    Public Sub New(ByRef inspector As Outlook.Inspector, ByVal index As Integer, ByVal newItem As Boolean)
        MyBase.New(inspector, index, newItem)
        m_OlContactItem = inspector.CurrentItem
    End Sub

    ''' <summary>
    ''' Picks one of four cases by looking the new name up in the company table. Example with old
    ''' name 'A' and a new name 'B' that has no row: Yes renames A to B and updates contacts, No
    ''' adds B, and Cancel restores 'A' and keeps the window open. If 'B' already has a row, the
    ''' user is asked whether to merge A into B. If the new name is blank, the user is asked whether
    ''' to delete A. If the old name is empty, the new name is simply added.
    ''' </summary>
    Private Sub compNameChanged()

        ' Cleared on every call so that a Cancel from an earlier close does not keep the window
        ' open this time.
        m_keepOpen = False
        Dim compNameRS As DAO.Recordset
        Dim newCompany As String = m_OlContactItem.CompanyName
        compNameRS = IfDb.OpenRecordset("SELECT * FROM company " & _
            "WHERE name = '" & _
            dbString(newCompany, "") & "'")
        Dim lMsgBoxActie As Long
        Dim answer As Integer

        If newCompany <> "" Then


            If RecordCount(compNameRS) = 0 Then

                If m_oldCompany = "" Then

                    addCompany(newCompany)
                    m_oldCompany = newCompany

                Else

                    lMsgBoxActie = vbQuestion + vbYesNoCancel
                    answer = MsgBox("The company name you have entered is new, would you like to change this company's name from '" & m_oldCompany & "' to '" & newCompany & "'? Select 'No' to add " & newCompany & " to the RenlaVik database as a new company name.", lMsgBoxActie, "Renlavik")
                    If answer = vbYes Then
                        renameCompany(m_oldCompany, newCompany)
                        Me.updateContacts(newCompany)
                        m_oldCompany = newCompany

                    ElseIf answer = vbNo Then
                        addCompany(newCompany)
                        m_oldCompany = newCompany

                    ElseIf answer = vbCancel Then
                        m_keepOpen = True
                        ' Restoring the old name makes CompanyName equal m_oldCompany again, so
                        ' the next close finds no change unless the name is edited again.
                        m_OlContactItem.CompanyName = m_oldCompany

                    End If

                End If

            Else

                If m_oldCompany <> "" Then

                    lMsgBoxActie = vbQuestion + vbYesNo
                    answer = MsgBox("Would you like to merge '" & m_oldCompany & "' and '" & newCompany & "' and their tracking information and update all contacts from '" & m_oldCompany & "' accordingly? The unified company will be called '" & newCompany & "'. Select 'No' if this change only applies to the current contact.", lMsgBoxActie, "Renlavik")
                    If answer = vbYes Then
                        ' The first field of the existing row for newCompany goes to
                        ' mergeCompanies along with both names.
                        mergeCompanies(m_oldCompany, newCompany, compNameRS.Fields(0).Value)
                        Me.updateContacts(newCompany)
                    End If

                End If

                ' Set whatever the answer, so a No keeps the change local to this contact and
                ' later closes compare against the new name.
                m_oldCompany = newCompany

            End If

        Else

            lMsgBoxActie = vbQuestion + vbYesNo
            ' Reached only when the name was cleared. Both callers run this method only when the
            ' names differ, so m_oldCompany is not empty here.
            answer = MsgBox("Would you like to delete '" & m_oldCompany & "' and all related tracking information from the RenlaVik database and update all contacts from that company? Select 'No' if this change only applies to the current contact.", lMsgBoxActie, "Renlavik")
            If answer = vbYes Then
                deleteCompany(m_oldCompany)
                Me.updateContacts(newCompany)
            End If
            m_oldCompany = newCompany

        End If
        ' Every branch falls through to this line, so the recordset is closed after a Cancel as
        ' well.
        compNameRS.Close()

    End Sub


    ''' <summary>
    ''' Walks every item in OlContactsFolder by 1-based index while a progress bar runs. Each
    ''' contact whose CompanyName equals m_oldCompany gets newCompany and is saved. Because it reads
    ''' m_oldCompany, callers must run it before m_oldCompany takes the new name, as compNameChanged
    ''' does. With an empty newCompany, the matching contacts are left with no company.
    ''' </summary>
    Private Sub updateContacts(ByRef newCompany As String)

        Dim i As Integer
        Dim olContact As Outlook.ContactItem

        With New frmProgress
            .lblContacts.Text = "Updating contacts..."
            .pgbProgress.Maximum = OlContactsFolder.Items.Count
            .pgbProgress.Value = 0
            .Show()
            .Refresh()
            For i = 1 To OlContactsFolder.Items.Count
                ' Only items whose type name starts with ContactItem are changed; other items are
                ' skipped but still advance the bar.
                If TypeName(OlContactsFolder.Items.Item(i)).Substring(0, 11) = "ContactItem" Then
                    olContact = OlContactsFolder.Items.Item(i)
                    With olContact
                        If .CompanyName = m_oldCompany Then
                            .CompanyName = newCompany
                            .Save()
                        End If
                    End With
                End If
                ' DoStep runs for every index, so the bar reaches the Maximum that was set from
                ' the same Items.Count.
                .DoStep()
            Next i

            .Close()
        End With

    End Sub

    ''' <summary>
    ''' Replaces a newly created contact with a fresh item added to OlContactsFolder. The email
    ''' address and type are copied through Redemption's SafeContactItem, and only when the original
    ''' saved successfully. The listed business fields and the company are copied as well. The copy
    ''' is then displayed, a saved original is deleted, and m_OlContactItem is pointed at the copy
    ''' so that the copy's events reach this wrapper.
    ''' </summary>
    Private Sub newContact()
        ' Cleared at once so that a later Open on this wrapper does not start another copy.
        m_newItem = False
        Dim olNewContact As Outlook.ContactItem = OlContactsFolder.Items.Add()
        m_OlContactItem.Save()
        If m_OlContactItem.Saved Then
            With New Redemption.SafeContactItem
                .Item = m_OlContactItem
                olNewContact.Email1Address = .Email1Address
                olNewContact.Email1AddressType = .Email1AddressType
            End With
        End If
        With olNewContact
            .FullName = m_OlContactItem.FullName
            .Business2TelephoneNumber = m_OlContactItem.Business2TelephoneNumber
            .BusinessTelephoneNumber = m_OlContactItem.BusinessTelephoneNumber
            .BusinessAddress = m_OlContactItem.BusinessAddress
            .BusinessAddressCity = m_OlContactItem.BusinessAddressCity
            .BusinessAddressCountry = m_OlContactItem.BusinessAddressCountry
            .BusinessAddressPostalCode = m_OlContactItem.BusinessAddressPostalCode
            .BusinessAddressPostOfficeBox = m_OlContactItem.BusinessAddressPostOfficeBox
            .BusinessAddressState = m_OlContactItem.BusinessAddressState
            .BusinessAddressStreet = m_OlContactItem.BusinessAddressStreet
            .BusinessFaxNumber = m_OlContactItem.BusinessFaxNumber
            .BusinessHomePage = m_OlContactItem.BusinessHomePage
            .CompanyName = m_OlContactItem.CompanyName
        End With
        copiedItem = True
        olNewContact.Display()
        If m_OlContactItem.Saved Then
            ' Deleted only when the save succeeded; the Open handler cancels the original's open
            ' either way.
            m_OlContactItem.Delete()
        End If
        m_OlContactItem = olNewContact

    End Sub

    ''' <summary>
    ''' Any existing "Renlavik" bar is removed first so repeated opens do not stack bars.
    ''' </summary>
    Private Sub MakeControl()

        Dim i As Integer

        For i = m_inspector.CommandBars.Count To 1 Step -1
            If m_inspector.CommandBars(i).Name = "Renlavik" Then
                m_inspector.CommandBars(i).Delete()
            End If
        Next i

        Dim cbr As Office.CommandBar
        ' The last argument makes the bar temporary, so Office does not keep it between sessions.
        cbr = m_inspector.CommandBars.Add("Renlavik", Office.MsoBarPosition.msoBarTop, False, True)
        m_OfTrackViewControl = cbr.Controls.Add(Office.MsoControlType.msoControlButton, , , , True)
        m_OfWordControl = cbr.Controls.Add(Office.MsoControlType.msoControlButton, , , , True)

        m_OfTrackViewControl.Caption = "&Trackview"
        m_OfTrackViewControl.TooltipText = "Click to see the trackview for this contact"
        m_OfTrackViewControl.Style = Office.MsoButtonStyle.msoButtonIconAndCaption
        ' The face passes through the clipboard, so PasteFace must come right after CopyFace with
        ' nothing else using the clipboard in between.
        clsAddin.OfButBarTrackView.CopyFace()
        m_OfTrackViewControl.PasteFace()

        m_OfWordControl.Caption = "&Word"
        m_OfWordControl.TooltipText = "Click to see your Template directory"
        ' The Word icon is put on the clipboard from WordIcon16Data and pasted onto the button,
        ' which shows the icon only.
        Clipboard.SetDataObject(WordIcon16Data)
        m_OfWordControl.Style = Office.MsoButtonStyle.msoButtonIcon
        m_OfWordControl.PasteFace()

        cbr.Visible = True

    End Sub

    ''' <summary>
    ''' A new contact's own open is cancelled and replaced by the copy from newContact. Either way
    ''' the bar is built and the starting company name is recorded from the item now held.
    ''' </summary>
    Private Sub m_OlContactItem_Open(ByRef Cancel As Boolean) Handles m_OlContactItem.Open

        If m_newItem Then
            Cancel = True
            Me.newContact()
        End If
        Me.MakeControl()
        m_oldCompany = m_OlContactItem.CompanyName

    End Sub

    ''' <summary>
    ''' A saved contact goes straight to the company check, while an unsaved one first asks whether
    ''' to save. Yes saves, runs the company check, and saves again if the item is no longer marked
    ''' saved. No discards the edits and skips the company check. Cancel keeps the window open.
    ''' </summary>
    Private Sub m_OlContactItem_ItemEvents_Event_Close(ByRef Cancel As Boolean) Handles m_OlContactItem.ItemEvents_Event_Close

        If m_OlContactItem.Saved = True Then
            If m_OlContactItem.CompanyName <> m_oldCompany Then
                Me.compNameChanged()
                If m_keepOpen = True Then
                    Cancel = True
                    Exit Sub
                End If
            End If
        Else
            Select Case MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, "Renlavik")
                Case MsgBoxResult.Yes
                    m_OlContactItem.Save()
                    If m_OlContactItem.CompanyName <> m_oldCompany Then
                        Me.compNameChanged()
                        If m_keepOpen = True Then
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    If Not m_OlContactItem.Saved Then
                        m_OlContactItem.Save()
                    End If

                Case MsgBoxResult.No
                    m_OlContactItem.Close(Outlook.OlInspectorClose.olDiscard)

                Case MsgBoxResult.Cancel
                    Cancel = True
                    Exit Sub

            End Select

        End If

        ' The window's slot is free again for the next contact window, and the contact's later
        ' windows get wrappers of their own.
        contactIndices.Add(m_index)
        ' Setting the WithEvents field to Nothing also detaches the handlers from this contact.
        m_OlContactItem = Nothing
        Me.Finalize()

    End Sub

    ''' <summary>
    ''' Opens templatesLoc in Explorer, quoting the path so that spaces survive. When no location is
    ''' set, it only tells the user where to set one.
    ''' </summary>
    Private Sub m_OfWordControl_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_OfWordControl.Click

        If templatesLoc <> "" Then
            Shell("explorer.exe """ & templatesLoc & """", AppWinStyle.NormalFocus)
        Else
            MsgBox("Renlavik detected that you haven't yet specified a directory for your templates. Go to the RenlaVik Options (Tools menu -> Renlavik Options in the main Outlook explorer) to change the template directory.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "Renlavik")
        End If

    End Sub

    Private Sub m_OfTrackViewControl_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles m_OfTrackViewControl.Click

        ' Hands this contact's EntryID to the shared TrackView before showing it.
        TrackView.Init(m_OlContactItem.EntryID)
        TrackView.Show()


    End Sub

End Class
