<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FDruckertest
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents CommandZurück As System.Windows.Forms.Button
	Friend WithEvents LabelSeite As System.Windows.Forms.Label
	Friend WithEvents CommandVor As System.Windows.Forms.Button
	Friend WithEvents CommandSchließen As System.Windows.Forms.Button
	Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.CommandZurück = New System.Windows.Forms.Button
		Me.LabelSeite = New System.Windows.Forms.Label
		Me.CommandVor = New System.Windows.Forms.Button
		Me.CommandSchließen = New System.Windows.Forms.Button
		Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.CommandZurück)
		Me.Panel1.Controls.Add(Me.LabelSeite)
		Me.Panel1.Controls.Add(Me.CommandVor)
		Me.Panel1.Controls.Add(Me.CommandSchließen)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(700, 40)
		Me.Panel1.TabIndex = 0
		'
		'CommandZurück
		'
		Me.CommandZurück.Location = New System.Drawing.Point(8, 6)
		Me.CommandZurück.Name = "CommandZurück"
		Me.CommandZurück.Size = New System.Drawing.Size(40, 28)
		Me.CommandZurück.TabIndex = 0
		Me.CommandZurück.Text = "<"
		'
		'LabelSeite
		'
		Me.LabelSeite.Location = New System.Drawing.Point(52, 12)
		Me.LabelSeite.Name = "LabelSeite"
		Me.LabelSeite.Size = New System.Drawing.Size(80, 20)
		Me.LabelSeite.TabIndex = 1
		Me.LabelSeite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'CommandVor
		'
		Me.CommandVor.Location = New System.Drawing.Point(136, 6)
		Me.CommandVor.Name = "CommandVor"
		Me.CommandVor.Size = New System.Drawing.Size(40, 28)
		Me.CommandVor.TabIndex = 2
		Me.CommandVor.Text = ">"
		'
		'CommandSchließen
		'
		Me.CommandSchließen.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CommandSchließen.Location = New System.Drawing.Point(190, 6)
		Me.CommandSchließen.Name = "CommandSchließen"
		Me.CommandSchließen.Size = New System.Drawing.Size(100, 28)
		Me.CommandSchließen.TabIndex = 3
		Me.CommandSchließen.Text = "Schließen"
		'
		'PrintPreviewControl1
		'
		Me.PrintPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PrintPreviewControl1.Location = New System.Drawing.Point(0, 40)
		Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
		Me.PrintPreviewControl1.Size = New System.Drawing.Size(700, 760)
		Me.PrintPreviewControl1.TabIndex = 1
		'
		'FDruckertest
		'
		Me.CancelButton = Me.CommandSchließen
		Me.ClientSize = New System.Drawing.Size(700, 800)
		Me.Controls.Add(Me.PrintPreviewControl1)
		Me.Controls.Add(Me.Panel1)
		Me.MinimizeBox = False
		Me.Name = "FDruckertest"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Vorschau"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
