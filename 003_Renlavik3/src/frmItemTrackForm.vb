' Lets the user track an item against a company and an optional project. It fills two combo boxes
' from the company and project tables and keeps Collections that map each display name to its id.
' It can preselect both combo boxes from a "projectId-companyId" string. OK calls Track, which is
' empty here and Overridable, and CheckCompany and CheckProject turn the combo text into ids for
' it. The open flag is cleared on Cleanup and again on the Closed event.
Option Strict Off
Option Explicit On
Public Class frmItemTrackForm
	Inherits System.Windows.Forms.Form

	Protected m_formOpen As Boolean
	''' <summary>
	''' Keyed by company name, so two companies with the same name make Collection.Add throw.
	''' </summary>
	Protected m_compIds As New Collection
	Protected m_projIds As New Collection

	Public Overridable Sub Init()


    End Sub

    Public ReadOnly Property FormOpen() As Boolean
        Get
            FormOpen = m_formOpen
        End Get
    End Property
	
	
	Public Sub MakeTopWindow()
		TopMost = True
	End Sub
	
	Protected Sub FillCompanies()
		Dim comps As DAO.Recordset
		cmbCompany.Items.Clear()
		comps = IfDb.OpenRecordset("SELECT comp_id, name FROM company")
		Dim i As Integer
		Dim compName As String
		' Moves one row forward with MoveNext for each counted row.
		For i = 0 To RecordCount(comps) - 1
			compName = CStr(comps.Fields(1).Value)
			m_compIds.Add(comps.Fields(0).Value, compName)
			cmbCompany.Items.Add(compName)
			comps.MoveNext()
		Next 
		comps.Close()
	End Sub
	
	''' <summary>
	''' Trackview gives a new item the Mileage "projectId-companyId": the form then starts with
	''' that company and project chosen. Any other Mileage chooses nothing.
	''' </summary>
	Protected Sub ChooseFromMileage(ByVal mileage As String)
		Dim ids() As String = Split(mileage, "-")
		Dim name As Object
		' Only a string with exactly two parts is used: "12-5" selects project 12 and company 5,
		' and an id with no match leaves that selection unchanged.
		If UBound(ids) <> 1 Then Exit Sub
		For Each name In cmbCompany.Items
			If CStr(m_compIds.Item(name)) = ids(1) Then cmbCompany.SelectedItem = name
		Next
		For Each name In cmbProject.Items
			If CStr(m_projIds.Item(name)) = ids(0) Then cmbProject.SelectedItem = name
		Next
	End Sub

	Protected Sub FillProjects()
		Dim projs As DAO.Recordset
		projs = IfDb.OpenRecordset("SELECT proj_id, name, completed FROM project")
		Dim i As Integer
		Dim projName As String
		cmbProject.Items.Clear()
		For i = 0 To RecordCount(projs) - 1
			' Completed projects are skipped, so they get neither a list entry nor an id lookup.
			If Not CBool(projs.Fields(2).Value) Then
				projName = CStr(projs.Fields(1).Value)
				m_projIds.Add(projs.Fields(0).Value, projName)
				cmbProject.Items.Add(projName)
			End If
			projs.MoveNext()
		Next 
		projs.Close()
	End Sub
	
	Public Sub Cleanup()
		Me.Close()
		m_formOpen = False
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		' Only the company is required, because CheckProject maps an empty project to "0".
		If cmbCompany.Text = "" Then
			MsgBox("You must specify a company to track this item with.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Renlavik")
		Else
			Track()
		End If
		
	End Sub
	
	Private Sub frmItemTrackForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		m_formOpen = False
	End Sub
	
	Protected Overridable Sub Track(Optional ByVal projectId As Integer = -1, Optional ByVal compId As Integer = -1)
		
	End Sub
	
	''' <summary>
	''' A compId of -1 means the company comes from the combo text. A name that is missing from the
	''' lookup raises ArgumentException and goes to addCompany, so a typed "Acme" becomes the id
	''' that addCompany returns.
	''' </summary>
	Protected Function CheckCompany(ByVal compId As Integer) As String
		If compId = -1 Then
			Dim compIdFound As Integer
			Try 
				compIdFound = m_compIds.Item(cmbCompany.Text)
			Catch Er As System.ArgumentException
				compIdFound = -1
			End Try
			If compIdFound = -1 Then
				CheckCompany = CStr(addCompany(cmbCompany.Text))
			Else
				CheckCompany = compIdFound.ToString
			End If
		Else
			CheckCompany = compId.ToString
		End If
	End Function
	
	''' <summary>
	''' A projectId of -1 reads the combo. Empty text, or text that OccursInCombo does not find
	''' (-1), gives "0". Otherwise the result is the id stored under that item's name.
	''' </summary>
	Protected Function CheckProject(ByVal projectId As Integer) As String
		Dim index As Integer
		If projectId = -1 Then
			If cmbProject.Text <> "" Then
				index = OccursInCombo(cmbProject.Text, cmbProject)
				If index = -1 Then
					CheckProject = "0"
				Else
					CheckProject = m_projIds.Item(cmbProject.Items(index))
				End If
			Else
				CheckProject = "0"
			End If
		Else
			CheckProject = projectId.ToString
		End If
    End Function
End Class
