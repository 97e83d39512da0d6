' Stand-in for DAO (Jet's data access objects), which is not to be had here. It keeps the
' database in SQLite through Mono.Data.Sqlite, takes the Jet SQL the parts write and gives values
' back as DAO does: NULL as DBNull, dates as Date, yes/no as Boolean, counters as whole numbers.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DAO

    Public Class DBEngine
        ''' <summary>A missing file fails, as DAO does, rather than making a new database.</summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            ' Options, ReadOnly and Connect are ignored in this stub; DAO honours them, for
            ' instance opening the database read-only when ReadOnly is True.
            Dim path As String = Name.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(path) Then Throw New COMException("Could not find file '" & Name & "'.")
            Return New Database(path)
        End Function
    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Database
        Private m_conn As SqliteConnection

        Friend Sub New(ByVal path As String)
            m_conn = New SqliteConnection("Data Source=" & path)
            Try
                m_conn.Open()
            Catch ex As SqliteException
                Throw New COMException(ex.Message)
            End Try
        End Sub

        Public Sub Execute(ByVal Query As String, Optional ByVal Options As Object = Nothing)
            ' Options is ignored and a SELECT runs without error here; DAO reads Options and
            ' refuses a select query in Execute.
            Run(Query, Nothing, Function(cmd) cmd.ExecuteNonQuery())
        End Sub

        Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
            Return Run(Name, Nothing, Function(cmd) New Recordset(cmd.ExecuteReader()))
        End Function

        Public Function CreateQueryDef(Optional ByVal Name As String = "", Optional ByVal SQLText As String = "") As QueryDef
            ' Name is ignored here, so nothing is kept; in DAO a QueryDef given a name is appended
            ' to the database's QueryDefs at once.
            Return New QueryDef(Me, SQLText)
        End Function

        Public Sub Close()
            m_conn.Dispose()
        End Sub

        ''' <summary>Turns Jet SQL into SQLite's and runs it; a failing statement raises COMException.</summary>
        Friend Function Run(Of T)(ByVal sql As String, ByVal params As Parameters, ByVal work As Func(Of SqliteCommand, T)) As T
            Dim names As New List(Of String)
            Dim head As Match = Regex.Match(sql, "^\s*PARAMETERS\s+([^;]*);", RegexOptions.IgnoreCase)
            If head.Success Then
                For Each p As String In head.Groups(1).Value.Split(","c)
                    names.Add(p.Trim().Split(" "c)(0))
                Next
                sql = sql.Substring(head.Length)
            End If
            ' Only the text outside quoted literals is rewritten. Jet reads a #date# literal month
            ' first, whatever the regional settings; it is kept as ISO text.
            Dim parts() As String = Regex.Split(sql, "('(?:[^']|'')*')")
            For i As Integer = 0 To parts.Length - 1 Step 2
                Dim s As String = Regex.Replace(parts(i), "#([^#]*)#", Function(m) "'" & Date.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
                s = Regex.Replace(s, "DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "@@Identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
                For Each n As String In names
                    s = Regex.Replace(s, "\b" & Regex.Escape(n) & "\b", "@" & n)
                Next
                parts(i) = s
            Next
            Using cmd As SqliteCommand = m_conn.CreateCommand()
                cmd.CommandText = String.Join("", parts)
                For Each n As String In names
                    cmd.Parameters.AddWithValue("@" & n, params(n).Value)
                Next
                Try
                    Return work(cmd)
                Catch ex As SqliteException
                    Throw New COMException(ex.Message)
                End Try
            End Using
        End Function
    End Class

    ''' <summary>Holds every row of its query; RecordCount is the full count.</summary>
    Public Class Recordset
        Private m_rows As New List(Of Object())
        Private m_names As New List(Of String)
        Private m_pos As Integer

        Friend Sub New(ByVal reader As SqliteDataReader)
            Using reader
                For i As Integer = 0 To reader.FieldCount - 1
                    m_names.Add(reader.GetName(i))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        row(i) = FieldValue(reader, i)
                    Next
                    m_rows.Add(row)
                End While
            End Using
        End Sub

        ''' <summary>Dates written as text in the current culture's format come back as Date.</summary>
        Private Shared Function FieldValue(ByVal reader As SqliteDataReader, ByVal i As Integer) As Object
            Dim value As Object
            Try
                value = reader.GetValue(i)
            Catch ex As FormatException
                Return CDate(reader.GetString(i))
            End Try
            If TypeOf value Is Long AndAlso CLng(value) <= Integer.MaxValue AndAlso CLng(value) >= Integer.MinValue Then Return CInt(value)
            Return value
        End Function

        Public ReadOnly Property RecordCount() As Integer
            Get
                Return m_rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                Return m_pos >= m_rows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            m_pos = 0
        End Sub

        Public Sub MoveLast(Optional ByVal Options As Integer = 0)
            ' MoveFirst and MoveLast on an empty recordset raise no error in this stub, and
            ' MoveLast leaves the position at -1 with EOF False; DAO raises "No current record."
            ' for both.
            m_pos = m_rows.Count - 1
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New COMException("No current record.")
            m_pos += 1
        End Sub

        ''' <summary>Lets go of the rows: a closed recordset has no current record.</summary>
        Public Sub Close()
            m_rows.Clear()
        End Sub

        Public ReadOnly Property Fields() As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Friend Function Value(ByVal index As Object) As Object
            If m_pos < 0 OrElse EOF Then Throw New COMException("No current record.")
            ' A name that no field has gives -1 here and so an ArgumentOutOfRangeException, where
            ' DAO raises "Item not found in this collection."
            If TypeOf index Is String Then index = m_names.FindIndex(Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
            Return m_rows(m_pos)(CInt(index))
        End Function
    End Class

    Public Class Fields
        Private m_rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            m_rs = rs
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(m_rs, Index)
            End Get
        End Property
    End Class

    Public Class Field
        Private m_rs As Recordset
        Private m_index As Object

        Friend Sub New(ByVal rs As Recordset, ByVal index As Object)
            m_rs = rs
            m_index = index
        End Sub

        Public ReadOnly Property Value() As Object
            Get
                Return m_rs.Value(m_index)
            End Get
        End Property
    End Class

    Public Class QueryDef
        Private m_db As Database
        Private m_sql As String
        Private m_params As New Parameters

        Friend Sub New(ByVal db As Database, ByVal sql As String)
            m_db = db
            m_sql = sql
        End Sub

        Public ReadOnly Property Parameters() As Parameters
            Get
                Return m_params
            End Get
        End Property

        Public Function OpenRecordset(Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
            Return m_db.Run(m_sql, m_params, Function(cmd) New Recordset(cmd.ExecuteReader()))
        End Function
    End Class

    Public Class Parameters
        Private m_items As New Dictionary(Of String, Parameter)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal Index As String) As Parameter
            Get
                ' Any name is accepted and made on first use, where DAO raises "Item not found in
                ' this collection." for a name the query does not declare.
                If Not m_items.ContainsKey(Index) Then m_items(Index) = New Parameter
                Return m_items(Index)
            End Get
        End Property
    End Class

    Public Class Parameter
        Public Property Value() As Object
    End Class

End Namespace
