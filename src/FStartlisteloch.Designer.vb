<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class FStartlisteLoch
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FStartlisteLoch))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command4 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command10 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Start2Tees = New System.Windows.Forms.RadioButton
        Me.StartKanone = New System.Windows.Forms.RadioButton
        Me.StartNormal = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Option7 = New System.Windows.Forms.RadioButton
        Me.Option6 = New System.Windows.Forms.RadioButton
        Me.Option5 = New System.Windows.Forms.RadioButton
        Me.Option4 = New System.Windows.Forms.RadioButton
        Me.Option3 = New System.Windows.Forms.RadioButton
        Me._Command5_2 = New System.Windows.Forms.Button
        Me._Command5_1 = New System.Windows.Forms.Button
        Me._Command5_0 = New System.Windows.Forms.Button
        Me._Label2_0 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.UpDowmAMPM = New System.Windows.Forms.DomainUpDown
        Me.TTee2 = New System.Windows.Forms.DomainUpDown
        Me.TTee = New System.Windows.Forms.DomainUpDown
        Me.TStartzeit_M = New System.Windows.Forms.TextBox
        Me.TStartzeit_H = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.UpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Command11 = New System.Windows.Forms.Button
        Me.TNr = New System.Windows.Forms.TextBox
        Me._Label2_5 = New System.Windows.Forms.Label
        Me._Label2_4 = New System.Windows.Forms.Label
        Me._Label2_3 = New System.Windows.Forms.Label
        Me._Label2_2 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Label2_6 = New System.Windows.Forms.Label
        Me._Label2_9 = New System.Windows.Forms.Label
        Me._Label2_8 = New System.Windows.Forms.Label
        Me._Label2_7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PD_Druck = New System.Drawing.Printing.PrintDocument
        Me.TFlightzahl = New System.Windows.Forms.TextBox
        Me.TIntervall = New System.Windows.Forms.TextBox
        Me.GridStart = New System.Windows.Forms.DataGridView
        Me.GridNamen = New System.Windows.Forms.DataGridView
        Me.GridStartBeginn = New System.Windows.Forms.DataGridView
        Me.GridN = New System.Windows.Forms.DataGridView
        Me.GridStartEnde = New System.Windows.Forms.DataGridView
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me._GridSKopie_0 = New System.Windows.Forms.DataGridView
        Me._GridSKopie_1 = New System.Windows.Forms.DataGridView
        Me.Button1 = New System.Windows.Forms.Button
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.List1 = New System.Windows.Forms.ListBox
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.Mnu_Bearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.Mnu_Startlistelöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Mnu_Zurück = New System.Windows.Forms.ToolStripMenuItem
        Me.Mnu_Labels_Scorekarten = New System.Windows.Forms.ToolStripMenuItem
        Me.Mnu_Druck = New System.Windows.Forms.ToolStripMenuItem
        Me.Mnu_Hilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(528, 326)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(37, 28)
        Me.Command4.TabIndex = 26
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
        Me.Command3.Location = New System.Drawing.Point(528, 290)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(37, 28)
        Me.Command3.TabIndex = 25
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
        Me.Command2.Location = New System.Drawing.Point(528, 238)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(37, 28)
        Me.Command2.TabIndex = 24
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
        Me.Command1.Location = New System.Drawing.Point(528, 206)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(37, 28)
        Me.Command1.TabIndex = 23
        Me.Command1.Text = "<"
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Command1, "Hinzufügen")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(901, 511)
        Me.Command10.Margin = New System.Windows.Forms.Padding(4)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(105, 28)
        Me.Command10.TabIndex = 0
        Me.Command10.Text = "&Zurück"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Start2Tees)
        Me.Frame3.Controls.Add(Me.StartKanone)
        Me.Frame3.Controls.Add(Me.StartNormal)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(840, 25)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(164, 142)
        Me.Frame3.TabIndex = 188
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Startart"
        '
        'Start2Tees
        '
        Me.Start2Tees.BackColor = System.Drawing.SystemColors.Control
        Me.Start2Tees.Cursor = System.Windows.Forms.Cursors.Default
        Me.Start2Tees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Start2Tees.Location = New System.Drawing.Point(16, 91)
        Me.Start2Tees.Margin = New System.Windows.Forms.Padding(4)
        Me.Start2Tees.Name = "Start2Tees"
        Me.Start2Tees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Start2Tees.Size = New System.Drawing.Size(133, 21)
        Me.Start2Tees.TabIndex = 21
        Me.Start2Tees.TabStop = True
        Me.Start2Tees.Text = "&Start an 2 Tees"
        Me.Start2Tees.UseVisualStyleBackColor = False
        '
        'StartKanone
        '
        Me.StartKanone.BackColor = System.Drawing.SystemColors.Control
        Me.StartKanone.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartKanone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartKanone.Location = New System.Drawing.Point(16, 67)
        Me.StartKanone.Margin = New System.Windows.Forms.Padding(4)
        Me.StartKanone.Name = "StartKanone"
        Me.StartKanone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartKanone.Size = New System.Drawing.Size(119, 22)
        Me.StartKanone.TabIndex = 20
        Me.StartKanone.TabStop = True
        Me.StartKanone.Text = "&Kanonenstart"
        Me.StartKanone.UseVisualStyleBackColor = False
        '
        'StartNormal
        '
        Me.StartNormal.BackColor = System.Drawing.SystemColors.Control
        Me.StartNormal.Checked = True
        Me.StartNormal.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartNormal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartNormal.Location = New System.Drawing.Point(16, 44)
        Me.StartNormal.Margin = New System.Windows.Forms.Padding(4)
        Me.StartNormal.Name = "StartNormal"
        Me.StartNormal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartNormal.Size = New System.Drawing.Size(125, 22)
        Me.StartNormal.TabIndex = 19
        Me.StartNormal.TabStop = True
        Me.StartNormal.Text = "No&rmaler Start"
        Me.StartNormal.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Option7)
        Me.Frame2.Controls.Add(Me.Option6)
        Me.Frame2.Controls.Add(Me.Option5)
        Me.Frame2.Controls.Add(Me.Option4)
        Me.Frame2.Controls.Add(Me.Option3)
        Me.Frame2.Controls.Add(Me._Command5_2)
        Me.Frame2.Controls.Add(Me._Command5_1)
        Me.Frame2.Controls.Add(Me._Command5_0)
        Me.Frame2.Controls.Add(Me._Label2_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(556, 25)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(272, 142)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Neuberechnung"
        '
        'Option7
        '
        Me.Option7.BackColor = System.Drawing.SystemColors.Control
        Me.Option7.Checked = True
        Me.Option7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option7.Location = New System.Drawing.Point(16, 47)
        Me.Option7.Margin = New System.Windows.Forms.Padding(4)
        Me.Option7.Name = "Option7"
        Me.Option7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option7.Size = New System.Drawing.Size(112, 21)
        Me.Option7.TabIndex = 12
        Me.Option7.TabStop = True
        Me.Option7.Text = "Start&zeit"
        Me.Option7.UseVisualStyleBackColor = False
        '
        'Option6
        '
        Me.Option6.BackColor = System.Drawing.SystemColors.Control
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.Enabled = False
        Me.Option6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.Location = New System.Drawing.Point(16, 112)
        Me.Option6.Margin = New System.Windows.Forms.Padding(4)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(81, 23)
        Me.Option6.TabIndex = 15
        Me.Option6.Text = "Tee &2"
        Me.Option6.UseVisualStyleBackColor = False
        '
        'Option5
        '
        Me.Option5.BackColor = System.Drawing.SystemColors.Control
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.Location = New System.Drawing.Point(16, 91)
        Me.Option5.Margin = New System.Windows.Forms.Padding(4)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(69, 21)
        Me.Option5.TabIndex = 14
        Me.Option5.Text = "&Tee"
        Me.Option5.UseVisualStyleBackColor = False
        '
        'Option4
        '
        Me.Option4.BackColor = System.Drawing.SystemColors.Control
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.Location = New System.Drawing.Point(16, 69)
        Me.Option4.Margin = New System.Windows.Forms.Padding(4)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(85, 21)
        Me.Option4.TabIndex = 13
        Me.Option4.Text = "Inter&vall"
        Me.Option4.UseVisualStyleBackColor = False
        '
        'Option3
        '
        Me.Option3.BackColor = System.Drawing.SystemColors.Control
        Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.Location = New System.Drawing.Point(16, 25)
        Me.Option3.Margin = New System.Windows.Forms.Padding(4)
        Me.Option3.Name = "Option3"
        Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option3.Size = New System.Drawing.Size(104, 22)
        Me.Option3.TabIndex = 11
        Me.Option3.Text = "Fl&ightgröße"
        Me.Option3.UseVisualStyleBackColor = False
        '
        '_Command5_2
        '
        Me._Command5_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_2.Location = New System.Drawing.Point(136, 101)
        Me._Command5_2.Margin = New System.Windows.Forms.Padding(4)
        Me._Command5_2.Name = "_Command5_2"
        Me._Command5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_2.Size = New System.Drawing.Size(120, 26)
        Me._Command5_2.TabIndex = 18
        Me._Command5_2.Text = "Alle Flig&hts"
        Me._Command5_2.UseVisualStyleBackColor = False
        '
        '_Command5_1
        '
        Me._Command5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_1.Enabled = False
        Me._Command5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_1.Location = New System.Drawing.Point(136, 74)
        Me._Command5_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Command5_1.Name = "_Command5_1"
        Me._Command5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_1.Size = New System.Drawing.Size(120, 26)
        Me._Command5_1.TabIndex = 17
        Me._Command5_1.Text = "A&b gewählter F."
        Me._Command5_1.UseVisualStyleBackColor = False
        '
        '_Command5_0
        '
        Me._Command5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_0.Enabled = False
        Me._Command5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_0.Location = New System.Drawing.Point(136, 46)
        Me._Command5_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Command5_0.Name = "_Command5_0"
        Me._Command5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_0.Size = New System.Drawing.Size(120, 26)
        Me._Command5_0.TabIndex = 16
        Me._Command5_0.Text = "Akt&ueller Flight"
        Me._Command5_0.UseVisualStyleBackColor = False
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(133, 23)
        Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(110, 17)
        Me._Label2_0.TabIndex = 38
        Me._Label2_0.Text = "Neu berechnen:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.UpDowmAMPM)
        Me.Frame1.Controls.Add(Me.TTee2)
        Me.Frame1.Controls.Add(Me.TTee)
        Me.Frame1.Controls.Add(Me.TStartzeit_M)
        Me.Frame1.Controls.Add(Me.TStartzeit_H)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.UpDown1)
        Me.Frame1.Controls.Add(Me.Command11)
        Me.Frame1.Controls.Add(Me.TNr)
        Me.Frame1.Controls.Add(Me._Label2_5)
        Me.Frame1.Controls.Add(Me._Label2_4)
        Me.Frame1.Controls.Add(Me._Label2_3)
        Me.Frame1.Controls.Add(Me._Label2_2)
        Me.Frame1.Controls.Add(Me._Label2_1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(265, 25)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(280, 142)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Ausgewählter Flight"
        '
        'UpDowmAMPM
        '
        Me.UpDowmAMPM.AutoSize = True
        Me.UpDowmAMPM.Location = New System.Drawing.Point(164, 84)
        Me.UpDowmAMPM.Name = "UpDowmAMPM"
        Me.UpDowmAMPM.ReadOnly = True
        Me.UpDowmAMPM.Size = New System.Drawing.Size(49, 22)
        Me.UpDowmAMPM.TabIndex = 8
        Me.UpDowmAMPM.Text = "DomainUpDown1"
        '
        'TTee2
        '
        Me.TTee2.Location = New System.Drawing.Point(208, 54)
        Me.TTee2.Margin = New System.Windows.Forms.Padding(4)
        Me.TTee2.Name = "TTee2"
        Me.TTee2.ReadOnly = True
        Me.TTee2.Size = New System.Drawing.Size(59, 22)
        Me.TTee2.TabIndex = 9
        Me.TTee2.Text = "DomainUpDown1"
        Me.TTee2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TTee
        '
        Me.TTee.Location = New System.Drawing.Point(208, 23)
        Me.TTee.Margin = New System.Windows.Forms.Padding(4)
        Me.TTee.Name = "TTee"
        Me.TTee.ReadOnly = True
        Me.TTee.Size = New System.Drawing.Size(59, 22)
        Me.TTee.TabIndex = 8
        Me.TTee.Text = "DomainUpDown1"
        Me.TTee.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TStartzeit_M
        '
        Me.TStartzeit_M.AcceptsReturn = True
        Me.TStartzeit_M.BackColor = System.Drawing.SystemColors.Window
        Me.TStartzeit_M.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TStartzeit_M.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TStartzeit_M.Location = New System.Drawing.Point(133, 84)
        Me.TStartzeit_M.Margin = New System.Windows.Forms.Padding(4)
        Me.TStartzeit_M.MaxLength = 2
        Me.TStartzeit_M.Name = "TStartzeit_M"
        Me.TStartzeit_M.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TStartzeit_M.Size = New System.Drawing.Size(25, 22)
        Me.TStartzeit_M.TabIndex = 7
        '
        'TStartzeit_H
        '
        Me.TStartzeit_H.AcceptsReturn = True
        Me.TStartzeit_H.BackColor = System.Drawing.SystemColors.Window
        Me.TStartzeit_H.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TStartzeit_H.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TStartzeit_H.Location = New System.Drawing.Point(92, 84)
        Me.TStartzeit_H.Margin = New System.Windows.Forms.Padding(4)
        Me.TStartzeit_H.MaxLength = 2
        Me.TStartzeit_H.Name = "TStartzeit_H"
        Me.TStartzeit_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TStartzeit_H.Size = New System.Drawing.Size(27, 22)
        Me.TStartzeit_H.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(119, 84)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(15, 20)
        Me.Label3.TabIndex = 267
        Me.Label3.Text = ":"
        '
        'UpDown1
        '
        Me.UpDown1.Location = New System.Drawing.Point(92, 53)
        Me.UpDown1.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDown1.Name = "UpDown1"
        Me.UpDown1.Size = New System.Drawing.Size(46, 22)
        Me.UpDown1.TabIndex = 5
        Me.UpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(176, 112)
        Me.Command11.Margin = New System.Windows.Forms.Padding(4)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(91, 26)
        Me.Command11.TabIndex = 9
        Me.Command11.Text = "Entfernen"
        Me.Command11.UseVisualStyleBackColor = False
        '
        'TNr
        '
        Me.TNr.AcceptsReturn = True
        Me.TNr.BackColor = System.Drawing.SystemColors.Window
        Me.TNr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TNr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNr.Location = New System.Drawing.Point(92, 23)
        Me.TNr.Margin = New System.Windows.Forms.Padding(4)
        Me.TNr.MaxLength = 0
        Me.TNr.Name = "TNr"
        Me.TNr.ReadOnly = True
        Me.TNr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNr.Size = New System.Drawing.Size(46, 22)
        Me.TNr.TabIndex = 4
        '
        '_Label2_5
        '
        Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_5.Location = New System.Drawing.Point(9, 21)
        Me._Label2_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(80, 21)
        Me._Label2_5.TabIndex = 43
        Me._Label2_5.Text = "Nummer"
        Me._Label2_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label2_4
        '
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(9, 54)
        Me._Label2_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(80, 21)
        Me._Label2_4.TabIndex = 42
        Me._Label2_4.Text = "Flightgröße"
        Me._Label2_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(12, 85)
        Me._Label2_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(77, 21)
        Me._Label2_3.TabIndex = 41
        Me._Label2_3.Text = "Startzeit"
        Me._Label2_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(149, 25)
        Me._Label2_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(57, 17)
        Me._Label2_2.TabIndex = 40
        Me._Label2_2.Text = "Tee"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(146, 55)
        Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(60, 17)
        Me._Label2_1.TabIndex = 39
        Me._Label2_1.Text = "Tee 2"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label2_6
        '
        Me._Label2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label2_6.Location = New System.Drawing.Point(11, 32)
        Me._Label2_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_6.Size = New System.Drawing.Size(247, 62)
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
        Me._Label2_9.Location = New System.Drawing.Point(11, 109)
        Me._Label2_9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_9.Name = "_Label2_9"
        Me._Label2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_9.Size = New System.Drawing.Size(49, 17)
        Me._Label2_9.TabIndex = 51
        Me._Label2_9.Text = "Flights"
        '
        '_Label2_8
        '
        Me._Label2_8.AutoSize = True
        Me._Label2_8.BackColor = System.Drawing.Color.Transparent
        Me._Label2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_8.Location = New System.Drawing.Point(109, 140)
        Me._Label2_8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_8.Name = "_Label2_8"
        Me._Label2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_8.Size = New System.Drawing.Size(34, 17)
        Me._Label2_8.TabIndex = 45
        Me._Label2_8.Text = "Min."
        '
        '_Label2_7
        '
        Me._Label2_7.AutoSize = True
        Me._Label2_7.BackColor = System.Drawing.Color.Transparent
        Me._Label2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_7.Location = New System.Drawing.Point(9, 139)
        Me._Label2_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_7.Name = "_Label2_7"
        Me._Label2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_7.Size = New System.Drawing.Size(57, 17)
        Me._Label2_7.TabIndex = 44
        Me._Label2_7.Text = "Intervall"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(512, 169)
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
        Me.TFlightzahl.Location = New System.Drawing.Point(73, 106)
        Me.TFlightzahl.Margin = New System.Windows.Forms.Padding(4)
        Me.TFlightzahl.MaxLength = 3
        Me.TFlightzahl.Name = "TFlightzahl"
        Me.TFlightzahl.Size = New System.Drawing.Size(33, 22)
        Me.TFlightzahl.TabIndex = 1
        '
        'TIntervall
        '
        Me.TIntervall.Location = New System.Drawing.Point(73, 137)
        Me.TIntervall.Margin = New System.Windows.Forms.Padding(4)
        Me.TIntervall.MaxLength = 2
        Me.TIntervall.Name = "TIntervall"
        Me.TIntervall.Size = New System.Drawing.Size(33, 22)
        Me.TIntervall.TabIndex = 2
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
        Me.GridStart.Location = New System.Drawing.Point(7, 174)
        Me.GridStart.Margin = New System.Windows.Forms.Padding(4)
        Me.GridStart.Name = "GridStart"
        Me.GridStart.RowTemplate.Height = 24
        Me.GridStart.Size = New System.Drawing.Size(476, 442)
        Me.GridStart.TabIndex = 57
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
        Me.GridNamen.Location = New System.Drawing.Point(544, 224)
        Me.GridNamen.Margin = New System.Windows.Forms.Padding(4)
        Me.GridNamen.Name = "GridNamen"
        Me.GridNamen.RowTemplate.Height = 24
        Me.GridNamen.Size = New System.Drawing.Size(453, 415)
        Me.GridNamen.TabIndex = 58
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
        Me.GridStartBeginn.Location = New System.Drawing.Point(573, 191)
        Me.GridStartBeginn.Margin = New System.Windows.Forms.Padding(4)
        Me.GridStartBeginn.Name = "GridStartBeginn"
        Me.GridStartBeginn.RowTemplate.Height = 24
        Me.GridStartBeginn.Size = New System.Drawing.Size(396, 164)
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
        Me.GridN.Location = New System.Drawing.Point(33, 201)
        Me.GridN.Margin = New System.Windows.Forms.Padding(4)
        Me.GridN.Name = "GridN"
        Me.GridN.RowTemplate.Height = 24
        Me.GridN.Size = New System.Drawing.Size(425, 154)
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
        Me.GridStartEnde.Location = New System.Drawing.Point(573, 314)
        Me.GridStartEnde.Margin = New System.Windows.Forms.Padding(4)
        Me.GridStartEnde.Name = "GridStartEnde"
        Me.GridStartEnde.RowTemplate.Height = 24
        Me.GridStartEnde.Size = New System.Drawing.Size(403, 165)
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
        Me.Grid1.Location = New System.Drawing.Point(601, 137)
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
        Me._GridSKopie_0.Location = New System.Drawing.Point(360, 206)
        Me._GridSKopie_0.Margin = New System.Windows.Forms.Padding(4)
        Me._GridSKopie_0.Name = "_GridSKopie_0"
        Me._GridSKopie_0.RowTemplate.Height = 24
        Me._GridSKopie_0.Size = New System.Drawing.Size(616, 400)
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
        Me._GridSKopie_1.Location = New System.Drawing.Point(760, 350)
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
        Me.Button1.Location = New System.Drawing.Point(111, 103)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(144, 28)
        Me.Button1.TabIndex = 45
        Me.Button1.Text = "Neu berechnen"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(400, 273)
        Me.List1.Margin = New System.Windows.Forms.Padding(4)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(184, 20)
        Me.List1.Sorted = True
        Me.List1.TabIndex = 192
        Me.List1.Visible = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Bearbeiten, Me.Mnu_Labels_Scorekarten, Me.Mnu_Druck, Me.Mnu_Hilfe})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(1016, 28)
        Me.MainMenu1.TabIndex = 194
        '
        'Mnu_Bearbeiten
        '
        Me.Mnu_Bearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Startlistelöschen, Me.ToolStripSeparator1, Me.Mnu_Zurück})
        Me.Mnu_Bearbeiten.Name = "Mnu_Bearbeiten"
        Me.Mnu_Bearbeiten.Size = New System.Drawing.Size(93, 24)
        Me.Mnu_Bearbeiten.Text = "&Bearbeiten"
        '
        'Mnu_Startlistelöschen
        '
        Me.Mnu_Startlistelöschen.Name = "Mnu_Startlistelöschen"
        Me.Mnu_Startlistelöschen.Size = New System.Drawing.Size(190, 24)
        Me.Mnu_Startlistelöschen.Text = "Startliste &löschen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'Mnu_Zurück
        '
        Me.Mnu_Zurück.Name = "Mnu_Zurück"
        Me.Mnu_Zurück.Size = New System.Drawing.Size(190, 24)
        Me.Mnu_Zurück.Text = "&Zurück"
        '
        'Mnu_Labels_Scorekarten
        '
        Me.Mnu_Labels_Scorekarten.Name = "Mnu_Labels_Scorekarten"
        Me.Mnu_Labels_Scorekarten.Size = New System.Drawing.Size(147, 24)
        Me.Mnu_Labels_Scorekarten.Text = "&Labels/Scorekarten"
        '
        'Mnu_Druck
        '
        Me.Mnu_Druck.Name = "Mnu_Druck"
        Me.Mnu_Druck.Size = New System.Drawing.Size(75, 24)
        Me.Mnu_Druck.Text = "&Drucken"
        '
        'Mnu_Hilfe
        '
        Me.Mnu_Hilfe.Name = "Mnu_Hilfe"
        Me.Mnu_Hilfe.Size = New System.Drawing.Size(28, 24)
        Me.Mnu_Hilfe.Text = "?"
        '
        'FStartlisteLoch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command10
        Me.ClientSize = New System.Drawing.Size(1016, 649)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me._GridSKopie_0)
        Me.Controls.Add(Me.GridStartBeginn)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GridStartEnde)
        Me.Controls.Add(Me.GridN)
        Me.Controls.Add(Me.TIntervall)
        Me.Controls.Add(Me.TFlightzahl)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Label2_6)
        Me.Controls.Add(Me._Label2_9)
        Me.Controls.Add(Me._Label2_8)
        Me.Controls.Add(Me._Label2_7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridStart)
        Me.Controls.Add(Me.GridNamen)
        Me.Controls.Add(Me._GridSKopie_1)
        Me.Controls.Add(Me.Grid1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(57, 150)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FStartlisteLoch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Option7 As System.Windows.Forms.RadioButton
    Friend WithEvents Option5 As System.Windows.Forms.RadioButton
    Friend WithEvents Option3 As System.Windows.Forms.RadioButton
    Friend WithEvents _Command5_2 As System.Windows.Forms.Button
    Friend WithEvents _Command5_1 As System.Windows.Forms.Button
    Friend WithEvents _Command5_0 As System.Windows.Forms.Button
    Friend WithEvents _Label2_0 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents _Label2_5 As System.Windows.Forms.Label
    Friend WithEvents _Label2_4 As System.Windows.Forms.Label
    Friend WithEvents _Label2_3 As System.Windows.Forms.Label
    Friend WithEvents _Label2_2 As System.Windows.Forms.Label
    Friend WithEvents _Label2_1 As System.Windows.Forms.Label
    Friend WithEvents _Label2_6 As System.Windows.Forms.Label
    Friend WithEvents _Label2_9 As System.Windows.Forms.Label
    Friend WithEvents _Label2_8 As System.Windows.Forms.Label
    Friend WithEvents _Label2_7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _GridSKopie_0 As System.Windows.Forms.DataGridView
    Friend WithEvents _GridSKopie_1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Mnu_Bearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Startlistelöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mnu_Zurück As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Hilfe As System.Windows.Forms.ToolStripMenuItem
End Class
