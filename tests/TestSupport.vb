Imports System.Reflection
Imports Microsoft.Win32

' The parts keep their state in modules, shared fields and the registry: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh database and registry key for each test, the modal dialogs the
''' code opens answered as a user answers them, and events raised as a user raises them.
''' </summary>
Public Module TestSupport
    Public Const KeyName As String = "Software\SelriRo\RenlaVik"

    ''' <summary>A new temporary folder.</summary>
    Public Function NewFolder() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "renlavik-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>A copy of the database template that the build made, in a new folder.</summary>
    Public Function NewDatabase() As String
        Dim path As String = IO.Path.Combine(NewFolder(), "track2000.mdb")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "track2000.mdb"), path)
        Return path
    End Function

    ''' <summary>A file of the repository, by its path from the repository's top.</summary>
    Public Function RepositoryFile(ByVal path As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(dir.FullName, path))
            dir = dir.Parent
        End While
        Return IO.Path.Combine(dir.FullName, path)
    End Function

    ''' <summary>Runs SQL on a database file and gives every row.</summary>
    Public Function Rows(ByVal database As String, ByVal sql As String) As List(Of Object())
        Dim db As DAO.Database = New DAO.DBEngine().OpenDatabase(database)
        Dim result As New List(Of Object())
        Try
            If sql.StartsWith("SELECT") Then
                Dim rs As DAO.Recordset = db.OpenRecordset(sql)
                While Not rs.EOF
                    Dim row As New List(Of Object)
                    Try
                        While True
                            row.Add(rs.Fields(row.Count).Value)
                        End While
                    Catch ex As IndexOutOfRangeException
                    End Try
                    result.Add(row.ToArray())
                    rs.MoveNext()
                End While
            Else
                db.Execute(sql)
            End If
        Finally
            db.Close()
        End Try
        Return result
    End Function

    ''' <summary>Runs SQL on a database file and gives the first column of every row.</summary>
    Public Function Query(ByVal database As String, ByVal sql As String) As List(Of Object)
        Return Rows(database, sql).Select(Function(r) If(r.Length = 0, Nothing, r(0))).ToList()
    End Function

    ''' <summary>The form of this kind that opened last.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Points the Outlook stand-in at new, empty stores, for the Outlook started next.</summary>
    Public Sub NewStores()
        Environment.SetEnvironmentVariable("OUTLOOK_STORES", NewFolder())
    End Sub

    ''' <summary>Replaces the key with these names and values.</summary>
    Public Sub SetKey(ByVal ParamArray namesAndValues() As String)
        Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyName)
            For i As Integer = 0 To namesAndValues.Length - 1 Step 2
                key.SetValue(namesAndValues(i), namesAndValues(i + 1))
            Next
        End Using
    End Sub

    Public Function KeyValue(ByVal name As String) As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyName)
            Return CStr(key.GetValue(name, Nothing))
        End Using
    End Function

    ''' <summary>
    ''' Runs the action; each modal dialog that it opens is answered with the next answer: the
    ''' caption of the button to click, or what to do with the dialog. Gives each dialog's message
    ''' (or title). A dialog beyond the answers is recorded as "unexpected: " and closed.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers() As Object) As List(Of String)
        Dim seen As New List(Of String)
        Dim pending As New Queue(Of Object)(answers)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "answered" Then
                        f.Tag = "answered"
                        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim message As String = If(text Is Nothing, f.Text, CStr(text.GetValue(f)))
                        If pending.Count = 0 Then
                            seen.Add("unexpected: " & message)
                            f.Close()
                        Else
                            seen.Add(message)
                            Dim answer As Object = pending.Dequeue()
                            Dim dialog As Form = f
                            ' Answered after the tick, so that a dialog which the answer opens is answered too.
                            f.BeginInvoke(New MethodInvoker(
                                Sub()
                                    If TypeOf answer Is String Then
                                        Find(Of Button)(dialog, CStr(answer)).PerformClick()
                                    Else
                                        CType(answer, Action(Of Form))(dialog)
                                    End If
                                End Sub))
                        End If
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    '''<summary>The control of this type (and caption, when given) on a form.</summary>
    Public Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal caption As String = Nothing) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (caption Is Nothing OrElse c.Text.Replace("&", "") = caption) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, caption)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    '''<summary>Answers the Outlook stand-in's folder picker with the folder of this path.</summary>
    Public Function PickFolder(ByVal path As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim list As ListBox = Find(Of ListBox)(dialog)
                   list.SelectedItem = path
                   Find(Of Button)(dialog, "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Runs the action and gives what the shell stand-in that it starts wrote (stubs/shell).</summary>
    Public Function StandInRun(ByVal action As Action) As String
        Dim log As String = NewFolder() & "/shell.log"
        Environment.SetEnvironmentVariable("SHELL_STANDIN_LOG", log)
        action()
        For i As Integer = 1 To 100
            If IO.File.Exists(log) Then Return IO.File.ReadAllText(log).Trim()
            Threading.Thread.Sleep(50)
        Next
        Return Nothing
    End Function

    ''' <summary>Raises a control's event (DoubleClick, Click, ...) as the user's action does.</summary>
    Public Sub Raise(ByVal target As Control, ByVal eventName As String)
        GetType(Control).GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub
End Module
