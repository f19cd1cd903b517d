<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FTurnier
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents CommandOK As System.Windows.Forms.Button
	Friend WithEvents CommandAbbrechen As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.CommandOK = New System.Windows.Forms.Button
		Me.CommandAbbrechen = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(320, 20)
		Me.Label1.TabIndex = 0
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(12, 36)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(320, 22)
		Me.Text1.TabIndex = 1
		'
		'CommandOK
		'
		Me.CommandOK.Location = New System.Drawing.Point(136, 70)
		Me.CommandOK.Name = "CommandOK"
		Me.CommandOK.Size = New System.Drawing.Size(95, 28)
		Me.CommandOK.TabIndex = 2
		Me.CommandOK.Text = "OK"
		'
		'CommandAbbrechen
		'
		Me.CommandAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CommandAbbrechen.Location = New System.Drawing.Point(237, 70)
		Me.CommandAbbrechen.Name = "CommandAbbrechen"
		Me.CommandAbbrechen.Size = New System.Drawing.Size(95, 28)
		Me.CommandAbbrechen.TabIndex = 3
		Me.CommandAbbrechen.Text = "Abbrechen"
		'
		'FTurnier
		'
		Me.AcceptButton = Me.CommandOK
		Me.CancelButton = Me.CommandAbbrechen
		Me.ClientSize = New System.Drawing.Size(344, 110)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.CommandOK)
		Me.Controls.Add(Me.CommandAbbrechen)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FTurnier"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Name"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
