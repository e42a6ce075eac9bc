<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test, so each test gets its own Tmp folder, which Dispose
''' deletes with everything in it.
''' </summary>
Public Class BackupModuleTests
    Implements IDisposable

    Private ReadOnly Tmp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

    Private Function WriteSettings(ByVal Xml As String) As String
        Dim US = Path.Combine(Tmp, "User.xml")
        File.WriteAllText(US, Xml)
        Return US
    End Function

    ''' <summary>
    ''' Builds Docs with one file at the top and one in Letters. It writes a settings file whose
    ''' Backup points to Tmp/Backups, whose Payroll of Type Alt is PayrollFile and whose DOCS is
    ''' Docs. It then shows the backup form while Dialogs closes its message boxes and collects
    ''' their text into Said.
    ''' </summary>
    Private Function RunBackup(ByVal PayrollFile As String, ByVal Said As List(Of String)) As frmBackup
        ' Creating Docs/Letters also creates Docs, whose path Parent then gives.
        Dim Docs = Directory.CreateDirectory(Path.Combine(Tmp, "Docs", "Letters")).Parent.FullName
        File.WriteAllText(Path.Combine(Docs, "Note.txt"), "note")
        File.WriteAllText(Path.Combine(Docs, "Letters", "Letter.txt"), "letter")
        Dim B As New frmBackup With {.AppDataPath = Tmp, .AppName = "Payroll", .UserSettings = WriteSettings(
            "<HSDRTI><Locations><Backup>" & Tmp & "/Backups</Backup><Payroll Type=""Alt"">" & PayrollFile &
            "</Payroll></Locations><Folders><DOCS>" & Docs & "</DOCS></Folders></HSDRTI>")}
        ' Dialogs must exist before ShowDialog, which blocks this thread until the form closes.
        Using D As New Dialogs
            B.ShowDialog()
            Said.AddRange(D.Said)
        End Using
        Return B
    End Function

    <Fact>
    Public Sub BackupCopiesPayrollsSettingsAndDocs()
        Dim Said As New List(Of String)
        File.WriteAllText(Path.Combine(Tmp, "Alt.mdb"), "payrolls")
        Dim B = RunBackup(Path.Combine(Tmp, "Alt.mdb"), Said)

        ' No message box at all on success.
        Assert.Empty(Said)
        Assert.True(B.Success)
        ' The timestamped backup folder sits directly in Backups.
        Assert.Equal(Path.Combine(Tmp, "Backups"), Path.GetDirectoryName(B.BackupLoc))
        Assert.Equal("payrolls", File.ReadAllText(Path.Combine(B.BackupLoc, "Alt.mdb")))
        Assert.Equal(File.ReadAllText(B.UserSettings), File.ReadAllText(Path.Combine(B.BackupLoc, "User.xml")))
        ' The documents folder keeps its own name and its subfolder layout inside the backup.
        Assert.Equal("note", File.ReadAllText(Path.Combine(B.BackupLoc, "Docs", "Note.txt")))
        Assert.Equal("letter", File.ReadAllText(Path.Combine(B.BackupLoc, "Docs", "Letters", "Letter.txt")))
    End Sub

    <Fact>
    Public Sub BackupOfAMissingPayrollsFileShowsTheErrorAndFails()
        Dim Said As New List(Of String)
        Dim B = RunBackup(Path.Combine(Tmp, "Missing.mdb"), Said)

        Assert.False(B.Success)
        ' Exactly one message box was shown, and it names the missing file.
        Assert.Contains("Missing.mdb", Assert.Single(Said))
    End Sub

    <Fact>
    Public Sub ChangeButtonSavesTheChosenFolderOnlyOnOK()
        Dim US = WriteSettings("<HSDRTI><Locations><Backup>/old</Backup></Locations><Folders><DOCS>/docs</DOCS></Folders></HSDRTI>")
        Dim Before = File.ReadAllText(US)
        Using Host As New Form, S As New ucBackupSettings
            Host.Controls.Add(S)
            Host.Show()
            S.UserSettings = US
            ' Setting UserSettings loads the stored Backup location into the folder control.
            Assert.Equal("/old", S.UcFolder1.Folder)

            ' Cancel must change neither the shown folder nor a byte of the settings file.
            Using D As New Dialogs(Sub(F) CType(F, frmFoldSel).CancelBtn.PerformClick())
                S.UcFolder1.ChangeBtn.PerformClick()
            End Using
            Assert.Equal("/old", S.UcFolder1.Folder)
            Assert.Equal(Before, File.ReadAllText(US))

            Using D As New Dialogs(Sub(F)
                                       CType(F, frmFoldSel).txtPath.Text = "/new"
                                       CType(F, frmFoldSel).OKBtn.PerformClick()
                                   End Sub)
                S.UcFolder1.ChangeBtn.PerformClick()
            End Using
            Assert.Equal("/new", S.UcFolder1.Folder)
        End Using
        ' OK writes only the Backup node; the DOCS node keeps its value.
        Assert.Equal("/new", GetBackupLocation(US))
        Assert.Equal("/docs", GetDocsLocation(US))
    End Sub

    <Fact>
    Public Sub SetFolderWithNoSettingsFileCreatesTheSubFolderAndTheFile()
        Dim US = Path.Combine(Tmp, "New.xml")
        Using S As New ucBackupSettings, D As New Dialogs
            S.UserSettings = US
            S.UcFolder1.SetFolder(Tmp, "Daily")
            ' The folder is joined with a backslash as written, and no message box appears even
            ' though the settings file did not exist.
            Assert.Equal(Tmp & "\Daily", S.UcFolder1.Folder)
            Assert.Empty(D.Said)
        End Using
        Assert.True(Directory.Exists(Path.Combine(Tmp, "Daily")))
        Assert.Equal(Tmp & "\Daily", GetBackupLocation(US))

        ' an empty settings file is read as the default and then written
        File.WriteAllText(US, "")
        Using S As New ucBackupSettings With {.UserSettings = US}, D As New Dialogs
            Assert.Equal("C:\RTI Backup\", S.UcFolder1.Folder)
            S.UcFolder1.SetFolder(Tmp, "Weekly")
            Assert.Empty(D.Said)
        End Using
        Assert.Equal(Tmp & "\Weekly", GetBackupLocation(US))
    End Sub

    <Fact>
    Public Sub OpenButtonReportsOnlyAMissingFolder()
        Using Host As New Form, U As New ucFolder, D As New Dialogs
            Host.Controls.Add(U)
            Host.Show()
            U.Folder = Tmp
            U.OpenFolderBtn.PerformClick()
            Assert.Empty(D.Said)

            U.Folder = Path.Combine(Tmp, "Missing")
            U.OpenFolderBtn.PerformClick()
            ' Only the missing folder shows a message, with exactly this text.
            Assert.Equal({"The specified file was not found."}, D.Said)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsRules()
        ' the payrolls file: the stored path only for Type Alt, in any case
        Dim Std = StdPayrollsFile(Tmp)
        Assert.Equal(Std, GetPayrollsFileLocation(Tmp, Path.Combine(Tmp, "None.xml")))
        Assert.Equal("/p.mdb", GetPayrollsFileLocation(Tmp, WriteSettings("<HSDRTI><Locations><Payroll Type=""alt"">/p.mdb</Payroll></Locations></HSDRTI>")))
        ' Any other Type ignores the stored path.
        Assert.Equal(Std, GetPayrollsFileLocation(Tmp, WriteSettings("<HSDRTI><Locations><Payroll Type=""Std"">/p.mdb</Payroll></Locations></HSDRTI>")))
        ' An Alt entry with an empty path also falls back to the standard file.
        Assert.Equal(Std, GetPayrollsFileLocation(Tmp, WriteSettings("<HSDRTI><Locations><Payroll Type=""Alt""></Payroll></Locations></HSDRTI>")))
        ' A trailing backslash on the app data path gives the same standard file.
        Assert.Equal(StdPayrollsFile(Tmp & "\"), Std)

        ' no Backup, DOCS or Payroll node, or an empty file: the defaults
        For Each Content In {"<HSDRTI />", ""}
            Dim Empty = WriteSettings(Content)
            Assert.Equal("C:\RTI Backup\", GetBackupLocation(Empty))
            ' With no DOCS node the documents location is empty, which cBackupProcesser treats as
            ' no documents folder.
            Assert.Equal("", GetDocsLocation(Empty))
            Assert.Equal(Std, GetPayrollsFileLocation(Tmp, Empty))
        Next

        ' another root: the error is shown and the file stays as it was
        Dim US = WriteSettings("<Other><Locations><Backup>/old</Backup></Locations></Other>")
        Using D As New Dialogs
            SetBackupLocation(US, "/new")
            ' The first message shown names the settings file as invalid.
            Assert.Contains("Invalid User Settings File", D.Said.First())
        End Using
        Assert.Equal("<Other><Locations><Backup>/old</Backup></Locations></Other>", File.ReadAllText(US))
    End Sub

    ''' <summary>
    ''' Runs after each test, deleting Tmp with all the files that test left.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Tmp, True)
    End Sub
End Class
