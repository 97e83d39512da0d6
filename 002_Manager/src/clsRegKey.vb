Imports Microsoft.Win32
Public Class clsRegKey
    Private m_key As RegistryKey

    ''' <summary>
    ''' Looks in HKCU first and falls back to HKLM, opening both writable; m_key stays Nothing if
    ''' neither key exists or the user may not write the HKLM one.
    ''' </summary>
    Public Sub New(ByRef subKey As String)
        m_key = Registry.CurrentUser.OpenSubKey(subKey, True)
        If m_key Is Nothing Then
            Try
                m_key = Registry.LocalMachine.OpenSubKey(subKey, True)
            Catch exError As System.Security.SecurityException
            End Try
        End If
    End Sub

    Public Function getLong(ByRef name As String, Optional ByVal defaultValue As Long = 0) As Long
        If m_key Is Nothing Then Return defaultValue
        getLong = CType(m_key.GetValue(name, defaultValue), Long)
    End Function
    Public Function getString(ByRef name As String, _
                              Optional ByRef defaultValue As String = "") As String
        If m_key Is Nothing Then Return defaultValue
        getString = CStr(m_key.GetValue(name, defaultValue))
    End Function

    ''' <summary>
    ''' Writes nothing when neither key was found.
    ''' </summary>
    Public Sub saveString(ByRef name As String, ByRef value As String)
        If Not m_key Is Nothing Then
            m_key.SetValue(name, value)
        End If
    End Sub

    Public Sub saveLong(ByRef name As String, ByVal value As Long)
        If Not m_key Is Nothing Then
            m_key.SetValue(name, value)
        End If
    End Sub

End Class
