''' <summary>
''' The backup itself. Process copies the payrolls file, the user settings file and the documents
''' folder into a new folder under BackupLocation and raises Finished when done. An error stops it,
''' is shown with DispErr and ends with Finished(False, "").
''' </summary>
Public Class cBackupProcesser
    Public Event MessageRaised(ByVal Msg As String)
    Public Event InitPB(ByVal Min As Integer, ByVal Max As Integer, ByVal V As Integer)
    Public Event IncrementPB()
    ''' <summary>
    ''' Process ends with this event: True with the backup folder, or False with an empty path after
    ''' an error.
    ''' </summary>
    Public Event Finished(ByVal Success As Boolean, ByVal Pth As String)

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
        End Set
    End Property
    Protected m_PayrollsFile As String
    Public Property PayrollsFile() As String
        Get
            Return m_PayrollsFile
        End Get
        Set(ByVal value As String)
            m_PayrollsFile = value
        End Set
    End Property
    Protected m_UserDocsLocation As String
    Public Property UserDocsLocation() As String
        Get
            Return m_UserDocsLocation
        End Get
        Set(ByVal value As String)
            m_UserDocsLocation = value
        End Set
    End Property
    Protected m_BackupLocation As String
    Public Property BackupLocation() As String
        Get
            Return m_BackupLocation
        End Get
        Set(ByVal value As String)
            m_BackupLocation = value
        End Set
    End Property
    Protected m_AppName As String
    Public Property AppName() As String
        Get
            Return m_AppName
        End Get
        Set(ByVal value As String)
            m_AppName = value
        End Set
    End Property

    Public Sub Process()
        Try
            ' Each run writes into a new subfolder named after AppName and the current time to the
            ' second, so two runs in the same second share one folder and the later copies
            ' overwrite the earlier ones.
            Dim Dest As String = IO.Path.Combine(m_BackupLocation, m_AppName & " " & Format(Now, "yyyy-MM-dd HH-mm-ss"))

            'the documents folder is skipped when it is not set or not there
            Dim Docs As String = m_UserDocsLocation.TrimEnd("\"c, "/"c)
            ' Stays empty when the documents folder is skipped, so the copy loop below does
            ' nothing.
            Dim DocFiles() As String = {}
            If Docs <> "" AndAlso IO.Directory.Exists(Docs) Then
                DocFiles = IO.Directory.GetFiles(Docs, "*", IO.SearchOption.AllDirectories)
            End If
            ' One step per document file plus two for the payrolls and settings files, matching
            ' one IncrementPB per CopyTo; with three documents the bar runs from 0 to 5.
            RaiseEvent InitPB(0, DocFiles.Length + 2, 0)

            RaiseEvent MessageRaised("Copying the payrolls database")
            CopyTo(m_PayrollsFile, IO.Path.Combine(Dest, IO.Path.GetFileName(m_PayrollsFile)))
            RaiseEvent MessageRaised("Copying the user settings")
            CopyTo(m_UserSettings, IO.Path.Combine(Dest, IO.Path.GetFileName(m_UserSettings)))

            RaiseEvent MessageRaised("Copying the documents")
            For Each F As String In DocFiles
                ' Docs has no trailing separator, so GetFileName gives its last folder name and
                ' the Substring keeps the rest, starting with a separator; Docs "/d/Docs" and F
                ' "/d/Docs/Letters/L.txt" give Dest/Docs/Letters/L.txt. The rest is appended, not
                ' combined, because Path.Combine would drop Dest for a rooted second part.
                CopyTo(F, IO.Path.Combine(Dest, IO.Path.GetFileName(Docs)) & F.Substring(Docs.Length))
            Next

            RaiseEvent MessageRaised("Backup complete")
            RaiseEvent Finished(True, Dest)
        Catch ex As Exception
            ' Any exception ends the run here, such as a missing source file or an unset documents
            ' path.
            DispErr(ex)
            RaiseEvent Finished(False, "")
        End Try
    End Sub

    Private Sub CopyTo(ByVal Src As String, ByVal Dst As String)
        ' CreateDirectory makes every missing level, so the first copy also creates Dest.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Dst))
        IO.File.Copy(Src, Dst, True)
        RaiseEvent IncrementPB()
    End Sub
End Class
