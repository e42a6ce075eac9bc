''' <summary>
''' Dialog that runs a backup on a worker thread and shows its progress. AppDataPath, UserSettings
''' and AppName must be set before the form loads. On load, the form copies them into a
''' cBackupProcesser and adds the payroll, documents and backup locations read from the settings
''' file. It then starts the processer's Process method on a new STA thread. Each event handler may
''' run on that worker thread, so each one marshals its work onto the form's UI thread before it
''' touches a control. On Finished, the form records the result in Success and BackupLoc and closes.
''' </summary>
Public Class frmBackup
    Delegate Sub UpdateLabel(ByVal T As String)
    Delegate Sub CloseScreen(ByVal Success As Boolean, ByVal Pth As String)
    Delegate Sub InitPB(ByVal Min As Integer, ByVal Max As Integer, ByVal V As Integer)
    Delegate Sub IncrementPB()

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
    Protected m_AppName As String
    Public Property AppName() As String
        Get
            Return m_AppName
        End Get
        Set(ByVal value As String)
            m_AppName = value
        End Set
    End Property

    ''' <summary>
    ''' This is set only when the processer raises Finished. It stays at the Boolean default of
    ''' False if the form closes any other way.
    ''' </summary>
    Protected m_Success As Boolean
    Public ReadOnly Property Success() As Boolean
        Get
            Return m_Success
        End Get
    End Property

    Protected m_BackupLoc As String
    Public ReadOnly Property BackupLoc() As String
        Get
            Return m_BackupLoc
        End Get
    End Property

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to this instance once Load assigns it.
    ''' </summary>
    Protected WithEvents BackUpProcess As cBackupProcesser
    Protected Thrd As Threading.Thread

    Private Sub frmBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'get the database
        'get the backup location
        'get the docs location

        'setup the running thread...
        BackUpProcess = New cBackupProcesser
        BackUpProcess.AppDataPath = m_AppDataPath
        BackUpProcess.UserSettings = m_UserSettings
        ' The path falls back to AppDataPath plus Settings\Database\Payrolls.mdb unless the
        ' settings file names an alternative payroll location.
        BackUpProcess.PayrollsFile = GetPayrollsFileLocation(m_AppDataPath, m_UserSettings)
        BackUpProcess.UserDocsLocation = GetDocsLocation(m_UserSettings)
        ' GetBackupLocation gives C:\RTI Backup\ when the settings file stores no Backup node.
        BackUpProcess.BackupLocation = GetBackupLocation(m_UserSettings)
        BackUpProcess.AppName = m_AppName


        Thrd = New Threading.Thread(AddressOf BackUpProcess.Process)
        ' The apartment state must be set before Start, because it cannot be changed once the
        ' thread is running.
        Thrd.SetApartmentState(Threading.ApartmentState.STA)
        Thrd.Start()
    End Sub
    ''' <summary>
    ''' When called from the worker, this re-invokes itself through the UpdateLabel delegate on the
    ''' thread that owns Label1. Invoke blocks the worker until the text is set.
    ''' </summary>
    Private Sub UpdateLbl(ByVal T As String)
        'this is a gui thread and you can't change things directly across threads
        If Label1.InvokeRequired() = True Then
            Dim d As New UpdateLabel(AddressOf UpdateLbl)
            Label1.Invoke(d, New Object() {T})
        Else
            Label1.Text = T
        End If
    End Sub
    ''' <summary>
    ''' The form stores the result before Close, so the code that opened the dialog can read Success
    ''' and BackupLoc after it returns.
    ''' </summary>
    Private Sub CloseWindow(ByVal Success As Boolean, ByVal Pth As String)
        If Me.InvokeRequired Then
            Dim d As New CloseScreen(AddressOf CloseWindow)
            Me.Invoke(d, New Object() {Success, Pth})
        Else
            m_Success = Success
            m_BackupLoc = Pth
            Thrd = Nothing
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' ProgressBar throws if Value lies outside Minimum to Maximum, so V must fall within Min to
    ''' Max.
    ''' </summary>
    Private Sub SetupPB(ByVal Min As Integer, ByVal Max As Integer, ByVal V As Integer)
        If ProgressBar1.InvokeRequired = True Then
            Dim d As New InitPB(AddressOf SetupPB)
            ProgressBar1.Invoke(d, New Object() {Min, Max, V})
        Else
            ProgressBar1.Minimum = Min
            ProgressBar1.Maximum = Max
            ProgressBar1.Value = V
        End If
    End Sub
    Private Sub IncPB()
        If ProgressBar1.InvokeRequired = True Then
            Dim d As New IncrementPB(AddressOf IncPB)
            ProgressBar1.Invoke(d)
        Else
            ' The cap keeps extra increments from throwing. For example, 11 increments on a 0 to
            ' 10 bar leave Value at 10.
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ProgressBar1.Value += 1
            End If

        End If
    End Sub
    ''' <summary>
    ''' This runs on whatever thread raised the event. CloseWindow handles the switch to the UI
    ''' thread.
    ''' </summary>
    Private Sub BackUpProcess_Finished(ByVal Success As Boolean, ByVal Pth As String) Handles BackUpProcess.Finished
        CloseWindow(Success, Pth)
    End Sub
    Private Sub BackUpProcess_IncrementPB() Handles BackUpProcess.IncrementPB
        IncPB()
    End Sub
    Private Sub BackUpProcess_InitPB(ByVal Min As Integer, ByVal Max As Integer, ByVal V As Integer) Handles BackUpProcess.InitPB
        SetupPB(Min, Max, V)
    End Sub
    Private Sub BackUpProcess_MessageRaised(ByVal Msg As String) Handles BackUpProcess.MessageRaised
        UpdateLbl(Msg)
    End Sub
End Class
