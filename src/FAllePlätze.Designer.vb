<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FAllePlätze
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'List1
		'
		Me.List1.Location = New System.Drawing.Point(12, 12)
		Me.List1.Size = New System.Drawing.Size(306, 264)
		Me.List1.Name = "List1"
		Me.List1.IntegralHeight = False
		Me.List1.Sorted = True
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(150, 290)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(238, 290)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FAllePlätze
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(330, 330)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.List1)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FAllePlätze"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Plätze"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents List1 As System.Windows.Forms.ListBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
