' Stand-in for Outlook, the host program, which is not to be had here: plain classes named as the
' parts name them, with the members they call. Its stores (a personal mailbox and the public
' folders) persist as XML files in the folder that the OUTLOOK_STORES setting (an environment
' variable; ~/.outlook-stores when unset) names, so IDs saved in one run resolve in the next.
' Folder events (ItemAdd, ItemChange, ItemRemove) are raised once the operation that caused them
' is done, and not while another such event is being handled, as Outlook raises them.
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Outlook

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderTasks = 13
    End Enum

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
    End Enum

    Public Enum OlInspectorClose
        olSave = 0
        olDiscard = 1
        olPromptForSave = 2
    End Enum

    Public Enum OlObjectClass
        olContact = 40
    End Enum

    Public Class _Application
        Private m_session As [NameSpace]
        Private m_inspectors As New Inspectors
        Friend m_explorers As New List(Of Explorer)
        Friend m_activeInspector As Inspector

        Public Sub New()
            m_session = New [NameSpace](Me)
        End Sub

        ''' <summary>The user's choice of Word as the mail editor: mail windows open as Word mail.</summary>
        Public Property WordMail As Boolean

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            ' Type is ignored, so any string gives the session, whereas Outlook supports only
            ' "MAPI".
            Return m_session
        End Function

        Public ReadOnly Property ActiveExplorer() As Explorer
            Get
                Return m_explorers.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property ActiveInspector() As Inspector
            Get
                If m_inspectors.m_list.Contains(m_activeInspector) Then Return m_activeInspector
                Return m_inspectors.m_list.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property Inspectors() As Inspectors
            Get
                Return m_inspectors
            End Get
        End Property

        Public ReadOnly Property COMAddIns() As Microsoft.Office.Core.COMAddIns
            Get
                ' A new, empty collection on each call, indexed from 0 as a List is, whereas
                ' Outlook's COMAddIns lists the loaded add-ins and counts from 1.
                Return New Microsoft.Office.Core.COMAddIns
            End Get
        End Property

        ''' <summary>A new, unsaved item in the default folder of its kind (a mail in the Inbox).</summary>
        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Dim kinds() As OlDefaultFolders = {OlDefaultFolders.olFolderInbox, OlDefaultFolders.olFolderCalendar, OlDefaultFolders.olFolderContacts, OlDefaultFolders.olFolderTasks}
            ' A mail made here and saved without being sent lands in the Inbox, whereas Outlook
            ' saves a new mail in Drafts.
            Return m_session.GetDefaultFolder(kinds(ItemType)).Items.Add()
        End Function
    End Class

    Public Class Application
        Inherits _Application
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class [NameSpace]
        Friend m_app As _Application
        Private m_dir As String
        Private m_stores As New List(Of MAPIFolder)
        Private m_events As New Queue(Of Action)
        Private m_raising As Boolean

        Friend Sub New(ByVal app As _Application)
            m_app = app
            m_dir = Environment.GetEnvironmentVariable("OUTLOOK_STORES")
            If String.IsNullOrEmpty(m_dir) Then m_dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".outlook-stores")
            IO.Directory.CreateDirectory(m_dir)
            For Each file As String In IO.Directory.GetFiles(m_dir, "*.xml").OrderBy(Function(f) IO.File.GetCreationTimeUtc(f)).ThenBy(Function(f) f)
                m_stores.Add(MAPIFolder.Load(Me, XElement.Load(file)))
            Next
            If m_stores.Count = 0 Then
                Dim mailbox As New MAPIFolder(Me, Nothing, "Personal Folders", OlItemType.olMailItem, 0)
                For Each kind As OlDefaultFolders In {OlDefaultFolders.olFolderInbox, OlDefaultFolders.olFolderSentMail, OlDefaultFolders.olFolderCalendar, OlDefaultFolders.olFolderContacts, OlDefaultFolders.olFolderTasks}
                    mailbox.m_folders.Add(New MAPIFolder(Me, mailbox, {"", "", "", "", "", "Sent Items", "Inbox", "", "", "Calendar", "Contacts", "", "", "Tasks"}(kind), MAPIFolder.ItemTypeOf(kind), kind))
                Next
                Dim publicStore As New MAPIFolder(Me, Nothing, "Public Folders", OlItemType.olMailItem, 0)
                publicStore.m_folders.Add(New MAPIFolder(Me, publicStore, "All Public Folders", OlItemType.olMailItem, 0))
                m_stores.Add(mailbox)
                m_stores.Add(publicStore)
                Changed()
            End If
        End Sub

        ''' <summary>Every store is written back, then the folder events waiting are raised.</summary>
        Friend Sub Changed()
            For Each store As MAPIFolder In m_stores
                store.ToXml().Save(IO.Path.Combine(m_dir, store.StoreID & ".xml"))
            Next
            If m_raising Then Return
            m_raising = True
            Try
                While m_events.Count > 0
                    m_events.Dequeue()()
                End While
            Finally
                m_raising = False
            End Try
        End Sub

        Friend Sub Post(ByVal raise As Action)
            m_events.Enqueue(raise)
        End Sub

        Private Iterator Function AllFolders() As IEnumerable(Of MAPIFolder)
            For Each store As MAPIFolder In m_stores
                For Each f As MAPIFolder In store.Tree()
                    Yield f
                Next
            Next
        End Function

        Public ReadOnly Property Folders() As Folders
            Get
                Return New Folders(Nothing, m_stores)
            End Get
        End Property

        Public Function GetDefaultFolder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
            ' Only the five kinds made in the constructor exist here, so any other kind (Drafts,
            ' Outbox and the like) throws InvalidOperationException from First, where Outlook
            ' returns that folder.
            Return m_stores(0).Tree().First(Function(f) f.m_default = FolderType)
        End Function

        Public Function GetFolderFromID(ByVal EntryIDFolder As String, Optional ByVal EntryIDStore As Object = Nothing) As MAPIFolder
            Dim found As MAPIFolder = AllFolders().FirstOrDefault(Function(f) f.EntryID = EntryIDFolder AndAlso (EntryIDStore Is Nothing OrElse f.StoreID = CStr(EntryIDStore)))
            If found Is Nothing Then Throw New COMException("The operation failed. An object could not be found.")
            Return found
        End Function

        Public Function GetItemFromID(ByVal EntryIDItem As String, Optional ByVal EntryIDStore As Object = Nothing) As Object
            For Each f As MAPIFolder In AllFolders()
                For Each item As OutlookItem In f.m_items
                    If item.EntryID = EntryIDItem AndAlso (EntryIDStore Is Nothing OrElse f.StoreID = CStr(EntryIDStore)) Then Return item
                Next
            Next
            Throw New COMException("The operation failed. An object could not be found.")
        End Function

        ''' <summary>A dialog listing every folder of every store; Nothing on Cancel.</summary>
        Public Function PickFolder() As MAPIFolder
            Dim folders As List(Of MAPIFolder) = AllFolders().ToList()
            Using dialog As New Form With {.Text = "Select Folder", .Width = 320, .Height = 360, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen}
                Dim list As New ListBox With {.Left = 8, .Top = 8, .Width = 290, .Height = 270}
                list.Items.AddRange(folders.Select(Function(f) CObj(f.FullName)).ToArray())
                Dim ok As New Button With {.Text = "OK", .Left = 140, .Top = 290, .DialogResult = DialogResult.OK}
                Dim cancel As New Button With {.Text = "Cancel", .Left = 222, .Top = 290, .DialogResult = DialogResult.Cancel}
                dialog.Controls.AddRange(New Control() {list, ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                If dialog.ShowDialog() <> DialogResult.OK OrElse list.SelectedIndex < 0 Then Return Nothing
                Return folders(list.SelectedIndex)
            End Using
        End Function
    End Class

    Public Class MAPIFolder
        Friend m_session As [NameSpace]
        Friend m_parent As MAPIFolder
        Friend m_default As OlDefaultFolders
        Friend m_folders As New List(Of MAPIFolder)
        Friend m_items As New List(Of OutlookItem)
        Private m_itemsEvents As Items
        Private m_id As String = NewID()
        Private m_type As OlItemType
        Private m_name As String

        Friend Sub New(ByVal session As [NameSpace], ByVal parent As MAPIFolder, ByVal name As String, ByVal type As OlItemType, ByVal defaultKind As OlDefaultFolders)
            m_session = session
            m_parent = parent
            m_name = name
            m_type = type
            m_default = defaultKind
            m_itemsEvents = New Items(Me)
        End Sub

        Friend Shared Function NewID() As String
            Return Guid.NewGuid().ToString("N").ToUpperInvariant()
        End Function

        Friend Shared Function ItemTypeOf(ByVal kind As OlDefaultFolders) As OlItemType
            Select Case kind
                Case OlDefaultFolders.olFolderCalendar : Return OlItemType.olAppointmentItem
                Case OlDefaultFolders.olFolderContacts : Return OlItemType.olContactItem
                Case OlDefaultFolders.olFolderTasks : Return OlItemType.olTaskItem
                Case Else : Return OlItemType.olMailItem
            End Select
        End Function

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property EntryID() As String
            Get
                Return m_id
            End Get
        End Property

        Public ReadOnly Property StoreID() As String
            Get
                If m_parent Is Nothing Then Return m_id
                Return m_parent.StoreID
            End Get
        End Property

        Public ReadOnly Property DefaultItemType() As OlItemType
            Get
                Return m_type
            End Get
        End Property

        Public ReadOnly Property Folders() As Folders
            Get
                Return New Folders(Me, m_folders)
            End Get
        End Property

        Public ReadOnly Property Items() As Items
            Get
                Return m_itemsEvents
            End Get
        End Property

        ''' <summary>A new explorer window on this folder; Display shows it.</summary>
        Public Function GetExplorer() As Explorer
            Return New ExplorerClass(m_session.m_app, Me)
        End Function

        Friend ReadOnly Property FullName() As String
            Get
                If m_parent Is Nothing Then Return m_name
                Return m_parent.FullName & "\" & m_name
            End Get
        End Property

        Friend Iterator Function Tree() As IEnumerable(Of MAPIFolder)
            Yield Me
            For Each child As MAPIFolder In m_folders
                For Each f As MAPIFolder In child.Tree()
                    Yield f
                Next
            Next
        End Function

        Friend Function ToXml() As XElement
            Return New XElement("folder", New XAttribute("id", m_id), New XAttribute("name", m_name), New XAttribute("type", CInt(m_type)), New XAttribute("default", CInt(m_default)),
                                m_items.Select(Function(i) i.ToXml()), m_folders.Select(Function(f) f.ToXml()))
        End Function

        Friend Shared Function Load(ByVal session As [NameSpace], ByVal xml As XElement, Optional ByVal parent As MAPIFolder = Nothing) As MAPIFolder
            Dim folder As New MAPIFolder(session, parent, xml.@name, CType(CInt(xml.@type), OlItemType), CType(CInt(xml.@default), OlDefaultFolders))
            folder.m_id = xml.@id
            For Each item As XElement In xml.Elements("item")
                folder.m_items.Add(OutlookItem.Load(folder, item))
            Next
            For Each child As XElement In xml.Elements("folder")
                folder.m_folders.Add(Load(session, child, folder))
            Next
            Return folder
        End Function
    End Class

    ''' <summary>A folder's subfolders, or the session's stores.</summary>
    Public Class Folders
        Private m_folder As MAPIFolder
        Private m_list As List(Of MAPIFolder)

        Friend Sub New(ByVal folder As MAPIFolder, ByVal list As List(Of MAPIFolder))
            m_folder = folder
            m_list = list
        End Sub

        ''' <summary>By position, counting from 1, or by name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As MAPIFolder
            Get
                ' A name that no folder has throws InvalidOperationException from First here;
                ' Outlook raises a COM error saying the object could not be found.
                If TypeOf Index Is String Then Return m_list.First(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return m_list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Type is the default folder whose kind of items the new folder holds.</summary>
        Public Function Add(ByVal Name As String, Optional ByVal Type As Object = Nothing) As MAPIFolder
            If m_folder.m_folders.Any(Function(f) String.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase)) Then
                Throw New COMException("Cannot create the folder. A folder with the name '" & Name & "' already exists.")
            End If
            Dim itemType As OlItemType = m_folder.DefaultItemType
            If Type IsNot Nothing Then itemType = MAPIFolder.ItemTypeOf(CType(Type, OlDefaultFolders))
            Dim folder As New MAPIFolder(m_folder.m_session, m_folder, Name, itemType, 0)
            m_folder.m_folders.Add(folder)
            m_folder.m_session.Changed()
            Return folder
        End Function
    End Class

    Public Class Items
        Private m_folder As MAPIFolder

        Public Event ItemAdd(ByVal Item As Object)
        Public Event ItemChange(ByVal Item As Object)
        Public Event ItemRemove()

        Friend Sub New(ByVal folder As MAPIFolder)
            m_folder = folder
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_folder.m_items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return m_folder.m_items(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new, unsaved item of the folder's kind.</summary>
        Public Function Add(Optional ByVal Type As Object = Nothing) As Object
            ' Type is ignored: the folder's kind picks the class, where Outlook takes an item type
            ' or message class and makes that.
            Dim classes() As System.Type = {GetType(MailItemClass), GetType(AppointmentItemClass), GetType(ContactItemClass), GetType(TaskItemClass)}
            Dim created As OutlookItem = CType(Activator.CreateInstance(classes(m_folder.DefaultItemType)), OutlookItem)
            created.m_parent = m_folder
            Return created
        End Function

        Friend Sub Added(ByVal item As OutlookItem)
            m_folder.m_session.Post(Sub()
                                        If item.m_parent Is m_folder Then RaiseEvent ItemAdd(item)
                                    End Sub)
        End Sub

        Friend Sub Changed(ByVal item As OutlookItem)
            m_folder.m_session.Post(Sub()
                                        If item.m_parent Is m_folder Then RaiseEvent ItemChange(item)
                                    End Sub)
        End Sub

        Friend Sub Removed()
            m_folder.m_session.Post(Sub() RaiseEvent ItemRemove())
        End Sub
    End Class

    ''' <summary>What every kind of item shares: its folder, saving, copying, moving and its window.</summary>
    Public MustInherit Class OutlookItem
        Friend m_parent As MAPIFolder
        Friend m_id As String = ""
        Friend m_created As Date = #1/1/4501#
        Private m_savedValues As Dictionary(Of String, Object)
        Private m_closing As Boolean
        Private m_links As New Links(Me)

        Public Event Open(ByRef Cancel As Boolean)
        Public Event ItemEvents_Event_Close(ByRef Cancel As Boolean)

        Public Property Subject As String = ""
        Public Property Mileage As String = ""

        Public ReadOnly Property EntryID() As String
            Get
                Return m_id
            End Get
        End Property

        Public ReadOnly Property Parent() As Object
            Get
                Return m_parent
            End Get
        End Property

        ''' <summary>#1/1/4501#, Outlook's "none", until the item is first saved.</summary>
        Public ReadOnly Property CreationTime() As Date
            Get
                Return m_created
            End Get
        End Property

        Public ReadOnly Property Saved() As Boolean
            Get
                If m_savedValues Is Nothing Then Return False
                Dim now As Dictionary(Of String, Object) = Values()
                Return m_savedValues.All(Function(v) Object.Equals(now(v.Key), v.Value))
            End Get
        End Property

        Public ReadOnly Property Links() As Links
            Get
                Return m_links
            End Get
        End Property

        Friend ReadOnly Property Session() As [NameSpace]
            Get
                Return m_parent.m_session
            End Get
        End Property

        ''' <summary>The public properties that can be set, with the links: what is saved and compared.</summary>
        Friend Overridable Function Values() As Dictionary(Of String, Object)
            Dim result As New Dictionary(Of String, Object)
            For Each p As Reflection.PropertyInfo In Me.GetType().GetProperties()
                If p.GetSetMethod() IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then result(p.Name) = p.GetValue(Me, Nothing)
            Next
            result("Links") = String.Join(";", m_links.m_ids)
            Return result
        End Function

        Friend Overridable Sub Restore(ByVal values As Dictionary(Of String, Object))
            For Each v As KeyValuePair(Of String, Object) In values
                If v.Key = "Links" Then
                    m_links.m_ids = CStr(v.Value).Split({";"c}, StringSplitOptions.RemoveEmptyEntries).ToList()
                ElseIf Me.GetType().GetProperty(v.Key).GetSetMethod() IsNot Nothing Then
                    Me.GetType().GetProperty(v.Key).SetValue(Me, v.Value, Nothing)
                End If
            Next
        End Sub

        ''' <summary>A first save puts the item in its folder (ItemAdd); a later one with changes raises ItemChange.</summary>
        Public Sub Save()
            If m_savedValues Is Nothing Then
                m_created = Now
                m_id = MAPIFolder.NewID()
                m_parent.m_items.Add(Me)
                m_parent.Items.Added(Me)
            ElseIf Saved Then
                Return
            Else
                m_parent.Items.Changed(Me)
            End If
            m_savedValues = Values()
            Session.Changed()
        End Sub

        ''' <summary>A saved copy in the same folder.</summary>
        Public Function Copy() As Object
            Dim twin As OutlookItem = CType(Activator.CreateInstance(Me.GetType()), OutlookItem)
            twin.m_parent = m_parent
            twin.Restore(Values())
            twin.Save()
            Return twin
        End Function

        ''' <summary>The item itself, now in the other folder under a new EntryID.</summary>
        Public Function Move(ByVal DestFldr As MAPIFolder) As Object
            If m_savedValues Is Nothing Then Save()
            m_parent.m_items.Remove(Me)
            m_parent.Items.Removed()
            m_parent = DestFldr
            m_id = MAPIFolder.NewID()
            m_parent.m_items.Add(Me)
            m_parent.Items.Added(Me)
            m_savedValues = Values()
            Session.Changed()
            Return Me
        End Function

        Public Sub Delete()
            ' The item is removed outright here; Outlook moves it to Deleted Items unless it is
            ' already there.
            If m_parent.m_items.Remove(Me) Then m_parent.Items.Removed()
            Session.Changed()
        End Sub

        ''' <summary>Opens the item in a new window: NewInspector, then Open (which may cancel it), then Activate.</summary>
        Public Sub Display(Optional ByVal Modal As Object = Nothing)
            ' Modal is ignored here; Outlook shows the window modally when Modal is True.
            Dim app As _Application = Session.m_app
            Dim window As New InspectorClass(app, Me)
            app.Inspectors.Opened(window)
            Dim cancel As Boolean = False
            RaiseEvent Open(cancel)
            If cancel Then
                app.Inspectors.m_list.Remove(window)
            Else
                window.Activate()
            End If
        End Sub

        ''' <summary>
        ''' Raises Close (which may cancel it), saves or discards the changes, then closes the item's
        ''' windows. A Close called while the item is closing only saves or discards.
        ''' </summary>
        Public Sub Close(ByVal SaveMode As OlInspectorClose)
            If Not m_closing Then
                m_closing = True
                Try
                    Dim cancel As Boolean = False
                    RaiseEvent ItemEvents_Event_Close(cancel)
                    If cancel Then Return
                Finally
                    m_closing = False
                End Try
            End If
            If SaveMode = OlInspectorClose.olSave Then
                Save()
            ElseIf m_savedValues IsNot Nothing Then
                Restore(m_savedValues)
            End If
            If m_closing Then Return
            Dim app As _Application = Session.m_app
            For Each window As Inspector In app.Inspectors.m_list.Where(Function(i) i.CurrentItem Is Me).ToList()
                window.Closed()
            Next
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("item", New XAttribute("class", Me.GetType().Name), New XAttribute("id", m_id), New XAttribute("created", m_created.ToString("o")),
                                Values().Select(Function(v) New XElement("value", New XAttribute("name", v.Key), New XAttribute("type", v.Value.GetType().FullName), Convert.ToString(v.Value, Globalization.CultureInfo.InvariantCulture))))
        End Function

        Friend Shared Function Load(ByVal folder As MAPIFolder, ByVal xml As XElement) As OutlookItem
            Dim item As OutlookItem = CType(Activator.CreateInstance(System.Type.GetType("Outlook." & xml.@class)), OutlookItem)
            item.m_parent = folder
            item.m_id = xml.@id
            item.m_created = Date.Parse(xml.@created, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind)
            Dim values As New Dictionary(Of String, Object)
            For Each v As XElement In xml.Elements("value")
                Dim type As System.Type = System.Type.GetType(v.@type)
                values(v.@name) = If(type.IsEnum, [Enum].Parse(type, v.Value), Convert.ChangeType(v.Value, type, Globalization.CultureInfo.InvariantCulture))
            Next
            item.Restore(values)
            item.m_savedValues = item.Values()
            Return item
        End Function
    End Class

    Public Class MailItem
        Inherits OutlookItem
        Private m_recipients As New Recipients

        Public Property SenderName As String = ""
        Public Property SentOn As Date = #1/1/4501#
        Public Property ReceivedTime As Date = #1/1/4501#

        Public ReadOnly Property Recipients() As Recipients
            Get
                Return m_recipients
            End Get
        End Property

        Friend Overrides Function Values() As Dictionary(Of String, Object)
            Dim result As Dictionary(Of String, Object) = MyBase.Values()
            result("Recipients") = String.Join(";", m_recipients.m_names)
            Return result
        End Function

        Friend Overrides Sub Restore(ByVal values As Dictionary(Of String, Object))
            MyBase.Restore(values)
            If values.ContainsKey("Recipients") Then m_recipients.m_names = CStr(values("Recipients")).Split({";"c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Sub

        ''' <summary>The mail goes into the default Sent Items, sent by the user now.</summary>
        Public Sub Send()
            ' No recipient is needed here, whereas Outlook raises an error on sending a mail
            ' without one; SenderName takes the user's login name rather than the display name
            ' Outlook gives.
            Dim time As Date = Now
            SenderName = Environment.UserName
            SentOn = time.AddTicks(-(time.Ticks Mod TimeSpan.TicksPerSecond))
            Move(Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail))
        End Sub
    End Class

    Public Class MailItemClass
        Inherits MailItem
    End Class

    Public Class AppointmentItem
        Inherits OutlookItem
        Public Property Start As Date = Now.Date.AddHours(9)
        Public Property [End] As Date = Now.Date.AddHours(10)
        Public Property Organizer As String = Environment.UserName
    End Class

    Public Class AppointmentItemClass
        Inherits AppointmentItem
    End Class

    Public Class TaskItem
        Inherits OutlookItem
        Public Property StartDate As Date = #1/1/4501#
        Public Property DueDate As Date = #1/1/4501#
        Public Property Owner As String = Environment.UserName
    End Class

    Public Class TaskItemClass
        Inherits TaskItem
    End Class

    Public Class ContactItem
        Inherits OutlookItem
        Public ReadOnly Property [Class] As OlObjectClass = OlObjectClass.olContact
        Public Property FullName As String = ""
        Public Property CompanyName As String = ""
        Public Property Email1Address As String = ""
        Public Property Email1AddressType As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property Business2TelephoneNumber As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property BusinessHomePage As String = ""
        ''' <summary>
        ''' BusinessAddress is a separate string here, where Outlook builds it from the street,
        ''' city, state, postal code and country fields and splits a new value into them.
        ''' </summary>
        Public Property BusinessAddress As String = ""
        Public Property BusinessAddressStreet As String = ""
        Public Property BusinessAddressCity As String = ""
        Public Property BusinessAddressState As String = ""
        Public Property BusinessAddressPostalCode As String = ""
        Public Property BusinessAddressPostOfficeBox As String = ""
        Public Property BusinessAddressCountry As String = ""
    End Class

    Public Class ContactItemClass
        Inherits ContactItem
    End Class

    Public Class Link
        Private m_item As Object

        Friend Sub New(ByVal item As Object)
            m_item = item
        End Sub

        Public ReadOnly Property Item() As Object
            Get
                Return m_item
            End Get
        End Property
    End Class

    ''' <summary>The contacts an item is linked to, kept by EntryID.</summary>
    Public Class Links
        Private m_owner As OutlookItem
        Friend m_ids As New List(Of String)

        Friend Sub New(ByVal owner As OutlookItem)
            m_owner = owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_ids.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Link
            Get
                Return New Link(m_owner.Session.GetItemFromID(m_ids(CInt(Index) - 1)))
            End Get
        End Property

        ''' <summary>Takes a contact, or a Redemption wrapper of one.</summary>
        Public Function Add(ByVal Item As Object) As Link
            If TypeOf Item Is Redemption.SafeItem Then Item = CType(Item, Redemption.SafeItem).Item
            m_ids.Add(CType(Item, OutlookItem).EntryID)
            Return New Link(Item)
        End Function
    End Class

    Public Class Recipient
        Private m_name As String

        Friend Sub New(ByVal name As String)
            m_name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public Property Resolved As Boolean

        Public Function Resolve(Optional ByVal ShowDialog As Boolean = False) As Boolean
            ' Every recipient resolves here; Outlook checks the name against the address book and
            ' returns False when it cannot resolve it.
            Resolved = True
            Return True
        End Function
    End Class

    ''' <summary>A mail's recipients; Item counts from 1, as Outlook's collections do.</summary>
    Public Class Recipients
        Friend m_names As New List(Of String)
        Private m_items As New Dictionary(Of String, Recipient)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_names.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Recipient
            Get
                Dim name As String = m_names(CInt(Index) - 1)
                If Not m_items.ContainsKey(name) Then m_items(name) = New Recipient(name)
                Return m_items(name)
            End Get
        End Property

        Public Function Add(ByVal Name As String) As Recipient
            m_names.Add(Name)
            Return Item(m_names.Count)
        End Function
    End Class

    Public Class Explorer
        Private m_app As _Application
        Private m_folder As MAPIFolder
        Private m_bars As New Microsoft.Office.Core.CommandBars
        Private m_selection As New Selection

        Public Event SelectionChange()
        Public Event BeforeFolderSwitch(ByVal NewFolder As Object, ByRef Cancel As Boolean)
        Public Event FolderSwitch()
        Public Event ExplorerEvents_Event_Close()

        ''' <summary>Outlook's menu bar: File, Edit, View, Go, Tools, Actions and Help, with Outlook's own help.</summary>
        Friend Sub New(ByVal app As _Application, ByVal folder As MAPIFolder)
            m_app = app
            m_folder = folder
            Dim menu As Microsoft.Office.Core.CommandBar = m_bars.Add("Menu Bar")
            For Each caption As String In {"&File", "&Edit", "&View", "&Go", "&Tools", "&Actions", "&Help"}
                menu.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlPopup).Caption = caption
            Next
            Dim help As Microsoft.Office.Core.CommandBarButton = CType(CType(menu.Controls("&Help"), Microsoft.Office.Core.CommandBarPopup).Controls.Add(), Microsoft.Office.Core.CommandBarButton)
            help.Caption = "Microsoft Outlook &Help"
            help.Picture = New Bitmap(16, 16)
        End Sub

        Public ReadOnly Property CommandBars() As Microsoft.Office.Core.CommandBars
            Get
                Return m_bars
            End Get
        End Property

        Public ReadOnly Property Selection() As Selection
            Get
                Return m_selection
            End Get
        End Property

        ''' <summary>Switching folders raises BeforeFolderSwitch (which may cancel it) and FolderSwitch.</summary>
        Public Property CurrentFolder() As MAPIFolder
            Get
                Return m_folder
            End Get
            Set(ByVal value As MAPIFolder)
                Dim cancel As Boolean = False
                RaiseEvent BeforeFolderSwitch(value, cancel)
                If cancel Then Return
                m_folder = value
                m_selection.m_items.Clear()
                RaiseEvent FolderSwitch()
            End Set
        End Property

        Public Sub AddToSelection(ByVal Item As Object)
            m_selection.m_items.Add(Item)
            RaiseEvent SelectionChange()
        End Sub

        Public Sub ClearSelection()
            m_selection.m_items.Clear()
            RaiseEvent SelectionChange()
        End Sub

        Public Sub Display()
            m_app.m_explorers.Add(Me)
        End Sub

        Public Sub Close()
            m_app.m_explorers.Remove(Me)
            RaiseEvent ExplorerEvents_Event_Close()
        End Sub
    End Class

    Public Class ExplorerClass
        Inherits Explorer

        Friend Sub New(ByVal app As _Application, ByVal folder As MAPIFolder)
            MyBase.New(app, folder)
        End Sub
    End Class

    Public Class Selection
        Friend m_items As New List(Of Object)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return m_items(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Inspector
        Private m_app As _Application
        Private m_item As OutlookItem
        Private m_bars As New Microsoft.Office.Core.CommandBars

        Public Event InspectorEvents_Event_Close()
        Public Event InspectorEvents_Event_Activate()

        Friend Sub New(ByVal app As _Application, ByVal item As OutlookItem)
            m_app = app
            m_item = item
        End Sub

        Public ReadOnly Property CurrentItem() As Object
            Get
                Return m_item
            End Get
        End Property

        Public ReadOnly Property CommandBars() As Microsoft.Office.Core.CommandBars
            Get
                Return m_bars
            End Get
        End Property

        Public ReadOnly Property IsWordMail() As Boolean
            Get
                Return m_app.WordMail AndAlso TypeOf m_item Is MailItem
            End Get
        End Property

        Public Sub Activate()
            m_app.m_activeInspector = Me
            RaiseEvent InspectorEvents_Event_Activate()
        End Sub

        Public Sub Close(ByVal SaveMode As OlInspectorClose)
            m_item.Close(SaveMode)
        End Sub

        ''' <summary>Close is raised while the window is still counted among the inspectors.</summary>
        Friend Sub Closed()
            RaiseEvent InspectorEvents_Event_Close()
            m_app.Inspectors.m_list.Remove(Me)
        End Sub
    End Class

    Public Class InspectorClass
        Inherits Inspector

        Friend Sub New(ByVal app As _Application, ByVal item As OutlookItem)
            MyBase.New(app, item)
        End Sub
    End Class

    Public Class Inspectors
        Friend m_list As New List(Of Inspector)

        Public Event NewInspector(ByVal Inspector As Inspector)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Inspector
            Get
                Return m_list(CInt(Index) - 1)
            End Get
        End Property

        Friend Sub Opened(ByVal window As Inspector)
            m_list.Add(window)
            RaiseEvent NewInspector(window)
        End Sub
    End Class

End Namespace
