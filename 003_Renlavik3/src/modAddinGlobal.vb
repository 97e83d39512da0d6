' Holds the add-in's shared state and the routines that keep the DAO database IfDb in step with
' company changes. The shared state covers the Outlook folders, settings, icons and tracked-item
' slots. Adding, deleting, merging and renaming a company each run SQL against IfDb and then call
' clsAddin.FillCompanies, so the company list is reloaded after every change. Deleting or merging
' first deals with the rows in email, task, appointment, notitie and document that point at the
' company's comp_id, and only then removes the company row. IfDb must be open before any of these
' routines or the tracked* lookups run.
Imports DAO
Imports Redemption

Public Module modAddinGlobal

    'Folder variables
    Public OlInboxFolder As Outlook.MAPIFolder
    Public OlSentFolder As Outlook.MAPIFolder
    Public OlTaskFolder As Outlook.MAPIFolder
    Public OlCalendarFolder As Outlook.MAPIFolder
    Public OlContactsFolder As Outlook.MAPIFolder
    Public OlPublicMailFolder As Outlook.MAPIFolder
    Public OlPublicTaskFolder As Outlook.MAPIFolder
    Public OlPublicCalendarFolder As Outlook.MAPIFolder

    Public IfVersion As String
    Public IfKey As clsRegKey
    Public IfDb As Database 'Renlavik db
    Public copiedItem As Boolean
    Public showPublicWarning As Boolean
    Public showWordWarning As Boolean
    Public defaultForm As String         'Default Form
    Public dBLoc As String
    Public templatesLoc As String
    Public IfDir As String               'Renlavik directory

    Public IfIcon16Data As DataObject
    Public WordIcon16Data As DataObject
    Public HelpIcon16Data As DataObject
    Public OptionsIcon16Data As DataObject
    Public TrackIcon16Data As DataObject

    Public TrackView As frmTrackView

    ''' <summary>
    ''' VB array bounds are upper bounds, so this gives 16 slots, indices 0 to 15.
    ''' </summary>
    Public openTrackItems(MAXTRACKITEMS) As clsItemTrack
    Public Const MAXTRACKITEMS As Integer = 15
    Public Const MAXCONTACTS As Integer = 15

    Public contactIndices As Collection
    Public itemTrackIndices As Collection
    Public safeCurrentUser As Redemption.SafeCurrentUser

    Public Enum enmAppType
        atNew = 1
        atSaved = 2
    End Enum

    Public Enum enmTaskType
        ttNew = 1
        ttSaved = 2
    End Enum

    Public Enum enmMailType
        mtReceived
        mtNew
        mtSent
    End Enum

    Public Function addCompany(ByRef name As String) As Integer
        Dim s As Recordset

        ' dbString doubles any single quote in the name, so a name with an apostrophe stays inside
        ' the SQL string literal.
        IfDb.Execute("INSERT INTO company (name) VALUES ('" & dbString(name) & "')")

        ' @@Identity is read on the same database right after the insert, so it returns the
        ' autonumber just given to the new company row.
        s = IfDb.OpenRecordset("SELECT @@Identity")

        addCompany = s.Fields(0).Value

        'update comp list
        clsAddin.FillCompanies()
    End Function

    Public Sub deleteCompany(ByRef name As String)
        'Delete links
        'Get comp_id
        Dim s As Recordset

        ' More than one row can share a name, so this may return several comp_ids; deleteTracks
        ' clears the links for each of them.
        s = IfDb.OpenRecordset("SELECT comp_id FROM company WHERE name = '" & dbString(name) & "'")

        If RecordCount(s) > 0 Then
            deleteTracks(s)
        End If


        ' Removes every company row with this name, after their linked rows are gone.
        IfDb.Execute("DELETE FROM company WHERE name = '" & dbString(name) & "'")

        'update comp list
        clsAddin.FillCompanies()
    End Sub

    ''' <summary>
    ''' Expects a recordset of comp_id values in its first field. RecordCount, evaluated once as the
    ''' loop bound, also rewinds to the first record, so each pass deletes the five kinds of linked
    ''' rows for the current comp_id and then steps on.
    ''' </summary>
    Public Sub deleteTracks(ByRef compIdSet As Recordset)
        Dim i As Integer

        For i = 0 To RecordCount(compIdSet) - 1
            IfDb.Execute("DELETE FROM email WHERE comp_id = " & compIdSet.Fields(0).Value)
            IfDb.Execute("DELETE FROM task WHERE comp_id = " & compIdSet.Fields(0).Value)
            IfDb.Execute("DELETE FROM appointment WHERE comp_id = " & compIdSet.Fields(0).Value)
            IfDb.Execute("DELETE FROM notitie WHERE comp_id = " & compIdSet.Fields(0).Value)
            IfDb.Execute("DELETE FROM document WHERE comp_id = " & compIdSet.Fields(0).Value)
            compIdSet.MoveNext()
        Next
    End Sub

    Public Sub mergeCompanies(ByRef nameA As String, ByRef nameB As String, ByRef compBId As String)
        'Get comp_id A
        'Get comp_id B
        'Update links of table A with comp_id B
        'Delete A
        Dim s As Recordset

        ' Looks up company A's comp_id by name; compBId must be numeric text, because CLng raises
        ' an error on anything else.
        s = IfDb.OpenRecordset("SELECT comp_id FROM company WHERE name = '" & dbString(nameA) & "'")

        ' If nameA is not found, no rows change, but the list is still refreshed below.
        If RecordCount(s) > 0 Then
            ' Only the first comp_id found for nameA has its links moved to B. deleteTracks then
            ' removes whatever still points at any comp_id with that name, before the A rows
            ' themselves are deleted.
            IfDb.Execute("UPDATE email SET comp_id = " & CLng(compBId) & " WHERE comp_id = " & s.Fields(0).Value)
            IfDb.Execute("UPDATE task SET comp_id = " & CLng(compBId) & " WHERE comp_id = " & s.Fields(0).Value)
            IfDb.Execute("UPDATE appointment SET comp_id = " & CLng(compBId) & " WHERE comp_id = " & s.Fields(0).Value)
            IfDb.Execute("UPDATE notitie SET comp_id = " & CLng(compBId) & " WHERE comp_id = " & s.Fields(0).Value)
            IfDb.Execute("UPDATE document SET comp_id = " & CLng(compBId) & " WHERE comp_id = " & s.Fields(0).Value)
            deleteTracks(s)
            IfDb.Execute("DELETE FROM company WHERE name = '" & dbString(nameA) & "'")
        End If

        'update comp list
        clsAddin.FillCompanies()
    End Sub

    Public Sub renameCompany(ByRef oldName As String, ByRef newName As String)
        ' Every company row named oldName gets the new name; links go by comp_id, so they follow
        ' unchanged.
        IfDb.Execute("UPDATE company SET name = '" & dbString(newName) & "' WHERE name = '" & dbString(oldName) & "'")

        'update comp list
        clsAddin.FillCompanies()
    End Sub

    Public Function trackedMail(ByRef entryId As String) As Boolean
        Dim rs As Recordset

        ' An Outlook item counts as tracked when at least one email row stores its entry ID in
        ' orig_entryid. The two functions below do the same for appointment and task.
        rs = IfDb.OpenRecordset("SELECT COUNT(*) FROM email WHERE orig_entryid = '" & dbString(entryId) & "'")
        trackedMail = rs.Fields(0).Value > 0
    End Function

    Public Function trackedApp(ByRef entryId As String) As Boolean
        Dim rs As Recordset

        rs = IfDb.OpenRecordset("SELECT COUNT(*) FROM appointment WHERE orig_entryid = '" & dbString(entryId) & "'")
        trackedApp = rs.Fields(0).Value > 0
    End Function

    Public Function trackedTask(ByRef entryId As String) As Boolean
        Dim rs As Recordset

        rs = IfDb.OpenRecordset("SELECT COUNT(*) FROM task WHERE orig_entryid = '" & dbString(entryId) & "'")
        trackedTask = rs.Fields(0).Value > 0
    End Function

    'Function for getting the reliable recordcount.
    Public Function RecordCount(ByVal rs As Recordset) As Integer

        ' DAO reports in RecordCount only the records visited so far, so MoveLast forces a full
        ' count. MoveFirst then puts the cursor back at the start for callers that loop over the
        ' rows. The > 0 test avoids moving within an empty set.
        If rs.RecordCount > 0 Then
            rs.MoveLast(0)
            rs.MoveFirst()
            RecordCount = rs.RecordCount
        Else
            RecordCount = 0
        End If

    End Function

    ''' <summary>
    ''' Draws the image at its top-left corner onto a 16x16 bitmap filled with the system control
    ''' colour. Transparent areas therefore show that colour, and anything past 16 pixels is cut
    ''' off.
    ''' </summary>
    Public Function makeAddInImage(ByVal image As System.Drawing.Image) As System.Drawing.Image
        Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(16, 16)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
        g.Clear(System.Drawing.SystemColors.Control)
        g.DrawImage(image, 0, 0)
        g.Dispose()
        Return bmp
    End Function

    Public Function equalFolders(ByVal f1 As Outlook.MAPIFolder, ByVal f2 As Outlook.MAPIFolder) As Boolean
        ' Two folders match only when both their store ID and their entry ID are equal.
        equalFolders = (f1.StoreID = f2.StoreID And f1.EntryID = f2.EntryID)
    End Function

End Module
