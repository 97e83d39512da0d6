Imports Renlavik3
Imports Outlook.OlDefaultFolders

''' <summary>Tracking mail, appointments and tasks from their windows, through clsAddin's handlers.</summary>
Public Class TrackingTests
    ''' <summary>
    ''' Every test gets a new world, so each expects its tables to start with no email, appointment
    ''' or task rows.
    ''' </summary>
    Private ReadOnly m_world As New AddinWorld()

    Private Function OneRow(ByVal sql As String) As Object()
        ' Single fails unless the query returns exactly one row, which also checks that tracking
        ' stored no duplicates.
        Return Rows(m_world.Database, sql).Single()
    End Function

    <Fact>
    Public Sub ReceivedMailIsTrackedWithItsPublicCopy()
        m_world.AddCompany("Acme")
        Dim mail As Outlook.MailItem = m_world.Deliver("Offer", "Ann Buyer", #3/4/2026 10:30:00 AM#)
        Dim window As Outlook.Inspector = m_world.Open(mail)
        Dim track As Office.CommandBarButton = m_world.WindowButton(window)
        Assert.True(track.Enabled)
        track.Execute()
        Dim form As frmMailTrackForm = OpenForm(Of frmMailTrackForm)()
        window.Activate()
        ' Once the track form is open, activating the window disables its button, and the button
        ' stays disabled after tracking.
        Assert.False(track.Enabled)
        Assert.Equal({"Offer", "Ann Buyer", Environment.UserName}, {form.txtSubject.Text, form.txtFrom.Text, form.txtTo.Text})
        ' Saving without a company is refused with a message, and nothing is stored until a
        ' company is chosen.
        Assert.Equal({"You must specify a company to track this item with."}, Answering(AddressOf form.cmdOk.PerformClick, "OK"))
        form.cmbCompany.Text = "Acme"
        form.cmdOk.PerformClick()

        Dim copy As Outlook.MailItem = CType(m_world.PublicMail.Items(1), Outlook.MailItem)
        Assert.Equal("Offer(copy)", copy.Subject)
        ' The row keeps the copy's EntryID as entryid and the original mail's as orig_entryid.
        ' proj_id stays null when no project is picked, and incoming is True for a received mail.
        Assert.Equal({1, DBNull.Value, "Offer", "Ann Buyer", Environment.UserName, #3/4/2026 10:30:00 AM#, True, copy.EntryID, mail.EntryID},
                     OneRow("SELECT comp_id, proj_id, subject, sender, recipient, mail_date, incoming, entryid, orig_entryid FROM email"))
        window.Activate()
        Assert.False(track.Enabled)
    End Sub

    <Fact>
    Public Sub SentMailIsTrackedWithANewCompanyAndAProject()
        Query(m_world.Database, "INSERT INTO project (name, completed) VALUES ('Zeppelin', False)")
        Query(m_world.Database, "INSERT INTO project (name, completed) VALUES ('Airship', False)")
        Dim sent As Outlook.MailItem = CType(m_world.NewItem(m_world.Folder(olFolderSentMail), "Quote"), Outlook.MailItem)
        sent.SentOn = #5/6/2026 9:00:00 AM#
        sent.Save()
        ' With the explorer on Sent Items, the mail is stored as outgoing, dated by SentOn rather
        ' than by receipt.
        m_world.Explorer.CurrentFolder = m_world.Folder(olFolderSentMail)
        m_world.WindowButton(m_world.Open(sent)).Execute()
        Dim form As frmMailTrackForm = OpenForm(Of frmMailTrackForm)()
        form.cmbCompany.Text = "Newco"
        form.cmbProject.SelectedItem = "Zeppelin"
        form.cmdOk.PerformClick()
        ' Typing an unknown company creates it, so Newco becomes company 1. Zeppelin, inserted
        ' first, is project 1.
        Assert.Equal({"Newco"}, Query(m_world.Database, "SELECT name FROM company"))
        Assert.Equal({1, 1, #5/6/2026 9:00:00 AM#, False}, OneRow("SELECT comp_id, proj_id, mail_date, incoming FROM email"))
    End Sub

    <Fact>
    Public Sub NewMailIsTrackedSentAndItsCopyFollowsTheSentMail()
        m_world.AddCompany("Acme")
        Dim mail As Outlook.MailItem = CType(m_world.OlApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        mail.Subject = "Proposal"
        Dim track As Office.CommandBarButton = m_world.WindowButton(m_world.Open(mail))
        ' For an unsent mail the button reads "Track and Send" and refuses to track without a
        ' recipient.
        Assert.Equal("&Track and Send", track.Caption)
        Assert.Equal({"Email must have a recipient."}, Answering(AddressOf track.Execute, "OK"))
        mail.Recipients.Add("Bob Seller")
        track.Execute()
        Dim form As frmMailTrackForm = OpenForm(Of frmMailTrackForm)()
        Assert.Equal(Environment.UserName, form.txtFrom.Text)
        form.cmbCompany.Text = "Acme"
        form.cmdOk.PerformClick()

        ' Tracking sends the mail: its window closes, it moves to Sent Items, one public copy is
        ' made and Mileage is left empty.
        Assert.Equal(0, m_world.OlApp.Inspectors.Count)
        Assert.Same(m_world.Folder(olFolderSentMail), mail.Parent)
        Dim copy As Outlook.MailItem = CType(m_world.PublicMail.Items.Item(1), Outlook.MailItem)
        Assert.Equal(1, m_world.PublicMail.Items.Count)
        Assert.Equal({copy.EntryID, mail.SentOn, False, "Bob Seller"}, OneRow("SELECT entryid, mail_date, incoming, recipient FROM email"))
        Assert.Equal("", mail.Mileage)
    End Sub

    <Fact>
    Public Sub AppointmentWithALinkedContactIsTrackedAndFollowedWhenChanged()
        Dim contact As Outlook.ContactItem = m_world.NewContact("Carl Client", "Acme")
        m_world.AddCompany("Acme")
        Dim meeting As Outlook.AppointmentItem = CType(m_world.Folder(olFolderCalendar).Items.Add(), Outlook.AppointmentItem)
        meeting.Subject = "Kick-off"
        meeting.Start = #7/8/2026 2:00:00 PM#
        meeting.End = #7/8/2026 3:00:00 PM#
        meeting.Links.Add(contact)
        meeting.Save()
        m_world.WindowButton(m_world.Open(meeting)).Execute()
        Dim form As frmAppTrackForm = OpenForm(Of frmAppTrackForm)()
        ' The linked contact fills the contact field, and the company comes from that contact's
        ' company.
        Assert.Equal({"Kick-off", Environment.UserName, "Carl Client", "Acme"}, {form.txtSubject.Text, form.txtCreator.Text, form.txtContact.Text, form.cmbCompany.Text})
        form.cmdOk.PerformClick()
        Assert.Equal(0, m_world.OlApp.Inspectors.Count)
        Dim copy As Outlook.AppointmentItem = CType(m_world.PublicCalendar.Items(1), Outlook.AppointmentItem)
        Assert.Equal({1, "Carl Client", #7/8/2026 2:00:00 PM#, #7/8/2026 3:00:00 PM#, copy.EntryID, meeting.EntryID},
                     OneRow("SELECT comp_id, contact, start_date, end_date, entryid, orig_entryid FROM appointment"))

        meeting.Subject = "Kick-off, moved"
        meeting.Save()
        ' Saving the tracked original again replaces the public copy rather than adding one: the
        ' count stays 1. The row's entryid moves to the new copy, whose subject gets " (copy)"
        ' with a leading space, unlike the "(copy)" mail copies.
        copy = CType(m_world.PublicCalendar.Items.Item(1), Outlook.AppointmentItem)
        Assert.Equal(1, m_world.PublicCalendar.Items.Count)
        Assert.Equal("Kick-off, moved (copy)", copy.Subject)
        Assert.Equal({copy.EntryID, "Kick-off, moved"}, OneRow("SELECT entryid, subject FROM appointment"))
    End Sub

    <Fact>
    Public Sub OwnTaskIsTrackedAndFollowedAndOthersTasksGetNoTrackButton()
        Dim others As Outlook.TaskItem = CType(m_world.NewItem(m_world.Folder(olFolderTasks), "Their task"), Outlook.TaskItem)
        others.Owner = "Somebody Else"
        others.Save()
        ' A task owned by somebody else gets no track button at all, so WindowButton returns
        ' Nothing.
        Assert.Null(m_world.WindowButton(m_world.Open(others)))
        others.Close(Outlook.OlInspectorClose.olDiscard)

        Dim task As Outlook.TaskItem = CType(m_world.NewItem(m_world.Folder(olFolderTasks), "Call back"), Outlook.TaskItem)
        task.StartDate = #9/1/2026#
        task.DueDate = #9/3/2026#
        task.Save()
        Dim window As Outlook.Inspector = m_world.Open(task)
        m_world.WindowButton(window).Execute()
        window.Activate()
        Assert.False(m_world.WindowButton(window).Enabled)
        Dim form As frmTaskTrackForm = OpenForm(Of frmTaskTrackForm)()
        Assert.Equal(Environment.UserName, form.txtOwner.Text)
        form.cmbCompany.Text = "Acme"
        form.cmdOk.PerformClick()
        Assert.Equal({#9/1/2026#, #9/3/2026#, Environment.UserName}, OneRow("SELECT start_date, due_date, owner FROM task"))

        task.Subject = "Call back twice"
        task.Save()
        Dim copy As Outlook.TaskItem = CType(m_world.PublicTasks.Items(1), Outlook.TaskItem)
        ' Tasks follow the same pattern as appointments, but the copy's subject ends in "
        ' (copiedtask)".
        Assert.Equal("Call back twice (copiedtask)", copy.Subject)
        Assert.Equal({copy.EntryID}, Query(m_world.Database, "SELECT entryid FROM task"))
    End Sub

    <Fact>
    Public Sub PublicCopyWarnsAndDiscardsEditsAndWordMailWarns()
        IfKey.saveString("ShowPublicWarning", "1")
        IfKey.saveString("ShowWordWarning", "1")
        Dim copy As Outlook.AppointmentItem = CType(m_world.NewItem(m_world.PublicCalendar, "Kick-off(copy)"), Outlook.AppointmentItem)
        ' This dialog handler ticks the "don't warn again" box before OK. That is what sets the
        ' stored warning flag from "1" to "0".
        Dim dontWarnAgain As Action(Of Form) = Sub(dialog)
                                                   Find(Of CheckBox)(dialog).Checked = True
                                                   Find(Of Button)(dialog, "OK").PerformClick()
                                               End Sub
        Dim window As Outlook.Inspector = Nothing
        Assert.Single(Answering(Sub() window = m_world.Open(copy), dontWarnAgain))
        Assert.Equal("0", IfKey.getString("ShowPublicWarning"))
        copy.Subject = "Edited"
        ' Edits to a public copy are thrown away even when its window is closed with save, and the
        ' second open shows no warning because the flag is now "0".
        window.Close(Outlook.OlInspectorClose.olSave)
        Assert.Equal("Kick-off(copy)", copy.Subject)
        Assert.Empty(Answering(Sub() m_world.Open(copy)))

        m_world.OlApp.WordMail = True
        ' With WordMail on, opening a mail raises its own one-time warning, kept in a separate
        ' setting.
        Assert.Single(Answering(Sub() m_world.Open(m_world.Deliver("Hello", "Ann", Now)), dontWarnAgain))
        Assert.Equal("0", IfKey.getString("ShowWordWarning"))
    End Sub

    <Fact>
    Public Sub TrackingInASecondWindowAndAfterFifteenWindows()
        m_world.Open(m_world.Deliver("First", "Ann", Now))
        m_world.WindowButton(m_world.Open(m_world.Deliver("Second", "Ann", Now))).Execute()
        ' The button of the second window tracks that window's mail, not the first one opened.
        Assert.Equal("Second", OpenForm(Of frmMailTrackForm)().txtSubject.Text)
        ' Each pass closes the active window and opens another, so two stay open while eighteen
        ' are opened in all. The last still gets a track button.
        For i As Integer = 1 To 16
            m_world.OlApp.ActiveInspector.Close(Outlook.OlInspectorClose.olDiscard)
            m_world.Open(m_world.Deliver("Mail " & i, "Ann", Now))
        Next
        Assert.NotNull(m_world.WindowButton(m_world.OlApp.ActiveInspector))
    End Sub
End Class
