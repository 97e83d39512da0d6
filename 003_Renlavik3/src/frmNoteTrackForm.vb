Option Strict Off
Option Explicit On 

Partial Public Class frmNoteTrackForm
    Inherits Renlavik3.frmItemTrackForm
    ''' <summary>
    ''' Holds the note being edited: -1 makes Track insert a new row, and any other value updates
    ''' the row with that note_id. An Integer starts at 0, so the caller must set -1 for a new note.
    ''' </summary>
    Private m_noteId As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property NoteId() As Integer
        Get
            NoteId = m_noteId
        End Get
        Set(ByVal Value As Integer)
            m_noteId = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the creator from the current user and loads the company and project lists before the
    ''' form is raised and shown.
    ''' </summary>
    Public Overrides Sub Init()
        txtCreator.Text = safeCurrentUser.Name
        FillCompanies()
        FillProjects()
        MakeTopWindow()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Builds one INSERT or UPDATE statement for notitie, runs it, calls Cleanup, and refreshes
    ''' TrackView only when it is visible. note_date is always set to today.
    ''' </summary>
    Protected Overrides Sub Track(Optional ByVal projectId As Integer = -1, Optional ByVal compId As Integer = -1)
        Dim sqlStr As String
        Dim todayDate As Date
        Dim companyId As String
        Dim projId As String

        companyId = CheckCompany(compId)
        projId = CheckProject(projectId)

        todayDate = Today

        If m_noteId = -1 Then                                                       'New notes
            sqlStr = "INSERT INTO notitie (comp_id, "
            ' A project value of "0" leaves proj_id out of both the column list and the values.
            If projId <> "0" Then
                sqlStr = sqlStr + "proj_id, creator, note_text, note_date) VALUES (" _
                         + companyId + ", " _
                         + projId + ", '" _
                         + dbString(txtCreator.Text, "") + "', '" _
                         + dbString(txtText.Text, "") + "', " _
                         + dbDate(todayDate) + ")"
            Else
                sqlStr = sqlStr + "creator, note_text, note_date) VALUES (" _
                         + companyId + ", '" _
                         + dbString(txtCreator.Text, "") + "', '" _
                         + dbString(txtText.Text, "") + "', " _
                         + dbDate(todayDate) + ")"
            End If
        Else                                                                        'Existing notes
            ' comp_id is never changed here. proj_id is set only when projId is not "0", so the
            ' stored project stays. For example, projId "0" and m_noteId 12 give "UPDATE notitie
            ' SET creator = ..., note_text = ..., note_date = ... WHERE note_id = 12".
            sqlStr = "UPDATE notitie SET"
            If projId <> "0" Then
                sqlStr = sqlStr + " proj_id = " + projId + ","
            End If
            sqlStr = sqlStr + " creator = '" + dbString(txtCreator.Text, "") + "', " _
                            + "note_text = '" + dbString(txtText.Text, "") + "', " _
                            + "note_date = " + dbDate(todayDate) + " WHERE note_id = " & CStr(m_noteId)
        End If
        IfDb.Execute(sqlStr)
        Call Cleanup()
        If TrackView.Visible = True Then TrackView.RefreshView()
    End Sub

End Class
