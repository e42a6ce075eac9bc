''' <summary>
''' The folder selection dialog of ucFolder's Change button. IsOK and Path hold the choice after
''' the dialog has closed; Cancel or closing the window leaves IsOK False.
''' </summary>
Friend Class frmFoldSel
    Protected m_IsOK As Boolean
    Public ReadOnly Property IsOK() As Boolean
        Get
            Return m_IsOK
        End Get
    End Property

    Protected m_Path As String
    Public ReadOnly Property Path() As String
        Get
            Return m_Path
        End Get
    End Property

    Public Sub SetPath(ByVal P As String)
        txtPath.Text = P
    End Sub

    Private Sub BrowseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseBtn.Click
        Using D As New FolderBrowserDialog
            D.SelectedPath = txtPath.Text
            If D.ShowDialog(Me) = DialogResult.OK Then
                txtPath.Text = D.SelectedPath
            End If
        End Using
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        m_Path = txtPath.Text
        m_IsOK = True
        Me.Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
