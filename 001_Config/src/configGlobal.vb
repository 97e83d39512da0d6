' Returns a DAO recordset's full row count, or zero when it reports none, ending on the first row.
Option Strict On
Option Explicit On

Module configGlobal
    Public Function RecordCount(ByVal rs As DAO.Recordset) As Integer
        If rs.RecordCount > 0 Then
            rs.MoveLast()
            rs.MoveFirst()

            RecordCount = rs.RecordCount
        Else
            RecordCount = 0
        End If
    End Function
End Module
