<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FSucheingabe
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents LabelSuche As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents GridAuswahl As System.Windows.Forms.DataGridView
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Check_AK As System.Windows.Forms.CheckBox
	Friend WithEvents CommandOK As System.Windows.Forms.Button
	Friend WithEvents CommandAbbrechen As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.LabelSuche = New System.Windows.Forms.Label
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.GridAuswahl = New System.Windows.Forms.DataGridView
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Check_AK = New System.Windows.Forms.CheckBox
		Me.CommandOK = New System.Windows.Forms.Button
		Me.CommandAbbrechen = New System.Windows.Forms.Button
		CType(Me.GridAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LabelSuche
		'
		Me.LabelSuche.Location = New System.Drawing.Point(12, 14)
		Me.LabelSuche.Size = New System.Drawing.Size(120, 20)
		Me.LabelSuche.Text = "Name oder Nr."
		Me.LabelSuche.Name = "LabelSuche"
		Me.LabelSuche.TabIndex = 0
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(140, 12)
		Me.Text1.Size = New System.Drawing.Size(300, 22)
		Me.Text1.Name = "Text1"
		Me.Text1.TabIndex = 1
		'
		'GridAuswahl
		'
		Me.GridAuswahl.AllowUserToAddRows = False
		Me.GridAuswahl.AllowUserToDeleteRows = False
		Me.GridAuswahl.AllowUserToResizeRows = False
		Me.GridAuswahl.ReadOnly = True
		Me.GridAuswahl.MultiSelect = False
		Me.GridAuswahl.RowHeadersVisible = False
		Me.GridAuswahl.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.GridAuswahl.ColumnCount = 4
		Me.GridAuswahl.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		Me.GridAuswahl.Location = New System.Drawing.Point(12, 42)
		Me.GridAuswahl.Size = New System.Drawing.Size(428, 260)
		Me.GridAuswahl.Name = "GridAuswahl"
		Me.GridAuswahl.TabIndex = 2
		'
		'Grid1
		'
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.ColumnCount = 10
		Me.Grid1.Visible = False
		Me.Grid1.Location = New System.Drawing.Point(12, 42)
		Me.Grid1.Size = New System.Drawing.Size(428, 60)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.TabIndex = 3
		'
		'Check_AK
		'
		Me.Check_AK.Location = New System.Drawing.Point(12, 310)
		Me.Check_AK.Size = New System.Drawing.Size(250, 22)
		Me.Check_AK.Text = "außer Konkurrenz"
		Me.Check_AK.Name = "Check_AK"
		Me.Check_AK.TabIndex = 4
		'
		'CommandOK
		'
		Me.CommandOK.Location = New System.Drawing.Point(244, 340)
		Me.CommandOK.Size = New System.Drawing.Size(95, 28)
		Me.CommandOK.Text = "OK"
		Me.CommandOK.Name = "CommandOK"
		Me.CommandOK.TabIndex = 5
		'
		'CommandAbbrechen
		'
		Me.CommandAbbrechen.Location = New System.Drawing.Point(345, 340)
		Me.CommandAbbrechen.Size = New System.Drawing.Size(95, 28)
		Me.CommandAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CommandAbbrechen.Text = "Abbrechen"
		Me.CommandAbbrechen.Name = "CommandAbbrechen"
		Me.CommandAbbrechen.TabIndex = 6
		'
		'FSucheingabe
		'
		Me.AcceptButton = Me.CommandOK
		Me.CancelButton = Me.CommandAbbrechen
		Me.ClientSize = New System.Drawing.Size(452, 380)
		Me.Controls.Add(Me.LabelSuche)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.GridAuswahl)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.Check_AK)
		Me.Controls.Add(Me.CommandOK)
		Me.Controls.Add(Me.CommandAbbrechen)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FSucheingabe"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Spieler suchen"
		CType(Me.GridAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
