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
        TrackView = Nothing
        If connect Then clsAddin.Connect(OlApp)
    End Sub

    Public Function Folder(ByVal kind As Outlook.OlDefaultFolders) As Outlook.MAPIFolder
        Return Session.GetDefaultFolder(kind)
    End Function

    Public Sub AddCompany(ByVal name As String)
        Query(Database, "INSERT INTO company (name) VALUES ('" & name & "')")
    End Sub

    Public Function NewContact(ByVal fullName As String, ByVal company As String) As Outlook.ContactItem
        Dim contact As Outlook.ContactItem = CType(Folder(Outlook.OlDefaultFolders.olFolderContacts).Items.Add(), Outlook.ContactItem)
        contact.FullName = fullName
        contact.CompanyName = company
        contact.Save()
        Return contact
    End Function

    ''' <summary>A mail received in the Inbox, to the user.</summary>
    Public Function Deliver(ByVal subject As String, ByVal sender As String, ByVal received As Date) As Outlook.MailItem
        Dim mail As Outlook.MailItem = CType(Folder(Outlook.OlDefaultFolders.olFolderInbox).Items.Add(), Outlook.MailItem)
        mail.Subject = subject
        mail.SenderName = sender
        mail.ReceivedTime = received
        mail.Recipients.Add(Environment.UserName)
        mail.Save()
        Return mail
    End Function

    ''' <summary>A saved item of the folder's kind, with a subject.</summary>
    Public Function NewItem(ByVal folder As Outlook.MAPIFolder, ByVal subject As String) As Object
        Dim item As Outlook.OutlookItem = CType(folder.Items.Add(), Outlook.OutlookItem)
        item.Subject = subject
        item.Save()
        Return item
    End Function

    ''' <summary>Opens the item in its window, as a double-click does.</summary>
    Public Function Open(ByVal item As Object) As Outlook.Inspector
        CType(item, Outlook.OutlookItem).Display()
        Return OlApp.ActiveInspector
    End Function

    ''' <summary>The first button on a window's Renlavik bar, or Nothing without the bar.</summary>
    Public Function WindowButton(ByVal window As Outlook.Inspector, Optional ByVal index As Integer = 1) As Office.CommandBarButton
        If window.CommandBars("Renlavik") Is Nothing Then Return Nothing
        Return CType(window.CommandBars("Renlavik").Controls(index), Office.CommandBarButton)
    End Function

    Public Function Toolbar() As Office.CommandBar
        Return Explorer.CommandBars("Renlavik")
    End Function
End Class
