<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FPlatz9Loch
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Option9 = New System.Windows.Forms.RadioButton
		Me.Option18 = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.RB1 = New System.Windows.Forms.RadioButton
		Me.RB2 = New System.Windows.Forms.RadioButton
		Me.RB3 = New System.Windows.Forms.RadioButton
		Me.Label2 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.Location = New System.Drawing.Point(12, 8)
		Me.Frame1.Size = New System.Drawing.Size(396, 70)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Controls.Add(Me.Option9)
		Me.Frame1.Controls.Add(Me.Option18)
		'
		'Option9
		'
		Me.Option9.Location = New System.Drawing.Point(12, 18)
		Me.Option9.Size = New System.Drawing.Size(370, 22)
		Me.Option9.Name = "Option9"
		Me.Option9.Text = "Neuen 9-Loch-Platz leer anlegen"
		Me.Option9.Checked = True
		'
		'Option18
		'
		Me.Option18.Location = New System.Drawing.Point(12, 42)
		Me.Option18.Size = New System.Drawing.Size(370, 22)
		Me.Option18.Name = "Option18"
		Me.Option18.Text = "Neun Löcher aus einem 18/27-Loch-Platz übernehmen"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 86)
		Me.Label1.Size = New System.Drawing.Size(200, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Platz:"
		'
		'List1
		'
		Me.List1.Location = New System.Drawing.Point(12, 106)
		Me.List1.Size = New System.Drawing.Size(240, 200)
		Me.List1.Name = "List1"
		Me.List1.IntegralHeight = False
		Me.List1.Sorted = True
		'
		'Frame2
		'
		Me.Frame2.Location = New System.Drawing.Point(262, 100)
		Me.Frame2.Size = New System.Drawing.Size(146, 100)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Controls.Add(Me.RB1)
		Me.Frame2.Controls.Add(Me.RB2)
		Me.Frame2.Controls.Add(Me.RB3)
		'
		'RB1
		'
		Me.RB1.Location = New System.Drawing.Point(10, 16)
		Me.RB1.Size = New System.Drawing.Size(130, 22)
		Me.RB1.Name = "RB1"
		Me.RB1.Checked = True
		'
		'RB2
		'
		Me.RB2.Location = New System.Drawing.Point(10, 42)
		Me.RB2.Size = New System.Drawing.Size(130, 22)
		Me.RB2.Name = "RB2"
		'
		'RB3
		'
		Me.RB3.Location = New System.Drawing.Point(10, 68)
		Me.RB3.Size = New System.Drawing.Size(130, 22)
		Me.RB3.Name = "RB3"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 316)
		Me.Label2.Size = New System.Drawing.Size(396, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.Text = "Name des neuen Platzes:"
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(12, 336)
		Me.TextBox1.Size = New System.Drawing.Size(396, 20)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.MaxLength = 40
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(240, 366)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(328, 366)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FPlatz9Loch
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(420, 400)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Frame1)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FPlatz9Loch"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "9-Loch-Platz"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Option9 As System.Windows.Forms.RadioButton
	Friend WithEvents Option18 As System.Windows.Forms.RadioButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents List1 As System.Windows.Forms.ListBox
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents RB1 As System.Windows.Forms.RadioButton
	Friend WithEvents RB2 As System.Windows.Forms.RadioButton
	Friend WithEvents RB3 As System.Windows.Forms.RadioButton
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
