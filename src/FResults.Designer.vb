<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FResults
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents LabelBrutto As System.Windows.Forms.Label
	Friend WithEvents TBrutto As System.Windows.Forms.TextBox
	Friend WithEvents LabelNetto As System.Windows.Forms.Label
	Friend WithEvents TNetto As System.Windows.Forms.TextBox
	Friend WithEvents LabelPktBrutto As System.Windows.Forms.Label
	Friend WithEvents TPktBrutto As System.Windows.Forms.TextBox
	Friend WithEvents LabelPktNetto As System.Windows.Forms.Label
	Friend WithEvents TPktNetto As System.Windows.Forms.TextBox
	Friend WithEvents FrameStatus As System.Windows.Forms.GroupBox
	Friend WithEvents OptionNormal As System.Windows.Forms.RadioButton
	Friend WithEvents OptionNR As System.Windows.Forms.RadioButton
	Friend WithEvents OptionDQ As System.Windows.Forms.RadioButton
	Friend WithEvents OptionNA As System.Windows.Forms.RadioButton
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command4 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.LabelBrutto = New System.Windows.Forms.Label
		Me.TBrutto = New System.Windows.Forms.TextBox
		Me.LabelNetto = New System.Windows.Forms.Label
		Me.TNetto = New System.Windows.Forms.TextBox
		Me.LabelPktBrutto = New System.Windows.Forms.Label
		Me.TPktBrutto = New System.Windows.Forms.TextBox
		Me.LabelPktNetto = New System.Windows.Forms.Label
		Me.TPktNetto = New System.Windows.Forms.TextBox
		Me.FrameStatus = New System.Windows.Forms.GroupBox
		Me.OptionNormal = New System.Windows.Forms.RadioButton
		Me.OptionNR = New System.Windows.Forms.RadioButton
		Me.OptionDQ = New System.Windows.Forms.RadioButton
		Me.OptionNA = New System.Windows.Forms.RadioButton
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.FrameStatus.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(12, 10)
		Me.Label1.Size = New System.Drawing.Size(330, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 52)
		Me.Label2.Size = New System.Drawing.Size(330, 20)
		Me.Label2.Name = "Label2"
		Me.Label2.TabIndex = 1
		'
		'LabelBrutto
		'
		Me.LabelBrutto.Location = New System.Drawing.Point(12, 84)
		Me.LabelBrutto.Size = New System.Drawing.Size(170, 20)
		Me.LabelBrutto.Text = "Brutto (Schläge)"
		Me.LabelBrutto.Name = "LabelBrutto"
		Me.LabelBrutto.TabIndex = 2
		'
		'TBrutto
		'
		Me.TBrutto.Location = New System.Drawing.Point(190, 82)
		Me.TBrutto.Size = New System.Drawing.Size(60, 22)
		Me.TBrutto.MaxLength = 3
		Me.TBrutto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TBrutto.Name = "TBrutto"
		Me.TBrutto.TabIndex = 3
		'
		'LabelNetto
		'
		Me.LabelNetto.Location = New System.Drawing.Point(12, 114)
		Me.LabelNetto.Size = New System.Drawing.Size(170, 20)
		Me.LabelNetto.Text = "Netto (Schläge)"
		Me.LabelNetto.Name = "LabelNetto"
		Me.LabelNetto.TabIndex = 4
		'
		'TNetto
		'
		Me.TNetto.Location = New System.Drawing.Point(190, 112)
		Me.TNetto.Size = New System.Drawing.Size(60, 22)
		Me.TNetto.MaxLength = 5
		Me.TNetto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TNetto.Name = "TNetto"
		Me.TNetto.TabIndex = 5
		'
		'LabelPktBrutto
		'
		Me.LabelPktBrutto.Location = New System.Drawing.Point(12, 144)
		Me.LabelPktBrutto.Size = New System.Drawing.Size(170, 20)
		Me.LabelPktBrutto.Text = "Punkte brutto"
		Me.LabelPktBrutto.Name = "LabelPktBrutto"
		Me.LabelPktBrutto.TabIndex = 6
		'
		'TPktBrutto
		'
		Me.TPktBrutto.Location = New System.Drawing.Point(190, 142)
		Me.TPktBrutto.Size = New System.Drawing.Size(60, 22)
		Me.TPktBrutto.MaxLength = 3
		Me.TPktBrutto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TPktBrutto.Name = "TPktBrutto"
		Me.TPktBrutto.TabIndex = 7
		'
		'LabelPktNetto
		'
		Me.LabelPktNetto.Location = New System.Drawing.Point(12, 174)
		Me.LabelPktNetto.Size = New System.Drawing.Size(170, 20)
		Me.LabelPktNetto.Text = "Punkte netto"
		Me.LabelPktNetto.Name = "LabelPktNetto"
		Me.LabelPktNetto.TabIndex = 8
		'
		'TPktNetto
		'
		Me.TPktNetto.Location = New System.Drawing.Point(190, 172)
		Me.TPktNetto.Size = New System.Drawing.Size(60, 22)
		Me.TPktNetto.MaxLength = 3
		Me.TPktNetto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.TPktNetto.Name = "TPktNetto"
		Me.TPktNetto.TabIndex = 9
		'
		'FrameStatus
		'
		Me.FrameStatus.Controls.Add(Me.OptionNormal)
		Me.FrameStatus.Controls.Add(Me.OptionNR)
		Me.FrameStatus.Controls.Add(Me.OptionDQ)
		Me.FrameStatus.Controls.Add(Me.OptionNA)
		Me.FrameStatus.Location = New System.Drawing.Point(12, 204)
		Me.FrameStatus.Size = New System.Drawing.Size(330, 50)
		Me.FrameStatus.Text = "Status"
		Me.FrameStatus.Name = "FrameStatus"
		Me.FrameStatus.TabIndex = 10
		Me.FrameStatus.TabStop = False
		'
		'OptionNormal
		'
		Me.OptionNormal.Location = New System.Drawing.Point(10, 20)
		Me.OptionNormal.Size = New System.Drawing.Size(80, 22)
		Me.OptionNormal.Checked = True
		Me.OptionNormal.Text = "normal"
		Me.OptionNormal.Name = "OptionNormal"
		Me.OptionNormal.TabIndex = 0
		'
		'OptionNR
		'
		Me.OptionNR.Location = New System.Drawing.Point(95, 20)
		Me.OptionNR.Size = New System.Drawing.Size(75, 22)
		Me.OptionNR.Text = "NR"
		Me.OptionNR.Name = "OptionNR"
		Me.OptionNR.TabIndex = 1
		'
		'OptionDQ
		'
		Me.OptionDQ.Location = New System.Drawing.Point(175, 20)
		Me.OptionDQ.Size = New System.Drawing.Size(70, 22)
		Me.OptionDQ.Text = "DQ"
		Me.OptionDQ.Name = "OptionDQ"
		Me.OptionDQ.TabIndex = 2
		'
		'OptionNA
		'
		Me.OptionNA.Location = New System.Drawing.Point(250, 20)
		Me.OptionNA.Size = New System.Drawing.Size(70, 22)
		Me.OptionNA.Text = "NA"
		Me.OptionNA.Name = "OptionNA"
		Me.OptionNA.TabIndex = 3
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(146, 266)
		Me.Command1.Size = New System.Drawing.Size(95, 28)
		Me.Command1.Text = "Speichern"
		Me.Command1.Name = "Command1"
		Me.Command1.TabIndex = 11
		'
		'Command4
		'
		Me.Command4.Location = New System.Drawing.Point(247, 266)
		Me.Command4.Size = New System.Drawing.Size(95, 28)
		Me.Command4.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command4.Text = "&Zurück"
		Me.Command4.Name = "Command4"
		Me.Command4.TabIndex = 12
		'
		'FResults
		'
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command4
		Me.ClientSize = New System.Drawing.Size(354, 306)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.LabelBrutto)
		Me.Controls.Add(Me.TBrutto)
		Me.Controls.Add(Me.LabelNetto)
		Me.Controls.Add(Me.TNetto)
		Me.Controls.Add(Me.LabelPktBrutto)
		Me.Controls.Add(Me.TPktBrutto)
		Me.Controls.Add(Me.LabelPktNetto)
		Me.Controls.Add(Me.TPktNetto)
		Me.Controls.Add(Me.FrameStatus)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command4)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FResults"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Ergebnis"
		Me.FrameStatus.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
