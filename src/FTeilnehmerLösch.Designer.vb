<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FTeilnehmerLösch
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.List2 = New System.Windows.Forms.ListBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Size = New System.Drawing.Size(306, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Zu löschende Einträge auswählen:"
		'
		'List2
		'
		Me.List2.Location = New System.Drawing.Point(12, 30)
		Me.List2.Size = New System.Drawing.Size(306, 276)
		Me.List2.Name = "List2"
		Me.List2.IntegralHeight = False
		Me.List2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(150, 320)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "Löschen"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(238, 320)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FTeilnehmerLösch
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(330, 360)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.List2)
		Me.Controls.Add(Me.Label1)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FTeilnehmerLösch"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Löschen"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents List2 As System.Windows.Forms.ListBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
