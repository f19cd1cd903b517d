<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FUmBlatt
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.IntegralHeight = False
        Me.List1.Location = New System.Drawing.Point(12, 12)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(276, 150)
        Me.List1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(116, 172)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(84, 26)
        Me.Command1.TabIndex = 1
        '
        'Command2
        '
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.Location = New System.Drawing.Point(204, 172)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(84, 26)
        Me.Command2.TabIndex = 2
        '
        'FUmBlatt
        '
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(300, 210)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.List1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FUmBlatt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
