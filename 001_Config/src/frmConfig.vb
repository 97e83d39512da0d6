' Runs a setup form that prepares shared Outlook folders and a tracking database, using install
' flags read from the registry when the form loads. A non-server install hands off to
' frmConfigAddin and closes. A server install starts Outlook and keeps its MAPI namespace, which
' the Outlook browse button needs to pick the parent folder. OK then creates a folder with mail,
' calendar and task subfolders under the picked parent and records their store and entry IDs in
' the database's setupdata table. Finally it moves the database to the chosen directory and saves
' that path in the registry.
Imports System.IO

Public Class frmConfig

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmConfig)
    End Sub

    Dim m_IfKey As clsRegKey
    Dim m_addinInstall As Boolean
    Dim m_serverInstall As Boolean
    Dim m_managerInstall As Boolean


    Dim m_OlApp As Outlook.ApplicationClass
    Dim m_OlNamespace As Outlook.NameSpace
    Dim m_mapiFolder As Outlook.MAPIFolder

    Dim m_configAddinForm As Config.frmConfigAddin


    Private Sub frmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_IfKey = New clsRegKey("Software\SelriRo\RenlaVik")
        ' Each flag is true only when the stored value is exactly "true"; a missing value or key
        ' returns "" and so gives false.
        m_addinInstall = (m_IfKey.getString("AddinInstall", "") = "true")
        m_serverInstall = (m_IfKey.getString("ServerInstall", "") = "true")
        m_managerInstall = (m_IfKey.getString("ManagerInstall", "") = "true")

        'If we're installing the addin and manager then we can't create the IF folders because the users may not have permissions to
        'do so. So, do that stuff now, as admin
        If Not m_serverInstall Then
            ' Me.Close runs only after the modal dialog returns, so this form never shows its own
            ' controls for a non-server install.
            m_configAddinForm = New frmConfigAddin
            m_configAddinForm.ShowDialog(Me)
            Me.Close()
        Else
            ' A COM failure is swallowed on purpose so that m_OlApp stays Nothing and the check
            ' below reports it.
            Try
                m_OlApp = New Outlook.ApplicationClass
            Catch comEx As System.Runtime.InteropServices.COMException
            End Try
            If (m_OlApp Is Nothing) Then
                MsgBox("Could not create Outlook object. This configuration can only be run on a machine that has Outlook installed.", MsgBoxStyle.Critical, "Renlavik")
                Me.Close()
                Exit Sub
            End If
            ' cmdBrowseOutlook_Click calls PickFolder on this namespace, so it is only set on the
            ' server path.
            m_OlNamespace = m_OlApp.GetNamespace("MAPI")
        End If
    End Sub

    Private Sub cmdBrowseDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDatabase.Click
        Dim browser As BrowseForFolder
        browser = New BrowseForFolder
        browser.Description = "Please select your database directory"
        browser.Style = BrowseForFolder.Styles.RestrictToFilesystem
        ' Present the form modally
        If (browser.ShowDialog() = DialogResult.OK) Then
            txtDatabaseLoc.Text = browser.Path
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim dbEngine As DAO.DBEngine = New DAO.DBEngineClass
        ' Both text boxes must be filled before anything is created or moved; the Outlook box is
        ' filled only by a successful folder pick.
        If txtDatabaseLoc.Text.Length = 0 Then
            MsgBox("Please specify a database directory.", MsgBoxStyle.Exclamation, "Renlavik")
            Exit Sub
        ElseIf txtIfFolder.Text.Length = 0 Then
            MsgBox("Please specify an Outlook folder.", MsgBoxStyle.Exclamation, "Renlavik")
            Exit Sub
        End If

        'N.B. File should be copied to exe directory when built, if it isn't then copy it from the setups folder
        '   d:\cvsroot\Renlavik\OldRecurseAdjust\IF\setups\data\track2000.mdb
        Dim dbPath, newDbPath As String
        ' The Directory value is joined to the relative path as it stands, so it must end with a
        ' backslash. For example, "C:\App\" gives "C:\App\data\track2000.mdb".
        dbPath = m_IfKey.getString("Directory", "") & "data\track2000.mdb"

        Dim db As DAO.Database = dbEngine.OpenDatabase(dbPath)

        'Create folders in the public store
        Dim ifFolder As Outlook.MAPIFolder
        Dim pubMail As Outlook.MAPIFolder
        Dim pubCalendar As Outlook.MAPIFolder
        Dim pubTasks As Outlook.MAPIFolder
        Try
            ' m_mapiFolder is the parent folder picked in cmdBrowseOutlook_Click. On failure the
            ' database is closed before leaving so it is not held open.
            ifFolder = m_mapiFolder.Folders.Add("Renlavik3")
        Catch comEx As System.Runtime.InteropServices.COMException
            MsgBox("Could not create Renlavik folder. Error: " & comEx.Message & " Note: this configuration can only be done by someone with suitable Outlook folder creation proviliges.", MsgBoxStyle.Critical, "Renlavik")
            db.Close()
            Exit Sub
        End Try
        ' The default-folder constants make these an inbox-type, a calendar-type and a task-type
        ' folder.
        pubMail = ifFolder.Folders.Add("ifmail", Outlook.OlDefaultFolders.olFolderInbox)
        pubCalendar = ifFolder.Folders.Add("ifcalendar", Outlook.OlDefaultFolders.olFolderCalendar)
        pubTasks = ifFolder.Folders.Add("iftasks", Outlook.OlDefaultFolders.olFolderTasks)

        'Write setup data to database
        Dim sqlString As String
        ' Single quotes inside the IDs are doubled so they stay inside the SQL string literals.
        ' One row is written for each of the three folders.
        sqlString = "INSERT INTO setupdata (folder, storeid, entryid) VALUES ('ifmail', '" & Replace(pubMail.StoreID, "'", "''") & "', '" & Replace(pubMail.EntryID, "'", "''") & "')"
        db.Execute(sqlString)
        sqlString = "INSERT INTO setupdata (folder, storeid, entryid) VALUES ('ifcalendar', '" & Replace(pubCalendar.StoreID, "'", "''") & "', '" & Replace(pubCalendar.EntryID, "'", "''") & "')"
        db.Execute(sqlString)
        sqlString = "INSERT INTO setupdata (folder, storeid, entryid) VALUES ('iftasks', '" & Replace(pubTasks.StoreID, "'", "''") & "', '" & Replace(pubTasks.EntryID, "'", "''") & "')"
        db.Execute(sqlString)
        db.Close()

        'Write the settings to the registry
        If m_addinInstall Then
            ' Database first points at the source file; it is replaced at the end only after the
            ' move succeeds. If the move fails, the stored path still names the unmoved file.
            m_IfKey.saveString("Database", dbPath)
            m_IfKey.saveString("PublicMail", pubMail.EntryID)
            m_IfKey.saveString("PublicMailStore", pubMail.StoreID)
            m_IfKey.saveString("PublicCalendar", pubCalendar.EntryID)
            m_IfKey.saveString("PublicCalendarStore", pubCalendar.StoreID)
            m_IfKey.saveString("PublicTask", pubTasks.EntryID)
            m_IfKey.saveString("PublicTaskStore", pubTasks.StoreID)
        End If

        'Copy the database to the users choosen directory
        newDbPath = txtDatabaseLoc.Text
        ' A trailing backslash decides the join. "D:\Data\" and "D:\Data" both give
        ' "D:\Data\track2000.mdb". An empty path cannot reach here because of the check above.
        If newDbPath.Chars(newDbPath.Length - 1) = "\" Then
            newDbPath = newDbPath & "track2000.mdb"
        Else
            newDbPath = newDbPath & "\track2000.mdb"
        End If

        If File.Exists(newDbPath) Then
            If MsgBox("There is already an Renlavik database at this location, would you like to overwrite it? (All tracking information will be lost.)", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Renlavik") = MsgBoxResult.Yes Then
                Try
                    File.Delete(newDbPath)
                Catch myEx As Exception
                    MsgBox(myEx.Message, MsgBoxStyle.Critical, "Renlavik")
                    Exit Sub
                End Try
            Else
                ' Declining closes without moving the database. The folders and setupdata rows
                ' created above stay in place.
                Me.Close()
                Exit Sub
            End If

        End If

        Try
            ' This is a move, not a copy, so afterwards the file no longer exists at dbPath.
            File.Move(dbPath, newDbPath)
        Catch myEx As Exception
            MsgBox(myEx.Message, MsgBoxStyle.Critical, "Renlavik")
            Exit Sub
        End Try

        'Finally, store the new database path in the registry
        If m_addinInstall Or m_managerInstall Then
            ' Add-in and manager installs both record the moved location, replacing the earlier
            ' value written for add-in installs.
            m_IfKey.saveString("Database", newDbPath)
        End If

        'Finish
        Me.Close()

    End Sub

    Private Sub cmdBrowseOutlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseOutlook.Click
        ' PickFolder returns Nothing when the user cancels, and the folder picked before stays.
        Dim picked As Outlook.MAPIFolder = m_OlNamespace.PickFolder
        If picked Is Nothing Then Exit Sub
        m_mapiFolder = picked
        ' Filling this box is what satisfies the Outlook-folder check in cmdOk_Click.
        txtIfFolder.Text = m_mapiFolder.Name
    End Sub
End Class
