<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FMannschaft
	Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMannschaft))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command4 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command12 = New System.Windows.Forms.Button()
		Me.Command10 = New System.Windows.Forms.Button()
		Me.Command9 = New System.Windows.Forms.Button()
		Me.ComboBox1 = New System.Windows.Forms.ComboBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.B_lösch = New System.Windows.Forms.Button()
		Me.B_Ändern = New System.Windows.Forms.Button()
		Me.B_NeueMannschaft = New System.Windows.Forms.Button()
		Me._Label2_6 = New System.Windows.Forms.Label()
		Me._Label2_9 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.PD_Druck = New System.Drawing.Printing.PrintDocument()
		Me.TFlightzahl = New System.Windows.Forms.TextBox()
		Me.GridStart = New System.Windows.Forms.DataGridView()
		Me.GridNamen = New System.Windows.Forms.DataGridView()
		Me.GridStartBeginn = New System.Windows.Forms.DataGridView()
		Me.GridN = New System.Windows.Forms.DataGridView()
		Me.GridStartEnde = New System.Windows.Forms.DataGridView()
		Me.Grid1 = New System.Windows.Forms.DataGridView()
		Me._GridSKopie_0 = New System.Windows.Forms.DataGridView()
		Me._GridSKopie_1 = New System.Windows.Forms.DataGridView()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.TStreichergebnis = New System.Windows.Forms.TextBox()
		Me._Label2_7 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.ComboSortiere = New System.Windows.Forms.ComboBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Label5 = New System.Windows.Forms.Label()
		Me.LV_List2 = New System.Windows.Forms.ListView()
		Me.Frame1.SuspendLayout()
		CType(Me.GridStart, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridN, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(528, 305)
		Me.Command4.Margin = New System.Windows.Forms.Padding(4)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(37, 28)
		Me.Command4.TabIndex = 14
		Me.Command4.Text = ">>"
		Me.Command4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.Command4, "Alle entfernen")
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(528, 273)
		Me.Command3.Margin = New System.Windows.Forms.Padding(4)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(37, 28)
		Me.Command3.TabIndex = 13
		Me.Command3.Text = "<<"
		Me.Command3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.Command3, "Alle hinzufügen")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(528, 217)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(37, 28)
		Me.Command2.TabIndex = 12
		Me.Command2.Text = ">"
		Me.Command2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.Command2, "Entfernen")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(528, 185)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(37, 28)
		Me.Command1.TabIndex = 11
		Me.Command1.Text = "<"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.Command1, "Hinzufügen")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Command12
		'
		Me.Command12.BackColor = System.Drawing.SystemColors.Control
		Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command12.Location = New System.Drawing.Point(794, 490)
		Me.Command12.Margin = New System.Windows.Forms.Padding(4)
		Me.Command12.Name = "Command12"
		Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command12.Size = New System.Drawing.Size(91, 28)
		Me.Command12.TabIndex = 20
		Me.Command12.Text = "&Hilfe"
		Me.Command12.UseVisualStyleBackColor = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(893, 490)
		Me.Command10.Margin = New System.Windows.Forms.Padding(4)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(88, 28)
		Me.Command10.TabIndex = 21
		Me.Command10.Text = "&Zurück"
		Me.Command10.UseVisualStyleBackColor = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(16, 490)
		Me.Command9.Margin = New System.Windows.Forms.Padding(4)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(93, 28)
		Me.Command9.TabIndex = 18
		Me.Command9.Text = "&Drucken"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'ComboBox1
		'
		Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ComboBox1.FormattingEnabled = True
		Me.ComboBox1.Location = New System.Drawing.Point(211, 148)
		Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(189, 24)
		Me.ComboBox1.TabIndex = 7
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.B_lösch)
		Me.Frame1.Controls.Add(Me.B_Ändern)
		Me.Frame1.Controls.Add(Me.B_NeueMannschaft)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(367, 57)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(614, 62)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Mannschaften neu/bearbeiten"
		'
		'B_lösch
		'
		Me.B_lösch.BackColor = System.Drawing.SystemColors.Control
		Me.B_lösch.Cursor = System.Windows.Forms.Cursors.Default
		Me.B_lösch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.B_lösch.Location = New System.Drawing.Point(228, 23)
		Me.B_lösch.Margin = New System.Windows.Forms.Padding(4)
		Me.B_lösch.Name = "B_lösch"
		Me.B_lösch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.B_lösch.Size = New System.Drawing.Size(157, 29)
		Me.B_lösch.TabIndex = 3
		Me.B_lösch.Text = "Mannschaft &löschen"
		Me.B_lösch.UseVisualStyleBackColor = False
		'
		'B_Ändern
		'
		Me.B_Ändern.BackColor = System.Drawing.SystemColors.Control
		Me.B_Ändern.Cursor = System.Windows.Forms.Cursors.Default
		Me.B_Ändern.ForeColor = System.Drawing.SystemColors.ControlText
		Me.B_Ändern.Location = New System.Drawing.Point(435, 23)
		Me.B_Ändern.Margin = New System.Windows.Forms.Padding(4)
		Me.B_Ändern.Name = "B_Ändern"
		Me.B_Ändern.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.B_Ändern.Size = New System.Drawing.Size(157, 29)
		Me.B_Ändern.TabIndex = 2
		Me.B_Ändern.Text = "Namen &ändern "
		Me.B_Ändern.UseVisualStyleBackColor = False
		'
		'B_NeueMannschaft
		'
		Me.B_NeueMannschaft.BackColor = System.Drawing.SystemColors.Control
		Me.B_NeueMannschaft.Cursor = System.Windows.Forms.Cursors.Default
		Me.B_NeueMannschaft.ForeColor = System.Drawing.SystemColors.ControlText
		Me.B_NeueMannschaft.Location = New System.Drawing.Point(27, 24)
		Me.B_NeueMannschaft.Margin = New System.Windows.Forms.Padding(4)
		Me.B_NeueMannschaft.Name = "B_NeueMannschaft"
		Me.B_NeueMannschaft.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.B_NeueMannschaft.Size = New System.Drawing.Size(157, 29)
		Me.B_NeueMannschaft.TabIndex = 1
		Me.B_NeueMannschaft.Text = "&Neue Mannschaft "
		Me.B_NeueMannschaft.UseVisualStyleBackColor = False
		'
		'_Label2_6
		'
		Me._Label2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Label2_6.Location = New System.Drawing.Point(16, 14)
		Me._Label2_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_6.Name = "_Label2_6"
		Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_6.Size = New System.Drawing.Size(332, 62)
		Me._Label2_6.TabIndex = 52
		Me._Label2_6.Text = "#"
		Me._Label2_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_Label2_9
		'
		Me._Label2_9.AutoSize = True
		Me._Label2_9.BackColor = System.Drawing.Color.Transparent
		Me._Label2_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_9.Location = New System.Drawing.Point(11, 87)
		Me._Label2_9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_9.Name = "_Label2_9"
		Me._Label2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_9.Size = New System.Drawing.Size(130, 17)
		Me._Label2_9.TabIndex = 51
		Me._Label2_9.Text = "Mannschaftsgröße:"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(512, 148)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(57, 20)
		Me.Label1.TabIndex = 35
		Me.Label1.Text = "Label1"
		Me.Label1.Visible = False
		'
		'TFlightzahl
		'
		Me.TFlightzahl.Location = New System.Drawing.Point(149, 83)
		Me.TFlightzahl.Margin = New System.Windows.Forms.Padding(4)
		Me.TFlightzahl.MaxLength = 3
		Me.TFlightzahl.Name = "TFlightzahl"
		Me.TFlightzahl.Size = New System.Drawing.Size(40, 22)
		Me.TFlightzahl.TabIndex = 21
		'
		'GridStart
		'
		Me.GridStart.AllowUserToAddRows = False
		Me.GridStart.AllowUserToDeleteRows = False
		Me.GridStart.AllowUserToResizeColumns = False
		Me.GridStart.AllowUserToResizeRows = False
		Me.GridStart.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.GridStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridStart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.GridStart.Location = New System.Drawing.Point(44, 185)
		Me.GridStart.Margin = New System.Windows.Forms.Padding(4)
		Me.GridStart.Name = "GridStart"
		Me.GridStart.RowTemplate.Height = 24
		Me.GridStart.Size = New System.Drawing.Size(476, 442)
		Me.GridStart.TabIndex = 8
		'
		'GridNamen
		'
		Me.GridNamen.AllowUserToAddRows = False
		Me.GridNamen.AllowUserToDeleteRows = False
		Me.GridNamen.AllowUserToResizeColumns = False
		Me.GridNamen.AllowUserToResizeRows = False
		Me.GridNamen.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.GridNamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridNamen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.GridNamen.Location = New System.Drawing.Point(501, 212)
		Me.GridNamen.Margin = New System.Windows.Forms.Padding(4)
		Me.GridNamen.Name = "GridNamen"
		Me.GridNamen.RowTemplate.Height = 24
		Me.GridNamen.Size = New System.Drawing.Size(459, 415)
		Me.GridNamen.TabIndex = 15
		'
		'GridStartBeginn
		'
		Me.GridStartBeginn.AllowUserToAddRows = False
		Me.GridStartBeginn.AllowUserToDeleteRows = False
		Me.GridStartBeginn.AllowUserToResizeColumns = False
		Me.GridStartBeginn.AllowUserToResizeRows = False
		Me.GridStartBeginn.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.GridStartBeginn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridStartBeginn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.GridStartBeginn.Location = New System.Drawing.Point(333, 393)
		Me.GridStartBeginn.Margin = New System.Windows.Forms.Padding(4)
		Me.GridStartBeginn.Name = "GridStartBeginn"
		Me.GridStartBeginn.RowTemplate.Height = 24
		Me.GridStartBeginn.Size = New System.Drawing.Size(895, 70)
		Me.GridStartBeginn.TabIndex = 59
		Me.GridStartBeginn.Visible = False
		'
		'GridN
		'
		Me.GridN.AllowUserToAddRows = False
		Me.GridN.AllowUserToDeleteRows = False
		Me.GridN.AllowUserToResizeColumns = False
		Me.GridN.AllowUserToResizeRows = False
		Me.GridN.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.GridN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.GridN.Location = New System.Drawing.Point(835, 230)
		Me.GridN.Margin = New System.Windows.Forms.Padding(4)
		Me.GridN.Name = "GridN"
		Me.GridN.RowTemplate.Height = 24
		Me.GridN.Size = New System.Drawing.Size(919, 188)
		Me.GridN.TabIndex = 60
		Me.GridN.Visible = False
		'
		'GridStartEnde
		'
		Me.GridStartEnde.AllowUserToAddRows = False
		Me.GridStartEnde.AllowUserToDeleteRows = False
		Me.GridStartEnde.AllowUserToResizeColumns = False
		Me.GridStartEnde.AllowUserToResizeRows = False
		Me.GridStartEnde.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.GridStartEnde.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GridStartEnde.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.GridStartEnde.Location = New System.Drawing.Point(893, 261)
		Me.GridStartEnde.Margin = New System.Windows.Forms.Padding(4)
		Me.GridStartEnde.Name = "GridStartEnde"
		Me.GridStartEnde.RowTemplate.Height = 24
		Me.GridStartEnde.Size = New System.Drawing.Size(543, 113)
		Me.GridStartEnde.TabIndex = 61
		Me.GridStartEnde.Visible = False
		'
		'Grid1
		'
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.AllowUserToResizeColumns = False
		Me.Grid1.AllowUserToResizeRows = False
		Me.Grid1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.Grid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid1.Location = New System.Drawing.Point(265, 160)
		Me.Grid1.Margin = New System.Windows.Forms.Padding(4)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.RowTemplate.Height = 24
		Me.Grid1.Size = New System.Drawing.Size(476, 225)
		Me.Grid1.TabIndex = 62
		Me.Grid1.Visible = False
		'
		'_GridSKopie_0
		'
		Me._GridSKopie_0.AllowUserToAddRows = False
		Me._GridSKopie_0.AllowUserToDeleteRows = False
		Me._GridSKopie_0.AllowUserToResizeColumns = False
		Me._GridSKopie_0.AllowUserToResizeRows = False
		Me._GridSKopie_0.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me._GridSKopie_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._GridSKopie_0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me._GridSKopie_0.Location = New System.Drawing.Point(276, 170)
		Me._GridSKopie_0.Margin = New System.Windows.Forms.Padding(4)
		Me._GridSKopie_0.Name = "_GridSKopie_0"
		Me._GridSKopie_0.RowTemplate.Height = 24
		Me._GridSKopie_0.Size = New System.Drawing.Size(476, 225)
		Me._GridSKopie_0.TabIndex = 63
		Me._GridSKopie_0.Visible = False
		'
		'_GridSKopie_1
		'
		Me._GridSKopie_1.AllowUserToAddRows = False
		Me._GridSKopie_1.AllowUserToDeleteRows = False
		Me._GridSKopie_1.AllowUserToResizeColumns = False
		Me._GridSKopie_1.AllowUserToResizeRows = False
		Me._GridSKopie_1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me._GridSKopie_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._GridSKopie_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me._GridSKopie_1.Location = New System.Drawing.Point(276, 180)
		Me._GridSKopie_1.Margin = New System.Windows.Forms.Padding(4)
		Me._GridSKopie_1.Name = "_GridSKopie_1"
		Me._GridSKopie_1.RowTemplate.Height = 24
		Me._GridSKopie_1.Size = New System.Drawing.Size(476, 225)
		Me._GridSKopie_1.TabIndex = 64
		Me._GridSKopie_1.Visible = False
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(199, 96)
		Me.Button1.Margin = New System.Windows.Forms.Padding(4)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(149, 28)
		Me.Button1.TabIndex = 22
		Me.Button1.Text = "Neu berechnen"
		Me.Button1.UseVisualStyleBackColor = False
		'
		'TStreichergebnis
		'
		Me.TStreichergebnis.Location = New System.Drawing.Point(149, 112)
		Me.TStreichergebnis.Margin = New System.Windows.Forms.Padding(4)
		Me.TStreichergebnis.MaxLength = 2
		Me.TStreichergebnis.Name = "TStreichergebnis"
		Me.TStreichergebnis.Size = New System.Drawing.Size(40, 22)
		Me.TStreichergebnis.TabIndex = 23
		Me.TStreichergebnis.Text = "0"
		'
		'_Label2_7
		'
		Me._Label2_7.AutoSize = True
		Me._Label2_7.BackColor = System.Drawing.Color.Transparent
		Me._Label2_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_7.Location = New System.Drawing.Point(13, 115)
		Me._Label2_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_7.Name = "_Label2_7"
		Me._Label2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_7.Size = New System.Drawing.Size(126, 17)
		Me._Label2_7.TabIndex = 67
		Me._Label2_7.Text = "Streichergebnisse:"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(13, 160)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(96, 17)
		Me.Label3.TabIndex = 68
		Me.Label3.Text = "Mannschaft:"
		'
		'ComboSortiere
		'
		Me.ComboSortiere.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboSortiere.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboSortiere.FormattingEnabled = True
		Me.ComboSortiere.Location = New System.Drawing.Point(728, 149)
		Me.ComboSortiere.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboSortiere.Name = "ComboSortiere"
		Me.ComboSortiere.Size = New System.Drawing.Size(252, 24)
		Me.ComboSortiere.TabIndex = 69
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(477, 154)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(127, 20)
		Me.Label4.TabIndex = 70
		Me.Label4.Text = "Sortierreihenfolge:"
		'
		'Timer1
		'
		Me.Timer1.Interval = 50
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.LightCoral
		Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.White
		Me.Label5.Location = New System.Drawing.Point(367, 13)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(614, 40)
		Me.Label5.TabIndex = 71
		Me.Label5.Text = "Label5"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label5.Visible = False
		'
		'LV_List2
		'
		Me.LV_List2.Location = New System.Drawing.Point(436, 214)
		Me.LV_List2.MultiSelect = False
		Me.LV_List2.Name = "LV_List2"
		Me.LV_List2.Size = New System.Drawing.Size(121, 97)
		Me.LV_List2.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.LV_List2.TabIndex = 72
		Me.LV_List2.UseCompatibleStateImageBehavior = False
		Me.LV_List2.View = System.Windows.Forms.View.List
		Me.LV_List2.Visible = False
		'
		'FMannschaft
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.Command10
		Me.ClientSize = New System.Drawing.Size(992, 524)
		Me.Controls.Add(Me.LV_List2)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.ComboSortiere)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TStreichergebnis)
		Me.Controls.Add(Me._Label2_7)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.GridStartEnde)
		Me.Controls.Add(Me.ComboBox1)
		Me.Controls.Add(Me.GridN)
		Me.Controls.Add(Me.GridStartBeginn)
		Me.Controls.Add(Me.TFlightzahl)
		Me.Controls.Add(Me.Command12)
		Me.Controls.Add(Me.Command10)
		Me.Controls.Add(Me.Command9)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Command4)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me._Label2_6)
		Me.Controls.Add(Me._Label2_9)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.GridStart)
		Me.Controls.Add(Me.GridNamen)
		Me.Controls.Add(Me._GridSKopie_1)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me._GridSKopie_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(57, 150)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FMannschaft"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Form1"
		Me.Frame1.ResumeLayout(False)
		CType(Me.GridStart, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridN, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents _GridSKopie_1 As System.Windows.Forms.DataGridView
End Class
