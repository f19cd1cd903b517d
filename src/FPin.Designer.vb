<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FPin
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Label1 = New System.Windows.Forms.Label
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
		Me.PD_Pin = New System.Drawing.Printing.PrintDocument
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 12)
		Me.Grid1.Size = New System.Drawing.Size(416, 424)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 444)
		Me.Label1.Size = New System.Drawing.Size(416, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Kommentar"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(12, 464)
		Me.Text1.Size = New System.Drawing.Size(416, 20)
		Me.Text1.MaxLength = 255
		Me.Text1.Name = "Text1"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(12, 490)
		Me.Text2.Size = New System.Drawing.Size(416, 20)
		Me.Text2.MaxLength = 255
		Me.Text2.Name = "Text2"
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(12, 524)
		Me.Command3.Size = New System.Drawing.Size(88, 26)
		Me.Command3.Name = "Command3"
		Me.Command3.Text = "Drucken"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(246, 524)
		Me.Command1.Size = New System.Drawing.Size(88, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(340, 524)
		Me.Command2.Size = New System.Drawing.Size(88, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FPin
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(440, 560)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Grid1)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FPin"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Fahnenpositionen"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Friend WithEvents PD_Pin As System.Drawing.Printing.PrintDocument
End Class
