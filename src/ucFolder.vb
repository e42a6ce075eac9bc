''' <summary>
''' A user control that shows a caption and a folder path. The path changes through SetFolder or
''' through a folder-selection dialog, and both routes raise FolderChanged with Nothing as the event
''' args. Assigning Folder directly raises no event.
''' </summary>
Friend Class ucFolder
    Inherits System.Windows.Forms.UserControl

    Public Event FolderChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

    Public Property Folder() As String
        Get
            Return txtFolder.Text
        End Get
        Set(ByVal value As String)
            txtFolder.Text = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property

    Public Sub SetFolder(ByVal S As String, ByVal ST As String)

        ' Joins the base and subfolder with exactly one backslash, so "C:\Data" or "C:\Data\" with
        ' "Out" both give "C:\Data\Out".
        Dim SFOLDER As String = S & IIf(S.EndsWith("\"), "", "\") & ST
        ' Creates the folder when it is missing, so the path exists before listeners are notified.
        If My.Computer.FileSystem.DirectoryExists(SFOLDER) = False Then
            My.Computer.FileSystem.CreateDirectory(SFOLDER)
        End If
        Folder = SFOLDER
        RaiseEvent FolderChanged(Me, Nothing)
    End Sub

    Private Sub ChangeBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles ChangeBtn.Click
        Dim F As New frmFoldSel
        F.SetPath(Folder)
        F.ShowDialog()
        ' Only a confirmed dialog updates Folder and raises the event; cancelling leaves the path
        ' unchanged.
        If F.IsOK = True Then
            Folder = F.Path
            RaiseEvent FolderChanged(Me, Nothing)
        End If
        F.Dispose()
        F = Nothing

    End Sub

    Private Sub OpenFolderBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFolderBtn.Click
        ' An empty path is skipped.
        If Folder <> "" Then
            OpenFile(Me.ParentForm, Folder)
        End If
    End Sub
End Class
