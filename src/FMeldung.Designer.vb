<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FMeldung
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents CommandOK As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.CommandOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(420, 40)
		Me.Label1.TabIndex = 0
		'
		'Text1
		'
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Location = New System.Drawing.Point(12, 52)
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.Text1.Size = New System.Drawing.Size(420, 220)
		Me.Text1.TabIndex = 1
		Me.Text1.TabStop = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 278)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(420, 40)
		Me.Label2.TabIndex = 2
		'
		'CommandOK
		'
		Me.CommandOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.CommandOK.Location = New System.Drawing.Point(337, 324)
		Me.CommandOK.Name = "CommandOK"
		Me.CommandOK.Size = New System.Drawing.Size(95, 28)
		Me.CommandOK.TabIndex = 0
		Me.CommandOK.Text = "OK"
		'
		'FMeldung
		'
		Me.AcceptButton = Me.CommandOK
		Me.CancelButton = Me.CommandOK
		Me.ClientSize = New System.Drawing.Size(444, 364)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.CommandOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FMeldung"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Meldung"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
