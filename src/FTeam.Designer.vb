<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FTeam
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Grid2 = New System.Windows.Forms.DataGridView
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Size = New System.Drawing.Size(300, 18)
		Me.Label1.Name = "Label1"
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 30)
		Me.Grid1.Size = New System.Drawing.Size(300, 320)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.MultiSelect = True
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'Grid2
		'
		Me.Grid2.Location = New System.Drawing.Point(324, 30)
		Me.Grid2.Size = New System.Drawing.Size(384, 320)
		Me.Grid2.Name = "Grid2"
		Me.Grid2.AllowUserToAddRows = False
		Me.Grid2.AllowUserToDeleteRows = False
		Me.Grid2.ReadOnly = True
		Me.Grid2.MultiSelect = False
		Me.Grid2.RowHeadersVisible = False
		Me.Grid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(12, 364)
		Me.Command1.Size = New System.Drawing.Size(120, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "Team &bilden"
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(324, 364)
		Me.Command3.Size = New System.Drawing.Size(120, 26)
		Me.Command3.Name = "Command3"
		Me.Command3.Text = "Team &löschen"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(628, 364)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Schließen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FTeam
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(720, 400)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Grid2)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.Label1)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FTeam"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Teams"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
