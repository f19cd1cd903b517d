<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FHTMFrage
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents FrameAusgabe As System.Windows.Forms.GroupBox
	Friend WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents FrameFarbe As System.Windows.Forms.GroupBox
	Friend WithEvents OptionF As System.Windows.Forms.RadioButton
	Friend WithEvents OptionSW As System.Windows.Forms.RadioButton
	Friend WithEvents LabelExemplare As System.Windows.Forms.Label
	Friend WithEvents Exemplare As System.Windows.Forms.NumericUpDown
	Friend WithEvents CheckZeile1 As System.Windows.Forms.CheckBox
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents OptionGanzeSeite As System.Windows.Forms.RadioButton
	Friend WithEvents OptionLetzterSpieler As System.Windows.Forms.RadioButton
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents CommandOK As System.Windows.Forms.Button
	Friend WithEvents CommandAbbrechen As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.FrameAusgabe = New System.Windows.Forms.GroupBox
		Me.Option1 = New System.Windows.Forms.RadioButton
		Me.Option2 = New System.Windows.Forms.RadioButton
		Me.FrameFarbe = New System.Windows.Forms.GroupBox
		Me.OptionF = New System.Windows.Forms.RadioButton
		Me.OptionSW = New System.Windows.Forms.RadioButton
		Me.LabelExemplare = New System.Windows.Forms.Label
		Me.Exemplare = New System.Windows.Forms.NumericUpDown
		Me.CheckZeile1 = New System.Windows.Forms.CheckBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.OptionGanzeSeite = New System.Windows.Forms.RadioButton
		Me.OptionLetzterSpieler = New System.Windows.Forms.RadioButton
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.CommandOK = New System.Windows.Forms.Button
		Me.CommandAbbrechen = New System.Windows.Forms.Button
		Me.FrameAusgabe.SuspendLayout()
		Me.FrameFarbe.SuspendLayout()
		CType(Me.Exemplare, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(400, 36)
		Me.Label1.TabIndex = 0
		'
		'FrameAusgabe
		'
		Me.FrameAusgabe.Controls.Add(Me.Option1)
		Me.FrameAusgabe.Controls.Add(Me.Option2)
		Me.FrameAusgabe.Location = New System.Drawing.Point(12, 50)
		Me.FrameAusgabe.Name = "FrameAusgabe"
		Me.FrameAusgabe.Size = New System.Drawing.Size(195, 72)
		Me.FrameAusgabe.TabIndex = 1
		Me.FrameAusgabe.TabStop = False
		Me.FrameAusgabe.Text = "Ausgabe"
		'
		'Option1
		'
		Me.Option1.Checked = True
		Me.Option1.Location = New System.Drawing.Point(10, 20)
		Me.Option1.Name = "Option1"
		Me.Option1.Size = New System.Drawing.Size(175, 22)
		Me.Option1.TabIndex = 0
		Me.Option1.TabStop = True
		Me.Option1.Text = "Drucker"
		'
		'Option2
		'
		Me.Option2.Location = New System.Drawing.Point(10, 44)
		Me.Option2.Name = "Option2"
		Me.Option2.Size = New System.Drawing.Size(175, 22)
		Me.Option2.TabIndex = 1
		Me.Option2.Text = "HTML"
		'
		'FrameFarbe
		'
		Me.FrameFarbe.Controls.Add(Me.OptionF)
		Me.FrameFarbe.Controls.Add(Me.OptionSW)
		Me.FrameFarbe.Location = New System.Drawing.Point(217, 50)
		Me.FrameFarbe.Name = "FrameFarbe"
		Me.FrameFarbe.Size = New System.Drawing.Size(195, 72)
		Me.FrameFarbe.TabIndex = 2
		Me.FrameFarbe.TabStop = False
		Me.FrameFarbe.Text = "Druck"
		'
		'OptionF
		'
		Me.OptionF.Checked = True
		Me.OptionF.Location = New System.Drawing.Point(10, 20)
		Me.OptionF.Name = "OptionF"
		Me.OptionF.Size = New System.Drawing.Size(175, 22)
		Me.OptionF.TabIndex = 0
		Me.OptionF.TabStop = True
		Me.OptionF.Text = "farbig"
		'
		'OptionSW
		'
		Me.OptionSW.Location = New System.Drawing.Point(10, 44)
		Me.OptionSW.Name = "OptionSW"
		Me.OptionSW.Size = New System.Drawing.Size(175, 22)
		Me.OptionSW.TabIndex = 1
		Me.OptionSW.Text = "schwarz-weiß"
		'
		'LabelExemplare
		'
		Me.LabelExemplare.Location = New System.Drawing.Point(12, 134)
		Me.LabelExemplare.Name = "LabelExemplare"
		Me.LabelExemplare.Size = New System.Drawing.Size(120, 20)
		Me.LabelExemplare.TabIndex = 3
		Me.LabelExemplare.Text = "Exemplare"
		'
		'Exemplare
		'
		Me.Exemplare.Location = New System.Drawing.Point(140, 132)
		Me.Exemplare.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		Me.Exemplare.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.Exemplare.Name = "Exemplare"
		Me.Exemplare.Size = New System.Drawing.Size(60, 22)
		Me.Exemplare.TabIndex = 4
		Me.Exemplare.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'CheckZeile1
		'
		Me.CheckZeile1.Location = New System.Drawing.Point(217, 132)
		Me.CheckZeile1.Name = "CheckZeile1"
		Me.CheckZeile1.Size = New System.Drawing.Size(195, 22)
		Me.CheckZeile1.TabIndex = 5
		Me.CheckZeile1.Text = "Zeile 1 nicht drucken"
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.OptionGanzeSeite)
		Me.Frame1.Controls.Add(Me.OptionLetzterSpieler)
		Me.Frame1.Location = New System.Drawing.Point(12, 164)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(400, 72)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Letzte Seite"
		'
		'OptionGanzeSeite
		'
		Me.OptionGanzeSeite.Location = New System.Drawing.Point(10, 20)
		Me.OptionGanzeSeite.Name = "OptionGanzeSeite"
		Me.OptionGanzeSeite.Size = New System.Drawing.Size(380, 22)
		Me.OptionGanzeSeite.TabIndex = 0
		Me.OptionGanzeSeite.Text = "ganze Seite mit leeren Zeilen füllen"
		'
		'OptionLetzterSpieler
		'
		Me.OptionLetzterSpieler.Checked = True
		Me.OptionLetzterSpieler.Location = New System.Drawing.Point(10, 44)
		Me.OptionLetzterSpieler.Name = "OptionLetzterSpieler"
		Me.OptionLetzterSpieler.Size = New System.Drawing.Size(380, 22)
		Me.OptionLetzterSpieler.TabIndex = 1
		Me.OptionLetzterSpieler.TabStop = True
		Me.OptionLetzterSpieler.Text = "nach dem letzten Spieler enden"
		'
		'Panel1
		'
		Me.Panel1.Location = New System.Drawing.Point(12, 164)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(400, 72)
		Me.Panel1.TabIndex = 7
		'
		'CommandOK
		'
		Me.CommandOK.Location = New System.Drawing.Point(216, 246)
		Me.CommandOK.Name = "CommandOK"
		Me.CommandOK.Size = New System.Drawing.Size(95, 28)
		Me.CommandOK.TabIndex = 8
		Me.CommandOK.Text = "OK"
		'
		'CommandAbbrechen
		'
		Me.CommandAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CommandAbbrechen.Location = New System.Drawing.Point(317, 246)
		Me.CommandAbbrechen.Name = "CommandAbbrechen"
		Me.CommandAbbrechen.Size = New System.Drawing.Size(95, 28)
		Me.CommandAbbrechen.TabIndex = 9
		Me.CommandAbbrechen.Text = "Abbrechen"
		'
		'FHTMFrage
		'
		Me.AcceptButton = Me.CommandOK
		Me.CancelButton = Me.CommandAbbrechen
		Me.ClientSize = New System.Drawing.Size(424, 286)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.FrameAusgabe)
		Me.Controls.Add(Me.FrameFarbe)
		Me.Controls.Add(Me.LabelExemplare)
		Me.Controls.Add(Me.Exemplare)
		Me.Controls.Add(Me.CheckZeile1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.CommandOK)
		Me.Controls.Add(Me.CommandAbbrechen)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FHTMFrage"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Ausgabe"
		Me.FrameAusgabe.ResumeLayout(False)
		Me.FrameFarbe.ResumeLayout(False)
		CType(Me.Exemplare, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
