<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FZockTurnier
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Command2 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(428, 364)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Schließen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FZockTurnier
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(520, 400)
		Me.Controls.Add(Me.Command2)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FZockTurnier"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Zockerbilanz"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
