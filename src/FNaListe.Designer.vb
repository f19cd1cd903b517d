<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FNaListe
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
		Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
		Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Command2 = New System.Windows.Forms.Button
		Me.ToolStrip1.SuspendLayout()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBox1})
		'
		'ToolStripLabel1
		'
		Me.ToolStripLabel1.Name = "ToolStripLabel1"
		Me.ToolStripLabel1.Text = "Sortierung:"
		'
		'ToolStripComboBox1
		'
		Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
		Me.ToolStripComboBox1.Size = New System.Drawing.Size(140, 23)
		Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 32)
		Me.Grid1.Size = New System.Drawing.Size(736, 400)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.MultiSelect = False
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.Grid1.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(668, 444)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Schließen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
		'
		'FNaListe
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(760, 480)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.ToolStrip1)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FNaListe"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Teilnehmer"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
	Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
