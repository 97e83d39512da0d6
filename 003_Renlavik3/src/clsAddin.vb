' Outlook COM add-in that adds its own toolbar and menu entries, binds mail, calendar, task and
' contact folders named in the registry, and keeps a DAO database in step with items the user
' sends or edits. Connect runs once from OnConnection: it reads the settings, opens the database,
' builds the buttons and fills the company list. Every later action arrives through the
' Handles-bound events of the shared WithEvents fields. New inspectors are sorted by item type and
' folder, and tracked items are wrapped in tracker objects held in numbered slots taken from index
' pools. Changed tracked appointments and tasks, and sent tracked mail, are copied into public
' folders, and their database rows get the new entry IDs; Cleanup releases the forms and COM
' references once no explorer or inspector window remains.
Option Strict On
Option Explicit On 

Imports Extensibility
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Redemption


''' <summary>
''' The GUID and ProgId fix the COM identity under which the host registers and loads the add-in.
''' All state is Shared, so every instance COM creates works on the same fields.
''' </summary>
<GuidAttribute("7E08FE7D-21AB-4D46-A7B3-1B9232488BFD"), ProgIdAttribute("Renlavik3.clsAddin")> Public NotInheritable Class clsAddin
    Implements Extensibility.IDTExtensibility2
    ''' <summary>
    ''' Assigning any WithEvents field below rebinds its Handles methods to the new object, so
    ''' reassigning OlExpl or OlInspector moves the event subscriptions with it.
    ''' </summary>
    Friend Shared WithEvents OlApp As Outlook.Application
    ''' <summary>
    ''' Only one inspector is watched at a time. NewInspector points this field at the newest
    ''' window, and the inspector Close handler moves it on to another open one.
    ''' </summary>
    Friend Shared WithEvents OlInspector As Outlook.InspectorClass
    Friend Shared WithEvents OlExpl As Outlook.ExplorerClass
    ''' <summary>
    ''' These are the item collections of the configured sent, calendar and task folders, set at the
    ''' end of Connect. Their ItemAdd, ItemChange and ItemRemove events drive the database syncing
    ''' and the Trackview refreshes.
    ''' </summary>
    Friend Shared WithEvents OlSentItems As Outlook.Items
    Friend Shared WithEvents OlAppItems As Outlook.Items
    Friend Shared WithEvents OlTaskItems As Outlook.Items
    Friend Shared WithEvents OfButBarTrack As Office.CommandBarButton
    ''' <summary>
    ''' These hold the most recently opened items from the public task and calendar folders, so that
    ''' their Close events can discard edits.
    ''' </summary>
    Friend Shared WithEvents OlPublicTaskItem As Outlook.TaskItemClass
    Friend Shared WithEvents OlPublicAppItem As Outlook.AppointmentItemClass

    Friend Shared WithEvents OfButMenuAbout As Office.CommandBarButton
    Friend Shared WithEvents OfButMenuHelp As Office.CommandBarButton
    Friend Shared WithEvents OfButBarHelp As Office.CommandBarButton
    Friend Shared WithEvents OfButMenuOptions As Office.CommandBarButton
    Friend Shared WithEvents OfButMenuTrack As Office.CommandBarButton
    Friend Shared WithEvents OfCmbBarCompany As Office.CommandBarComboBox
    Friend Shared WithEvents OfButBarOptions As Office.CommandBarButton
    Friend Shared WithEvents OfButBarTrackView As Office.CommandBarButton

    ''' <summary>
    ''' Its NewInspector event is where all per-item tracking starts.
    ''' </summary>
    Friend Shared WithEvents OlInspectors As Outlook.Inspectors 'New inspector object
    Friend Shared OlNS As Outlook.NameSpace
    Friend Shared optionsForm As frmOptions
    ''' <summary>
    ''' The array has slots 0 to MAXCONTACTS, but only 1 to MAXCONTACTS are handed out from
    ''' contactIndices here. With MAXCONTACTS = 3 there are four entries, and index 0 stays empty.
    ''' </summary>
    Friend Shared openContacts(MAXCONTACTS) As clsContactEdit
    ''' <summary>
    ''' Created when the class loads. Besides serving as the About dialog, it supplies the toolbar
    ''' icon images in Connect and is the owner window for help.
    ''' </summary>
    Friend Shared aboutForm As New frmAbout
    Friend Shared warningForm As New frmPublicWarning
    Friend Shared wordForm As New frmWordWarning


    ''' <summary>
    ''' The host calls these, but they do nothing; teardown runs from the explorer and inspector
    ''' Close handlers, which call Cleanup.
    ''' </summary>
    Private Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Private Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Private Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    Private Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

    End Sub

    ''' <summary>
    ''' An exception from Connect is shown in a message box and swallowed, so it is not passed back
    ''' to the host.
    ''' </summary>
    Private Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection

        Dim exError As Exception

        Try
            ' Once the current year is past the fixed cutoff, the add-in shows the expiry message
            ' and releases what it holds without connecting.
            If Today.Year > 2003 Then
                MsgBox("This beta version of Renlavik has expired. Please visit http://www.vendor.example if you wish to purchase a license.", MsgBoxStyle.Critical, "Renlavik")
                Cleanup()
                Exit Sub
            End If

            Connect(application)
        Catch exError
            MsgBox(exError.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' What OnConnection does once the expiry check has passed: hooks the add-in into the host.
    ''' </summary>
    Friend Shared Sub Connect(ByVal application As Object)
        ' A new DAO engine is created on each Connect, and it is used only to open IfDb.
        Dim daoEngine As DAO.DBEngine = New DAO.DBEngineClass
        Dim counter As Integer

        ' Clipboard calls in CreateButtons need a single-threaded apartment; the host calls on
        ' one already, and the apartment of a running thread can't be set.
        OlApp = CType(application, Outlook.Application)
        OlExpl = CType(OlApp.ActiveExplorer, Outlook.ExplorerClass)

        ' The Redemption current-user object is created before the explorer check, so Cleanup can
        ' still call its Cleanup when no explorer exists.
        safeCurrentUser = New SafeCurrentUserClass

        ' Without an open explorer window there is nowhere to place the toolbar, so the add-in
        ' releases its references and stays inert.
        If OlApp.ActiveExplorer Is Nothing Then
            Cleanup()
            Exit Sub
        End If

        ' OlNS must be set before SettingsRefresh, which resolves every configured folder through
        ' it.
        OlNS = OlApp.GetNamespace("MAPI")
        OlInspectors = OlApp.Inspectors

        ' These are pools of free slot numbers. NewInspector always takes the first remaining
        ' number and removes it from the pool. With MAXTRACKITEMS = 2, the first two tracked items
        ' get slots 1 and 2, and a third stays untracked while the pool is empty.
        itemTrackIndices = New Collection
        For counter = 1 To MAXTRACKITEMS
            itemTrackIndices.Add(counter)
        Next

        contactIndices = New Collection
        For counter = 1 To MAXCONTACTS
            contactIndices.Add(counter)
        Next

        ' SettingsRefresh reads all its values from this key, so the key must exist first.
        IfKey = New clsRegKey("Software\SelriRo\RenlaVik")

        ' If the public mail, calendar or task folder is not configured, connection stops here,
        ' and no database, toolbar or item events are set up.
        If Not SettingsRefresh() Then Exit Sub

        ' SettingsRefresh fills in dBLoc, so the database can only be opened after it has run.
        IfDb = daoEngine.OpenDatabase(dBLoc, Type.Missing, Type.Missing, Type.Missing)
        ' Each icon is wrapped as a bitmap DataObject because CreateButtons sets button faces by
        ' placing them on the clipboard and pasting. These must therefore exist before
        ' CreateButtons runs.
        IfIcon16Data = New DataObject(DataFormats.Bitmap, makeAddInImage(aboutForm.picRenlavik.Image))
        WordIcon16Data = New DataObject(DataFormats.Bitmap, makeAddInImage(aboutForm.picWord.Image))
        HelpIcon16Data = New DataObject(DataFormats.Bitmap, makeAddInImage(aboutForm.picHelp.Image))
        OptionsIcon16Data = New DataObject(DataFormats.Bitmap, makeAddInImage(aboutForm.picOptions.Image))
        TrackIcon16Data = New DataObject(DataFormats.Bitmap, makeAddInImage(aboutForm.picTrackView.Image))
        TrackView = New frmTrackView

        ' FillCompanies needs both the combo box created by CreateButtons and the open IfDb.
        CreateButtons()
        FillCompanies()

        ' Assigning these WithEvents fields starts the item handlers for the folders
        ' SettingsRefresh has just resolved.
        OlSentItems = OlSentFolder.Items
        OlAppItems = OlCalendarFolder.Items
        OlTaskItems = OlTaskFolder.Items
        copiedItem = False
        OfButBarHelp.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-reads the registry and re-resolves the folders. It returns False and leaves the folder
    ''' fields untouched when any of the three public folder IDs is empty. It runs in Connect and
    ''' again for each new inspector, so changed settings reach later windows.
    ''' </summary>
    Friend Shared Function SettingsRefresh() As Boolean
        Dim strPubCalId As String
        Dim strPubCalStore As String
        Dim strCalId As String
        Dim strCalStore As String
        Dim strPubMailId As String
        Dim strPubMailStore As String
        Dim strPubTaskId As String
        Dim strPubTaskStore As String
        Dim strInBoxId As String
        Dim strInBoxStore As String
        Dim strSentId As String
        Dim strSentStore As String
        Dim strContId As String
        Dim strContStore As String
        Dim strComp As String
        Dim strTaskStore As String
        Dim strTaskId As String
        Dim returnValue As Boolean

        IfVersion = IfKey.getString("Version", "<unknown>")
        strPubMailId = IfKey.getString("PublicMail", "")
        strPubMailStore = IfKey.getString("PublicMailStore", "")
        strPubTaskId = IfKey.getString("PublicTask", "")
        strPubTaskStore = IfKey.getString("PublicTaskStore", "")
        strPubCalId = IfKey.getString("PublicCalendar", "")
        strPubCalStore = IfKey.getString("PublicCalendarStore", "")
        strInBoxId = IfKey.getString("Inbox", "")
        strInBoxStore = IfKey.getString("InboxStore", "")
        strSentId = IfKey.getString("Sent", "")
        strSentStore = IfKey.getString("SentStore", "")
        strContId = IfKey.getString("Contacts", "")
        strContStore = IfKey.getString("ContactsStore", "")
        strTaskId = IfKey.getString("Tasks", "")
        strTaskStore = IfKey.getString("TasksStore", "")
        strCalId = IfKey.getString("Calendar", "")
        strCalStore = IfKey.getString("CalendarStore", "")
        ' The two warning flags are on only when the stored string is exactly "1"; any other
        ' value, including an empty one, turns the warning off.
        showPublicWarning = (IfKey.getString("ShowPublicWarning", "0") = "1")
        showWordWarning = (IfKey.getString("ShowWordWarning", "0") = "1")
        IfDir = IfKey.getString("Directory", "")
        dBLoc = IfKey.getString("Database", "")
        templatesLoc = IfKey.getString("Templates", "")
        strComp = IfKey.getString("Company", "")

        If strPubMailId = "" Or strPubCalId = "" Or strPubTaskId = "" Then
            returnValue = False
        Else
            ' The public folder IDs are used even when their store strings are empty; only the
            ' private folders below require both values.
            OlPublicMailFolder = OlNS.GetFolderFromID(strPubMailId, strPubMailStore)
            OlPublicCalendarFolder = OlNS.GetFolderFromID(strPubCalId, strPubCalStore)
            OlPublicTaskFolder = OlNS.GetFolderFromID(strPubTaskId, strPubTaskStore)

            ' Each private folder needs both its ID and its store ID. If either is missing, the
            ' profile's default folder of that kind is used; for example, an Inbox ID with an
            ' empty InboxStore falls back to the default Inbox.
            If Not strInBoxId = "" And Not strInBoxStore = "" Then
                OlInboxFolder = OlNS.GetFolderFromID(strInBoxId, strInBoxStore)
            Else
                OlInboxFolder = OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
            End If

            If Not strSentId = "" And Not strSentStore = "" Then
                OlSentFolder = OlNS.GetFolderFromID(strSentId, strSentStore)
            Else
                OlSentFolder = OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
            End If

            If Not strTaskId = "" And Not strTaskStore = "" Then
                OlTaskFolder = OlNS.GetFolderFromID(strTaskId, strTaskStore)
            Else
                OlTaskFolder = OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
            End If

            If Not strCalId = "" And Not strCalStore = "" Then
                OlCalendarFolder = OlNS.GetFolderFromID(strCalId, strCalStore)
            Else
                OlCalendarFolder = OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
            End If

            If Not strContId = "" And Not strContStore = "" Then
                OlContactsFolder = OlNS.GetFolderFromID(strContId, strContStore)
            Else
                OlContactsFolder = OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            End If

            returnValue = True
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Builds a temporary toolbar and menu entries and sets their icons through the clipboard. The
    ''' user's clipboard content is saved first and put back at the end.
    ''' </summary>
    Private Shared Sub CreateButtons()
        Dim OfBar As Office.CommandBar
        Dim OfPopTools As Office.CommandBarPopup
        Dim OfPopHelp As Office.CommandBarPopup
        Dim OfPopOptions As Office.CommandBarPopup
        Dim OfBarMenu As Office.CommandBar
        Dim itemButton As Office.CommandBarButton
        Dim oldClipboardData As IDataObject

        ' The clipboard content is taken before any SetDataObject or CopyFace call overwrites it.
        oldClipboardData = System.Windows.Forms.Clipboard.GetDataObject

        If OlApp.ActiveExplorer Is Nothing Then
            Exit Sub
        End If

        ' The last argument makes the bar temporary, so Office does not keep it and it is rebuilt
        ' on each Connect. The controls below are added as temporary for the same reason.
        OfBar = CType(OlApp.ActiveExplorer.CommandBars.Add("Renlavik", MsoBarPosition.msoBarTop, False, True), Office.CommandBar)
        OfButBarTrack = CType(OfBar.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButBarTrack.Caption = "&Track"
        OfButBarTrack.TooltipText = "Add the selected item(s) to the salestrack"
        OfButBarTrack.Style = MsoButtonStyle.msoButtonIconAndCaption
        OfButBarTrackView = CType(OfBar.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButBarTrackView.Caption = "Track&view"
        OfButBarTrackView.Style = MsoButtonStyle.msoButtonIcon
        OfButBarTrackView.BeginGroup = True
        ' The button starts disabled; SetButtonState enables it once the company box has text.
        OfButBarTrackView.Enabled = False
        OfCmbBarCompany = CType(OfBar.Controls.Add(MsoControlType.msoControlComboBox, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarComboBox)
        OfCmbBarCompany.TooltipText = "Lists all companies in the database. Click the Trackview button for the current company's Trackview."
        OfCmbBarCompany.Style = MsoComboStyle.msoComboNormal
        OfCmbBarCompany.Width = 140
        OfCmbBarCompany.Enabled = True

        OfButBarOptions = CType(OfBar.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButBarOptions.BeginGroup = True
        OfButBarOptions.TooltipText = "Renlavik Options"
        OfButBarOptions.Style = MsoButtonStyle.msoButtonIcon

        OfButBarHelp = CType(OfBar.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButBarHelp.BeginGroup = True
        OfButBarHelp.TooltipText = "Renlavik Help"
        OfButBarHelp.Style = MsoButtonStyle.msoButtonIcon
        OfBar.Visible = True

        ' The popups are taken by their position in the menu bar (items 2, 5 and 7, counting from
        ' 1), not by caption. A different menu layout puts the entries under other menus or makes
        ' the cast fail.
        OfBarMenu = OlApp.ActiveExplorer.CommandBars("Menu Bar")
        OfPopTools = CType(OfBarMenu.Controls.Item(2), Office.CommandBarPopup)
        OfPopOptions = CType(OfBarMenu.Controls.Item(5), Office.CommandBarPopup)
        OfPopHelp = CType(OfBarMenu.Controls.Item(7), Office.CommandBarPopup)

        OfButMenuTrack = CType(OfPopTools.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButMenuTrack.BeginGroup = True
        OfButMenuTrack.Style = MsoButtonStyle.msoButtonIconAndCaption
        OfButMenuTrack.Caption = "&Track..."
        OfButMenuOptions = CType(OfPopOptions.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButMenuOptions.BeginGroup = True
        OfButMenuOptions.Style = MsoButtonStyle.msoButtonIconAndCaption
        OfButMenuOptions.Caption = "&Renlavik Options..."
        OfButMenuHelp = CType(OfPopHelp.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButMenuHelp.BeginGroup = True
        OfButMenuHelp.Style = MsoButtonStyle.msoButtonIconAndCaption
        OfButMenuHelp.Caption = "&Renlavik Help..."
        OfButMenuAbout = CType(OfPopHelp.Controls.Add(MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Office.CommandBarButton)
        OfButMenuAbout.Caption = "&About Renlavik..."

        ' PasteFace reads whatever image is on the clipboard, so each SetDataObject must come
        ' right before the buttons that share that icon. The True argument asks for the data to
        ' stay on the clipboard after the add-in exits.
        System.Windows.Forms.Clipboard.SetDataObject(IfIcon16Data, True)
        OfButBarTrack.PasteFace()
        OfButMenuTrack.PasteFace()

        System.Windows.Forms.Clipboard.SetDataObject(OptionsIcon16Data, True)
        OfButBarOptions.PasteFace()
        OfButMenuOptions.PasteFace()

        System.Windows.Forms.Clipboard.SetDataObject(TrackIcon16Data, True)
        OfButBarTrackView.PasteFace()

        ' Outlook's own help button is found by its caption, including the accelerator, and its
        ' face is reused for both Renlavik help buttons.
        itemButton = CType(CType(OlApp.ActiveExplorer.CommandBars("Menu Bar").Controls("&Help"), Office.CommandBarPopup).Controls("Microsoft Outlook &Help"), Office.CommandBarButton)
        If Not itemButton Is Nothing Then
            itemButton.CopyFace()
            OfButBarHelp.PasteFace()
            OfButMenuHelp.PasteFace()
        End If

        ' Sets the initial enabled states from the explorer's current folder and selection.
        SetButtonState()

        ' The saved content is restored with False, so it does not outlive the add-in. If the
        ' restore fails, the error is ignored and the clipboard keeps the last icon placed on it.
        If Not oldClipboardData Is Nothing Then
            Try 'Sometimes it wont work, unfortunately..
                System.Windows.Forms.Clipboard.SetDataObject(oldClipboardData, False)
            Catch exError As Exception
                ' This sometimes wont work, unfortunately.
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the button states. The Track buttons are turned off. In the contacts folder, the
    ''' company box takes the CompanyName of each selected contact in turn, so the last one wins: if
    ''' items 1 and 3 are contacts and item 2 is mail, item 3's company is shown. Trackview is
    ''' enabled exactly when the box has text.
    ''' </summary>
    Private Shared Sub SetButtonState()
        OfButBarTrack.Enabled = False
        OfButMenuTrack.Enabled = OfButBarTrack.Enabled

        If equalFolders(OlExpl.CurrentFolder, OlContactsFolder) Then
            Dim counter As Integer

            For counter = 1 To OlExpl.Selection.Count
                Dim tmpIsContact As Boolean
                Try
                    ' A selected item that is not a contact makes the cast throw
                    ' InvalidCastException, which marks it as not a contact instead of ending the
                    ' loop.
                    tmpIsContact = (CType(OlExpl.Selection.Item(counter), Outlook.ContactItemClass).Class = Outlook.OlObjectClass.olContact)
                Catch exError As InvalidCastException
                    tmpIsContact = False
                End Try
                If tmpIsContact Then
                    OfCmbBarCompany.Text = CType(OlExpl.Selection.Item(counter), Outlook.ContactItemClass).CompanyName
                End If
            Next

        End If
        OfButBarTrackView.Enabled = Not (OfCmbBarCompany.Text = "")
        ' msoButtonUp clears any pressed look the button may have.
        OfButBarTrackView.State = MsoButtonState.msoButtonUp

    End Sub

    Private Shared Sub OlExpl_BeforeFolderSwitch(ByVal NewFolder As Object, ByRef Cancel As Boolean) Handles OlExpl.BeforeFolderSwitch
    End Sub

    ''' <summary>
    ''' This runs on each folder switch, and also on each selection change, so the buttons match the
    ''' explorer's current view.
    ''' </summary>
    Private Shared Sub OlExpl_FolderSwitch() Handles OlExpl.FolderSwitch
        SetButtonState()
    End Sub

    ''' <summary>
    ''' Releases the forms, COM references and database when the add-in goes away. If an exception
    ''' occurs, a message is shown and the remaining releases are skipped. The Finally block still
    ''' forces a collection and waits for finalizers before Cleanup returns.
    ''' </summary>
    Friend Shared Sub Cleanup()

        Dim Item As Office.COMAddIn
        Dim counter As Short

        Try
            ' Before the add-in connected (an expired beta) there is nothing to release.
            If OlApp Is Nothing Then Exit Try

            ' Each add-in object in the host's COMAddIns collection is released through
            ' DisposeObject.
            For Each Item In OlApp.COMAddIns
                DisposeObject(Item)
            Next

            ' Dropping the tracker slots lets their objects be reclaimed by the collection forced
            ' in Finally.
            For counter = 1 To MAXTRACKITEMS
                openTrackItems(counter) = Nothing
            Next

            For counter = 1 To MAXCONTACTS
                openContacts(counter) = Nothing
            Next

            itemTrackIndices = Nothing
            contactIndices = Nothing
            IfKey = Nothing

            IfIcon16Data = Nothing
            WordIcon16Data = Nothing
            HelpIcon16Data = Nothing
            OptionsIcon16Data = Nothing
            TrackIcon16Data = Nothing

            aboutForm.Dispose()
            aboutForm = Nothing
            warningForm.Dispose()
            warningForm = Nothing
            wordForm.Dispose()
            wordForm = Nothing
            If Not optionsForm Is Nothing Then
                optionsForm.Dispose()
                optionsForm = Nothing
            End If
            If Not TrackView Is Nothing Then
                TrackView.Dispose()
                TrackView = Nothing
            End If

            DisposeObject(OlNS)
            DisposeObject(OlInboxFolder)
            DisposeObject(OlSentFolder)
            DisposeObject(OlTaskFolder)
            DisposeObject(OlCalendarFolder)
            DisposeObject(OlContactsFolder)
            DisposeObject(OlPublicMailFolder)
            DisposeObject(OlPublicTaskFolder)
            DisposeObject(OlPublicCalendarFolder)

            DisposeObject(OlApp)
            DisposeObject(OlInspectors)
            DisposeObject(OlInspector)
            DisposeObject(OlExpl)
            DisposeObject(OlSentItems)
            DisposeObject(OlAppItems)
            DisposeObject(OlTaskItems)

            DisposeObject(OfButBarTrack)
            DisposeObject(OfButBarTrackView)
            DisposeObject(OfButBarHelp)
            DisposeObject(OfButBarOptions)
            DisposeObject(OfCmbBarCompany)

            DisposeObject(OfButMenuTrack)
            DisposeObject(OfButMenuHelp)
            DisposeObject(OfButMenuAbout)
            DisposeObject(OfButMenuOptions)

            DisposeObject(OlPublicAppItem)
            DisposeObject(OlPublicTaskItem)

            ' The database is closed before its COM wrapper is released.
            If Not IfDb Is Nothing Then
                IfDb.Close()
                DisposeObject(IfDb)
            End If

            ' safeCurrentUser gets its own Cleanup call before its wrapper is released.
            safeCurrentUser.Cleanup()
            DisposeObject(safeCurrentUser)

        Catch exError As Exception
            MsgBox(exError.ToString)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' The WithEvents field moves to the next active explorer, which may be Nothing. The add-in is
    ''' torn down only when no explorer and no inspector remain; for example, closing the main
    ''' window while a mail is open keeps it running.
    ''' </summary>
    Private Shared Sub OlExpl_ExplorerEvents_Event_Close() Handles OlExpl.ExplorerEvents_Event_Close
        OlExpl = CType(OlApp.ActiveExplorer, Outlook.ExplorerClass)

        If OlExpl Is Nothing And OlApp.Inspectors.Count() = 0 Then
            Cleanup()
        End If
    End Sub

    ''' <summary>
    ''' When a mail arrives in the sent folder, its Mileage field is read as a mail_id of the email
    ''' table. If a row exists, a copy of the mail is moved into the public mail folder, the earlier
    ''' public item the row points to is deleted, and the row gets the send date and the new entry
    ''' ID. Mileage is then cleared and saved.
    ''' </summary>
    Private Shared Sub OlSentItems_ItemAdd(ByVal Item As Object) Handles OlSentItems.ItemAdd
        Dim tmpsentmail As Outlook.MailItem
        Dim tmpmailitem As Outlook.MailItem
        Dim tmpRecordset As DAO.Recordset

        ' Any error, including CLng on a non-numeric Mileage, jumps silently to the end and skips
        ' the remaining steps, such as clearing Mileage.
        On Error GoTo NoLuck
        If TypeName(Item) = "MailItemClass" Then
            tmpsentmail = CType(Item, Outlook.MailItem)
            If tmpsentmail.Mileage <> "" Then
                ' A Mileage of "42" produces WHERE mail_id = 42, because the value goes through
                ' CLng before it is placed in the query.
                tmpRecordset = IfDb.OpenRecordset("SELECT entryid FROM email WHERE mail_id = " & CLng(tmpsentmail.Mileage))
                If RecordCount(tmpRecordset) > 0 Then

                    tmpmailitem = CType(tmpsentmail.Copy, Outlook.MailItem)
                    ' Move returns the item in its new folder, and that item's EntryID is what the
                    ' database stores. Only the copy is moved, so the sent mail stays in the sent
                    ' folder.
                    tmpmailitem = CType(tmpmailitem.Move(OlPublicMailFolder), Outlook.MailItem)

                    'Delete original
                    CType(OlNS.GetItemFromID(CStr(tmpRecordset.Fields(0).Value), OlPublicMailFolder.StoreID), Outlook.MailItem).Delete()
                    'Update DB
                    IfDb.Execute("UPDATE email SET mail_date = " & dbDate(tmpsentmail.SentOn) & ", entryid = '" & Replace(tmpmailitem.EntryID, "'", "''") & "' WHERE mail_id = " & CLng(tmpsentmail.Mileage))
                End If
                tmpRecordset.Close()
                tmpsentmail.Mileage = ""
                tmpsentmail.Save()
            End If
        End If
NoLuck:
    End Sub

    ''' <summary>
    ''' When a calendar item that has an appointment row (matched by orig_entryid) changes, its
    ''' public copy is rebuilt. The old public item is deleted, the changed item is copied, "
    ''' (copy)" is appended to the copy's subject, and the copy is moved into the public calendar.
    ''' The row then gets the new entry ID and the subject without the suffix.
    ''' </summary>
    Private Shared Sub OlAppItems_ItemChange(ByVal Item As Object) Handles OlAppItems.ItemChange
        Dim tmpMoveItem As Outlook.AppointmentItem
        Dim tmpChangeItem As Outlook.AppointmentItem
        Dim tmpRecordset As DAO.Recordset

        On Error GoTo NoLuck
        If TypeName(Item) = "AppointmentItemClass" Then
            tmpChangeItem = CType(Item, Outlook.AppointmentItem)
            ' Single quotes are doubled by Replace so that entry IDs and subjects stay valid
            ' inside SQL string literals.
            tmpRecordset = IfDb.OpenRecordset("SELECT entryid FROM appointment WHERE orig_entryid = '" & Replace(tmpChangeItem.EntryID, "'", "''") & "'")

            If RecordCount(tmpRecordset) > 0 Then

                ' The row's entryid is looked up in the public calendar's store.
                tmpMoveItem = CType(OlNS.GetItemFromID(CStr(tmpRecordset.Fields(0).Value), OlPublicCalendarFolder.StoreID), Outlook.AppointmentItem)
                'Delete original
                tmpMoveItem.Delete()

                tmpMoveItem = CType(tmpChangeItem.Copy, Outlook.AppointmentItem)
                ' Only the public copy gets the suffix; the database keeps the original subject
                ' from tmpChangeItem.
                tmpMoveItem.Subject = tmpMoveItem.Subject & " (copy)"
                tmpMoveItem = CType(tmpMoveItem.Move(OlPublicCalendarFolder), Outlook.AppointmentItem)

                'Update DB
                IfDb.Execute("UPDATE appointment SET entryid = '" & Replace(tmpMoveItem.EntryID, "'", "''") & "', subject = '" & Replace(tmpChangeItem.Subject, "'", "''") & "' WHERE orig_entryid = '" & Replace(tmpChangeItem.EntryID, "'", "''") & "'")
            End If
            tmpRecordset.Close()
        End If
NoLuck:
    End Sub

    ''' <summary>
    ''' This is the same rebuild as for appointments, applied to rows in the task table, with "
    ''' (copiedtask)" appended to the public copy's subject.
    ''' </summary>
    Private Shared Sub OlTaskItems_ItemChange(ByVal Item As Object) Handles OlTaskItems.ItemChange
        Dim tmpMoveItem As Outlook.TaskItem
        Dim tmpChangeItem As Outlook.TaskItem
        Dim tmpRecordset As DAO.Recordset

        On Error GoTo NoLuck
        If TypeName(Item) = "TaskItemClass" Then
            tmpChangeItem = CType(Item, Outlook.TaskItem)
            tmpRecordset = IfDb.OpenRecordset("SELECT entryid FROM task WHERE orig_entryid = '" & Replace(tmpChangeItem.EntryID, "'", "''") & "'")
            If RecordCount(tmpRecordset) > 0 Then

                tmpMoveItem = CType(OlNS.GetItemFromID(CStr(tmpRecordset.Fields(0).Value), OlPublicTaskFolder.StoreID), Outlook.TaskItem)

                tmpMoveItem.Delete()

                tmpMoveItem = CType(tmpChangeItem.Copy, Outlook.TaskItem)
                tmpMoveItem.Subject = tmpMoveItem.Subject & " (copiedtask)"

                tmpMoveItem = CType(tmpMoveItem.Move(OlPublicTaskFolder), Outlook.TaskItem)

                'Update DB
                IfDb.Execute("UPDATE task SET entryid = '" & Replace(tmpMoveItem.EntryID, "'", "''") & "', subject = '" & Replace(tmpChangeItem.Subject, "'", "''") & "' WHERE orig_entryid = '" & Replace(tmpChangeItem.EntryID, "'", "''") & "'")
            End If
            tmpRecordset.Close()
        End If
NoLuck:
    End Sub

    Private Shared Sub OfButMenuHelp_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButMenuHelp.Click
        HelpClicked()
    End Sub

    ''' <summary>
    ''' Opens the compiled help file from the doc folder under IfDir, with aboutForm as the parent
    ''' window; both help buttons route here.
    ''' </summary>
    Private Shared Sub HelpClicked()
        Help.ShowHelp(aboutForm, IfDir + "/doc/Renlavik.chm")
    End Sub

    Private Shared Sub OfButMenuAbout_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButMenuAbout.Click
        aboutForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closing a public calendar or task item discards its changes, so edits made in these windows
    ''' are not saved.
    ''' </summary>
    Private Shared Sub OlPublicAppItem_ItemEvents_Event_Close(ByRef Cancel As Boolean) Handles OlPublicAppItem.ItemEvents_Event_Close
        OlPublicAppItem.Close(Outlook.OlInspectorClose.olDiscard)
    End Sub

    Private Shared Sub OlPublicTaskItem_ItemEvents_Event_Close(ByRef Cancel As Boolean) Handles OlPublicTaskItem.ItemEvents_Event_Close
        OlPublicTaskItem.Close(Outlook.OlInspectorClose.olDiscard)
    End Sub

    ''' <summary>
    ''' Runs when the watched inspector closes. If the main window is gone and this is the last
    ''' inspector (it is still counted), the add-in is torn down. With other inspectors open, the
    ''' watch moves to the first one that is not the current one: with A, B and C open and A
    ''' watched, counter stops at 2 and B is watched; if B is watched, A is picked at once.
    ''' </summary>
    Friend Shared Sub OlInspector_InspectorEvents_Event_Close() Handles OlInspector.InspectorEvents_Event_Close
        Dim counter As Integer

        If OlApp.ActiveExplorer Is Nothing And OlApp.Inspectors.Count() <= 1 Then
            Cleanup()
        ElseIf OlApp.Inspectors.Count > 1 Then
            counter = 1
            Do While OlInspector Is OlApp.Inspectors.Item(counter)
                counter += 1
            Loop
            OlInspector = CType(OlApp.Inspectors.Item(counter), Outlook.InspectorClass)
        End If
    End Sub

    ''' <summary>
    ''' Releases a COM wrapper fully by calling ReleaseComObject until the remaining count reaches
    ''' zero. Nothing and non-COM objects return at once, and a SystemException is reported in a
    ''' message box instead of being raised.
    ''' </summary>
    Friend Shared Sub DisposeObject(ByVal obj As Object)
        Try
            If obj Is Nothing OrElse Not System.Runtime.InteropServices.Marshal.IsComObject(obj) Then Return
            While (System.Runtime.InteropServices.Marshal.ReleaseComObject(obj) > 0)
            End While
        Catch exError As SystemException
            MsgBox("DisposeObject error." + vbCrLf + exError.Message, MsgBoxStyle.Critical, "Renlavik")
        Finally
            obj = Nothing
        End Try
    End Sub

    Private Shared Sub OfButBarTrack_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButBarTrack.Click
        TrackClicked()
    End Sub

    Private Shared Sub OfButMenuTrack_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButMenuTrack.Click
        TrackClicked()
    End Sub

    Private Shared Sub TrackClicked()
    End Sub

    Private Shared Sub OfButMenuOptions_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButMenuOptions.Click
        OptionsClicked()
    End Sub

    ''' <summary>
    ''' A new options form is created on each click and kept in optionsForm, which Cleanup disposes.
    ''' </summary>
    Private Shared Sub OptionsClicked()
        optionsForm = New frmOptions
        optionsForm.Show()
    End Sub

    Private Shared Sub OfButBarOptions_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButBarOptions.Click
        OptionsClicked()
    End Sub

    Private Shared Sub OfButBarHelp_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButBarHelp.Click
        HelpClicked()
    End Sub

    ''' <summary>
    ''' Removing an item from the watched calendar, task or sent folder refreshes the Trackview, but
    ''' only while it is visible.
    ''' </summary>
    Private Shared Sub OlAppItems_ItemRemove() Handles OlAppItems.ItemRemove
        If TrackView.Visible Then TrackView.RefreshView()
    End Sub

    Private Shared Sub OlTaskItems_ItemRemove() Handles OlTaskItems.ItemRemove
        If TrackView.Visible Then TrackView.RefreshView()
    End Sub

    Private Shared Sub OlSentItems_ItemRemove() Handles OlSentItems.ItemRemove
        If TrackView.Visible Then TrackView.RefreshView()
    End Sub

    Private Shared Sub OlExpl_SelectionChange() Handles OlExpl.SelectionChange
        SetButtonState()
    End Sub

    ''' <summary>
    ''' SetButtonState runs first, and in the contacts folder it may replace the typed text with the
    ''' selected contact's company before the caption is built from the box.
    ''' </summary>
    Private Shared Sub OfCmbBarCompany_Change(ByVal Ctrl As Office.CommandBarComboBox) Handles OfCmbBarCompany.Change
        SetButtonState()
        OfButBarTrackView.Caption = "Trackview for '" & OfCmbBarCompany.Text & "'"
    End Sub

    ''' <summary>
    ''' Refills the company box from the company table in name order. Fields(1) is the name column,
    ''' because comp_id is selected first. The row count bounds the loop, with MoveNext after each
    ''' name.
    ''' </summary>
    Friend Shared Sub FillCompanies()
        Dim CRecordset As DAO.Recordset
        Dim CString As String
        Dim counter As Integer

        OfCmbBarCompany.Clear()
        CRecordset = IfDb.OpenRecordset("SELECT comp_id, name FROM company ORDER BY name")
        For counter = 0 To RecordCount(CRecordset) - 1
            CString = CStr(CRecordset.Fields(1).Value)
            OfCmbBarCompany.AddItem(CString)
            CRecordset.MoveNext()
        Next counter
        CRecordset.Close()

    End Sub

    ''' <summary>
    ''' Sorts the opened item by type and folder, gives tracked items a free slot and a wrapper
    ''' object, and finally watches this inspector. Each early Exit Sub (no command bars, the
    ''' copiedItem skip, no free slot) leaves OlInspector unchanged.
    ''' </summary>
    Friend Shared Sub OlInspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles OlInspectors.NewInspector
        Dim StrInsType As String
        Dim inspectorItemNew As Boolean
        Dim TmpContactItem As Outlook.ContactItemClass
        Dim TmpAppointmentItem As Outlook.AppointmentItem
        Dim TmpMailItem As Outlook.MailItem
        Dim TmpTaskItem As Outlook.TaskItem
        Dim TmpSafeTaskItem As SafeTaskItem
        Dim TmpParentFolder As Outlook.MAPIFolder
        Dim trackNumber As Integer

        ' The folder fields are refreshed first so the comparisons below use the current settings.
        ' The result is ignored, so with incomplete settings the previous folders stay in use.
        SettingsRefresh()

        If Inspector.CommandBars Is Nothing Then Exit Sub

        StrInsType = TypeName(Inspector.CurrentItem)

        ' TypeName gives the interop class name, such as "ContactItemClass"; removing its last 5
        ' characters yields "ContactItem" for the Select Case.
        If StrInsType.EndsWith("Class") Then
            StrInsType = StrInsType.Remove(StrInsType.Length - 5, 5)
        End If

        Select Case StrInsType

            Case "ContactItem"
                TmpContactItem = CType(Inspector.CurrentItem, Outlook.ContactItemClass)
                ' inspectorItemNew is true when CreationTime equals the placeholder date Outlook
                ' reports for an item that has never been saved.
                inspectorItemNew = (TmpContactItem.CreationTime = #1/1/4501#) 'Filters out single clicked items
                ' The copiedItem flag makes this one contact window skip tracking and then resets
                ' itself, so only the next contact inspector is affected.
                If copiedItem Then
                    copiedItem = False
                    Exit Sub
                End If
                TmpParentFolder = CType(TmpContactItem.Parent, Outlook.MAPIFolder)
                ' Only contacts in the configured contacts folder get a slot, and their
                ' clsContactEdit wrapper is stored under that slot number.
                If equalFolders(TmpParentFolder, OlContactsFolder) Then
                    If contactIndices.Count > 0 Then
                        trackNumber = CInt(contactIndices(1))
                        contactIndices.Remove(1)
                    Else
                        Exit Sub
                    End If
                    openContacts(trackNumber) = New clsContactEdit(Inspector, trackNumber, inspectorItemNew)
                End If

            Case "MailItem"
                ' Mail edited in Word only shows the optional warning and is not tracked here.
                If Inspector.IsWordMail Then
                    If showWordWarning Then wordForm.ShowDialog()
                Else

                    TmpMailItem = CType(Inspector.CurrentItem, Outlook.MailItem)
                    inspectorItemNew = (TmpMailItem.CreationTime = #1/1/4501#) 'Filters out single clicked items
                    ' A mail is tracked when the explorer shows the configured inbox or sent
                    ' folder, or when it is unsaved and its parent is the profile's default Inbox.
                    If equalFolders(OlExpl.CurrentFolder, OlInboxFolder) Or equalFolders(OlExpl.CurrentFolder, OlSentFolder) Or (equalFolders(CType(TmpMailItem.Parent, Outlook.MAPIFolder), OlNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)) And inspectorItemNew) Then
                        If itemTrackIndices.Count > 0 Then
                            trackNumber = CInt(itemTrackIndices(1))
                            itemTrackIndices.Remove(1)
                        Else
                            Exit Sub
                        End If
                        openTrackItems(trackNumber) = New clsEmailTrack(Inspector, trackNumber, inspectorItemNew)
                        If TmpMailItem.Saved = False Then
                            TmpMailItem.Save()
                        End If
                    End If
                End If

            Case "AppointmentItem"
                TmpAppointmentItem = CType(Inspector.CurrentItem, Outlook.AppointmentItem)
                inspectorItemNew = (TmpAppointmentItem.CreationTime = #1/1/4501#)
                ' Items in the configured calendar get a slot and are saved each time they open.
                ' Items in the public calendar only show the optional warning and are kept in
                ' OlPublicAppItem, so that closing them discards changes.
                If equalFolders(CType(TmpAppointmentItem.Parent, Outlook.MAPIFolder), OlCalendarFolder) Then
                    If itemTrackIndices.Count > 0 Then
                        trackNumber = CInt(itemTrackIndices(1))
                        itemTrackIndices.Remove(1)
                    Else
                        Exit Sub
                    End If
                    openTrackItems(trackNumber) = New clsAppTrack(Inspector, trackNumber, inspectorItemNew)
                    TmpAppointmentItem.Save()
                ElseIf equalFolders(CType(TmpAppointmentItem.Parent, Outlook.MAPIFolder), OlPublicCalendarFolder) Then
                    If showPublicWarning Then warningForm.ShowDialog()
                    OlPublicAppItem = CType(TmpAppointmentItem, Outlook.AppointmentItemClass)
                End If


            Case "TaskItem"
                TmpTaskItem = CType(Inspector.CurrentItem, Outlook.TaskItem)
                inspectorItemNew = (TmpTaskItem.CreationTime = #1/1/4501#)
                ' A task in the configured task folder is tracked only when its Owner, read
                ' through Redemption's SafeTaskItem, equals the Name of safeCurrentUser.
                If equalFolders(CType(TmpTaskItem.Parent, Outlook.MAPIFolder), OlTaskFolder) Then
                    TmpSafeTaskItem = New SafeTaskItemClass
                    TmpSafeTaskItem.Item = Inspector.CurrentItem
                    If TmpSafeTaskItem.Owner = safeCurrentUser.Name Then
                        If itemTrackIndices.Count > 0 Then
                            trackNumber = CInt(itemTrackIndices(1))
                            itemTrackIndices.Remove(1)
                        Else
                            Exit Sub
                        End If
                        openTrackItems(trackNumber) = New clsTaskTrack(Inspector, trackNumber, inspectorItemNew)
                        If TmpTaskItem.Saved = False Then
                            TmpTaskItem.Save()
                        End If
                    End If
                ElseIf equalFolders(CType(TmpTaskItem.Parent, Outlook.MAPIFolder), OlPublicTaskFolder) Then
                    If showPublicWarning Then warningForm.ShowDialog()
                    OlPublicTaskItem = CType(TmpTaskItem, Outlook.TaskItemClass)
                End If


        End Select
        ' Rebinding OlInspector here means its Close handler follows the most recently opened
        ' window.
        OlInspector = CType(Inspector, Outlook.InspectorClass)
    End Sub

    ''' <summary>
    ''' The Trackview form created in Connect is reused: it is initialised with an empty string,
    ''' shown, and raised above other windows.
    ''' </summary>
    Private Shared Sub OfButBarTrackView_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles OfButBarTrackView.Click
        TrackView.Init("")
        TrackView.Show()
        TrackView.BringToFront()
    End Sub

End Class
