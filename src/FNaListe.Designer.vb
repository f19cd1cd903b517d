<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FNaListe
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
		Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
		Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.ComboPool = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.TextName = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.TextVorname = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextClub = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.ComboGeschlecht = New System.Windows.Forms.ComboBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.TextStamm = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.TextJahrgang = New System.Windows.Forms.TextBox
		Me.CheckPro = New System.Windows.Forms.CheckBox
		Me.CmdNeu = New System.Windows.Forms.Button
		Me.CmdSpeichern = New System.Windows.Forms.Button
		Me.CmdLöschen = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.ToolStrip1.SuspendLayout()
		Me.Frame1.SuspendLayout()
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
		Me.Grid1.Size = New System.Drawing.Size(736, 330)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.ReadOnly = True
		Me.Grid1.MultiSelect = False
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'Frame1
		'
		Me.Frame1.Location = New System.Drawing.Point(12, 368)
		Me.Frame1.Size = New System.Drawing.Size(736, 110)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Text = "Spieler"
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.ComboPool)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.TextName)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.TextVorname)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.TextClub)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.ComboGeschlecht)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.TextStamm)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.TextJahrgang)
		Me.Frame1.Controls.Add(Me.CheckPro)
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(10, 20)
		Me.Label1.Size = New System.Drawing.Size(60, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Pool:"
		'
		'ComboPool
		'
		Me.ComboPool.Location = New System.Drawing.Point(74, 18)
		Me.ComboPool.Size = New System.Drawing.Size(260, 21)
		Me.ComboPool.Name = "ComboPool"
		Me.ComboPool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(10, 50)
		Me.Label2.Size = New System.Drawing.Size(60, 18)
		Me.Label2.Name = "Label2"
		'
		'TextName (surname; with TextVorname at most 30 characters as "Nachname, Vorname")
		'
		Me.TextName.Location = New System.Drawing.Point(74, 48)
		Me.TextName.Size = New System.Drawing.Size(150, 20)
		Me.TextName.Name = "TextName"
		Me.TextName.MaxLength = 16
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(234, 50)
		Me.Label7.Size = New System.Drawing.Size(60, 18)
		Me.Label7.Name = "Label7"
		'
		'TextVorname
		'
		Me.TextVorname.Location = New System.Drawing.Point(298, 48)
		Me.TextVorname.Size = New System.Drawing.Size(120, 20)
		Me.TextVorname.Name = "TextVorname"
		Me.TextVorname.MaxLength = 12
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(430, 50)
		Me.Label3.Size = New System.Drawing.Size(40, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.Text = "Club:"
		'
		'TextClub
		'
		Me.TextClub.Location = New System.Drawing.Point(474, 48)
		Me.TextClub.Size = New System.Drawing.Size(200, 20)
		Me.TextClub.Name = "TextClub"
		Me.TextClub.MaxLength = 30
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(10, 80)
		Me.Label4.Size = New System.Drawing.Size(60, 18)
		Me.Label4.Name = "Label4"
		Me.Label4.Text = "Geschlecht:"
		'
		'ComboGeschlecht
		'
		Me.ComboGeschlecht.Location = New System.Drawing.Point(74, 78)
		Me.ComboGeschlecht.Size = New System.Drawing.Size(100, 21)
		Me.ComboGeschlecht.Name = "ComboGeschlecht"
		Me.ComboGeschlecht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(184, 80)
		Me.Label5.Size = New System.Drawing.Size(60, 18)
		Me.Label5.Name = "Label5"
		Me.Label5.Text = "Handicap:"
		'
		'TextStamm
		'
		Me.TextStamm.Location = New System.Drawing.Point(248, 78)
		Me.TextStamm.Size = New System.Drawing.Size(60, 20)
		Me.TextStamm.Name = "TextStamm"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(346, 80)
		Me.Label6.Size = New System.Drawing.Size(60, 18)
		Me.Label6.Name = "Label6"
		Me.Label6.Text = "Jahrgang:"
		'
		'TextJahrgang
		'
		Me.TextJahrgang.Location = New System.Drawing.Point(410, 78)
		Me.TextJahrgang.Size = New System.Drawing.Size(60, 20)
		Me.TextJahrgang.Name = "TextJahrgang"
		Me.TextJahrgang.MaxLength = 4
		'
		'CheckPro
		'
		Me.CheckPro.Location = New System.Drawing.Point(486, 78)
		Me.CheckPro.Size = New System.Drawing.Size(60, 22)
		Me.CheckPro.Name = "CheckPro"
		Me.CheckPro.Text = "Pro"
		'
		'CmdNeu
		'
		Me.CmdNeu.Location = New System.Drawing.Point(12, 486)
		Me.CmdNeu.Size = New System.Drawing.Size(90, 26)
		Me.CmdNeu.Name = "CmdNeu"
		Me.CmdNeu.Text = "Neu"
		'
		'CmdSpeichern
		'
		Me.CmdSpeichern.Location = New System.Drawing.Point(110, 486)
		Me.CmdSpeichern.Size = New System.Drawing.Size(90, 26)
		Me.CmdSpeichern.Name = "CmdSpeichern"
		Me.CmdSpeichern.Text = "Speichern"
		'
		'CmdLöschen
		'
		Me.CmdLöschen.Location = New System.Drawing.Point(208, 486)
		Me.CmdLöschen.Size = New System.Drawing.Size(90, 26)
		Me.CmdLöschen.Name = "CmdLöschen"
		Me.CmdLöschen.Text = "Löschen"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(668, 486)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Schließen"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		'
		'FNaListe
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(760, 520)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.CmdLöschen)
		Me.Controls.Add(Me.CmdSpeichern)
		Me.Controls.Add(Me.CmdNeu)
		Me.Controls.Add(Me.Frame1)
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
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
	Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
	Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ComboPool As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TextName As System.Windows.Forms.TextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents TextVorname As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TextClub As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents ComboGeschlecht As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents TextStamm As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents TextJahrgang As System.Windows.Forms.TextBox
	Friend WithEvents CheckPro As System.Windows.Forms.CheckBox
	Friend WithEvents CmdNeu As System.Windows.Forms.Button
	Friend WithEvents CmdSpeichern As System.Windows.Forms.Button
	Friend WithEvents CmdLöschen As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
