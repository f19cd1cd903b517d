<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FLochwertung
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.SpinSieg = New System.Windows.Forms.NumericUpDown
		Me.Label2 = New System.Windows.Forms.Label
		Me.SpinAllsquare = New System.Windows.Forms.NumericUpDown
		Me.Label3 = New System.Windows.Forms.Label
		Me.SpinNiederlage = New System.Windows.Forms.NumericUpDown
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		CType(Me.SpinSieg, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpinAllsquare, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpinNiederlage, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 14)
		Me.Label1.Size = New System.Drawing.Size(150, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Gewonnen:"
		'
		'SpinSieg
		'
		Me.SpinSieg.Location = New System.Drawing.Point(170, 12)
		Me.SpinSieg.Size = New System.Drawing.Size(70, 20)
		Me.SpinSieg.Name = "SpinSieg"
		Me.SpinSieg.DecimalPlaces = 1
		Me.SpinSieg.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 42)
		Me.Label2.Size = New System.Drawing.Size(150, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.Text = "Unentschieden:"
		'
		'SpinAllsquare
		'
		Me.SpinAllsquare.Location = New System.Drawing.Point(170, 40)
		Me.SpinAllsquare.Size = New System.Drawing.Size(70, 20)
		Me.SpinAllsquare.Name = "SpinAllsquare"
		Me.SpinAllsquare.DecimalPlaces = 1
		Me.SpinAllsquare.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(12, 70)
		Me.Label3.Size = New System.Drawing.Size(150, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.Text = "Verloren:"
		'
		'SpinNiederlage
		'
		Me.SpinNiederlage.Location = New System.Drawing.Point(170, 68)
		Me.SpinNiederlage.Size = New System.Drawing.Size(70, 20)
		Me.SpinNiederlage.Name = "SpinNiederlage"
		Me.SpinNiederlage.DecimalPlaces = 1
		Me.SpinNiederlage.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(120, 112)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(208, 112)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FLochwertung
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(300, 150)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.SpinNiederlage)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.SpinAllsquare)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.SpinSieg)
		Me.Controls.Add(Me.Label1)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FLochwertung"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Wertungspunkte Lochspiel"
		CType(Me.SpinSieg, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpinAllsquare, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpinNiederlage, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents SpinSieg As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents SpinAllsquare As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents SpinNiederlage As System.Windows.Forms.NumericUpDown
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
