''' <summary>
''' Plays Outlook's part, and no more: starts the Outlook stand-in with an explorer on the Inbox,
''' makes the add-in by its ProgId and connects it, as Outlook does when it starts.
''' </summary>
Public Module OutlookHost
    Public Sub Main()
        Dim outlook As New Outlook.ApplicationClass
        outlook.GetNamespace("MAPI").GetDefaultFolder(Global.Outlook.OlDefaultFolders.olFolderInbox).GetExplorer().Display()
        Dim addin As Extensibility.IDTExtensibility2 = CType(CreateObject("Renlavik3.clsAddin"), Extensibility.IDTExtensibility2)
        Dim custom As Array = New Object() {}
        addin.OnConnection(outlook, Extensibility.ext_ConnectMode.ext_cm_Startup, addin, custom)
    End Sub
End Module
