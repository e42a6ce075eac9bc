<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFolder
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents ChangeBtn As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChangeBtn = New System.Windows.Forms.Button()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.OpenFolderBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ChangeBtn
        '
        Me.ChangeBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ChangeBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChangeBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChangeBtn.Location = New System.Drawing.Point(208, 32)
        Me.ChangeBtn.Name = "ChangeBtn"
        Me.ChangeBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChangeBtn.Size = New System.Drawing.Size(81, 25)
        Me.ChangeBtn.TabIndex = 2
        Me.ChangeBtn.Text = "Change"
        Me.ChangeBtn.UseVisualStyleBackColor = False
        '
        'txtFolder
        '
        Me.txtFolder.AcceptsReturn = True
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFolder.Location = New System.Drawing.Point(208, 3)
        Me.txtFolder.MaxLength = 0
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFolder.Size = New System.Drawing.Size(536, 20)
        Me.txtFolder.TabIndex = 1
        Me.txtFolder.TabStop = False
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption.Location = New System.Drawing.Point(0, 4)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaption.Size = New System.Drawing.Size(209, 17)
        Me.lblCaption.TabIndex = 0
        '
        'OpenFolderBtn
        '
        Me.OpenFolderBtn.BackColor = System.Drawing.SystemColors.Control
        Me.OpenFolderBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenFolderBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenFolderBtn.Location = New System.Drawing.Point(295, 32)
        Me.OpenFolderBtn.Name = "OpenFolderBtn"
        Me.OpenFolderBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenFolderBtn.Size = New System.Drawing.Size(81, 25)
        Me.OpenFolderBtn.TabIndex = 3
        Me.OpenFolderBtn.Text = "Open"
        Me.OpenFolderBtn.UseVisualStyleBackColor = False
        '
        'ucFolder
        '
        Me.Controls.Add(Me.ChangeBtn)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.OpenFolderBtn)
        Me.Name = "ucFolder"
        Me.Size = New System.Drawing.Size(747, 67)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFolderBtn As System.Windows.Forms.Button
End Class
