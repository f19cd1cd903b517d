<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FPLatzzuordnung
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Label1 = New System.Windows.Forms.Label
		Me.ComboPlatz = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.ComboFolge = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.ComboTee = New System.Windows.Forms.ComboBox
		Me.ComboAbschlag = New System.Windows.Forms.ComboBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.ComboGeschlecht = New System.Windows.Forms.ComboBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.TextAlter = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.TextNetto = New System.Windows.Forms.TextBox
		Me.CmdNeu = New System.Windows.Forms.Button
		Me.CmdÄndern = New System.Windows.Forms.Button
		Me.CmdLöschen = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Grid1
		'
		Me.Grid1.Location = New System.Drawing.Point(12, 12)
		Me.Grid1.Size = New System.Drawing.Size(756, 200)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.MultiSelect = False
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 226)
		Me.Label1.Size = New System.Drawing.Size(100, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Platz:"
		'
		'ComboPlatz
		'
		Me.ComboPlatz.Location = New System.Drawing.Point(120, 222)
		Me.ComboPlatz.Size = New System.Drawing.Size(260, 21)
		Me.ComboPlatz.Name = "ComboPlatz"
		Me.ComboPlatz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(400, 226)
		Me.Label2.Size = New System.Drawing.Size(100, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.Text = "Neunerfolge:"
		'
		'ComboFolge
		'
		Me.ComboFolge.Location = New System.Drawing.Point(500, 222)
		Me.ComboFolge.Size = New System.Drawing.Size(260, 21)
		Me.ComboFolge.Name = "ComboFolge"
		Me.ComboFolge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(12, 256)
		Me.Label3.Size = New System.Drawing.Size(100, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.Text = "Abschlag:"
		'
		'ComboTee
		'
		Me.ComboTee.Location = New System.Drawing.Point(120, 252)
		Me.ComboTee.Size = New System.Drawing.Size(120, 21)
		Me.ComboTee.Name = "ComboTee"
		Me.ComboTee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'ComboAbschlag
		'
		Me.ComboAbschlag.Location = New System.Drawing.Point(250, 252)
		Me.ComboAbschlag.Size = New System.Drawing.Size(130, 21)
		Me.ComboAbschlag.Name = "ComboAbschlag"
		Me.ComboAbschlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(400, 256)
		Me.Label4.Size = New System.Drawing.Size(100, 18)
		Me.Label4.Name = "Label4"
		Me.Label4.Text = "Spieler:"
		'
		'ComboGeschlecht
		'
		Me.ComboGeschlecht.Location = New System.Drawing.Point(500, 252)
		Me.ComboGeschlecht.Size = New System.Drawing.Size(120, 21)
		Me.ComboGeschlecht.Name = "ComboGeschlecht"
		Me.ComboGeschlecht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(12, 286)
		Me.Label5.Size = New System.Drawing.Size(100, 18)
		Me.Label5.Name = "Label5"
		Me.Label5.Text = "Altersklassen:"
		'
		'TextAlter
		'
		Me.TextAlter.Location = New System.Drawing.Point(120, 282)
		Me.TextAlter.Size = New System.Drawing.Size(260, 21)
		Me.TextAlter.Name = "TextAlter"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(400, 286)
		Me.Label6.Size = New System.Drawing.Size(100, 18)
		Me.Label6.Name = "Label6"
		Me.Label6.Text = "Vorgabenklassen:"
		'
		'TextNetto
		'
		Me.TextNetto.Location = New System.Drawing.Point(500, 282)
		Me.TextNetto.Size = New System.Drawing.Size(260, 21)
		Me.TextNetto.Name = "TextNetto"
		'
		'CmdNeu
		'
		Me.CmdNeu.Location = New System.Drawing.Point(12, 324)
		Me.CmdNeu.Size = New System.Drawing.Size(94, 26)
		Me.CmdNeu.Name = "CmdNeu"
		Me.CmdNeu.Text = "&Hinzufügen"
		'
		'CmdÄndern
		'
		Me.CmdÄndern.Location = New System.Drawing.Point(112, 324)
		Me.CmdÄndern.Size = New System.Drawing.Size(94, 26)
		Me.CmdÄndern.Name = "CmdÄndern"
		Me.CmdÄndern.Text = "Ä&ndern"
		'
		'CmdLöschen
		'
		Me.CmdLöschen.Location = New System.Drawing.Point(212, 324)
		Me.CmdLöschen.Size = New System.Drawing.Size(94, 26)
		Me.CmdLöschen.Name = "CmdLöschen"
		Me.CmdLöschen.Text = "&Entfernen"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(600, 324)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(688, 324)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FPLatzzuordnung
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(780, 362)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.CmdLöschen)
		Me.Controls.Add(Me.CmdÄndern)
		Me.Controls.Add(Me.CmdNeu)
		Me.Controls.Add(Me.TextNetto)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.TextAlter)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.ComboGeschlecht)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.ComboAbschlag)
		Me.Controls.Add(Me.ComboTee)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.ComboFolge)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.ComboPlatz)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Grid1)
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FPLatzzuordnung"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Platzzuordnung"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ComboPlatz As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ComboFolge As System.Windows.Forms.ComboBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents ComboTee As System.Windows.Forms.ComboBox
	Friend WithEvents ComboAbschlag As System.Windows.Forms.ComboBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents ComboGeschlecht As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents TextAlter As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents TextNetto As System.Windows.Forms.TextBox
	Friend WithEvents CmdNeu As System.Windows.Forms.Button
	Friend WithEvents CmdÄndern As System.Windows.Forms.Button
	Friend WithEvents CmdLöschen As System.Windows.Forms.Button
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
