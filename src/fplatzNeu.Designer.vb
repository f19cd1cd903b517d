<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fplatzNeu
	Inherits System.Windows.Forms.Form

#Region "Vom Windows Form Designer generierter Code"

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fplatzNeu))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command2 = New System.Windows.Forms.Button()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Combo3 = New System.Windows.Forms.TextBox()
		Me.CheckLänge = New System.Windows.Forms.CheckBox()
		Me.Option9 = New System.Windows.Forms.RadioButton()
		Me.Option18 = New System.Windows.Forms.RadioButton()
		Me.Option27 = New System.Windows.Forms.RadioButton()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.LabelP2 = New System.Windows.Forms.Label()
		Me._Frame1_0 = New System.Windows.Forms.GroupBox()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.TCR_E = New System.Windows.Forms.TextBox()
		Me.TCR_Z = New System.Windows.Forms.TextBox()
		Me._CheckP_0 = New System.Windows.Forms.CheckBox()
		Me._CheckP_1 = New System.Windows.Forms.CheckBox()
		Me._CheckP_2 = New System.Windows.Forms.CheckBox()
		Me.OptionG1 = New System.Windows.Forms.RadioButton()
		Me.OptionG0 = New System.Windows.Forms.RadioButton()
		Me.TSlope = New System.Windows.Forms.TextBox()
		Me.Combo4 = New System.Windows.Forms.ComboBox()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me._Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.LabelP1 = New System.Windows.Forms.Label()
		Me.LabelP3 = New System.Windows.Forms.Label()
		Me._Label2_2 = New System.Windows.Forms.Label()
		Me._Label2_1 = New System.Windows.Forms.Label()
		Me._Label2_0 = New System.Windows.Forms.Label()
		Me._LabPar_0 = New System.Windows.Forms.Label()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.Mnu_Plätze = New System.Windows.Forms.ToolStripMenuItem()
		Me.Mnu_Neu = New System.Windows.Forms.ToolStripMenuItem()
		Me.Mnu_Ändern = New System.Windows.Forms.ToolStripMenuItem()
		Me.Mnu_Löschen = New System.Windows.Forms.ToolStripMenuItem()
		Me.Mnu_Anzeigen = New System.Windows.Forms.ToolStripMenuItem()
		Me.Mnu_Hilfe = New System.Windows.Forms.ToolStripMenuItem()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.Frame2.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(41, 610)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(229, 26)
		Me.Command2.TabIndex = 301
		Me.Command2.Text = "&OK"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 16
		Me.List1.Location = New System.Drawing.Point(937, 610)
		Me.List1.Margin = New System.Windows.Forms.Padding(4)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(176, 20)
		Me.List1.Sorted = True
		Me.List1.TabIndex = 18
		Me.List1.Visible = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Combo3)
		Me.Frame2.Controls.Add(Me.CheckLänge)
		Me.Frame2.Controls.Add(Me.Option9)
		Me.Frame2.Controls.Add(Me.Option18)
		Me.Frame2.Controls.Add(Me.Option27)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(13, 45)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(295, 217)
		Me.Frame2.TabIndex = 0
		Me.Frame2.TabStop = False
		'
		'Combo3
		'
		Me.Combo3.Location = New System.Drawing.Point(19, 62)
		Me.Combo3.MaxLength = 40
		Me.Combo3.Name = "Combo3"
		Me.Combo3.Size = New System.Drawing.Size(262, 22)
		Me.Combo3.TabIndex = 1
		'
		'CheckLänge
		'
		Me.CheckLänge.AutoSize = True
		Me.CheckLänge.Location = New System.Drawing.Point(28, 182)
		Me.CheckLänge.Margin = New System.Windows.Forms.Padding(4)
		Me.CheckLänge.Name = "CheckLänge"
		Me.CheckLänge.Size = New System.Drawing.Size(209, 21)
		Me.CheckLänge.TabIndex = 5
		Me.CheckLänge.Text = "Mit &Distanzen der Golflöcher"
		Me.CheckLänge.UseVisualStyleBackColor = True
		'
		'Option9
		'
		Me.Option9.AutoSize = True
		Me.Option9.BackColor = System.Drawing.SystemColors.Control
		Me.Option9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option9.Location = New System.Drawing.Point(28, 97)
		Me.Option9.Margin = New System.Windows.Forms.Padding(4)
		Me.Option9.Name = "Option9"
		Me.Option9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option9.Size = New System.Drawing.Size(237, 21)
		Me.Option9.TabIndex = 2
		Me.Option9.TabStop = True
		Me.Option9.Text = "9-&Loch-Platz für 9-Loch-Turniere"
		Me.Option9.UseVisualStyleBackColor = False
		'
		'Option18
		'
		Me.Option18.AutoSize = True
		Me.Option18.BackColor = System.Drawing.SystemColors.Control
		Me.Option18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option18.Location = New System.Drawing.Point(28, 122)
		Me.Option18.Margin = New System.Windows.Forms.Padding(4)
		Me.Option18.Name = "Option18"
		Me.Option18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option18.Size = New System.Drawing.Size(117, 21)
		Me.Option18.TabIndex = 3
		Me.Option18.TabStop = True
		Me.Option18.Text = "18-L&och-Platz"
		Me.Option18.UseVisualStyleBackColor = False
		'
		'Option27
		'
		Me.Option27.AutoSize = True
		Me.Option27.BackColor = System.Drawing.SystemColors.Control
		Me.Option27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option27.Location = New System.Drawing.Point(28, 147)
		Me.Option27.Margin = New System.Windows.Forms.Padding(4)
		Me.Option27.Name = "Option27"
		Me.Option27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option27.Size = New System.Drawing.Size(117, 21)
		Me.Option27.TabIndex = 4
		Me.Option27.TabStop = True
		Me.Option27.Text = "27-Loch-&Platz"
		Me.Option27.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(16, 36)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(151, 17)
		Me.Label5.TabIndex = 255
		Me.Label5.Text = "Name des Golfplatzes:"
		'
		'LabelP2
		'
		Me.LabelP2.BackColor = System.Drawing.Color.ForestGreen
		Me.LabelP2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabelP2.Location = New System.Drawing.Point(577, 48)
		Me.LabelP2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabelP2.Name = "LabelP2"
		Me.LabelP2.Size = New System.Drawing.Size(217, 549)
		Me.LabelP2.TabIndex = 247
		'
		'_Frame1_0
		'
		Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_0.Controls.Add(Me.Panel2)
		Me._Frame1_0.Controls.Add(Me.TCR_E)
		Me._Frame1_0.Controls.Add(Me.TCR_Z)
		Me._Frame1_0.Controls.Add(Me._CheckP_0)
		Me._Frame1_0.Controls.Add(Me._CheckP_1)
		Me._Frame1_0.Controls.Add(Me._CheckP_2)
		Me._Frame1_0.Controls.Add(Me.OptionG1)
		Me._Frame1_0.Controls.Add(Me.OptionG0)
		Me._Frame1_0.Controls.Add(Me.TSlope)
		Me._Frame1_0.Controls.Add(Me.Combo4)
		Me._Frame1_0.Controls.Add(Me._Label1_0)
		Me._Frame1_0.Controls.Add(Me._Label1_2)
		Me._Frame1_0.Controls.Add(Me._Label1_1)
		Me._Frame1_0.Controls.Add(Me.Label3)
		Me._Frame1_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_0.Location = New System.Drawing.Point(11, 277)
		Me._Frame1_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_0.Name = "_Frame1_0"
		Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_0.Size = New System.Drawing.Size(295, 320)
		Me._Frame1_0.TabIndex = 6
		Me._Frame1_0.TabStop = False
		Me._Frame1_0.Text = "Abschläge"
		'
		'Panel2
		'
		Me.Panel2.AutoSize = True
		Me.Panel2.Location = New System.Drawing.Point(18, 184)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(114, 38)
		Me.Panel2.TabIndex = 13
		'
		'TCR_E
		'
		Me.TCR_E.AcceptsReturn = True
		Me.TCR_E.BackColor = System.Drawing.SystemColors.Window
		Me.TCR_E.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TCR_E.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TCR_E.Location = New System.Drawing.Point(180, 236)
		Me.TCR_E.Margin = New System.Windows.Forms.Padding(4)
		Me.TCR_E.MaxLength = 1
		Me.TCR_E.Name = "TCR_E"
		Me.TCR_E.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TCR_E.Size = New System.Drawing.Size(19, 22)
		Me.TCR_E.TabIndex = 22
		'
		'TCR_Z
		'
		Me.TCR_Z.AcceptsReturn = True
		Me.TCR_Z.BackColor = System.Drawing.SystemColors.Window
		Me.TCR_Z.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TCR_Z.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TCR_Z.Location = New System.Drawing.Point(136, 236)
		Me.TCR_Z.Margin = New System.Windows.Forms.Padding(4)
		Me.TCR_Z.MaxLength = 2
		Me.TCR_Z.Name = "TCR_Z"
		Me.TCR_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TCR_Z.Size = New System.Drawing.Size(27, 22)
		Me.TCR_Z.TabIndex = 21
		'
		'_CheckP_0
		'
		Me._CheckP_0.Appearance = System.Windows.Forms.Appearance.Button
		Me._CheckP_0.BackColor = System.Drawing.SystemColors.Control
		Me._CheckP_0.Checked = True
		Me._CheckP_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._CheckP_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._CheckP_0.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
		Me._CheckP_0.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._CheckP_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._CheckP_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._CheckP_0.Location = New System.Drawing.Point(15, 96)
		Me._CheckP_0.Margin = New System.Windows.Forms.Padding(4)
		Me._CheckP_0.Name = "_CheckP_0"
		Me._CheckP_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CheckP_0.Size = New System.Drawing.Size(87, 28)
		Me._CheckP_0.TabIndex = 8
		Me._CheckP_0.Text = "A+B"
		Me._CheckP_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._CheckP_0.UseVisualStyleBackColor = False
		'
		'_CheckP_1
		'
		Me._CheckP_1.Appearance = System.Windows.Forms.Appearance.Button
		Me._CheckP_1.BackColor = System.Drawing.SystemColors.Control
		Me._CheckP_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._CheckP_1.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
		Me._CheckP_1.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._CheckP_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._CheckP_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._CheckP_1.Location = New System.Drawing.Point(103, 96)
		Me._CheckP_1.Margin = New System.Windows.Forms.Padding(4)
		Me._CheckP_1.Name = "_CheckP_1"
		Me._CheckP_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CheckP_1.Size = New System.Drawing.Size(87, 28)
		Me._CheckP_1.TabIndex = 9
		Me._CheckP_1.Text = "5"
		Me._CheckP_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._CheckP_1.UseVisualStyleBackColor = False
		'
		'_CheckP_2
		'
		Me._CheckP_2.Appearance = System.Windows.Forms.Appearance.Button
		Me._CheckP_2.BackColor = System.Drawing.SystemColors.Control
		Me._CheckP_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._CheckP_2.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
		Me._CheckP_2.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._CheckP_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._CheckP_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._CheckP_2.Location = New System.Drawing.Point(191, 96)
		Me._CheckP_2.Margin = New System.Windows.Forms.Padding(4)
		Me._CheckP_2.Name = "_CheckP_2"
		Me._CheckP_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CheckP_2.Size = New System.Drawing.Size(88, 28)
		Me._CheckP_2.TabIndex = 10
		Me._CheckP_2.Text = "C+A"
		Me._CheckP_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._CheckP_2.UseVisualStyleBackColor = False
		'
		'OptionG1
		'
		Me.OptionG1.BackColor = System.Drawing.SystemColors.Control
		Me.OptionG1.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionG1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OptionG1.Location = New System.Drawing.Point(152, 142)
		Me.OptionG1.Margin = New System.Windows.Forms.Padding(4)
		Me.OptionG1.Name = "OptionG1"
		Me.OptionG1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionG1.Size = New System.Drawing.Size(136, 23)
		Me.OptionG1.TabIndex = 12
		Me.OptionG1.Text = "&Damenabschlag"
		Me.OptionG1.UseVisualStyleBackColor = False
		'
		'OptionG0
		'
		Me.OptionG0.BackColor = System.Drawing.SystemColors.Control
		Me.OptionG0.Checked = True
		Me.OptionG0.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionG0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OptionG0.Location = New System.Drawing.Point(15, 142)
		Me.OptionG0.Margin = New System.Windows.Forms.Padding(4)
		Me.OptionG0.Name = "OptionG0"
		Me.OptionG0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionG0.Size = New System.Drawing.Size(141, 23)
		Me.OptionG0.TabIndex = 11
		Me.OptionG0.TabStop = True
		Me.OptionG0.Text = "&Herrenabschlag"
		Me.OptionG0.UseVisualStyleBackColor = False
		'
		'TSlope
		'
		Me.TSlope.AcceptsReturn = True
		Me.TSlope.BackColor = System.Drawing.SystemColors.Window
		Me.TSlope.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TSlope.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TSlope.Location = New System.Drawing.Point(136, 267)
		Me.TSlope.Margin = New System.Windows.Forms.Padding(4)
		Me.TSlope.MaxLength = 3
		Me.TSlope.Name = "TSlope"
		Me.TSlope.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TSlope.Size = New System.Drawing.Size(43, 22)
		Me.TSlope.TabIndex = 23
		'
		'Combo4
		'
		Me.Combo4.BackColor = System.Drawing.SystemColors.Window
		Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo4.IntegralHeight = False
		Me.Combo4.Location = New System.Drawing.Point(16, 52)
		Me.Combo4.Margin = New System.Windows.Forms.Padding(4)
		Me.Combo4.Name = "Combo4"
		Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo4.Size = New System.Drawing.Size(175, 24)
		Me.Combo4.TabIndex = 7
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.Color.Transparent
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(87, 238)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(27, 17)
		Me._Label1_0.TabIndex = 258
		Me._Label1_0.Text = "CR"
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.Color.Transparent
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(87, 269)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(44, 17)
		Me._Label1_2.TabIndex = 259
		Me._Label1_2.Text = "Slope"
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(13, 30)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(162, 17)
		Me._Label1_1.TabIndex = 246
		Me._Label1_1.Text = "Bezeichnung der Plätze:"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(164, 240)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(14, 20)
		Me.Label3.TabIndex = 261
		Me.Label3.Text = ","
		'
		'LabelP1
		'
		Me.LabelP1.BackColor = System.Drawing.Color.ForestGreen
		Me.LabelP1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabelP1.Location = New System.Drawing.Point(323, 51)
		Me.LabelP1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabelP1.Name = "LabelP1"
		Me.LabelP1.Size = New System.Drawing.Size(237, 546)
		Me.LabelP1.TabIndex = 246
		'
		'LabelP3
		'
		Me.LabelP3.BackColor = System.Drawing.Color.ForestGreen
		Me.LabelP3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LabelP3.Location = New System.Drawing.Point(810, 46)
		Me.LabelP3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabelP3.Name = "LabelP3"
		Me.LabelP3.Size = New System.Drawing.Size(218, 548)
		Me.LabelP3.TabIndex = 248
		'
		'_Label2_2
		'
		Me._Label2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_2.ForeColor = System.Drawing.SystemColors.HighlightText
		Me._Label2_2.Location = New System.Drawing.Point(371, 46)
		Me._Label2_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(20, 18)
		Me._Label2_2.TabIndex = 440
		Me._Label2_2.Text = "#"
		'
		'_Label2_1
		'
		Me._Label2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.HighlightText
		Me._Label2_1.Location = New System.Drawing.Point(323, 46)
		Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(20, 18)
		Me._Label2_1.TabIndex = 439
		Me._Label2_1.Text = "#"
		'
		'_Label2_0
		'
		Me._Label2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.HighlightText
		Me._Label2_0.Location = New System.Drawing.Point(423, 46)
		Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(20, 18)
		Me._Label2_0.TabIndex = 438
		Me._Label2_0.Text = "#"
		'
		'_LabPar_0
		'
		Me._LabPar_0.BackColor = System.Drawing.Color.White
		Me._LabPar_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabPar_0.ForeColor = System.Drawing.Color.White
		Me._LabPar_0.Location = New System.Drawing.Point(312, 336)
		Me._LabPar_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._LabPar_0.Name = "_LabPar_0"
		Me._LabPar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabPar_0.Size = New System.Drawing.Size(3, 16)
		Me._LabPar_0.TabIndex = 444
		Me._LabPar_0.Text = "Par"
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Plätze, Me.Mnu_Hilfe})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(807, 28)
		Me.MenuStrip1.TabIndex = 446
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'Mnu_Plätze
		'
		Me.Mnu_Plätze.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Neu, Me.Mnu_Ändern, Me.Mnu_Löschen, Me.Mnu_Anzeigen})
		Me.Mnu_Plätze.Name = "Mnu_Plätze"
		Me.Mnu_Plätze.Size = New System.Drawing.Size(90, 24)
		Me.Mnu_Plätze.Text = "Golfplätze"
		'
		'Mnu_Neu
		'
		Me.Mnu_Neu.Name = "Mnu_Neu"
		Me.Mnu_Neu.Size = New System.Drawing.Size(140, 24)
		Me.Mnu_Neu.Text = "Neu"
		'
		'Mnu_Ändern
		'
		Me.Mnu_Ändern.Name = "Mnu_Ändern"
		Me.Mnu_Ändern.Size = New System.Drawing.Size(140, 24)
		Me.Mnu_Ändern.Text = "Ändern"
		'
		'Mnu_Löschen
		'
		Me.Mnu_Löschen.Name = "Mnu_Löschen"
		Me.Mnu_Löschen.Size = New System.Drawing.Size(140, 24)
		Me.Mnu_Löschen.Text = "Löschen"
		'
		'Mnu_Anzeigen
		'
		Me.Mnu_Anzeigen.Name = "Mnu_Anzeigen"
		Me.Mnu_Anzeigen.Size = New System.Drawing.Size(140, 24)
		Me.Mnu_Anzeigen.Text = "Anzeigen"
		'
		'Mnu_Hilfe
		'
		Me.Mnu_Hilfe.Name = "Mnu_Hilfe"
		Me.Mnu_Hilfe.Size = New System.Drawing.Size(53, 24)
		Me.Mnu_Hilfe.Text = "Hilfe"
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(671, 610)
		Me.Button1.Margin = New System.Windows.Forms.Padding(4)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(121, 26)
		Me.Button1.TabIndex = 447
		Me.Button1.Text = "Zurück"
		Me.Button1.UseVisualStyleBackColor = False
		'
		'fplatzNeu
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(807, 653)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me._LabPar_0)
		Me.Controls.Add(Me._Label2_2)
		Me.Controls.Add(Me._Label2_1)
		Me.Controls.Add(Me._Label2_0)
		Me.Controls.Add(Me._Frame1_0)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.LabelP3)
		Me.Controls.Add(Me.LabelP2)
		Me.Controls.Add(Me.LabelP1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(10, 120)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "fplatzNeu"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me._Frame1_0.ResumeLayout(False)
		Me._Frame1_0.PerformLayout()
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
