Imports Manager

''' <summary>002_Manager from its start, the form frmManager, on the database the registry names.</summary>
Public Class ManagerTests
    ''' <summary>
    ''' Each test gets a fresh template copy. The constructor writes its path as the only value of
    ''' the key.
    ''' </summary>
    Private ReadOnly m_db As String = NewDatabase()

    Public Sub New()
        SetKey("Database", m_db)
    End Sub

    Private Sub AddProject(ByVal name As String)
        ' The name is concatenated into the SQL, so it must not contain a quote. Date literals
        ' inside # are read month first. completed True should appear as "yes" in the list.
        Query(m_db, "INSERT INTO project (name, originator, status, turnover, opportunity, description, startdate, enddate, completed) " &
              "VALUES ('" & name & "', 'ann', 'open', 5000, 40, 'big', #1/2/2026#, #3/4/2026#, True)")
    End Sub

    Private Function Start() As frmManager
        Dim manager As New frmManager
        ' Show loads the form, so the list is filled before Start returns.
        manager.Show()
        Return manager
    End Function

    Private Function Texts(ByVal item As ListViewItem) As String()
        ' SubItems includes the item's own text first, so index 0 is the project name.
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    ''' <summary>The lines of xwininfo's tree of the display's windows that hold the text.</summary>
    Private Function Windows(ByVal text As String) As String()
        ' Redirecting output requires UseShellExecute False. The output is read to its end before
        ' WaitForExit so that a full pipe cannot stall the process.
        Dim info As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim lines As String() = info.StandardOutput.ReadToEnd().Split(ControlChars.Lf)
        info.WaitForExit()
        Return lines.Where(Function(l) l.Contains(text)).ToArray()
    End Function

    <Fact>
    Public Sub StartListsEveryColumnOfEachProject()
        AddProject("Bridge")
        Dim manager As frmManager = Start()
        ' CStr formats the dates with the current culture, which should match how the list shows
        ' them.
        Assert.Equal({"Bridge", "ann", "open", "5000", "40", "big", CStr(#1/2/2026#), CStr(#3/4/2026#), "yes"}, Texts(manager.lvwProjects.Items(0)))
        manager.cmdClose.PerformClick()
        Assert.True(manager.IsDisposed)

        ' Without the registry key the start says that it could not open the database.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyName)
        ' The windows already present are recorded, so that only a window the new process opens is
        ' counted.
        Dim before As String() = Windows("""Renlavik"":")
        Dim run As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Manager.exe") & """") With {.UseShellExecute = False})
        Try
            ' The test polls for up to 300 × 100 ms, about 30 seconds, until the process exits or
            ' a new matching window appears.
            For i As Integer = 1 To 300
                If run.HasExited OrElse Windows("""Renlavik"":").Except(before).Any() Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The process must still be running, showing exactly one new window, rather than
            ' having exited.
            Assert.False(run.HasExited)
            Assert.Single(Windows("""Renlavik"":").Except(before))
        Finally
            ' Kill ends the process if it is still running, so it does not outlive the test.
            If Not run.HasExited Then run.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NewProjectStartsWithUserAndTodayAndIsListed()
        Dim manager As frmManager = Start()
        manager.cmdNewProject.PerformClick()
        ' PerformClick returned without Answering, so the add form is not modal. It is reached as
        ' the manager's first owned form.
        Dim add As frmAddProject = CType(manager.OwnedForms(0), frmAddProject)
        Assert.Equal(Environment.UserName, add.txtOriginator.Text)
        add.txtName.Text = "Harbour"
        add.txtTurnover.Text = "1200"
        add.cmdOk.PerformClick()
        ' The defaults are the current user as originator, empty status and description,
        ' opportunity 0, today for both dates, and not completed.
        Assert.Equal({"Harbour", Environment.UserName, "", "1200", "0", "", CStr(Today), CStr(Today), "no"}, Texts(manager.lvwProjects.Items(0)))
    End Sub

    <Fact>
    Public Sub DoubleClickEditsAProjectAndEveryValueComesBack()
        ' On a machine whose regional settings put the day first.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' With day-first settings, the end date, whose day and month are both 12 or less, would
        ' come back swapped if any step read it month first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            AddProject("Bridge")
            Dim manager As frmManager = Start()
            manager.lvwProjects.Items(0).Selected = True
            ' Raise invokes OnDoubleClick, as a user's double click does. The selected row decides
            ' which project is edited.
            Raise(manager.lvwProjects, "DoubleClick")
            Dim edit As frmAddProject = CType(manager.OwnedForms(0), frmAddProject)
            Assert.Equal(#3/4/2026#, edit.dtpEnd.Value)
            Assert.True(edit.chkCompleted.Checked)
            edit.txtName.Text = "Tunnel"
            edit.dtpStart.Value = #5/6/2027#
            edit.chkCompleted.Checked = False
            edit.cmdOk.PerformClick()
            ' The edited project replaces its row; no second row is added.
            Assert.Equal({"Tunnel", "ann", "open", "5000", "40", "big", CStr(#5/6/2027#), CStr(#3/4/2026#), "no"}, Texts(manager.lvwProjects.Items(0)))
            Assert.Equal(1, manager.lvwProjects.Items.Count)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub ProjectWithoutNameOrWithATakenNameIsRefused()
        AddProject("Bridge")
        Dim manager As frmManager = Start()
        manager.cmdNewProject.PerformClick()
        Dim add As frmAddProject = CType(manager.OwnedForms(0), frmAddProject)
        Assert.Equal({"Project must have a name"}, Answering(AddressOf add.cmdOk.PerformClick, "OK"))
        ' "bridge" is refused although the stored name is "Bridge", so the name check ignores
        ' case.
        add.txtName.Text = "bridge"
        Assert.Equal({"A project with this name already exists, please select a different name"}, Answering(AddressOf add.cmdOk.PerformClick, "OK"))
        ' Neither refused attempt adds a row.
        Assert.Equal(1, Query(m_db, "SELECT COUNT(*) FROM project")(0))
    End Sub

    <Fact>
    Public Sub TurnoverAndOpportunityMustBeNumbersInRange()
        Dim manager As frmManager = Start()
        manager.cmdNewProject.PerformClick()
        Dim add As frmAddProject = CType(manager.OwnedForms(0), frmAddProject)
        ' 1000000000 is refused and 999999999 is accepted, which marks the upper bound.
        ' ValidateChildren runs the Validating handlers.
        add.txtTurnover.Text = "1000000000"
        Assert.Equal({"Not a valid number"}, Answering(Sub() add.ValidateChildren(), "OK"))
        add.txtTurnover.Text = "999999999"
        add.txtOpportunity.Text = "101"
        Assert.Equal({"Not a valid percentage"}, Answering(Sub() add.ValidateChildren(), "OK"))
        ' An empty opportunity raises no message.
        add.txtOpportunity.Text = ""
        Assert.Empty(Answering(Sub() add.ValidateChildren()))
    End Sub

    <Fact>
    Public Sub CheckNumberHoldsBoundsAndLength()
        ' Both bounds are inclusive: 100 passes, while 101 and -1 fail. "0100" fails although its
        ' value is 100, so the digit count is checked as well.
        Assert.True(modFunctions.CheckNumber("100", 0, 100))
        Assert.False(modFunctions.CheckNumber("101", 0, 100))
        Assert.False(modFunctions.CheckNumber("-1", 0, 100))
        Assert.False(modFunctions.CheckNumber("0100", 0, 100))
        Assert.False(modFunctions.CheckNumber("ten", 0, 100))
        Assert.True(modFunctions.CheckPercentage("55"))
    End Sub

    <Fact>
    Public Sub DbStringDoublesQuotesAndSubstitutesOnlyForEmpty()
        ' dbString doubles single quotes. The default is used only when the input is empty, and it
        ' is escaped too. dbNumber turns empty input into "0".
        Assert.Equal("O''Neil", modFunctions.dbString("O'Neil"))
        Assert.Equal("n''a", modFunctions.dbString("", "n'a"))
        Assert.Equal("x", modFunctions.dbString("x", "n'a"))
        Assert.Equal("0", modFunctions.dbNumber(""))
    End Sub
End Class
