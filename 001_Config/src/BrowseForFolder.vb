''' <summary>
''' Asks the user for a folder, over Windows Forms' folder dialog. Built into 001_Config and
''' 003_Renlavik3.
''' </summary>
Public Class BrowseForFolder
    Private m_dialog As New FolderBrowserDialog

    Public Enum Styles
        RestrictToFilesystem = 1
    End Enum

    ''' <summary>The folder dialog gives file system folders only, whatever the style.</summary>
    Public Property Style As Styles

    Public Property Description() As String
        Get
            Return m_dialog.Description
        End Get
        Set(ByVal value As String)
            m_dialog.Description = value
        End Set
    End Property

    Public ReadOnly Property Path() As String
        Get
            Return m_dialog.SelectedPath
        End Get
    End Property

    Public Function ShowDialog() As DialogResult
        Return m_dialog.ShowDialog()
    End Function
End Class
