Option Explicit On 

''' <summary>
''' Holds one registry key opened for writing, taken from the current user hive or, failing that,
''' the local machine hive.
''' </summary>
Public Class clsRegKey
    Private m_key As Microsoft.Win32.RegistryKey

    Public Sub New(ByRef subKey As String)
        'Get key of current user, but if it is not available (may not have perms) then attempt local machine
        m_key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey, True)
        If (m_key Is Nothing) Then
            Try
                m_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey, True)
            Catch exError As System.Security.SecurityException
            End Try
        End If
    End Sub

    Public Function getLong(ByRef name As String, Optional ByVal defaultValue As Long = 0) As Long
        ' Returns defaultValue when the name, or the key itself, is absent.
        If m_key Is Nothing Then Return defaultValue
        getLong = CLng(m_key.GetValue(name, defaultValue))
    End Function

    Public Function getString(ByRef name As String, Optional ByRef defaultValue As String = "") As String
        If m_key Is Nothing Then Return defaultValue
        getString = CStr(m_key.GetValue(name, defaultValue))
    End Function

    Public Sub saveString(ByRef name As String, ByRef value As String)
        ' When neither hive had the key, the write is dropped without an error.
        If Not m_key Is Nothing Then m_key.SetValue(name, value)
    End Sub

    Public Sub saveLong(ByRef name As String, ByVal value As Long)
        If Not m_key Is Nothing Then m_key.SetValue(name, value)
    End Sub
End Class
