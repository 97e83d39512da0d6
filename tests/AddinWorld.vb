Imports Renlavik3

''' <summary>
''' An installed and configured add-in, as a new Outlook process loads it: new stores with the
''' Renlavik3 public folders, a new database, the registry key, an explorer on the Inbox, and the
''' add-in connected behind its expiry check.
''' </summary>
Public Class AddinWorld
    Public ReadOnly OlApp As Outlook.ApplicationClass
    Public ReadOnly Session As Outlook.NameSpace
    Public ReadOnly Explorer As Outlook.Explorer
    Public ReadOnly Database As String = NewDatabase()
    Public ReadOnly PublicMail, PublicCalendar, PublicTasks As Outlook.MAPIFolder

    Public Sub New(Optional ByVal connect As Boolean = True)
        NewStores()
        OlApp = New Outlook.ApplicationClass
        Session = OlApp.GetNamespace("MAPI")
        Dim root As Outlook.MAPIFolder = Session.Folders("Public Folders").Folders("All Public Folders")
        Dim renlavik As Outlook.MAPIFolder = root.Folders.Add("Renlavik3")
        PublicMail = renlavik.Folders.Add("ifmail", Outlook.OlDefaultFolders.olFolderInbox)
        PublicCalendar = renlavik.Folders.Add("ifcalendar", Outlook.OlDefaultFolders.olFolderCalendar)
        PublicTasks = renlavik.Folders.Add("iftasks", Outlook.OlDefaultFolders.olFolderTasks)
        SetKey("Directory", NewFolder() & "/", "Version", "3.0", "Database", Database, "ShowPublicWarning", "0", "ShowWordWarning", "0",
            "PublicMail", PublicMail.EntryID, "PublicMailStore", PublicMail.StoreID,
            "PublicCalendar", PublicCalendar.EntryID, "PublicCalendarStore", PublicCalendar.StoreID,
            "PublicTask", PublicTasks.EntryID, "PublicTaskStore", PublicTasks.StoreID)
        Explorer = Folder(Outlook.OlDefaultFolders.olFolderInbox).GetExplorer()
        Explorer.Display()
        ' A new process: the add-in's shared forms are made anew.
        clsAddin.aboutForm = New frmAbout
        clsAddin.warningForm = New frmPublicWarning
        clsAddin.wordForm = New frmWordWarning
        If connect Then clsAddin.Connect(OlApp)
    End Sub

    Public Function Folder(ByVal kind As Outlook.OlDefaultFolders) As Outlook.MAPIFolder
        Return Session.GetDefaultFolder(kind)
    End Function

    Public Sub AddCompany(ByVal name As String)
        Query(Database, "INSERT INTO company (name) VALUES ('" & name & "')")
    End Sub

    Public Function Toolbar() As Office.CommandBar
        Return Explorer.CommandBars("Renlavik")
    End Function
End Class
