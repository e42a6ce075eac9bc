''' <summary>
''' Plays the part of the payroll program that hosts the backup module:
''' Example.exe UserSettingsFile AppDataFolder
''' </summary>
Module Example
    <STAThread>
    Sub Main(ByVal Args() As String)
        Dim Host As New Form With {.Text = "Backup", .ClientSize = New Size(760, 110)}
        ' Args(0) is the user settings file and Args(1) the app data folder, so the program needs
        ' both arguments; the settings control and every backup dialog get the same pair.
        Dim Settings As New ucBackupSettings With {.AppDataPath = Args(1), .UserSettings = Args(0)}
        Dim BackupBtn As New Button With {.Text = "Backup", .Location = New Point(8, 75)}
        AddHandler BackupBtn.Click,
            Sub()
                Dim B As New frmBackup With {.AppDataPath = Args(1), .UserSettings = Args(0), .AppName = "Payroll"}
                B.ShowDialog()
                ' Success and BackupLoc are read only after ShowDialog has returned.
                If B.Success Then
                    MsgBox("The backup went to " & B.BackupLoc)
                Else
                    MsgBox("The backup failed.")
                End If
            End Sub
        Host.Controls.Add(Settings)
        Host.Controls.Add(BackupBtn)
        Application.Run(Host)
    End Sub
End Module
