Option Strict Off
Option Explicit On

Public Class clsRegKey
    Private m_key As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Opens the key for writing, first under the current user and then under the local machine. If
    ''' neither hive has it, or the user may not write it there, m_key stays Nothing.
    ''' </summary>
    Public Sub New(ByRef subKey As String)
        m_key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey, True)
        If m_key Is Nothing Then
            Try
                m_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey, True)
            Catch exError As System.Security.SecurityException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A missing value or key gives defaultValue, which is then converted to Long.
    ''' </summary>
    Function getLong(ByRef name As String, Optional ByVal defaultValue As Long = 0) As Long
        If m_key Is Nothing Then Return defaultValue
        getLong = CLng(m_key.GetValue(name, defaultValue))
    End Function

    Function getString(ByRef name As String, Optional ByRef defaultValue As String = "") As String
        If m_key Is Nothing Then Return defaultValue
        getString = CStr(m_key.GetValue(name, defaultValue))
    End Function

    Sub saveString(ByRef name As String, ByRef value As String)
        ' When neither hive had the key, the save does nothing.
        If Not m_key Is Nothing Then
            m_key.SetValue(name, value)
        End If
    End Sub

    Sub saveLong(ByRef name As String, ByVal value As Long)
        If Not m_key Is Nothing Then
            m_key.SetValue(name, value)
        End If
    End Sub

End Class
