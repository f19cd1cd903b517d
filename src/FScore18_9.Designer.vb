<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FScore18_9
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.LV_List2 = New System.Windows.Forms.ListView
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Command2 = New System.Windows.Forms.Button
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Combo2
		'
		Me.Combo2.Location = New System.Drawing.Point(12, 12)
		Me.Combo2.Size = New System.Drawing.Size(400, 21)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(420, 15)
		Me.Label1.Size = New System.Drawing.Size(328, 21)
		Me.Label1.Name = "Label1"
		'
		'LV_List2
		'
		Me.LV_List2.Location = New System.Drawing.Point(12, 40)
		Me.LV_List2.Size = New System.Drawing.Size(100, 60)
		Me.LV_List2.Name = "LV_List2"
		Me.LV_List2.Visible = False
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 40)
		Me.Grid1.Size = New System.Drawing.Size(736, 130)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.RowHeadersVisible = False
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(668, 184)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Schließen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FScore18_9
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(760, 220)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.LV_List2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Combo2)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FScore18_9"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Scorekarten"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Combo2 As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents LV_List2 As System.Windows.Forms.ListView
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
