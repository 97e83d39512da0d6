Imports Renlavik3
Imports Outlook.OlDefaultFolders

''' <summary>003_Renlavik3 as Outlook loads it: the expiry check, then connecting behind it.</summary>
Public Class AddinTests

    ''' <summary>
    ''' Office command bar collections count from 1, so the range runs from 1 to Count. An empty
    ''' collection gives an empty array.
    ''' </summary>
    Private Function Captions(ByVal controls As Office.CommandBarControls) As String()
        Return Enumerable.Range(1, controls.Count).Select(Function(i) controls(i).Caption).ToArray()
    End Function

    <Fact>
    Public Sub ExampleHostShowsTheExpiredMessage()
        ' The host's Main, with each prompt answered OK, must show exactly one message: the expiry
        ' text.
        NewStores()
        Assert.Equal({"This beta version of Renlavik has expired. Please visit http://www.vendor.example if you wish to purchase a license."},
                     Answering(AddressOf OutlookHost.OutlookHost.Main, "OK"))
    End Sub

    <Fact>
    Public Sub ConnectBuildsToolbarAndMenusAndListsTheCompanies()
        ' The world is built unconnected so that the two companies are in the database before
        ' Connect reads them.
        Dim world As New AddinWorld(False)
        world.AddCompany("Zeta")
        world.AddCompany("Acme")
        clsAddin.Connect(world.OlApp)

        Dim bar As Office.CommandBar = world.Toolbar()
        ' The toolbar holds five controls. Only the first two carry captions; the third is the
        ' company box.
        Assert.Equal({"&Track", "Track&view", "", "", ""}, Captions(bar.Controls))
        Dim company As Office.CommandBarComboBox = CType(bar.Controls(3), Office.CommandBarComboBox)
        ' Companies added as Zeta and then Acme are listed as Acme, Zeta, so the box is filled in
        ' name order.
        Assert.Equal({"Acme", "Zeta"}, {company.List(1), company.List(2)})
        ' Index 3 is skipped because it is the combo box. Every other control must carry a
        ' picture.
        For Each i As Integer In {1, 2, 4, 5}
            Assert.NotNull(CType(bar.Controls(i), Office.CommandBarButton).Picture)
        Next
        Dim menu As Office.CommandBarControls = world.Explorer.CommandBars("Menu Bar").Controls
        ' The Menu Bar is read at positions 2, 5 and 7. The Help popup keeps Outlook's own entry
        ' ahead of the two Renlavik entries.
        Assert.Equal({"&Track..."}, Captions(CType(menu(2), Office.CommandBarPopup).Controls))
        Assert.Equal({"&Renlavik Options..."}, Captions(CType(menu(5), Office.CommandBarPopup).Controls))
        Assert.Equal({"Microsoft Outlook &Help", "&Renlavik Help...", "&About Renlavik..."}, Captions(CType(menu(7), Office.CommandBarPopup).Controls))
        Assert.NotNull(clsAddin.OfButMenuHelp.Picture)
        ' The add-in must hold the very Items collections of the default folders, not copies.
        Assert.Same(world.Folder(olFolderSentMail).Items, clsAddin.OlSentItems)
        Assert.Same(world.Folder(olFolderCalendar).Items, clsAddin.OlAppItems)
        Assert.Same(world.Folder(olFolderTasks).Items, clsAddin.OlTaskItems)
    End Sub

    <Fact>
    Public Sub WithoutThePublicFoldersTheAddinStaysWithoutButtons()
        Dim world As New AddinWorld(False)
        ' Rewriting the key with only the database, mail and calendar entries leaves the task
        ' folder unset. Connect then builds no toolbar, and closing the explorer must show no
        ' message.
        SetKey("Database", world.Database, "PublicMail", world.PublicMail.EntryID, "PublicCalendar", world.PublicCalendar.EntryID)
        clsAddin.Connect(world.OlApp)
        Assert.Null(world.Toolbar())
        Assert.Empty(Answering(AddressOf world.Explorer.Close))

        ' Nor without the registry key.
        Dim bare As New AddinWorld(False)
        ' The key is deleted after construction, so Connect finds no settings at all.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyName)
        clsAddin.Connect(bare.OlApp)
        Assert.Null(bare.Toolbar())
    End Sub

    <Fact>
    Public Sub SettingsRefreshTakesOwnFoldersWithTheirStoreAndElseOutlooksDefaults()
        Dim world As New AddinWorld()
        Dim customers As Outlook.MAPIFolder = world.Folder(olFolderInbox).Folders.Add("Customers")
        ' Inbox gets its own entry and store. Sent gets an entry with no store, and it falls back
        ' to Outlook's default Sent Mail folder.
        IfKey.saveString("Inbox", customers.EntryID)
        IfKey.saveString("InboxStore", customers.StoreID)
        IfKey.saveString("Sent", customers.EntryID)
        Assert.True(clsAddin.SettingsRefresh())
        Assert.Same(customers, OlInboxFolder)
        Assert.Same(world.Folder(olFolderSentMail), OlSentFolder)
        Assert.Same(world.PublicTasks, OlPublicTaskFolder)
        ' With the public task folder cleared, the refresh reports failure.
        IfKey.saveString("PublicTask", "")
        Assert.False(clsAddin.SettingsRefresh())
    End Sub

    <Fact>
    Public Sub SelectedContactsCompanyFillsTheBoxAndTrackviewFollowsTheBox()
        Dim world As New AddinWorld()
        Dim contacts As Outlook.MAPIFolder = world.Folder(olFolderContacts)
        Dim company As Office.CommandBarComboBox = clsAddin.OfCmbBarCompany
        Dim trackview As Office.CommandBarButton = clsAddin.OfButBarTrackView
        world.NewContact("", "Acme")
        world.NewContact("", "Bolt")
        world.Explorer.CurrentFolder = contacts
        Assert.False(trackview.Enabled)
        world.Explorer.AddToSelection(contacts.Items(1))
        world.Explorer.AddToSelection(contacts.Items(2))
        ' Selecting both contacts leaves the box showing the last one's company, Bolt. Track stays
        ' disabled in the contacts folder.
        Assert.Equal("Bolt", company.Text)
        Assert.True(trackview.Enabled)
        Assert.False(clsAddin.OfButBarTrack.Enabled)

        world.Explorer.CurrentFolder = world.Folder(olFolderInbox)
        ' Track view follows the box text. Empty text disables it, and any text enables it, even a
        ' company never added, such as Crane.
        company.Text = ""
        company.Execute()
        Assert.False(trackview.Enabled)
        company.Text = "Crane"
        company.Execute()
        Assert.True(trackview.Enabled)
    End Sub

    <Fact>
    Public Sub ClosingTheLastWindowCleansUpWithoutAnError()
        Dim world As New AddinWorld()
        ' Closing the only window must raise no message and leave the shared track view and about
        ' form set to Nothing.
        Assert.Empty(Answering(AddressOf world.Explorer.Close))
        Assert.Null(modAddinGlobal.TrackView)
        Assert.Null(clsAddin.aboutForm)
    End Sub
End Class
