<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBackupSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UcFolder1 = New TelveTec.ucFolder()
        Me.SuspendLayout()
        '
        'UcFolder1
        '
        Me.UcFolder1.Caption = "Backup Location"
        Me.UcFolder1.Folder = ""
        Me.UcFolder1.Location = New System.Drawing.Point(0, 0)
        Me.UcFolder1.Name = "UcFolder1"
        Me.UcFolder1.Size = New System.Drawing.Size(747, 67)
        Me.UcFolder1.TabIndex = 0
        '
        'ucBackupSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UcFolder1)
        Me.Name = "ucBackupSettings"
        Me.Size = New System.Drawing.Size(753, 69)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcFolder1 As TelveTec.ucFolder

End Class
