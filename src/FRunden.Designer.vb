<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FRunden
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.GridTurnier = New System.Windows.Forms.DataGridView
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Option1 = New System.Windows.Forms.RadioButton
		Me.Option2 = New System.Windows.Forms.RadioButton
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Option3 = New System.Windows.Forms.RadioButton
		Me.Option4 = New System.Windows.Forms.RadioButton
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.CheckEclectic = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SpinRunden = New System.Windows.Forms.NumericUpDown
		Me.Label2 = New System.Windows.Forms.Label
		Me.SpinRundenMin = New System.Windows.Forms.NumericUpDown
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Stech0 = New System.Windows.Forms.RadioButton
		Me.Stech1 = New System.Windows.Forms.RadioButton
		Me.Stech2 = New System.Windows.Forms.RadioButton
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.RBStechenOhne = New System.Windows.Forms.RadioButton
		Me.RB_StechSchwLei = New System.Windows.Forms.RadioButton
		Me.RB_StechLetzte = New System.Windows.Forms.RadioButton
		Me.RBStechenSchwer = New System.Windows.Forms.RadioButton
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame4.SuspendLayout()
		CType(Me.GridTurnier, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpinRunden, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpinRundenMin, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GridTurnier
		'
		Me.GridTurnier.Location = New System.Drawing.Point(12, 12)
		Me.GridTurnier.Size = New System.Drawing.Size(380, 456)
		Me.GridTurnier.Name = "GridTurnier"
		Me.GridTurnier.AllowUserToAddRows = False
		Me.GridTurnier.AllowUserToDeleteRows = False
		Me.GridTurnier.ReadOnly = True
		Me.GridTurnier.RowHeadersVisible = False
		Me.GridTurnier.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.GridTurnier.MultiSelect = True
		'
		'Frame1
		'
		Me.Frame1.Location = New System.Drawing.Point(404, 8)
		Me.Frame1.Size = New System.Drawing.Size(224, 66)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Controls.Add(Me.Option1)
		Me.Frame1.Controls.Add(Me.Option2)
		'
		'Option1
		'
		Me.Option1.Location = New System.Drawing.Point(10, 16)
		Me.Option1.Size = New System.Drawing.Size(208, 22)
		Me.Option1.Name = "Option1"
		Me.Option1.Text = "Alle Turniere"
		Me.Option1.Checked = True
		'
		'Option2
		'
		Me.Option2.Location = New System.Drawing.Point(10, 40)
		Me.Option2.Size = New System.Drawing.Size(208, 22)
		Me.Option2.Name = "Option2"
		Me.Option2.Text = "Ausgewählte Turniere"
		'
		'Frame2
		'
		Me.Frame2.Location = New System.Drawing.Point(404, 78)
		Me.Frame2.Size = New System.Drawing.Size(224, 66)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Controls.Add(Me.Option3)
		Me.Frame2.Controls.Add(Me.Option4)
		'
		'Option3
		'
		Me.Option3.Location = New System.Drawing.Point(10, 16)
		Me.Option3.Size = New System.Drawing.Size(208, 22)
		Me.Option3.Name = "Option3"
		Me.Option3.Text = "Eclectic nach Schlägen"
		'
		'Option4
		'
		Me.Option4.Location = New System.Drawing.Point(10, 40)
		Me.Option4.Size = New System.Drawing.Size(208, 22)
		Me.Option4.Name = "Option4"
		Me.Option4.Text = "Handicapwertung"
		Me.Option4.Checked = True
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(414, 148)
		Me.Check1.Size = New System.Drawing.Size(214, 22)
		Me.Check1.Name = "Check1"
		Me.Check1.Text = "Jahresqualifikation"
		'
		'CheckEclectic
		'
		Me.CheckEclectic.Location = New System.Drawing.Point(414, 170)
		Me.CheckEclectic.Size = New System.Drawing.Size(214, 22)
		Me.CheckEclectic.Name = "CheckEclectic"
		Me.CheckEclectic.Text = "Eclectic"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(414, 198)
		Me.Label1.Size = New System.Drawing.Size(150, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Beste Runden (0 = alle):"
		'
		'SpinRunden
		'
		Me.SpinRunden.Location = New System.Drawing.Point(570, 196)
		Me.SpinRunden.Size = New System.Drawing.Size(58, 20)
		Me.SpinRunden.Name = "SpinRunden"
		Me.SpinRunden.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(414, 222)
		Me.Label2.Size = New System.Drawing.Size(150, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.Text = "Mindestzahl Runden:"
		'
		'SpinRundenMin
		'
		Me.SpinRundenMin.Location = New System.Drawing.Point(570, 220)
		Me.SpinRundenMin.Size = New System.Drawing.Size(58, 20)
		Me.SpinRundenMin.Name = "SpinRundenMin"
		Me.SpinRundenMin.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		'
		'Frame3
		'
		Me.Frame3.Location = New System.Drawing.Point(404, 246)
		Me.Frame3.Size = New System.Drawing.Size(224, 90)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Text = "Stechen"
		Me.Frame3.Controls.Add(Me.Stech0)
		Me.Frame3.Controls.Add(Me.Stech1)
		Me.Frame3.Controls.Add(Me.Stech2)
		'
		'Stech0
		'
		Me.Stech0.Location = New System.Drawing.Point(10, 16)
		Me.Stech0.Size = New System.Drawing.Size(208, 22)
		Me.Stech0.Name = "Stech0"
		Me.Stech0.Text = "0"
		Me.Stech0.Checked = True
		'
		'Stech1
		'
		Me.Stech1.Location = New System.Drawing.Point(10, 40)
		Me.Stech1.Size = New System.Drawing.Size(208, 22)
		Me.Stech1.Name = "Stech1"
		Me.Stech1.Text = "1"
		'
		'Stech2
		'
		Me.Stech2.Location = New System.Drawing.Point(10, 64)
		Me.Stech2.Size = New System.Drawing.Size(208, 22)
		Me.Stech2.Name = "Stech2"
		Me.Stech2.Text = "2"
		'
		'Frame4
		'
		Me.Frame4.Location = New System.Drawing.Point(404, 340)
		Me.Frame4.Size = New System.Drawing.Size(224, 106)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Text = "Stechen Eclectic"
		Me.Frame4.Controls.Add(Me.RBStechenOhne)
		Me.Frame4.Controls.Add(Me.RB_StechSchwLei)
		Me.Frame4.Controls.Add(Me.RB_StechLetzte)
		Me.Frame4.Controls.Add(Me.RBStechenSchwer)
		'
		'RBStechenOhne
		'
		Me.RBStechenOhne.Location = New System.Drawing.Point(10, 16)
		Me.RBStechenOhne.Size = New System.Drawing.Size(208, 22)
		Me.RBStechenOhne.Name = "RBStechenOhne"
		Me.RBStechenOhne.Text = "ohne"
		Me.RBStechenOhne.Checked = True
		'
		'RB_StechSchwLei
		'
		Me.RB_StechSchwLei.Location = New System.Drawing.Point(10, 38)
		Me.RB_StechSchwLei.Size = New System.Drawing.Size(208, 22)
		Me.RB_StechSchwLei.Name = "RB_StechSchwLei"
		Me.RB_StechSchwLei.Text = "schwer - leicht"
		'
		'RB_StechLetzte
		'
		Me.RB_StechLetzte.Location = New System.Drawing.Point(10, 60)
		Me.RB_StechLetzte.Size = New System.Drawing.Size(208, 22)
		Me.RB_StechLetzte.Name = "RB_StechLetzte"
		Me.RB_StechLetzte.Text = "letzte Löcher"
		'
		'RBStechenSchwer
		'
		Me.RBStechenSchwer.Location = New System.Drawing.Point(10, 82)
		Me.RBStechenSchwer.Size = New System.Drawing.Size(208, 22)
		Me.RBStechenSchwer.Name = "RBStechenSchwer"
		Me.RBStechenSchwer.Text = "letzte schwere Löcher"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(460, 450)
		Me.Command1.Size = New System.Drawing.Size(80, 26)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "OK"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(548, 450)
		Me.Command2.Size = New System.Drawing.Size(80, 26)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "Abbrechen"
		'
		'FRunden
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(640, 480)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.SpinRundenMin)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.SpinRunden)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.CheckEclectic)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.GridTurnier)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FRunden"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Jahreswertung"
		CType(Me.GridTurnier, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpinRunden, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpinRundenMin, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Friend WithEvents GridTurnier As System.Windows.Forms.DataGridView
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents Option3 As System.Windows.Forms.RadioButton
	Friend WithEvents Option4 As System.Windows.Forms.RadioButton
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents CheckEclectic As System.Windows.Forms.CheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents SpinRunden As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents SpinRundenMin As System.Windows.Forms.NumericUpDown
	Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
	Friend WithEvents Stech0 As System.Windows.Forms.RadioButton
	Friend WithEvents Stech1 As System.Windows.Forms.RadioButton
	Friend WithEvents Stech2 As System.Windows.Forms.RadioButton
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
	Friend WithEvents RBStechenOhne As System.Windows.Forms.RadioButton
	Friend WithEvents RB_StechSchwLei As System.Windows.Forms.RadioButton
	Friend WithEvents RB_StechLetzte As System.Windows.Forms.RadioButton
	Friend WithEvents RBStechenSchwer As System.Windows.Forms.RadioButton
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
End Class
