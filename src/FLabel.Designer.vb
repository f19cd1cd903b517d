<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FLabel
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLabel))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.CheckStriche = New System.Windows.Forms.CheckBox()
        Me.CheckZähler = New System.Windows.Forms.CheckBox()
        Me.CheckFarbe = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RB_A5 = New System.Windows.Forms.RadioButton()
        Me.RB_A4 = New System.Windows.Forms.RadioButton()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._Label1_8 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.PD_Test = New System.Drawing.Printing.PrintDocument()
        Me.PD_Score = New System.Drawing.Printing.PrintDocument()
        Me.PD_Labels = New System.Drawing.Printing.PrintDocument()
        Me.PD_Eichen = New System.Drawing.Printing.PrintDocument()
        Me.Tabstrip1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.GridStart = New System.Windows.Forms.DataGridView()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.SpinnZwischen = New System.Windows.Forms.NumericUpDown()
        Me.SpinnRechts = New System.Windows.Forms.NumericUpDown()
        Me.SpinnSpalte = New System.Windows.Forms.NumericUpDown()
        Me.SpinnOben = New System.Windows.Forms.NumericUpDown()
        Me.SpinnZeile = New System.Windows.Forms.NumericUpDown()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._Label1_5 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_4 = New System.Windows.Forms.Label()
        Me._Label1_7 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextScorekarte = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckKästchen = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ZahlBögen = New System.Windows.Forms.NumericUpDown()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RB_ErfassA5 = New System.Windows.Forms.RadioButton()
        Me.RB_ErfassA4 = New System.Windows.Forms.RadioButton()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PD_ScoreLoch = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PD_Erfassung = New System.Drawing.Printing.PrintDocument()
        Me.LV_List2 = New System.Windows.Forms.ListView()
        Me.Frame5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Tabstrip1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.GridStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.SpinnZwischen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinnRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinnSpalte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinnOben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinnZeile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ZahlBögen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.CheckStriche)
        Me.Frame5.Controls.Add(Me.CheckZähler)
        Me.Frame5.Controls.Add(Me.CheckFarbe)
        Me.Frame5.Controls.Add(Me.Panel1)
        Me.Frame5.Controls.Add(Me.Command6)
        Me.Frame5.Controls.Add(Me.Check2)
        Me.Frame5.Controls.Add(Me.Option2)
        Me.Frame5.Controls.Add(Me.Option1)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(421, 257)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(395, 227)
        Me.Frame5.TabIndex = 22
        Me.Frame5.TabStop = False
        '
        'CheckStriche
        '
        Me.CheckStriche.BackColor = System.Drawing.SystemColors.Control
        Me.CheckStriche.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckStriche.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckStriche.Location = New System.Drawing.Point(24, 129)
        Me.CheckStriche.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckStriche.Name = "CheckStriche"
        Me.CheckStriche.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckStriche.Size = New System.Drawing.Size(339, 21)
        Me.CheckStriche.TabIndex = 28
        Me.CheckStriche.Text = "Ohne Vorgabenstriche im Zählspiel"
        Me.CheckStriche.UseVisualStyleBackColor = False
        '
        'CheckZähler
        '
        Me.CheckZähler.BackColor = System.Drawing.SystemColors.Control
        Me.CheckZähler.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckZähler.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckZähler.Location = New System.Drawing.Point(24, 100)
        Me.CheckZähler.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckZähler.Name = "CheckZähler"
        Me.CheckZähler.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckZähler.Size = New System.Drawing.Size(137, 21)
        Me.CheckZähler.TabIndex = 27
        Me.CheckZähler.Text = "Mit Zähler"
        Me.CheckZähler.UseVisualStyleBackColor = False
        '
        'CheckFarbe
        '
        Me.CheckFarbe.BackColor = System.Drawing.SystemColors.Control
        Me.CheckFarbe.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckFarbe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckFarbe.Location = New System.Drawing.Point(142, 71)
        Me.CheckFarbe.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckFarbe.Name = "CheckFarbe"
        Me.CheckFarbe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckFarbe.Size = New System.Drawing.Size(107, 21)
        Me.CheckFarbe.TabIndex = 26
        Me.CheckFarbe.Text = "Farbig"
        Me.CheckFarbe.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RB_A5)
        Me.Panel1.Controls.Add(Me.RB_A4)
        Me.Panel1.Location = New System.Drawing.Point(12, 158)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(125, 54)
        Me.Panel1.TabIndex = 29
        '
        'RB_A5
        '
        Me.RB_A5.BackColor = System.Drawing.SystemColors.Control
        Me.RB_A5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB_A5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_A5.Location = New System.Drawing.Point(12, 26)
        Me.RB_A5.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_A5.Name = "RB_A5"
        Me.RB_A5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB_A5.Size = New System.Drawing.Size(109, 21)
        Me.RB_A5.TabIndex = 31
        Me.RB_A5.Text = "DIN A&5"
        Me.RB_A5.UseVisualStyleBackColor = False
        '
        'RB_A4
        '
        Me.RB_A4.BackColor = System.Drawing.SystemColors.Control
        Me.RB_A4.Checked = True
        Me.RB_A4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB_A4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_A4.Location = New System.Drawing.Point(12, 4)
        Me.RB_A4.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_A4.Name = "RB_A4"
        Me.RB_A4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB_A4.Size = New System.Drawing.Size(109, 21)
        Me.RB_A4.TabIndex = 30
        Me.RB_A4.TabStop = True
        Me.RB_A4.Text = "DIN A&4"
        Me.RB_A4.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(201, 185)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(162, 27)
        Me.Command6.TabIndex = 32
        Me.Command6.Text = "&Scorekarten drucken"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(24, 71)
        Me.Check2.Margin = New System.Windows.Forms.Padding(4)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(125, 21)
        Me.Check2.TabIndex = 25
        Me.Check2.Text = "Mit &Startzeit"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.Enabled = False
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(24, 42)
        Me.Option2.Margin = New System.Windows.Forms.Padding(4)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(255, 23)
        Me.Option2.TabIndex = 24
        Me.Option2.TabStop = True
        Me.Option2.Text = "Ausgewählte &Scorekarten drucken"
        Me.Option2.UseVisualStyleBackColor = False
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Checked = True
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(24, 18)
        Me.Option1.Margin = New System.Windows.Forms.Padding(4)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(225, 21)
        Me.Option1.TabIndex = 23
        Me.Option1.TabStop = True
        Me.Option1.Text = "&Alle Scorekarten drucken"
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 390)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(413, 75)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Label8"
        '
        '_Label1_8
        '
        Me._Label1_8.AutoSize = True
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_8.Location = New System.Drawing.Point(8, 7)
        Me._Label1_8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(661, 17)
        Me._Label1_8.TabIndex = 47
        Me._Label1_8.Text = "Klicken Sie mit der RECHTEN Maustaste auf die auszuwählenden Spieler. Es besteht " & _
            "Mehrfachauswahl."
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'Timer3
        '
        Me.Timer3.Interval = 1
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(731, 526)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(117, 28)
        Me.Command2.TabIndex = 0
        Me.Command2.Text = "&Zurück"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(599, 526)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(127, 28)
        Me.Command4.TabIndex = 33
        Me.Command4.Text = "&Hilfe"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Tabstrip1
        '
        Me.Tabstrip1.Controls.Add(Me.TabPage1)
        Me.Tabstrip1.Controls.Add(Me.TabPage2)
        Me.Tabstrip1.Controls.Add(Me.TabPage3)
        Me.Tabstrip1.Location = New System.Drawing.Point(16, 11)
        Me.Tabstrip1.Margin = New System.Windows.Forms.Padding(4)
        Me.Tabstrip1.Name = "Tabstrip1"
        Me.Tabstrip1.SelectedIndex = 0
        Me.Tabstrip1.Size = New System.Drawing.Size(832, 507)
        Me.Tabstrip1.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.GridStart)
        Me.TabPage1.Controls.Add(Me.Command1)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me._Label1_7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(824, 478)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Labels drucken"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(519, 226)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(295, 161)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Etikettenvorlage"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(67, 60)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(161, 28)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Vorlage &speichern"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 25)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(264, 24)
        Me.ComboBox1.TabIndex = 26
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(65, 123)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(161, 28)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "&Löschen"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(65, 92)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(161, 28)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Speichern &unter ..."
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Command9)
        Me.Frame3.Controls.Add(Me.Command5)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(519, 388)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(295, 92)
        Me.Frame3.TabIndex = 15
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Labels drucken"
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(65, 52)
        Me.Command9.Margin = New System.Windows.Forms.Padding(4)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(161, 28)
        Me.Command9.TabIndex = 17
        Me.Command9.Text = "&Ausgewählte Labels"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(67, 20)
        Me.Command5.Margin = New System.Windows.Forms.Padding(4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(161, 28)
        Me.Command5.TabIndex = 16
        Me.Command5.Text = "Alle &Labels"
        Me.Command5.UseVisualStyleBackColor = False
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
        Me.GridStart.Location = New System.Drawing.Point(12, 31)
        Me.GridStart.Margin = New System.Windows.Forms.Padding(4)
        Me.GridStart.Name = "GridStart"
        Me.GridStart.RowTemplate.Height = 24
        Me.GridStart.Size = New System.Drawing.Size(801, 155)
        Me.GridStart.TabIndex = 1
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(644, 193)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(169, 28)
        Me.Command1.TabIndex = 9
        Me.Command1.Text = "Auswahl &rückgängig"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.SpinnZwischen)
        Me.Frame1.Controls.Add(Me.SpinnRechts)
        Me.Frame1.Controls.Add(Me.SpinnSpalte)
        Me.Frame1.Controls.Add(Me.SpinnOben)
        Me.Frame1.Controls.Add(Me.SpinnZeile)
        Me.Frame1.Controls.Add(Me.Picture1)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me._Label1_1)
        Me.Frame1.Controls.Add(Me._Label1_0)
        Me.Frame1.Controls.Add(Me._Label1_5)
        Me.Frame1.Controls.Add(Me._Label1_3)
        Me.Frame1.Controls.Add(Me._Label1_4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 198)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(499, 292)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        'SpinnZwischen
        '
        Me.SpinnZwischen.Location = New System.Drawing.Point(247, 180)
        Me.SpinnZwischen.Margin = New System.Windows.Forms.Padding(4)
        Me.SpinnZwischen.Name = "SpinnZwischen"
        Me.SpinnZwischen.Size = New System.Drawing.Size(59, 22)
        Me.SpinnZwischen.TabIndex = 7
        Me.SpinnZwischen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpinnRechts
        '
        Me.SpinnRechts.Location = New System.Drawing.Point(366, 129)
        Me.SpinnRechts.Margin = New System.Windows.Forms.Padding(4)
        Me.SpinnRechts.Name = "SpinnRechts"
        Me.SpinnRechts.Size = New System.Drawing.Size(59, 22)
        Me.SpinnRechts.TabIndex = 6
        Me.SpinnRechts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpinnSpalte
        '
        Me.SpinnSpalte.Location = New System.Drawing.Point(247, 129)
        Me.SpinnSpalte.Margin = New System.Windows.Forms.Padding(4)
        Me.SpinnSpalte.Name = "SpinnSpalte"
        Me.SpinnSpalte.Size = New System.Drawing.Size(59, 22)
        Me.SpinnSpalte.TabIndex = 5
        Me.SpinnSpalte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpinnOben
        '
        Me.SpinnOben.Location = New System.Drawing.Point(366, 77)
        Me.SpinnOben.Margin = New System.Windows.Forms.Padding(4)
        Me.SpinnOben.Name = "SpinnOben"
        Me.SpinnOben.Size = New System.Drawing.Size(59, 22)
        Me.SpinnOben.TabIndex = 4
        Me.SpinnOben.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpinnZeile
        '
        Me.SpinnZeile.Location = New System.Drawing.Point(248, 77)
        Me.SpinnZeile.Margin = New System.Windows.Forms.Padding(4)
        Me.SpinnZeile.Name = "SpinnZeile"
        Me.SpinnZeile.Size = New System.Drawing.Size(59, 22)
        Me.SpinnZeile.TabIndex = 3
        Me.SpinnZeile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(16, 34)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(4)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(220, 247)
        Me.Picture1.TabIndex = 26
        Me.Picture1.TabStop = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(247, 220)
        Me.Check1.Margin = New System.Windows.Forms.Padding(4)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(248, 25)
        Me.Check1.TabIndex = 8
        Me.Check1.Text = "Letzte Reihe &nicht bedrucken"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(249, 256)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(226, 17)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Klicken Sie auf das Startlabel!"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(253, 17)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Etikettenpapier DIN A4 (210 x 297 mm)"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(245, 158)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(208, 18)
        Me._Label1_1.TabIndex = 20
        Me._Label1_1.Text = "Spaltenabstand (mm)"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(363, 108)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(168, 18)
        Me._Label1_0.TabIndex = 19
        Me._Label1_0.Text = "Seitenränder (mm)"
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(363, 34)
        Me._Label1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(135, 39)
        Me._Label1_5.TabIndex = 18
        Me._Label1_5.Text = "Abstand oben/unten (mm)"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(244, 108)
        Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(116, 18)
        Me._Label1_3.TabIndex = 17
        Me._Label1_3.Text = "Spaltenzahl"
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(245, 55)
        Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(116, 18)
        Me._Label1_4.TabIndex = 16
        Me._Label1_4.Text = "Zeilenzahl"
        '
        '_Label1_7
        '
        Me._Label1_7.AutoSize = True
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_7.Location = New System.Drawing.Point(8, 7)
        Me._Label1_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(659, 17)
        Me._Label1_7.TabIndex = 46
        Me._Label1_7.Text = "Klicken Sie mit der RECHTEN Maustaste auf die auszuwählenden Labels. Es besteht M" & _
            "ehrfachauswahl."
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Command11)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.TextScorekarte)
        Me.TabPage2.Controls.Add(Me.Frame5)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me._Label1_8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(824, 478)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Scorekarten drucken"
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.Enabled = False
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(11, 275)
        Me.Command11.Margin = New System.Windows.Forms.Padding(4)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(166, 27)
        Me.Command11.TabIndex = 53
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 340)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 17)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Label5"
        '
        'TextScorekarte
        '
        Me.TextScorekarte.Location = New System.Drawing.Point(12, 369)
        Me.TextScorekarte.MaxLength = 150
        Me.TextScorekarte.Name = "TextScorekarte"
        Me.TextScorekarte.Size = New System.Drawing.Size(359, 22)
        Me.TextScorekarte.TabIndex = 21
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(824, 478)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Erfassungsbogen"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.CheckKästchen)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ZahlBögen)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(809, 447)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Erfassungsbögen drucken"
        '
        'CheckKästchen
        '
        Me.CheckKästchen.AutoSize = True
        Me.CheckKästchen.Checked = True
        Me.CheckKästchen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckKästchen.Location = New System.Drawing.Point(185, 231)
        Me.CheckKästchen.Name = "CheckKästchen"
        Me.CheckKästchen.Size = New System.Drawing.Size(111, 21)
        Me.CheckKästchen.TabIndex = 42
        Me.CheckKästchen.Text = "mit Kästchen"
        Me.CheckKästchen.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 17)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 17)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Abschläge:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 17)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Geschlecht:"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(24, 164)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(126, 24)
        Me.ComboBox2.TabIndex = 40
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(130, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 17)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 17)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Zahl der Bögen"
        '
        'ZahlBögen
        '
        Me.ZahlBögen.Location = New System.Drawing.Point(24, 230)
        Me.ZahlBögen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ZahlBögen.Name = "ZahlBögen"
        Me.ZahlBögen.Size = New System.Drawing.Size(63, 22)
        Me.ZahlBögen.TabIndex = 41
        Me.ZahlBögen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ZahlBögen.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RB_ErfassA5)
        Me.Panel2.Controls.Add(Me.RB_ErfassA4)
        Me.Panel2.Location = New System.Drawing.Point(12, 283)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(125, 54)
        Me.Panel2.TabIndex = 43
        '
        'RB_ErfassA5
        '
        Me.RB_ErfassA5.AutoSize = True
        Me.RB_ErfassA5.BackColor = System.Drawing.SystemColors.Control
        Me.RB_ErfassA5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB_ErfassA5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_ErfassA5.Location = New System.Drawing.Point(12, 28)
        Me.RB_ErfassA5.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_ErfassA5.Name = "RB_ErfassA5"
        Me.RB_ErfassA5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB_ErfassA5.Size = New System.Drawing.Size(73, 21)
        Me.RB_ErfassA5.TabIndex = 45
        Me.RB_ErfassA5.Text = "DIN A&5"
        Me.RB_ErfassA5.UseVisualStyleBackColor = False
        '
        'RB_ErfassA4
        '
        Me.RB_ErfassA4.AutoSize = True
        Me.RB_ErfassA4.BackColor = System.Drawing.SystemColors.Control
        Me.RB_ErfassA4.Checked = True
        Me.RB_ErfassA4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB_ErfassA4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_ErfassA4.Location = New System.Drawing.Point(12, 4)
        Me.RB_ErfassA4.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_ErfassA4.Name = "RB_ErfassA4"
        Me.RB_ErfassA4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB_ErfassA4.Size = New System.Drawing.Size(73, 21)
        Me.RB_ErfassA4.TabIndex = 44
        Me.RB_ErfassA4.TabStop = True
        Me.RB_ErfassA4.Text = "DIN A&4"
        Me.RB_ErfassA4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Location = New System.Drawing.Point(24, 369)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button5.Size = New System.Drawing.Size(174, 37)
        Me.Button5.TabIndex = 46
        Me.Button5.Text = "Druckvorgang starten"
        Me.Button5.UseVisualStyleBackColor = False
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
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'LV_List2
        '
        Me.LV_List2.Location = New System.Drawing.Point(371, 241)
        Me.LV_List2.MultiSelect = False
        Me.LV_List2.Name = "LV_List2"
        Me.LV_List2.Size = New System.Drawing.Size(121, 97)
        Me.LV_List2.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LV_List2.TabIndex = 68
        Me.LV_List2.UseCompatibleStateImageBehavior = False
        Me.LV_List2.View = System.Windows.Forms.View.List
        Me.LV_List2.Visible = False
        '
        'FLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(863, 579)
        Me.Controls.Add(Me.LV_List2)
        Me.Controls.Add(Me.Tabstrip1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 83)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FLabel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Labels & Scorekarten drucken"
        Me.Frame5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Tabstrip1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        CType(Me.GridStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.SpinnZwischen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinnRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinnSpalte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinnOben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinnZeile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ZahlBögen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RB_A5 As System.Windows.Forms.RadioButton
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents PD_Test As System.Drawing.Printing.PrintDocument
    Friend WithEvents PD_Eichen As System.Drawing.Printing.PrintDocument
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _Label1_1 As System.Windows.Forms.Label
    Friend WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents _Label1_5 As System.Windows.Forms.Label
    Friend WithEvents _Label1_3 As System.Windows.Forms.Label
    Friend WithEvents _Label1_4 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RB_ErfassA5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
