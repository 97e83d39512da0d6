' Dialog that adds a new project row or edits an existing one, chosen by ProjectId. The caller
' sets ProjectId to -1 for a new project or to an existing proj_id, and sets Owner to the manager
' form before showing the dialog. OK checks the name, refuses a duplicate name on insert, runs one
' INSERT or UPDATE through IfDb, refreshes the owner's project list and closes. The Validating
' handlers stop focus leaving a malformed turnover or opportunity field.
Imports System
Imports System.ComponentModel
Imports DAO


Public Class frmAddProject
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Integer defaults to 0, so unless ProjectId is set to -1, OK takes the UPDATE branch against
    ''' proj_id 0.
    ''' </summary>
    Private m_projId As Integer

    Public Property ProjectId() As Integer
        Get
            ProjectId = m_projId
        End Get
        Set(ByVal value As Integer)
            m_projId = value

        End Set
    End Property
#End Region

#Region " Event Handlers "
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Do some validation
        If (txtName.Text = "") Then
            MsgBox("Project must have a name", MsgBoxStyle.Critical, "Renlavik")
            Exit Sub
        End If

        Dim strSql As String
        ' -1 means insert. Any other value updates that row, e.g. ProjectId 7 gives "... WHERE
        ' proj_id = 7".
        If (m_projId = -1) Then
            ' Check that a project of this name does not exist'
            Dim rs As Recordset
            rs = IfDb.OpenRecordset("SELECT COUNT(*) FROM project WHERE name = '" & dbString(txtName.Text, "") & "'")
            ' COUNT(*) returns exactly one row, so field 0 is always present.
            If (CType(rs.Fields(0).Value, Integer) > 0) Then
                MsgBox("A project with this name already exists, please select a different name", MsgBoxStyle.Exclamation, "Renlavik")
                ' The recordset is closed on both the early-exit path and the normal path.
                rs.Close()
                Exit Sub
            End If
            rs.Close()

            ' Concatenating the Boolean chkCompleted.Checked yields the text True or False in the
            ' SQL.
            strSql = "INSERT INTO project ( " & _
              "name, originator, status, turnover, " & _
              "opportunity, description, startdate, " & _
              "enddate, completed " & _
              ") VALUES ( " & _
                "'" & dbString(txtName.Text) & "', " & _
                "'" & dbString(txtOriginator.Text) & "', " & _
                "'" & dbString(txtStatus.Text) & "', " & _
                dbNumber(txtTurnover.Text) & ", " & _
                dbNumber(txtOpportunity.Text) & ", " & _
                "'" & dbString(txtDescription.Text) & "', " & _
                dbDate(dtpStart.Value) & ", " & _
                dbDate(dtpEnd.Value) & ", " & _
                chkCompleted.Checked & " )"
        Else
            strSql = "UPDATE project SET name = '" & dbString(txtName.Text) & "', " & _
                "originator = '" & dbString(txtOriginator.Text) & "', " & _
                "status = '" & dbString(txtStatus.Text) & "', " & _
                "turnover = " & dbNumber(txtTurnover.Text) & ", " & _
                "opportunity = " & dbNumber(txtOpportunity.Text) & ", " & _
                "description = '" & dbString(txtDescription.Text) & "', " & _
                "startdate = " & dbDate(dtpStart.Value) & ", " & _
                "enddate = " & dbDate(dtpEnd.Value) & ", " & _
                "completed = " & chkCompleted.Checked & _
                " WHERE proj_id = " & m_projId
        End If
        IfDb.Execute(strSql)

        ' This cast fails unless Owner is a frmManager.
        CType(Owner, Manager.frmManager).RefreshProjects()

        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub txtTurnover_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtTurnover.Validating
        With txtTurnover
            ' Empty text is allowed. Plain And evaluates CheckNumber even when the text is empty.
            If Not CheckNumber(.Text, 0, 999999999) _
            And Not .Text = "" Then
                MsgBox("Not a valid number", MsgBoxStyle.Exclamation, "Renlavik")
                ' Cancelling keeps focus in the box until the value is fixed or cleared.
                e.Cancel = True
            End If
        End With
    End Sub
    Private Sub txtOpportunity_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtOpportunity.Validating
        With txtOpportunity
            ' As with turnover, a blank opportunity passes validation.
            If Not CheckPercentage(.Text) _
            And Not .Text = "" Then
                MsgBox("Not a valid percentage", MsgBoxStyle.Exclamation, "Renlavik")
                e.Cancel = True
            End If
        End With
    End Sub
#End Region

End Class
