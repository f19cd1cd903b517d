<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FPreise
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Size = New System.Drawing.Size(756, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Vorgaben- und Altersklassen als Nummern, z. B. 1,2, (leer = alle)"
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 30)
		Me.Grid1.Size = New System.Drawing.Size(756, 320)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = True
		Me.Grid1.AllowUserToDeleteRows = True
		Me.Grid1.RowHeadersVisible = True
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(600, 364)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(688, 364)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FPreise
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(780, 400)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.Label1)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FPreise"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Preise"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
