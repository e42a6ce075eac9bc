''' <summary>
''' Shows and edits the backup folder kept in the user settings file. Assigning UserSettings loads
''' the stored folder into UcFolder1. Each FolderChanged from UcFolder1 writes the new folder back
''' to that file.
''' </summary>
Public Class ucBackupSettings
    Protected m_AppDataPath As String
    Public Property AppDataPath() As String
        Get
            Return m_AppDataPath
        End Get
        Set(ByVal value As String)
            m_AppDataPath = value
        End Set
    End Property

    Protected m_UserSettings As String
    Public Property UserSettings() As String
        Get
            Return m_UserSettings
        End Get
        Set(ByVal value As String)
            m_UserSettings = value
            GetPath()
        End Set
    End Property

    Private Sub UcFolder1_FolderChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles UcFolder1.FolderChanged
        'set the path...
        SetBackupLocation(m_UserSettings, UcFolder1.Folder)
    End Sub
    Private Sub GetPath()
        ' Dir with Hidden lets a hidden settings file count as present. An empty file name skips
        ' the lookup.
        If m_UserSettings <> "" AndAlso Dir(m_UserSettings, FileAttribute.Hidden) <> "" Then
            UcFolder1.Folder = GetBackupLocation(m_UserSettings)
        End If

    End Sub

End Class
