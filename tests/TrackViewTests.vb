Imports Renlavik3
Imports Outlook.OlDefaultFolders

''' <summary>Trackview as the explorer's Trackview button opens it, for the company in the box.</summary>
Public Class TrackViewTests
    ''' <summary>
    ''' Each test class instance builds its own world, so the database rows and Outlook items added
    ''' below never leak between tests.
    ''' </summary>
    Private ReadOnly m_world As New AddinWorld()
    Private ReadOnly m_user As String = Environment.UserName
    ''' <summary>
    ''' m_mailCopy and m_taskCopy are public copies whose EntryIDs are stored as the rows' entryid,
    ''' while their orig_entryid values point at nothing. m_ownMeeting is the other way round: it is
    ''' the original, stored as orig_entryid. OpeningARowOpensItsItemOrItsDocument relies on this
    ''' split.
    ''' </summary>
    Private ReadOnly m_mailCopy, m_ownMeeting, m_taskCopy As Outlook.OutlookItem
    ''' <summary>
    ''' The path sits in a fresh folder, and no file is written there until
    ''' OpeningARowOpensItsItemOrItsDocument does so, so opening the document first fails.
    ''' </summary>
    Private ReadOnly m_document As String = NewFolder() & "/contract.doc"

    ''' <summary>Acme's tracked items: two mails, an appointment, a task, a document and two notes.</summary>
    Public Sub New()
        ' The ids in the inserts below are fixed. Acme is company 1, Zeppelin is project 1 and
        ' Airship is project 2, because each is the first or second row of its table in a new
        ' database.
        Dim db As String = m_world.Database
        m_world.AddCompany("Acme")
        Query(db, "INSERT INTO project (name, completed) VALUES ('Zeppelin', False)")
        Query(db, "INSERT INTO project (name, completed) VALUES ('Airship', True)")
        m_mailCopy = CType(m_world.NewItem(m_world.PublicMail, "Offer(copy)"), Outlook.OutlookItem)
        m_ownMeeting = CType(m_world.NewItem(m_world.Folder(olFolderCalendar), "Kick-off"), Outlook.OutlookItem)
        m_taskCopy = CType(m_world.NewItem(m_world.PublicTasks, "Call(copy)"), Outlook.OutlookItem)
        Query(db, "INSERT INTO email (comp_id, proj_id, subject, sender, recipient, mail_date, incoming, entryid, orig_entryid) VALUES (1, 1, 'Offer', 'Ann', '" & m_user & "', #3/4/2026#, True, '" & m_mailCopy.EntryID & "', 'x')")
        Query(db, "INSERT INTO email (comp_id, subject, sender, recipient, mail_date, incoming, entryid, orig_entryid) VALUES (1, 'Quote', '" & m_user & "', 'Bob', #3/5/2026#, False, 'y', 'z')")
        Query(db, "INSERT INTO appointment (comp_id, proj_id, subject, creator, contact, start_date, end_date, entryid, orig_entryid) VALUES (1, 1, 'Kick-off', '" & m_user & "', 'Carl', #3/6/2026#, #3/6/2026#, 'c', '" & m_ownMeeting.EntryID & "')")
        ' The task's owner is not the current user, and its orig_entryid matches no item. The list
        ' shows the project, owner and contact columns for it differently from the user's own
        ' rows.
        Query(db, "INSERT INTO task (comp_id, subject, owner, contact, start_date, due_date, entryid, orig_entryid) VALUES (1, 'Call', 'Somebody', 'Dora', #3/1/2026#, #1/1/4501#, '" & m_taskCopy.EntryID & "', 'gone')")
        Query(db, "INSERT INTO document (comp_id, proj_id, title, author, location, doc_date) VALUES (1, 2, 'Contract', '" & m_user & "', '" & m_document & "', #3/7/2026#)")
        Query(db, "INSERT INTO notitie (comp_id, creator, note_text, note_date) VALUES (1, '" & m_user & "', 'Mine', #3/8/2026#)")
        ' There are two notes: one by the user without a project, one by somebody else on
        ' Zeppelin. The notes tests need both kinds.
        Query(db, "INSERT INTO notitie (comp_id, proj_id, creator, note_text, note_date) VALUES (1, 1, 'Somebody', 'Theirs', #3/9/2026#)")
    End Sub

    ''' <summary>
    ''' This sets the company box first and then runs the button, because the view is loaded for
    ''' whatever the box holds when the button executes. It returns the single shared TrackView, so
    ''' repeated calls give the same form.
    ''' </summary>
    Private Function Open(Optional ByVal company As String = "Acme") As frmTrackView
        clsAddin.OfCmbBarCompany.Text = company
        clsAddin.OfButBarTrackView.Execute()
        Return TrackView
    End Function

    ''' <summary>
    ''' SubItems(1) is the subject column. Names therefore lists the rows in display order by
    ''' subject.
    ''' </summary>
    Private Function Names(ByVal view As frmTrackView) As String()
        Return view.lvwTracks.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
    End Function

    Private Sub Choose(ByVal view As frmTrackView, ByVal name As String)
        ' First throws if no row has that subject, so a misspelt name fails the test rather than
        ' selecting nothing.
        view.lvwTracks.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = name).Selected = True
    End Sub

    <Fact>
    Public Sub OpenListsEveryTrackedItemOfTheCompany()
        Dim view As frmTrackView = Open()
        Assert.True(view.Visible)
        ' Each row becomes its image index followed by every column after the first. A mail row
        ' with subject "Offer" thus reads {"0", "Offer", project, date, other party, user}.
        Dim shown As String()() = view.lvwTracks.Items.Cast(Of ListViewItem).Select(
            Function(i) {CStr(i.ImageIndex)}.Concat(i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text)).ToArray()).ToArray()
        Dim day As Func(Of Date, String) = Function(d) FormatDateTime(d, DateFormat.ShortDate)
        ' Rows come grouped by kind: mails, appointment, task, document, then notes. This is not
        ' date order, since the document (3/7) precedes the notes but follows the 3/6 appointment.
        ' The image index marks the kind: 0 incoming mail, 1 outgoing mail, 2 appointment, 3 task,
        ' 4 note, 5 document.
        Assert.Equal({"0", "Offer", "Zeppelin", day(#3/4/2026#), "Ann", m_user}, shown(0))
        ' For the outgoing mail the recipient comes before the user, so the column after the date
        ' holds the other party for both directions.
        Assert.Equal({"1", "Quote", "<none>", day(#3/5/2026#), "Bob", m_user}, shown(1))
        Assert.Equal({"2", "Kick-off", "Zeppelin", day(#3/6/2026#), m_user}, shown(2))
        ' The task's date column shows <?>, not its start date of 3/1.
        Assert.Equal({"3", "Call", "<none>", "<?>", "Somebody", "Dora"}, shown(3))
        Assert.Equal({"5", "Contract", "Airship", day(#3/7/2026#), m_user}, shown(4))
        Assert.Equal({"4", "Mine", "<none>", day(#3/8/2026#), m_user}, shown(5))
        Assert.Equal({"4", "Theirs", "Zeppelin", day(#3/9/2026#), "Somebody"}, shown(6))
        Assert.Equal({"Zeppelin", "Airship", "<none>"}, view.lstProjects.Items.Cast(Of String))

        ' Selecting a row moves the project list to that row's project. Delete stays disabled for
        ' the task owned by somebody else but is enabled for the mail addressed to the user.
        Choose(view, "Call")
        Assert.Equal("<none>", view.lstProjects.SelectedItem)
        Assert.False(view.mniDelete.Enabled)
        Choose(view, "Offer")
        Assert.Equal("Zeppelin", view.lstProjects.SelectedItem)
        Assert.True(view.mniDelete.Enabled)

        ' A company name not yet in the database is inserted as the next company, and the same
        ' view instance is reloaded with no rows.
        Open("Brandnew")
        Assert.Equal({"Acme", "Brandnew"}, Query(m_world.Database, "SELECT name FROM company ORDER BY comp_id"))
        Assert.Empty(Names(view))
    End Sub

    <Fact>
    Public Sub FilterShowsTheSelectedProjectAndFollowsTheSelection()
        Dim view As frmTrackView = Open()
        view.lstProjects.SelectedItem = "Zeppelin"
        ' Clicking the check box turns the filter on for the project already selected. Later
        ' selection changes refilter at once, as the Airship step shows.
        Raise(view.chkFilter, "Click")
        Assert.Equal({"Offer", "Kick-off", "Theirs"}, Names(view))
        view.lstProjects.SelectedItem = "Airship"
        Assert.Equal({"Contract"}, Names(view))
        ' The menu item toggles the same filter off, bringing back all seven rows.
        view.mniFilter.PerformClick()
        Assert.Equal(7, Names(view).Length)
        Query(m_world.Database, "INSERT INTO notitie (comp_id, creator, note_text, note_date) VALUES (1, 'Eve', 'Later', #3/10/2026#)")
        view.mniRefresh.PerformClick()
        ' Refresh reads the database again. The new note lands last because notes are listed after
        ' every other kind.
        Assert.Equal("Later", Names(view).Last())

        ' Trackview opened again while filtered starts unfiltered.
        view.mniFilter.PerformClick()
        ' With the filter back on, the list follows the project still selected, Airship.
        Assert.Equal({"Contract"}, Names(view))
        Open()
        ' Reopening resets the filter and reloads, so all eight rows, including the note added
        ' above, return unfiltered.
        Assert.Equal(8, Names(view).Length)
        Assert.False(view.chkFilter.Checked)
    End Sub

    <Fact>
    Public Sub NotesAreWrittenEditedAndOthersNotesShownReadOnly()
        Dim view As frmTrackView = Open()
        view.lstProjects.SelectedItem = "Zeppelin"
        view.mniNewNote.PerformClick()
        ' The new note starts with the view's company, the selected project and the user as
        ' creator. Saving stores proj_id 1 for Zeppelin.
        Dim note As frmNoteTrackForm = OpenForm(Of frmNoteTrackForm)()
        Assert.Equal({"Acme", "Zeppelin", m_user}, {note.cmbCompany.Text, note.cmbProject.Text, note.txtCreator.Text})
        note.txtText.Text = "Called them"
        note.cmdOk.PerformClick()
        Assert.Contains("Called them", Names(view))
        Assert.Equal({CObj(1)}, Query(m_world.Database, "SELECT proj_id FROM notitie WHERE note_text = 'Called them'"))

        Choose(view, "Mine")
        ' Double-clicking the user's own note opens the editable note form filled from the row.
        Raise(view.lvwTracks, "DoubleClick")
        Dim edit As frmNoteTrackForm = OpenForm(Of frmNoteTrackForm)()
        Assert.Equal("Mine", edit.txtText.Text)
        edit.txtText.Text = "Mine, edited"
        edit.cmdOk.PerformClick()
        Assert.Contains("Mine, edited", Names(view))
        ' Editing updates the existing row: two original notes plus the one written above still
        ' make three.
        Assert.Equal(3, Query(m_world.Database, "SELECT COUNT(*) FROM notitie")(0))

        Choose(view, "Theirs")
        ' A note by somebody else opens the separate view form, read-only, instead of the edit
        ' form.
        Raise(view.lvwTracks, "DoubleClick")
        Dim other As frmNoteViewForm = OpenForm(Of frmNoteViewForm)()
        Assert.Equal({"Theirs", "Acme", "Somebody", "Zeppelin"}, {other.txtText.Text, other.txtCompany.Text, other.txtCreator.Text, other.txtProject.Text})
        Assert.True(other.txtText.ReadOnly)
    End Sub

    <Fact>
    Public Sub NewItemsFromAContactsTrackviewAreAddressedAndStartWithCompanyAndProject()
        ' The contact's company field names Acme; the contact window's button opens Trackview tied
        ' to this contact.
        Dim contact As Outlook.ContactItem = m_world.NewContact("Carl Client", "Acme")
        contact.Email1Address = "carl@acme.example"
        contact.Save()
        clsAddin.OfCmbBarCompany.Text = "Acme"
        m_world.WindowButton(m_world.Open(contact)).Execute()
        Dim view As frmTrackView = TrackView
        Assert.True(view.Visible)
        view.lstProjects.SelectedItem = "Zeppelin"

        view.mniNewMail.PerformClick()
        Dim mail As Outlook.MailItem = CType(m_world.OlApp.ActiveInspector.CurrentItem, Outlook.MailItem)
        ' The new mail is addressed to the contact's e-mail. Its Mileage holds "1-1" while Acme
        ' and Zeppelin both have id 1, and the mail's track form then starts with that company and
        ' project.
        Assert.Equal({"carl@acme.example", "1-1"}, {mail.Recipients(1).Name, mail.Mileage})
        m_world.WindowButton(m_world.OlApp.ActiveInspector).Execute()
        Dim mailForm As frmMailTrackForm = OpenForm(Of frmMailTrackForm)()
        Assert.Equal({"Acme", "Zeppelin"}, {mailForm.cmbCompany.Text, mailForm.cmbProject.Text})

        view.mniNewApp.PerformClick()
        Dim meeting As Outlook.AppointmentItem = CType(m_world.OlApp.ActiveInspector.CurrentItem, Outlook.AppointmentItem)
        ' New appointments and tasks link the contact instead, and their track forms take its full
        ' name as contact.
        Assert.Same(contact, meeting.Links(1).Item)
        m_world.WindowButton(m_world.OlApp.ActiveInspector).Execute()
        Dim appForm As frmAppTrackForm = OpenForm(Of frmAppTrackForm)()
        Assert.Equal({"Carl Client", "Acme", "Zeppelin"}, {appForm.txtContact.Text, appForm.cmbCompany.Text, appForm.cmbProject.Text})

        view.mniNewTask.PerformClick()
        m_world.WindowButton(m_world.OlApp.ActiveInspector).Execute()
        Dim taskForm As frmTaskTrackForm = OpenForm(Of frmTaskTrackForm)()
        Assert.Equal({"Carl Client", "Acme", "Zeppelin"}, {taskForm.txtContact.Text, taskForm.cmbCompany.Text, taskForm.cmbProject.Text})
        taskForm.cmdOk.PerformClick()
        ' Saving the task form stores the contact on the task row tied to project 1.
        Assert.Equal({"Carl Client"}, Query(m_world.Database, "SELECT contact FROM task WHERE proj_id = 1"))

        ' Opened again from the toolbar, Trackview is for no contact.
        clsAddin.OfButBarTrackView.Execute()
        view.mniNewMail.PerformClick()
        Assert.Equal(0, CType(m_world.OlApp.ActiveInspector.CurrentItem, Outlook.MailItem).Recipients.Count)
    End Sub

    <Fact>
    Public Sub NewDocumentOpensTheTemplatesFolder()
        Dim view As frmTrackView = Open()
        ' With no templates folder set, New Document only shows a message. Once the setting is
        ' saved and reloaded, it starts explorer.exe on that folder.
        Assert.StartsWith("RenlaVik detected that you haven't yet specified a directory for your templates.", Answering(AddressOf view.mniNewDoc.PerformClick, "OK").Single())
        Dim templates As String = NewFolder()
        IfKey.saveString("Templates", templates)
        clsAddin.SettingsRefresh()
        Assert.Equal("explorer.exe " & templates, StandInRun(AddressOf view.mniNewDoc.PerformClick))
    End Sub

    <Fact>
    Public Sub OpeningARowOpensItsItemOrItsDocument()
        ' After rows whose original is found come rows whose original is gone; those open their public copy.
        Dim db As String = m_world.Database
        ' This task is the user's own original, found through orig_entryid. The two rows after it
        ' have orig_entryid 'gone' and carry only their public copy's EntryID.
        Dim ownTask As Outlook.OutlookItem = CType(m_world.NewItem(m_world.Folder(olFolderTasks), "Plan"), Outlook.OutlookItem)
        Query(db, "INSERT INTO task (comp_id, subject, owner, contact, start_date, due_date, entryid, orig_entryid) VALUES (1, 'Plan', 'Somebody', 'Dora', #3/2/2026#, #3/3/2026#, 'p', '" & ownTask.EntryID & "')")
        Dim copies As Outlook.OutlookItem() = {CType(m_world.NewItem(m_world.PublicCalendar, "Review(copy)"), Outlook.OutlookItem), CType(m_world.NewItem(m_world.PublicTasks, "Ring(copy)"), Outlook.OutlookItem)}
        Query(db, "INSERT INTO appointment (comp_id, subject, creator, contact, start_date, end_date, entryid, orig_entryid) VALUES (1, 'Review', 'Somebody', 'Carl', #3/6/2026#, #3/6/2026#, '" & copies(0).EntryID & "', 'gone')")
        Query(db, "INSERT INTO task (comp_id, subject, owner, contact, start_date, due_date, entryid, orig_entryid) VALUES (1, 'Ring', 'Somebody', 'Dora', #3/2/2026#, #3/3/2026#, '" & copies(1).EntryID & "', 'gone')")
        Dim view As frmTrackView = Open()
        Choose(view, "Review")
        Raise(view.lvwTracks, "DoubleClick")
        ' Review and Ring open their public copies. Offer and Call do the same, since their
        ' originals 'x' and 'gone' do not exist, while Kick-off opens the original meeting.
        Assert.Same(copies(0), m_world.OlApp.ActiveInspector.CurrentItem)
        Choose(view, "Ring")
        Raise(view.lvwTracks, "DoubleClick")
        Assert.Same(copies(1), m_world.OlApp.ActiveInspector.CurrentItem)

        Choose(view, "Offer")
        Raise(view.lvwTracks, "DoubleClick")
        Assert.Same(m_mailCopy, m_world.OlApp.ActiveInspector.CurrentItem)
        Choose(view, "Kick-off")
        Raise(view.lvwTracks, "DoubleClick")
        Assert.Same(m_ownMeeting, m_world.OlApp.ActiveInspector.CurrentItem)
        Choose(view, "Call")
        Raise(view.lvwTracks, "DoubleClick")
        Assert.Same(m_taskCopy, m_world.OlApp.ActiveInspector.CurrentItem)

        Choose(view, "Contract")
        ' The missing file gives a "File not found" message with its path. Once the file exists,
        ' the same double-click starts Word on it.
        Assert.Equal({"File not found" & vbNewLine & vbNewLine & m_document}, Answering(Sub() Raise(view.lvwTracks, "DoubleClick"), "OK"))
        IO.File.WriteAllText(m_document, "contract")
        Assert.Equal("winword.exe " & m_document, StandInRun(Sub() Raise(view.lvwTracks, "DoubleClick")))
    End Sub

    <Fact>
    Public Sub DeleteAfterYesRemovesTheRowsAndThePublicCopy()
        Dim view As frmTrackView = Open()
        ' Refresh leaves no row selected, and without a selection Delete is disabled.
        view.mniRefresh.PerformClick()
        Assert.False(view.mniDelete.Enabled)
        Choose(view, "Mine")
        ' Answering "No" keeps the row. The row is selected again before "Yes" because the
        ' selection is not assumed to survive the dialog.
        Answering(AddressOf view.mniDelete.PerformClick, "No")
        Assert.Contains("Mine", Names(view))
        Choose(view, "Mine")
        Answering(AddressOf view.mniDelete.PerformClick, "Yes")
        Assert.DoesNotContain("Mine", Names(view))
        Choose(view, "Contract")
        Answering(AddressOf view.mniDelete.PerformClick, "Yes")
        Assert.DoesNotContain("Contract", Names(view))
        Choose(view, "Offer")
        ' Deleting the mail asks with an email-specific question, removes its row and also deletes
        ' its public copy, leaving the public mail folder empty.
        Assert.Equal({"Are you sure you want to delete the tracking data for this email?"}, Answering(AddressOf view.mniDelete.PerformClick, "Yes"))
        Assert.Equal({"Quote", "Kick-off", "Call", "Theirs"}, Names(view))
        Assert.Equal(0, m_world.PublicMail.Items.Count)

        Query(m_world.Database, "INSERT INTO notitie (comp_id, creator, note_text, note_date) VALUES (1, 'Eve', 'Later', #3/10/2026#)")
        ' No refresh is clicked here. The test expects the note added above to appear after an
        ' item is deleted from Sent Items.
        CType(m_world.NewItem(m_world.Folder(olFolderSentMail), "Old"), Outlook.OutlookItem).Delete()
        Assert.Contains("Later", Names(view))
    End Sub
End Class
