' An options dialog that lets the user pick a central Access database file, a Word templates
' directory and five Outlook folders: inbox, sent, contacts, tasks and calendar. Each picker or
' text-change handler sets a per-setting flag and the shared dirty flag. Picked Outlook folders go
' straight into shared folder variables, while the two paths stay in their text boxes until saved.
' Apply acts only when dirty: it checks that the file and directory exist, writes each flagged
' setting with IfKey.saveString, then calls clsAddin.SettingsRefresh. OK closes the form only when
' Apply succeeds, Apply keeps the form open, and Cancel closes it without calling Apply.
Option Strict Off
Option Explicit On

Friend Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any change sets this flag, and Apply clears it when it starts; while it is False, Apply
    ''' writes nothing.
    ''' </summary>
    Dim dirty As Boolean
    ''' <summary>
    ''' Each of these flags decides whether Apply writes one setting's registry keys, and Apply
    ''' clears each one after its block.
    ''' </summary>
    Dim dBChanged As Boolean
    Dim templatesChanged As Boolean
    Dim contactsChanged As Boolean
    Dim inboxChanged As Boolean
    Dim sentChanged As Boolean
    Dim taskChanged As Boolean
    Dim calendarChanged As Boolean


    ''' <summary>
    ''' All change handlers call this one place to mark the form as holding unsaved edits.
    ''' </summary>
    Private Sub setDirty()
        dirty = True
    End Sub

    ''' <summary>
    ''' PickFolder returns Nothing when the user cancels, and only a folder whose default item type
    ''' is appointment is accepted.
    ''' </summary>
    Private Sub cmdSelectCalendar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectCalendar.Click
        Dim tmpFolder As Outlook.MAPIFolder

        ' The current folder is kept so it can be put back if the picker is cancelled or the
        ' picked folder holds the wrong item type.
        tmpFolder = OlCalendarFolder
        ' The shared variable is overwritten before the result is checked, so both the cancel path
        ' and the wrong-type path must restore the saved folder.
        OlCalendarFolder = clsAddin.OlNS.PickFolder

        If OlCalendarFolder IsNot Nothing Then
            If OlCalendarFolder.DefaultItemType = Outlook.OlItemType.olAppointmentItem Then
                lblCalendar.Text = OlCalendarFolder.Name
                setDirty()
                calendarChanged = True
            Else
                MsgBox("The folder you have selected is not a calendar folder. Please select a valid calendar folder.", MsgBoxStyle.Exclamation)
                OlCalendarFolder = tmpFolder
            End If
        Else
            OlCalendarFolder = tmpFolder
        End If
    End Sub

    ''' <summary>
    ''' Same pick, check and restore pattern as the calendar handler, but it accepts only folders
    ''' whose default item is a contact.
    ''' </summary>
    Private Sub cmdSelectContacts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectContacts.Click
        Dim tmpFolder As Outlook.MAPIFolder

        tmpFolder = OlContactsFolder
        OlContactsFolder = clsAddin.OlNS.PickFolder

        If OlContactsFolder IsNot Nothing Then
            If OlContactsFolder.DefaultItemType = Outlook.OlItemType.olContactItem Then
                lblContacts.Text = OlContactsFolder.Name
                setDirty()
                contactsChanged = True
            Else
                MsgBox("The folder you have selected is not a contacts folder. Please select a valid contacts folder.", MsgBoxStyle.Exclamation)
                OlContactsFolder = tmpFolder
            End If
        Else
            OlContactsFolder = tmpFolder
        End If
    End Sub

    ''' <summary>
    ''' Same pick, check and restore pattern, but it accepts only folders whose default item is a
    ''' task.
    ''' </summary>
    Private Sub cmdSelectTask_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectTask.Click
        Dim tmpFolder As Outlook.MAPIFolder

        tmpFolder = OlTaskFolder
        OlTaskFolder = clsAddin.OlNS.PickFolder

        If OlTaskFolder IsNot Nothing Then
            If OlTaskFolder.DefaultItemType = Outlook.OlItemType.olTaskItem Then
                lblTask.Text = OlTaskFolder.Name
                setDirty()
                taskChanged = True
            Else
                MsgBox("The folder you have selected is not a task folder. Please select a valid task folder.", MsgBoxStyle.Exclamation)
                OlTaskFolder = tmpFolder
            End If
        Else
            OlTaskFolder = tmpFolder
        End If
    End Sub

    Private Sub cmdDbBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDbBrowse.Click
        Dim dlgFile As New System.Windows.Forms.OpenFileDialog

        dlgFile.Filter = "Access databases (*.mdb)|*.mdb"
        dlgFile.Title = "Please select the directory on the server where your central database is located."
        ' The dialog refuses names of files that do not exist, yet Apply checks again because the
        ' text box can also be edited by hand.
        dlgFile.CheckFileExists = True

        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' Setting the text raises txtDatabase_TextChanged, which already sets both flags; the
            ' next two lines set them again directly.
            txtDatabase.Text = dlgFile.FileName

            dBChanged = True
            setDirty()
        End If
    End Sub

    Private Sub cmdTemplateBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTemplateBrowse.Click
        Dim dlgFolder As New BrowseForFolder

        ' Set up properties for the dialog
        dlgFolder.Description = "Please select your Word templates directory"
        dlgFolder.Style = BrowseForFolder.Styles.RestrictToFilesystem

        If dlgFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then

            txtTemplates.Text = dlgFolder.Path

            templatesChanged = True
            setDirty()
        End If

    End Sub

    ''' <summary>
    ''' Marking typed edits as changes sends a hand-entered path through the File.Exists check in
    ''' Apply.
    ''' </summary>
    Private Sub txtDatabase_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDatabase.TextChanged
        dBChanged = True
        setDirty()
    End Sub


    ''' <summary>
    ''' Returns False if the database file or the templates directory is missing; the folder
    ''' settings in the same pass are still saved either way.
    ''' </summary>
    Private Function Apply() As Boolean
        Dim success As Boolean = True

        ' With no pending change, nothing is written and True is returned.
        If dirty Then
            dirty = False

            'Start the saving...
            If dBChanged Then
                ' Removes every trailing backslash, so "C:\data\db.mdb\\" becomes
                ' "C:\data\db.mdb"; if the text changes, TextChanged sets the flags again.
                txtDatabase.Text = txtDatabase.Text.TrimEnd("\")

                'Perform some error checking before we save the thing...
                'Only save the new location if a valid database is given.
                If System.IO.File.Exists(txtDatabase.Text) = True Then
                    IfKey.saveString("Database", txtDatabase.Text)

                    dBChanged = False
                Else
                    'Inform the user that the given file was not found...
                    MsgBox("File not found" + vbNewLine + vbNewLine + txtDatabase.Text, MsgBoxStyle.Critical, "Renlavik")
                    success = False
                End If

                ' The flag is cleared whether or not the save succeeded, so a second Apply with no
                ' new edits skips this block.
                dBChanged = False
            End If

            If templatesChanged Then
                'Perform error checking...
                If System.IO.Directory.Exists(txtTemplates.Text) Then

                    'Save what is there...
                    If txtTemplates.Text.Substring(txtTemplates.Text.Length - 1, 1) <> "\" Then
                        ' This assignment raises txtTemplates_TextChanged, which sets
                        ' templatesChanged and dirty again. The lines below clear it.
                        txtTemplates.Text = txtTemplates.Text + "\"
                    End If

                    IfKey.saveString("Templates", txtTemplates.Text)

                    templatesChanged = False
                Else
                    'Inform the user that the given directory was not found...
                    MsgBox("Folder not found" + vbNewLine + vbNewLine + txtTemplates.Text, MsgBoxStyle.Critical, "Renlavik")
                    success = False
                End If
                ' Cleared on both branches, including after the assignment above raised
                ' txtTemplates_TextChanged.
                templatesChanged = False
            End If

            If inboxChanged Then
                ' The EntryID and StoreID pair is what Outlook's GetFolderFromID takes to find a
                ' folder again, so each folder setting saves both values.
                IfKey.saveString("Inbox", OlInboxFolder.EntryID)
                IfKey.saveString("InboxStore", OlInboxFolder.StoreID)
                inboxChanged = False
            End If

            If sentChanged Then
                IfKey.saveString("Sent", OlSentFolder.EntryID)
                IfKey.saveString("SentStore", OlSentFolder.StoreID)
                sentChanged = False
            End If


            If contactsChanged Then
                IfKey.saveString("Contacts", OlContactsFolder.EntryID)
                IfKey.saveString("ContactsStore", OlContactsFolder.StoreID)
                contactsChanged = False
            End If

            If taskChanged Then
                IfKey.saveString("Tasks", OlTaskFolder.EntryID)
                IfKey.saveString("TasksStore", OlTaskFolder.StoreID)
                taskChanged = False
            End If

            If calendarChanged Then
                IfKey.saveString("Calendar", OlCalendarFolder.EntryID)
                IfKey.saveString("CalendarStore", OlCalendarFolder.StoreID)
                calendarChanged = False
            End If

            ' Runs on every dirty Apply, even one where a path check failed, so the add-in reloads
            ' whatever was written.
            clsAddin.SettingsRefresh()
        End If

        Return success
    End Function

    ''' <summary>
    ''' This also fires when code sets the text, in Load and in Apply's backslash append, not only
    ''' when the user types.
    ''' </summary>
    Private Sub txtTemplates_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTemplates.TextChanged
        templatesChanged = True
        setDirty()
    End Sub

    ''' <summary>
    ''' Accepts any folder whose default item is mail, so the inbox setting is not limited to the
    ''' store's own Inbox.
    ''' </summary>
    Private Sub cmdSelectInbox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectInbox.Click
        Dim tmpFolder As Outlook.MAPIFolder

        tmpFolder = OlInboxFolder
        OlInboxFolder = clsAddin.OlNS.PickFolder

        If OlInboxFolder IsNot Nothing Then
            If OlInboxFolder.DefaultItemType = Outlook.OlItemType.olMailItem Then
                lblInbox.Text = OlInboxFolder.Name
                setDirty()
                inboxChanged = True
            Else
                MsgBox("The folder you have selected is not a mail folder. Please select a valid mail folder.", MsgBoxStyle.Exclamation)
                OlInboxFolder = tmpFolder
            End If
        Else
            OlInboxFolder = tmpFolder
        End If
    End Sub

    ''' <summary>
    ''' Uses the same mail-item check as the inbox picker, so any mail folder can be chosen as the
    ''' sent folder.
    ''' </summary>
    Private Sub cmdSelectSent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectSent.Click
        Dim tmpFolder As Outlook.MAPIFolder

        tmpFolder = OlSentFolder
        OlSentFolder = clsAddin.OlNS.PickFolder

        If OlSentFolder IsNot Nothing Then
            If OlSentFolder.DefaultItemType = Outlook.OlItemType.olMailItem Then
                lblSent.Text = OlSentFolder.Name
                setDirty()
                sentChanged = True
            Else
                MsgBox("The folder you have selected is not a mail folder. Please select a valid mail folder.", MsgBoxStyle.Exclamation)
                OlSentFolder = tmpFolder
            End If
        Else
            OlSentFolder = tmpFolder
        End If
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dirty = False
        ' These two assignments raise the TextChanged handlers, which set dirty and the path
        ' flags.
        txtDatabase.Text = dBLoc
        txtTemplates.Text = templatesLoc

        ' These run after the assignments above so that they clear the flags the TextChanged
        ' handlers just set.
        dBChanged = False
        templatesChanged = False
        inboxChanged = False
        sentChanged = False

        ' Only the contacts folder is checked for Nothing before its name is read; the four labels
        ' below read their folders directly.
        If OlContactsFolder IsNot Nothing Then
            lblContacts.Text = OlContactsFolder.Name
        End If

        lblInbox.Text = OlInboxFolder.Name
        lblSent.Text = OlSentFolder.Name
        lblTask.Text = OlTaskFolder.Name
        lblCalendar.Text = OlCalendarFolder.Name
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' The form closes only when Apply returns True, meaning every file and folder check passed
        ' or there was nothing left to save.
        If Apply() Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without calling Apply, but any folder picked earlier is already held in the
        ' shared folder variables.
        Me.Close()
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' The result is ignored and the form stays open, so a failed check leaves the dialog
        ' visible for another try.
        Apply()
    End Sub
End Class
