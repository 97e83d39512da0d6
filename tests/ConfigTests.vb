Imports Config

''' <summary>001_Config from its start, frmConfig.Main: client and server configuration.</summary>
Public Class ConfigTests
    ''' <summary>
    ''' Each test gets its own install folder, because xUnit makes a new instance of the class for
    ''' every test. The trailing slash lets paths such as "data/track2000.mdb" be appended to it
    ''' directly.
    ''' </summary>
    Private ReadOnly m_install As String = NewFolder() & "/"

    ''' <summary>
    ''' Every test starts with new, empty Outlook stores. It also gets a template copy in the
    ''' install folder's data subfolder, which is where the configuration reads the database and
    ''' where the server run moves it from.
    ''' </summary>
    Public Sub New()
        NewStores()
        IO.Directory.CreateDirectory(m_install & "data")
        IO.File.Copy(NewDatabase(), m_install & "data/track2000.mdb")
    End Sub

    ''' <summary>
    ''' Builds an answer for Answering. It casts the dialog to frmConfigAddin, so it only fits the
    ''' client dialog that frmConfig.Main opens. It fills in the database path and presses OK on the
    ''' dialog.
    ''' </summary>
    Private Function ChooseDatabase(ByVal path As String) As Action(Of Form)
        Return Sub(dialog)
                   CType(dialog, frmConfigAddin).txtDatabaseLoc.Text = path
                   CType(dialog, frmConfigAddin).cmdOk.PerformClick()
               End Sub
    End Function

    ''' <summary>The server configuration's form as the start opens it, with the Outlook folder picked.</summary>
    Private Function StartServer(ByVal databaseFolder As String) As frmConfig
        ' This replaces the whole key: it sets the install folder and all three install flags,
        ' with ServerInstall set to "true". The form shown is then the server configuration.
        SetKey("Directory", m_install, "AddinInstall", "true", "ServerInstall", "true", "ManagerInstall", "true")
        Dim config As New frmConfig
        config.Show()
        ' The folder picker is modal, so PerformClick blocks until Answering's timer picks the
        ' folder in it.
        Answering(AddressOf config.cmdBrowseOutlook.PerformClick, PickFolder("Public Folders\All Public Folders"))
        config.txtDatabaseLoc.Text = databaseFolder
        Return config
    End Function

    <Fact>
    Public Sub ClientConfigurationSavesTheDatabaseAndThePublicFolders()
        Dim database As String = m_install & "data/track2000.mdb"
        ' Each setupdata row holds a folder, its store ID and its entry ID. For example, the row
        ' ('ifcalendar', 'S2', 'C1') should become PublicCalendar "C1" and PublicCalendarStore
        ' "S2".
        Query(database, "INSERT INTO setupdata VALUES ('iftasks', 'S1', 'T1')")
        Query(database, "INSERT INTO setupdata VALUES ('ifmail', 'S1', 'M1')")
        Query(database, "INSERT INTO setupdata VALUES ('ifcalendar', 'S2', 'C1')")
        SetKey("Directory", m_install, "ServerInstall", "false")
        ' The first dialog, the client form, is recorded by its title and answered by
        ' ChooseDatabase. The second is the confirmation message box, answered with OK.
        Dim shown As List(Of String) = Answering(AddressOf frmConfig.Main, ChooseDatabase(database), "OK")
        Assert.Equal({"Renlavik Configuration", "Renlavik has been configured and is now ready for use!"}, shown)
        Assert.Equal({database, "C1", "S2", "M1", "S1", "T1", "S1"},
                     {"Database", "PublicCalendar", "PublicCalendarStore", "PublicMail", "PublicMailStore", "PublicTask", "PublicTaskStore"}.Select(AddressOf KeyValue))
    End Sub

    <Fact>
    Public Sub ClientConfigurationRefusesWhatIsNotAConfiguredDatabase()
        SetKey("ServerInstall", "false")
        Dim client As New frmConfigAddin
        client.Show()
        Dim withoutSetup As String = NewDatabase()
        Query(withoutSetup, "DROP TABLE setupdata")
        Dim messages As New List(Of String)
        ' The four paths are: empty, a file missing from a new folder, a database without the
        ' setupdata table, and the install copy, into which this test inserts no setupdata rows.
        ' Each path should produce one message.
        For Each path As String In {"", NewFolder() & "/missing.mdb", withoutSetup, m_install & "data/track2000.mdb"}
            client.txtDatabaseLoc.Text = path
            ' AddRange keeps the order of the messages, so messages(i) belongs to the i-th path.
            messages.AddRange(Answering(AddressOf client.cmdOk.PerformClick, "OK"))
        Next
        Assert.Equal("Please specify a database location.", messages(0))
        Assert.Equal("Invalid database location.", messages(1))
        Assert.StartsWith("An error has occurred while querying the database.", messages(2))
        Assert.Equal("Invalid database. Could not find setupdata table.", messages(3))
        Assert.Null(KeyValue("Database"))
    End Sub

    <Fact>
    Public Sub ServerConfigurationCreatesTheFoldersAndMovesTheDatabase()
        Dim chosen As String = NewFolder()
        Dim config As frmConfig = StartServer(chosen)
        ' Browsing again and cancelling keeps the folder picked.
        Answering(AddressOf config.cmdBrowseOutlook.PerformClick, "Cancel")
        Assert.Equal("All Public Folders", config.txtIfFolder.Text)
        ' This click is not wrapped in Answering, so any dialog would block here. The test expects
        ' OK to finish without one and to dispose the form.
        config.cmdOk.PerformClick()
        Assert.True(config.IsDisposed)

        Dim moved As String = chosen & "/track2000.mdb"
        Assert.False(IO.File.Exists(m_install & "data/track2000.mdb"))
        ' The key may hold backslashes, so they are turned into forward slashes before the
        ' comparison.
        Assert.Equal(moved, KeyValue("Database").Replace("\", "/"))
        ' The server run should have written one setupdata row per created folder. ORDER BY makes
        ' the list alphabetical.
        Assert.Equal({"ifcalendar", "ifmail", "iftasks"}, Query(moved, "SELECT folder FROM setupdata ORDER BY folder"))

        ' A new run of Outlook finds the folders by the saved IDs.
        Dim session As Outlook.NameSpace = New Outlook.ApplicationClass().GetNamespace("MAPI")
        ' GetFolderFromID takes the entry ID and then the store ID, the pair saved under
        ' PublicMail and PublicMailStore.
        Dim mail As Outlook.MAPIFolder = session.GetFolderFromID(KeyValue("PublicMail"), KeyValue("PublicMailStore"))
        Assert.Equal("ifmail", mail.Name)
        Assert.Equal(Outlook.OlItemType.olAppointmentItem, session.GetFolderFromID(KeyValue("PublicCalendar"), KeyValue("PublicCalendarStore")).DefaultItemType)
        Assert.Equal(Outlook.OlItemType.olTaskItem, session.GetFolderFromID(KeyValue("PublicTask"), KeyValue("PublicTaskStore")).DefaultItemType)
        Assert.Equal(mail.EntryID, Query(moved, "SELECT entryid FROM setupdata WHERE folder = 'ifmail'")(0))

        ' The Manager starts on the moved database.
        Dim manager As New Manager.frmManager
        ' frmManager reads the Database key, so an empty project list shows that it opened the
        ' moved copy.
        manager.Show()
        Assert.Equal(0, manager.lvwProjects.Items.Count)
    End Sub

    <Fact>
    Public Sub ServerConfigurationChecksItsInputAndAnExistingFolder()
        ' The key holds no Database value here. Each missing input should give its own message and
        ' leave the form open for the next click.
        SetKey("Directory", m_install, "ServerInstall", "true")
        Dim empty As New frmConfig
        empty.Show()
        Assert.Equal({"Please specify a database directory."}, Answering(AddressOf empty.cmdOk.PerformClick, "OK"))
        empty.txtDatabaseLoc.Text = NewFolder()
        Assert.Equal({"Please specify an Outlook folder."}, Answering(AddressOf empty.cmdOk.PerformClick, "OK"))

        ' The first full run creates the folders in this test's stores and moves the install copy
        ' away. A new copy is put back so the second run gets past the database step.
        StartServer(NewFolder()).cmdOk.PerformClick()
        IO.File.Copy(NewDatabase(), m_install & "data/track2000.mdb")
        Dim again As frmConfig = StartServer(NewFolder())
        Dim shown As List(Of String) = Answering(AddressOf again.cmdOk.PerformClick, "OK")
        ' The stores are not renewed between the runs, so the second run fails to create the
        ' folders. The form stays open.
        Assert.StartsWith("Could not create Renlavik folder. Error: Cannot create the folder.", shown.Single())
        Assert.False(again.IsDisposed)
    End Sub

    <Fact>
    Public Sub ServerConfigurationAsksBeforeReplacingADatabase()
        Dim chosen As String = NewFolder()
        ' The test plants a file holding the text "older" at the destination, so it can check that
        ' the file is not overwritten.
        IO.File.WriteAllText(chosen & "/track2000.mdb", "older")
        Dim config As frmConfig = StartServer(chosen)
        Assert.Equal({"There is already an Renlavik database at this location, would you like to overwrite it? (All tracking information will be lost.)"},
                     Answering(AddressOf config.cmdOk.PerformClick, "No"))
        Assert.True(config.IsDisposed)
        Assert.Equal("older", IO.File.ReadAllText(chosen & "/track2000.mdb"))
        Assert.True(IO.File.Exists(m_install & "data/track2000.mdb"))
    End Sub
End Class
