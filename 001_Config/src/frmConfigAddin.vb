' Lets the user choose a central Access database and, on OK, copies its settings into a
' configuration key. The browse button only fills the path text box. OK checks that path, opens
' the database with DAO and reads the setupdata table sorted by folder, which must hold exactly
' three rows. Those rows, in sorted order, supply the calendar, mail and task values: field 2 is
' saved under the plain name and field 1 under the name ending in Store. The form closes before
' the confirmation message appears.
Option Strict On
Option Explicit On

Public Class frmConfigAddin
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub cmdBrowseDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseDatabase.Click
        Dim dlgBrowse As New OpenFileDialog()

        dlgBrowse.Filter = "Access databases (*.mdb)|*.mdb"
        dlgBrowse.Title = "Please select the directory on the server where your central database is located."
        dlgBrowse.CheckFileExists = True

        ' Cancelling the dialog leaves any previously typed path in place.
        If dlgBrowse.ShowDialog(Me) = DialogResult.OK Then
            txtDatabaseLoc.Text = dlgBrowse.FileName
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim daoEngine As New DAO.DBEngine
        Dim db As DAO.Database
        Dim strDatabase As String

        ' Empty and nonexistent paths are rejected before DAO opens anything, so these exits have
        ' no database to close.
        If txtDatabaseLoc.Text.Length = 0 Then
            MsgBox("Please specify a database location.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Renlavik")
            Exit Sub
        End If

        strDatabase = txtDatabaseLoc.Text

        If System.IO.File.Exists(strDatabase) = False Then
            MsgBox("Invalid database location.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Renlavik")
            Exit Sub
        End If

        'open database
        db = daoEngine.OpenDatabase(strDatabase)

        'the key we're going to store everything in
        Dim config As clsRegKey
        Dim strKey As String = "Software\SelriRo\RenlaVik"

        'open setupdata table
        Dim strQuery As String = "SELECT * FROM setupdata" & _
        " ORDER BY folder"
        Dim rsSetup As DAO.Recordset
        Try
            ' A failing query, such as one against a database without setupdata, raises a
            ' COMException here.
            rsSetup = db.OpenRecordset(strQuery)
        Catch c As System.Runtime.InteropServices.COMException
            MsgBox("An error has occurred while querying the database. " & _
            "Make sure you have selected the correct database. Additional information: " & c.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, _
            "Renlavik")
            db.Close()
            Exit Sub
        End Try

        'an invalid setupdata file
        If configGlobal.RecordCount(rsSetup) <> 3 Then
            MsgBox("Invalid database. Could not find setupdata table.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Renlavik")
            db.Close()
            Exit Sub
        End If

        'set the one value we already know
        config = New clsRegKey(strKey)
        config.saveString("Database", strDatabase)

        'set calendar value
        config.saveString("PublicCalendar", CType(rsSetup.Fields(2).Value, String))
        config.saveString("PublicCalendarStore", CType(rsSetup.Fields(1).Value, String))
        rsSetup.MoveNext()

        'set mail value
        config.saveString("PublicMail", CType(rsSetup.Fields(2).Value, String))
        config.saveString("PublicMailStore", CType(rsSetup.Fields(1).Value, String))
        rsSetup.MoveNext()

        'set taskvalue
        config.saveString("PublicTask", CType(rsSetup.Fields(2).Value, String))
        config.saveString("PublicTaskStore", CType(rsSetup.Fields(1).Value, String))
        ' The third row is the last one used, so there is no MoveNext before closing.
        rsSetup.Close()
        db.Close()

        Me.Close()

        MsgBox("Renlavik has been configured and is now ready for use!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Renlavik")
    End Sub
End Class
