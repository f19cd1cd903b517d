<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FVorStartliste
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents LabelFlight As System.Windows.Forms.Label
	Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents LabelStartzeit As System.Windows.Forms.Label
	Friend WithEvents TStartzeit_H As System.Windows.Forms.TextBox
	Friend WithEvents LabelDoppelpunkt As System.Windows.Forms.Label
	Friend WithEvents TStartzeit_M As System.Windows.Forms.TextBox
	Friend WithEvents UpDowmAMPM As System.Windows.Forms.DomainUpDown
	Friend WithEvents LabelIntervall As System.Windows.Forms.Label
	Friend WithEvents TIntervall As System.Windows.Forms.TextBox
	Friend WithEvents LabelFlightzahl As System.Windows.Forms.Label
	Friend WithEvents TFlightzahl As System.Windows.Forms.TextBox
	Friend WithEvents FrameStart As System.Windows.Forms.GroupBox
	Friend WithEvents StartNormal As System.Windows.Forms.RadioButton
	Friend WithEvents StartKanone As System.Windows.Forms.RadioButton
	Friend WithEvents Start2Tees As System.Windows.Forms.RadioButton
	Friend WithEvents LabelTee As System.Windows.Forms.Label
	Friend WithEvents TTee As System.Windows.Forms.DomainUpDown
	Friend WithEvents LabelTee2 As System.Windows.Forms.Label
	Friend WithEvents TTee2 As System.Windows.Forms.DomainUpDown
	Friend WithEvents FrameTeilnehmer As System.Windows.Forms.GroupBox
	Friend WithEvents OptionAlle As System.Windows.Forms.RadioButton
	Friend WithEvents OptionHerren As System.Windows.Forms.RadioButton
	Friend WithEvents OptionDamen As System.Windows.Forms.RadioButton
	Friend WithEvents CommandOK As System.Windows.Forms.Button
	Friend WithEvents CommandAbbrechen As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.LabelFlight = New System.Windows.Forms.Label
		Me.UpDown1 = New System.Windows.Forms.NumericUpDown
		Me.LabelStartzeit = New System.Windows.Forms.Label
		Me.TStartzeit_H = New System.Windows.Forms.TextBox
		Me.LabelDoppelpunkt = New System.Windows.Forms.Label
		Me.TStartzeit_M = New System.Windows.Forms.TextBox
		Me.UpDowmAMPM = New System.Windows.Forms.DomainUpDown
		Me.LabelIntervall = New System.Windows.Forms.Label
		Me.TIntervall = New System.Windows.Forms.TextBox
		Me.LabelFlightzahl = New System.Windows.Forms.Label
		Me.TFlightzahl = New System.Windows.Forms.TextBox
		Me.FrameStart = New System.Windows.Forms.GroupBox
		Me.StartNormal = New System.Windows.Forms.RadioButton
		Me.StartKanone = New System.Windows.Forms.RadioButton
		Me.Start2Tees = New System.Windows.Forms.RadioButton
		Me.LabelTee = New System.Windows.Forms.Label
		Me.TTee = New System.Windows.Forms.DomainUpDown
		Me.LabelTee2 = New System.Windows.Forms.Label
		Me.TTee2 = New System.Windows.Forms.DomainUpDown
		Me.FrameTeilnehmer = New System.Windows.Forms.GroupBox
		Me.OptionAlle = New System.Windows.Forms.RadioButton
		Me.OptionHerren = New System.Windows.Forms.RadioButton
		Me.OptionDamen = New System.Windows.Forms.RadioButton
		Me.CommandOK = New System.Windows.Forms.Button
		Me.CommandAbbrechen = New System.Windows.Forms.Button
		Me.FrameStart.SuspendLayout()
		Me.FrameTeilnehmer.SuspendLayout()
		CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LabelFlight
		'
		Me.LabelFlight.Location = New System.Drawing.Point(12, 14)
		Me.LabelFlight.Size = New System.Drawing.Size(150, 20)
		Me.LabelFlight.Text = "Flightgröße"
		Me.LabelFlight.Name = "LabelFlight"
		Me.LabelFlight.TabIndex = 0
		'
		'UpDown1
		'
		Me.UpDown1.Location = New System.Drawing.Point(170, 12)
		Me.UpDown1.Size = New System.Drawing.Size(50, 22)
		Me.UpDown1.ReadOnly = True
		Me.UpDown1.BackColor = System.Drawing.SystemColors.Window
		Me.UpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.UpDown1.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
		Me.UpDown1.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
		Me.UpDown1.Value = New Decimal(New Integer() {4, 0, 0, 0})
		Me.UpDown1.Name = "UpDown1"
		Me.UpDown1.TabIndex = 1
		'
		'LabelStartzeit
		'
		Me.LabelStartzeit.Location = New System.Drawing.Point(12, 44)
		Me.LabelStartzeit.Size = New System.Drawing.Size(150, 20)
		Me.LabelStartzeit.Text = "Erste Startzeit"
		Me.LabelStartzeit.Name = "LabelStartzeit"
		Me.LabelStartzeit.TabIndex = 2
		'
		'TStartzeit_H
		'
		Me.TStartzeit_H.Location = New System.Drawing.Point(170, 42)
		Me.TStartzeit_H.Size = New System.Drawing.Size(30, 22)
		Me.TStartzeit_H.MaxLength = 2
		Me.TStartzeit_H.Text = "08"
		Me.TStartzeit_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TStartzeit_H.Name = "TStartzeit_H"
		Me.TStartzeit_H.TabIndex = 3
		'
		'LabelDoppelpunkt
		'
		Me.LabelDoppelpunkt.Location = New System.Drawing.Point(201, 44)
		Me.LabelDoppelpunkt.Size = New System.Drawing.Size(8, 20)
		Me.LabelDoppelpunkt.Text = ":"
		Me.LabelDoppelpunkt.Name = "LabelDoppelpunkt"
		Me.LabelDoppelpunkt.TabIndex = 4
		'
		'TStartzeit_M
		'
		Me.TStartzeit_M.Location = New System.Drawing.Point(210, 42)
		Me.TStartzeit_M.Size = New System.Drawing.Size(30, 22)
		Me.TStartzeit_M.MaxLength = 2
		Me.TStartzeit_M.Text = "00"
		Me.TStartzeit_M.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TStartzeit_M.Name = "TStartzeit_M"
		Me.TStartzeit_M.TabIndex = 5
		'
		'UpDowmAMPM
		'
		Me.UpDowmAMPM.Location = New System.Drawing.Point(248, 42)
		Me.UpDowmAMPM.Size = New System.Drawing.Size(50, 22)
		Me.UpDowmAMPM.ReadOnly = True
		Me.UpDowmAMPM.Name = "UpDowmAMPM"
		Me.UpDowmAMPM.TabIndex = 6
		'
		'LabelIntervall
		'
		Me.LabelIntervall.Location = New System.Drawing.Point(12, 74)
		Me.LabelIntervall.Size = New System.Drawing.Size(150, 20)
		Me.LabelIntervall.Text = "Abstand (Minuten)"
		Me.LabelIntervall.Name = "LabelIntervall"
		Me.LabelIntervall.TabIndex = 7
		'
		'TIntervall
		'
		Me.TIntervall.Location = New System.Drawing.Point(170, 72)
		Me.TIntervall.Size = New System.Drawing.Size(40, 22)
		Me.TIntervall.MaxLength = 2
		Me.TIntervall.Text = "10"
		Me.TIntervall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TIntervall.Name = "TIntervall"
		Me.TIntervall.TabIndex = 8
		'
		'LabelFlightzahl
		'
		Me.LabelFlightzahl.Location = New System.Drawing.Point(12, 104)
		Me.LabelFlightzahl.Size = New System.Drawing.Size(150, 20)
		Me.LabelFlightzahl.Text = "Anzahl Flights"
		Me.LabelFlightzahl.Name = "LabelFlightzahl"
		Me.LabelFlightzahl.TabIndex = 9
		'
		'TFlightzahl
		'
		Me.TFlightzahl.Location = New System.Drawing.Point(170, 102)
		Me.TFlightzahl.Size = New System.Drawing.Size(40, 22)
		Me.TFlightzahl.MaxLength = 3
		Me.TFlightzahl.Text = "1"
		Me.TFlightzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TFlightzahl.Name = "TFlightzahl"
		Me.TFlightzahl.TabIndex = 10
		'
		'FrameStart
		'
		Me.FrameStart.Controls.Add(Me.StartNormal)
		Me.FrameStart.Controls.Add(Me.StartKanone)
		Me.FrameStart.Controls.Add(Me.Start2Tees)
		Me.FrameStart.Controls.Add(Me.LabelTee)
		Me.FrameStart.Controls.Add(Me.TTee)
		Me.FrameStart.Controls.Add(Me.LabelTee2)
		Me.FrameStart.Controls.Add(Me.TTee2)
		Me.FrameStart.Location = New System.Drawing.Point(12, 134)
		Me.FrameStart.Size = New System.Drawing.Size(290, 110)
		Me.FrameStart.Text = "Start"
		Me.FrameStart.Name = "FrameStart"
		Me.FrameStart.TabIndex = 11
		Me.FrameStart.TabStop = False
		'
		'StartNormal
		'
		Me.StartNormal.Location = New System.Drawing.Point(10, 20)
		Me.StartNormal.Size = New System.Drawing.Size(120, 22)
		Me.StartNormal.Checked = True
		Me.StartNormal.Text = "Ein Tee"
		Me.StartNormal.Name = "StartNormal"
		Me.StartNormal.TabIndex = 0
		'
		'StartKanone
		'
		Me.StartKanone.Location = New System.Drawing.Point(10, 46)
		Me.StartKanone.Size = New System.Drawing.Size(120, 22)
		Me.StartKanone.Text = "Kanone"
		Me.StartKanone.Name = "StartKanone"
		Me.StartKanone.TabIndex = 1
		'
		'Start2Tees
		'
		Me.Start2Tees.Location = New System.Drawing.Point(10, 72)
		Me.Start2Tees.Size = New System.Drawing.Size(120, 22)
		Me.Start2Tees.Text = "2 Tees"
		Me.Start2Tees.Name = "Start2Tees"
		Me.Start2Tees.TabIndex = 2
		'
		'LabelTee
		'
		Me.LabelTee.Location = New System.Drawing.Point(140, 22)
		Me.LabelTee.Size = New System.Drawing.Size(70, 20)
		Me.LabelTee.Text = "Tee"
		Me.LabelTee.Name = "LabelTee"
		Me.LabelTee.TabIndex = 3
		'
		'TTee
		'
		Me.TTee.Location = New System.Drawing.Point(215, 20)
		Me.TTee.Size = New System.Drawing.Size(60, 22)
		Me.TTee.ReadOnly = True
		Me.TTee.BackColor = System.Drawing.SystemColors.Window
		Me.TTee.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TTee.Name = "TTee"
		Me.TTee.TabIndex = 4
		'
		'LabelTee2
		'
		Me.LabelTee2.Location = New System.Drawing.Point(140, 74)
		Me.LabelTee2.Size = New System.Drawing.Size(70, 20)
		Me.LabelTee2.Text = "2. Tee"
		Me.LabelTee2.Name = "LabelTee2"
		Me.LabelTee2.TabIndex = 5
		'
		'TTee2
		'
		Me.TTee2.Location = New System.Drawing.Point(215, 72)
		Me.TTee2.Size = New System.Drawing.Size(60, 22)
		Me.TTee2.ReadOnly = True
		Me.TTee2.BackColor = System.Drawing.SystemColors.Window
		Me.TTee2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TTee2.Name = "TTee2"
		Me.TTee2.TabIndex = 6
		'
		'FrameTeilnehmer
		'
		Me.FrameTeilnehmer.Controls.Add(Me.OptionAlle)
		Me.FrameTeilnehmer.Controls.Add(Me.OptionHerren)
		Me.FrameTeilnehmer.Controls.Add(Me.OptionDamen)
		Me.FrameTeilnehmer.Location = New System.Drawing.Point(12, 252)
		Me.FrameTeilnehmer.Size = New System.Drawing.Size(290, 50)
		Me.FrameTeilnehmer.Text = "Teilnehmer"
		Me.FrameTeilnehmer.Name = "FrameTeilnehmer"
		Me.FrameTeilnehmer.TabIndex = 12
		Me.FrameTeilnehmer.TabStop = False
		'
		'OptionAlle
		'
		Me.OptionAlle.Location = New System.Drawing.Point(10, 20)
		Me.OptionAlle.Size = New System.Drawing.Size(80, 22)
		Me.OptionAlle.Checked = True
		Me.OptionAlle.Text = "alle"
		Me.OptionAlle.Name = "OptionAlle"
		Me.OptionAlle.TabIndex = 0
		'
		'OptionHerren
		'
		Me.OptionHerren.Location = New System.Drawing.Point(95, 20)
		Me.OptionHerren.Size = New System.Drawing.Size(90, 22)
		Me.OptionHerren.Text = "Herren"
		Me.OptionHerren.Name = "OptionHerren"
		Me.OptionHerren.TabIndex = 1
		'
		'OptionDamen
		'
		Me.OptionDamen.Location = New System.Drawing.Point(190, 20)
		Me.OptionDamen.Size = New System.Drawing.Size(90, 22)
		Me.OptionDamen.Text = "Damen"
		Me.OptionDamen.Name = "OptionDamen"
		Me.OptionDamen.TabIndex = 2
		'
		'CommandOK
		'
		Me.CommandOK.Location = New System.Drawing.Point(106, 312)
		Me.CommandOK.Size = New System.Drawing.Size(95, 28)
		Me.CommandOK.Text = "OK"
		Me.CommandOK.Name = "CommandOK"
		Me.CommandOK.TabIndex = 13
		'
		'CommandAbbrechen
		'
		Me.CommandAbbrechen.Location = New System.Drawing.Point(207, 312)
		Me.CommandAbbrechen.Size = New System.Drawing.Size(95, 28)
		Me.CommandAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CommandAbbrechen.Text = "Abbrechen"
		Me.CommandAbbrechen.Name = "CommandAbbrechen"
		Me.CommandAbbrechen.TabIndex = 14
		'
		'FVorStartliste
		'
		Me.AcceptButton = Me.CommandOK
		Me.CancelButton = Me.CommandAbbrechen
		Me.ClientSize = New System.Drawing.Size(314, 352)
		Me.Controls.Add(Me.LabelFlight)
		Me.Controls.Add(Me.UpDown1)
		Me.Controls.Add(Me.LabelStartzeit)
		Me.Controls.Add(Me.TStartzeit_H)
		Me.Controls.Add(Me.LabelDoppelpunkt)
		Me.Controls.Add(Me.TStartzeit_M)
		Me.Controls.Add(Me.UpDowmAMPM)
		Me.Controls.Add(Me.LabelIntervall)
		Me.Controls.Add(Me.TIntervall)
		Me.Controls.Add(Me.LabelFlightzahl)
		Me.Controls.Add(Me.TFlightzahl)
		Me.Controls.Add(Me.FrameStart)
		Me.Controls.Add(Me.FrameTeilnehmer)
		Me.Controls.Add(Me.CommandOK)
		Me.Controls.Add(Me.CommandAbbrechen)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FVorStartliste"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Startliste"
		Me.FrameStart.ResumeLayout(False)
		Me.FrameTeilnehmer.ResumeLayout(False)
		CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
