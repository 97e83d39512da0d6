Imports Renlavik3
Imports Outlook.OlDefaultFolders
Imports Outlook.OlInspectorClose

''' <summary>Contact windows and the company table; Options, About and Help from the menus.</summary>
Public Class ContactOptionsTests
    ''' <summary>
    ''' Each test gets a new world, since xUnit makes a new instance of the class for every test.
    ''' </summary>
    Private ReadOnly m_world As New AddinWorld()

    ''' <summary>Opens the contact, gives it another company name, saves it and closes its window.</summary>
    Private Function Rename(ByVal contact As Outlook.ContactItem, ByVal company As String, ByVal ParamArray answers() As Object) As List(Of String)
        ' The window is opened before the name changes, so that closing it runs the add-in's check
        ' of the company name. The answers go to the dialogs that this check opens.
        Dim window As Outlook.Inspector = m_world.Open(contact)
        contact.CompanyName = company
        contact.Save()
        ' olSave closes without the save prompt. Any message collected therefore comes from the
        ' company-name check.
        Return Answering(Sub() window.Close(olSave), answers)
    End Function

    Private Function Companies() As String()
        ' The combo's List is indexed from 1. For example, with a ListCount of 2, Range(1, 2)
        ' reads List(1) and List(2).
        Return Enumerable.Range(1, clsAddin.OfCmbBarCompany.ListCount).Select(Function(i) clsAddin.OfCmbBarCompany.List(i)).ToArray()
    End Function

    <Fact>
    Public Sub ContactWindowGetsTrackviewAndWordAndANewContactIsReplacedByACopy()
        m_world.AddCompany("Acme")
        Dim window As Outlook.Inspector = m_world.Open(m_world.NewContact("Carl Acme", "Acme"))
        ' The company is chosen in the toolbar combo before the window's first button is pressed.
        clsAddin.OfCmbBarCompany.Text = "Acme"
        m_world.WindowButton(window, 1).Execute()
        Assert.True(TrackView.Visible)
        Dim word As Office.CommandBarButton = m_world.WindowButton(window, 2)
        ' With no Templates value in the key, the second button only shows this message.
        Assert.StartsWith("Renlavik detected that you haven't yet specified a directory for your templates.", Answering(AddressOf word.Execute, "OK").Single())
        Dim templates As String = NewFolder()
        ' Once Templates is saved, a window opened after that runs "explorer.exe" on the folder.
        ' StandInRun returns that command line.
        IfKey.saveString("Templates", templates)
        m_world.Open(m_world.NewContact("Carl Acme", "Acme"))
        ' ActiveInspector is the window just opened, so its own second button is pressed.
        Assert.Equal("explorer.exe " & templates, StandInRun(AddressOf m_world.WindowButton(m_world.OlApp.ActiveInspector, 2).Execute))

        ' Items.Add gives a contact that has not been saved. The test expects that opening it
        ' replaces it with a copy carrying the same four fields, and that the unsaved item is not
        ' left in the folder.
        Dim fresh As Outlook.ContactItem = CType(m_world.Folder(olFolderContacts).Items.Add(), Outlook.ContactItem)
        fresh.FullName = "Nina New"
        fresh.CompanyName = "Acme"
        fresh.BusinessTelephoneNumber = "555 0100"
        fresh.Email1Address = "nina@acme.example"
        m_world.Open(fresh)
        Dim copy As Outlook.ContactItem = CType(m_world.OlApp.ActiveInspector.CurrentItem, Outlook.ContactItem)
        Assert.NotSame(fresh, copy)
        Assert.Equal({"Nina New", "Acme", "555 0100", "nina@acme.example"}, {copy.FullName, copy.CompanyName, copy.BusinessTelephoneNumber, copy.Email1Address})
        ' Items is indexed from 1, so Range(1, Count) visits every item of the contacts folder.
        Assert.DoesNotContain(fresh, Enumerable.Range(1, m_world.Folder(olFolderContacts).Items.Count).Select(Function(i) m_world.Folder(olFolderContacts).Items(i)))

        ' A window that already carries a Renlavik bar before another bar gets one new bar.
        AddHandler m_world.OlApp.Inspectors.NewInspector, Sub(w)
                                                              w.CommandBars.Add("Renlavik")
                                                              w.CommandBars.Add("Other")
                                                          End Sub
        Dim again As Outlook.Inspector = m_world.Open(m_world.NewContact("Dora Acme", "Acme"))
        Assert.Equal({"Other", "Renlavik"}, Enumerable.Range(1, again.CommandBars.Count).Select(Function(i) again.CommandBars(i).Name))
    End Sub

    <Fact>
    Public Sub UnknownCompanyNameIsAddedOrRenamesTheCompanyAndItsContacts()
        ' A contact with no company that gets an unknown name should add the company without any
        ' dialog.
        Assert.Empty(Rename(m_world.NewContact("Carl ", ""), "Acme"))
        Assert.Equal({"Acme"}, Companies())

        Dim colleague As Outlook.ContactItem = m_world.NewContact("Carl Acme", "Acme")
        Dim contact As Outlook.ContactItem = m_world.NewContact("Carl Acme", "Acme")
        ' Cancel should keep the old company name and leave the window open, so there is exactly
        ' one inspector.
        Rename(contact, "Acme Ltd", "Cancel")
        Assert.Equal("Acme", contact.CompanyName)
        Assert.Equal(1, m_world.OlApp.Inspectors.Count)
        ' The open window still counts as changed. Only one answer is given, so the expected
        ' single message shows that saving "Acme" raises no company question.
        Assert.Equal({"Do you want to save changes?"}, Answering(Sub() m_world.OlApp.ActiveInspector.Close(olPromptForSave), "Yes"))

        ' Yes renames the company in the list and also in the colleague's contact.
        Assert.StartsWith("The company name you have entered is new, would you like to change this company's name from 'Acme' to 'Acme Ltd'?", Rename(contact, "Acme Ltd", "Yes").Single())
        Assert.Equal({"Acme Ltd"}, Companies())
        Assert.Equal("Acme Ltd", colleague.CompanyName)

        ' No keeps the colleague on "Acme Ltd" and adds "Bolt" as a second company.
        Rename(contact, "Bolt", "No")
        Assert.Equal({"Acme Ltd", "Bolt"}, Companies())
        Assert.Equal("Acme Ltd", colleague.CompanyName)
    End Sub

    <Fact>
    Public Sub KnownNameMergesAndAnEmptiedNameDeletesTheCompany()
        m_world.AddCompany("Acme")
        m_world.AddCompany("Bolt")
        Query(m_world.Database, "INSERT INTO notitie (comp_id, creator, note_text) VALUES (1, 'me', 'about Acme')")
        Dim colleague As Outlook.ContactItem = m_world.NewContact("Carl Acme", "Acme")
        Dim contact As Outlook.ContactItem = m_world.NewContact("Carl Acme", "Acme")
        ' A name that is already in the list leads to the merge question instead of the rename
        ' question.
        Assert.StartsWith("Would you like to merge 'Acme' and 'Bolt'", Rename(contact, "Bolt", "Yes").Single())
        Assert.Equal({"Bolt"}, Companies())
        Assert.Equal({CObj(2)}, Query(m_world.Database, "SELECT comp_id FROM notitie"))
        Assert.Equal("Bolt", colleague.CompanyName)

        ' Emptying the name should delete the company and its notes, and clear the company name on
        ' the colleague's contact.
        Assert.StartsWith("Would you like to delete 'Bolt'", Rename(contact, "", "Yes").Single())
        Assert.Empty(Companies())
        Assert.Empty(Query(m_world.Database, "SELECT * FROM notitie"))
        Assert.Equal("", colleague.CompanyName)
    End Sub

    <Fact>
    Public Sub UnsavedContactAsksToSaveFirst()
        m_world.AddCompany("Acme")
        Dim contact As Outlook.ContactItem = m_world.NewContact("Carl Acme", "Acme")
        Dim window As Outlook.Inspector = m_world.Open(contact)
        contact.FullName = "Carl Changed"
        ' Cancel keeps the window open.
        Assert.Equal({"Do you want to save changes?"}, Answering(Sub() window.Close(olPromptForSave), "Cancel"))
        Assert.Equal(1, m_world.OlApp.Inspectors.Count)
        ' No closes the window and drops the changed name.
        Answering(Sub() window.Close(olPromptForSave), "No")
        Assert.Equal("Carl Acme", contact.FullName)

        window = m_world.Open(contact)
        contact.CompanyName = "Crane"
        ' The first answer, Yes, saves the change. "Crane" is unknown, so the rename question
        ' follows, and No adds it as a new company next to "Acme".
        Answering(Sub() window.Close(olPromptForSave), "Yes", "No")
        Assert.True(contact.Saved)
        Assert.Equal({"Acme", "Crane"}, Companies())
    End Sub

    <Fact>
    Public Sub OptionsShowCheckAndSaveTheSettings()
        ' The subfolder is made before the Options dialog opens, so the calendar picker can offer
        ' it.
        Dim meetings As Outlook.MAPIFolder = m_world.Folder(olFolderCalendar).Folders.Add("Meetings")
        clsAddin.OfButBarOptions.Execute()
        Dim options As frmOptions = clsAddin.optionsForm
        Assert.Equal({m_world.Database, "Inbox", "Sent Items", "Tasks", "Calendar", "Contacts"},
                     {options.txtDatabase.Text, options.lblInbox.Text, options.lblSent.Text, options.lblTask.Text, options.lblCalendar.Text, options.lblContacts.Text})
        ' The picker's title is recorded as message 0. Choosing the Inbox gives a refusal, whose
        ' text is message 1, answered with OK.
        Assert.StartsWith("The folder you have selected is not a calendar folder.", Answering(AddressOf options.cmdSelectCalendar.PerformClick, PickFolder("Personal Folders\Inbox"), "OK")(1))
        Answering(AddressOf options.cmdSelectCalendar.PerformClick, PickFolder("Personal Folders\Calendar\Meetings"))
        Assert.Equal("Meetings", options.lblCalendar.Text)

        Dim missing As String = NewFolder() & "/gone.mdb"
        options.txtDatabase.Text = missing
        ' The message is the text "File not found", two line breaks, then the path. The form stays
        ' visible and the key keeps its old Database.
        Assert.Equal({"File not found" & vbNewLine & vbNewLine & missing}, Answering(AddressOf options.cmdOk.PerformClick, "OK"))
        Assert.True(options.Visible)
        Assert.Equal(m_world.Database, IfKey.getString("Database"))
        options.txtTemplates.Text = NewFolder() & "/none"
        ' Apply checks the templates folder in the same way that OK checks the database file.
        Assert.StartsWith("Folder not found", Answering(AddressOf options.cmdApply.PerformClick, "OK").Single())

        Dim moved As String = NewDatabase()
        options.txtDatabase.Text = moved
        options.txtTemplates.Text = NewFolder()
        ' OK hides the form; it is not disposed. The saved Calendar value is the chosen folder's
        ' EntryID, not its name.
        options.cmdOk.PerformClick()
        Assert.False(options.Visible)
        Assert.Equal({moved, meetings.EntryID, options.txtTemplates.Text}, {IfKey.getString("Database"), IfKey.getString("Calendar"), IfKey.getString("Templates")})
        ' A window opened on an item in the new calendar folder should get the add-in's button.
        Assert.NotNull(m_world.WindowButton(m_world.Open(m_world.NewItem(meetings, "Demo"))))

        ' Cancelled pickers keep their folders; OK after Apply closes the dialog.
        clsAddin.OfButBarOptions.Execute()
        options = clsAddin.optionsForm
        ' The shared folder fields are captured before any picker is opened.
        Dim folders As Outlook.MAPIFolder() = {OlInboxFolder, OlSentFolder, OlContactsFolder, OlTaskFolder, OlCalendarFolder}
        For Each pick As Button In {options.cmdSelectInbox, options.cmdSelectSent, options.cmdSelectContacts, options.cmdSelectTask, options.cmdSelectCalendar}
            Answering(AddressOf pick.PerformClick, "Cancel")
        Next
        ' Assert.Equal compares the arrays element by element, so each field must still hold the
        ' same folder after Cancel.
        Assert.Equal(folders, {OlInboxFolder, OlSentFolder, OlContactsFolder, OlTaskFolder, OlCalendarFolder})
        options.cmdApply.PerformClick()
        ' After Apply, OK still closes the form.
        options.cmdOk.PerformClick()
        Assert.False(options.Visible)
    End Sub

    ''' <summary>
    ''' Mono here runs what Process.Start is handed as a program, found from the working folder
    ''' (its fall-back to xdg-open for web addresses never runs): the test stands in for the web
    ''' site at each address with a program of that name, which writes where it was started.
    ''' </summary>
    <Fact>
    Public Sub AboutShowsTheVersionAndItsLinksAndHelpShowsTheHelpFile()
        Dim sites As String = NewFolder()
        Dim log As String = sites & "/visited.log"
        For Each site As String In {"www.salestrack.example", "www.brightline-software.example"}
            IO.Directory.CreateDirectory(sites & "/http:")
            IO.File.WriteAllText(sites & "/http:/" & site, "#!/bin/sh" & vbLf & "echo ""http://$(basename ""$0"")"" >> " & log & vbLf)
            ' WaitForExit ensures each script is executable before any link is clicked.
            Process.Start("chmod", "+x " & sites & "/http:/" & site).WaitForExit()
        Next
        Dim home As String = Environment.CurrentDirectory
        Dim version As String = Nothing
        Environment.CurrentDirectory = sites
        Try
            ' About is modal, so the answer does the work. It reads the version, fires both links
            ' through LinkLabel's protected OnLinkClicked with each label's first link, then
            ' closes the dialog.
            Answering(AddressOf clsAddin.OfButMenuAbout.Execute, CType(
                Sub(about As Form)
                    version = CType(about, frmAbout).lblVersion.Text
                    ' One link is reached through its field and the other by its caption.
                    For Each label As LinkLabel In {CType(about, frmAbout).lnkMelraTra, Find(Of LinkLabel)(about, "RenlaVik on the web")}
                        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(label, {New LinkLabelLinkClickedEventArgs(label.Links(0))})
                    Next
                    about.Close()
                End Sub, Action(Of Form)))
            ' The scripts run separately, so the test polls for up to 100 × 50 ms, about 5
            ' seconds, until the log has both lines.
            For i As Integer = 1 To 100
                If IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Length = 2 Then Exit For
                Threading.Thread.Sleep(50)
            Next
        Finally
            Environment.CurrentDirectory = home
        End Try
        Assert.Equal("Version 3.0", version)
        ' The order in which the scripts finish is not fixed, so the lines are sorted before the
        ' comparison.
        Assert.Equal({"http://www.brightline-software.example", "http://www.salestrack.example"}, IO.File.ReadAllLines(log).OrderBy(Function(l) l))

        ' The install step puts the help file under Directory.
        IO.Directory.CreateDirectory(IfDir & "doc")
        IO.File.Copy(RepositoryFile("setups/doc/Renlavik.chm"), IfDir & "doc/Renlavik.chm")
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", "xdg-open")
        ' The test expects the viewer named in MONO_HELP_VIEWER to be run on the help file's path.
        Dim help As String = StandInRun(AddressOf clsAddin.OfButMenuHelp.Execute)
        Assert.Equal("xdg-open " & IfDir & "/doc/Renlavik.chm", help)
        Assert.True(IO.File.Exists(help.Substring("xdg-open ".Length)))
    End Sub
End Class
