<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FEinstellungen
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.SpAustralien_High = New System.Windows.Forms.NumericUpDown
        Me.SpAustralien_low = New System.Windows.Forms.NumericUpDown
        Me.Label91 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.SpUntersp_1 = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.SpÜbersp_1 = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.SpBZup9_1 = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.SpBZdown9_1 = New System.Windows.Forms.NumericUpDown
        Me.SpBZup18_1 = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.SpBZdown18_1 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.SpAggrgat_High = New System.Windows.Forms.NumericUpDown
        Me.SpAggrgat_low = New System.Windows.Forms.NumericUpDown
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.SpKlasse_1 = New System.Windows.Forms.NumericUpDown
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.SpVierball_High = New System.Windows.Forms.NumericUpDown
        Me.SpVierball_low = New System.Windows.Forms.NumericUpDown
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.SpChapman_High = New System.Windows.Forms.NumericUpDown
        Me.SpChapman_low = New System.Windows.Forms.NumericUpDown
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.SpAuswahl_High = New System.Windows.Forms.NumericUpDown
        Me.SpAuswahl_low = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.SpVierer_High = New System.Windows.Forms.NumericUpDown
        Me.SpVierer_low = New System.Windows.Forms.NumericUpDown
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.SpUntersp_2 = New System.Windows.Forms.NumericUpDown
        Me.Label29 = New System.Windows.Forms.Label
        Me.SpBZup9_2 = New System.Windows.Forms.NumericUpDown
        Me.Label30 = New System.Windows.Forms.Label
        Me.SpÜbersp_2 = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.SpBZdown9_2 = New System.Windows.Forms.NumericUpDown
        Me.Label79 = New System.Windows.Forms.Label
        Me.SpÜbersp_5 = New System.Windows.Forms.NumericUpDown
        Me.Label80 = New System.Windows.Forms.Label
        Me.SpBZup9_5 = New System.Windows.Forms.NumericUpDown
        Me.Label81 = New System.Windows.Forms.Label
        Me.SpBZdown9_5 = New System.Windows.Forms.NumericUpDown
        Me.SpBZup18_5 = New System.Windows.Forms.NumericUpDown
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.SpUntersp_6 = New System.Windows.Forms.NumericUpDown
        Me.Label96 = New System.Windows.Forms.Label
        Me.SpÜbersp_6 = New System.Windows.Forms.NumericUpDown
        Me.Label97 = New System.Windows.Forms.Label
        Me.SpBZup9_6 = New System.Windows.Forms.NumericUpDown
        Me.SpBZdown18_5 = New System.Windows.Forms.NumericUpDown
        Me.Label98 = New System.Windows.Forms.Label
        Me.SpBZdown9_6 = New System.Windows.Forms.NumericUpDown
        Me.SpBZup18_6 = New System.Windows.Forms.NumericUpDown
        Me.Label99 = New System.Windows.Forms.Label
        Me.SpBZdown18_6 = New System.Windows.Forms.NumericUpDown
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.SpKlasse_5 = New System.Windows.Forms.NumericUpDown
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.SpKlasse_6 = New System.Windows.Forms.NumericUpDown
        Me.Label77 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.SpUntersp_5 = New System.Windows.Forms.NumericUpDown
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.SpHandimax = New System.Windows.Forms.NumericUpDown
        Me.SpStammmax = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.SpUntersp_4 = New System.Windows.Forms.NumericUpDown
        Me.Label62 = New System.Windows.Forms.Label
        Me.SpÜbersp_4 = New System.Windows.Forms.NumericUpDown
        Me.Label63 = New System.Windows.Forms.Label
        Me.SpBZup9_4 = New System.Windows.Forms.NumericUpDown
        Me.Label64 = New System.Windows.Forms.Label
        Me.SpBZdown9_4 = New System.Windows.Forms.NumericUpDown
        Me.SpBZup18_4 = New System.Windows.Forms.NumericUpDown
        Me.Label65 = New System.Windows.Forms.Label
        Me.SpBZdown18_4 = New System.Windows.Forms.NumericUpDown
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.SpKlasse_4 = New System.Windows.Forms.NumericUpDown
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.SpUntersp_3 = New System.Windows.Forms.NumericUpDown
        Me.Label45 = New System.Windows.Forms.Label
        Me.SpÜbersp_3 = New System.Windows.Forms.NumericUpDown
        Me.Label46 = New System.Windows.Forms.Label
        Me.SpBZup9_3 = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.SpBZdown9_3 = New System.Windows.Forms.NumericUpDown
        Me.SpBZup18_3 = New System.Windows.Forms.NumericUpDown
        Me.Label48 = New System.Windows.Forms.Label
        Me.SpBZdown18_3 = New System.Windows.Forms.NumericUpDown
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.SpKlasse_3 = New System.Windows.Forms.NumericUpDown
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SpBZup18_2 = New System.Windows.Forms.NumericUpDown
        Me.Label31 = New System.Windows.Forms.Label
        Me.SpBZdown18_2 = New System.Windows.Forms.NumericUpDown
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.SpKlasse_2 = New System.Windows.Forms.NumericUpDown
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        CType(Me.SpAustralien_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpAustralien_low, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        CType(Me.SpUntersp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup18_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.SpAggrgat_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpAggrgat_low, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.SpVierball_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpVierball_low, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.SpChapman_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpChapman_low, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.SpAuswahl_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpAuswahl_low, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.SpVierer_High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpVierer_low, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SpUntersp_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup18_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpUntersp_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup18_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.SpUntersp_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpHandimax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpStammmax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.SpUntersp_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup18_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.SpUntersp_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpÜbersp_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup9_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown9_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZup18_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SpBZup18_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpBZdown18_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpKlasse_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label110
        '
        Me.Label110.Location = New System.Drawing.Point(9, 29)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(194, 76)
        Me.Label110.TabIndex = 0
        Me.Label110.Text = "Festlegung der SpV im Menü ""Vorbereitung"" des jeweiligen Turniers."
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(132, 82)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(14, 17)
        Me.Label89.TabIndex = 23
        Me.Label89.Text = "x"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(132, 56)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(14, 17)
        Me.Label90.TabIndex = 22
        Me.Label90.Text = "x"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpAustralien_High
        '
        Me.SpAustralien_High.DecimalPlaces = 2
        Me.SpAustralien_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAustralien_High.Location = New System.Drawing.Point(155, 82)
        Me.SpAustralien_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAustralien_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAustralien_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAustralien_High.Name = "SpAustralien_High"
        Me.SpAustralien_High.ReadOnly = True
        Me.SpAustralien_High.Size = New System.Drawing.Size(48, 22)
        Me.SpAustralien_High.TabIndex = 66
        Me.SpAustralien_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAustralien_High.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SpAustralien_low
        '
        Me.SpAustralien_low.DecimalPlaces = 2
        Me.SpAustralien_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAustralien_low.Location = New System.Drawing.Point(155, 56)
        Me.SpAustralien_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAustralien_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAustralien_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAustralien_low.Name = "SpAustralien_low"
        Me.SpAustralien_low.ReadOnly = True
        Me.SpAustralien_low.Size = New System.Drawing.Size(48, 22)
        Me.SpAustralien_low.TabIndex = 65
        Me.SpAustralien_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAustralien_low.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(17, 82)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(91, 17)
        Me.Label91.TabIndex = 2
        Me.Label91.Text = "höheren SpV"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label89)
        Me.GroupBox13.Controls.Add(Me.Label90)
        Me.GroupBox13.Controls.Add(Me.SpAustralien_High)
        Me.GroupBox13.Controls.Add(Me.SpAustralien_low)
        Me.GroupBox13.Controls.Add(Me.Label91)
        Me.GroupBox13.Controls.Add(Me.Label104)
        Me.GroupBox13.Controls.Add(Me.Label105)
        Me.GroupBox13.Location = New System.Drawing.Point(577, 218)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox13.TabIndex = 64
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Austalien Vierer"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(17, 56)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(110, 17)
        Me.Label104.TabIndex = 1
        Me.Label104.Text = "niedrigeren SpV"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(6, 28)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(99, 17)
        Me.Label105.TabIndex = 0
        Me.Label105.Text = "Spieler mit der"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(851, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 17)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "-"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpUntersp_1
        '
        Me.SpUntersp_1.DecimalPlaces = 1
        Me.SpUntersp_1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_1.Location = New System.Drawing.Point(864, 33)
        Me.SpUntersp_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_1.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_1.Name = "SpUntersp_1"
        Me.SpUntersp_1.ReadOnly = True
        Me.SpUntersp_1.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_1.TabIndex = 8
        Me.SpUntersp_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(729, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 17)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Net.-Pkt über PZ:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpÜbersp_1
        '
        Me.SpÜbersp_1.DecimalPlaces = 1
        Me.SpÜbersp_1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_1.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_1.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_1.Name = "SpÜbersp_1"
        Me.SpÜbersp_1.ReadOnly = True
        Me.SpÜbersp_1.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_1.TabIndex = 7
        Me.SpÜbersp_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpÜbersp_1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(516, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(118, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Net-Pkt unter PZ:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_1
        '
        Me.SpBZup9_1.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_1.Name = "SpBZup9_1"
        Me.SpBZup9_1.ReadOnly = True
        Me.SpBZup9_1.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_1.TabIndex = 6
        Me.SpBZup9_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_1.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(435, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "bis"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown9_1
        '
        Me.SpBZdown9_1.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_1.Name = "SpBZdown9_1"
        Me.SpBZdown9_1.ReadOnly = True
        Me.SpBZdown9_1.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_1.TabIndex = 5
        Me.SpBZdown9_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown9_1.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'SpBZup18_1
        '
        Me.SpBZup18_1.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup18_1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup18_1.Name = "SpBZup18_1"
        Me.SpBZup18_1.ReadOnly = True
        Me.SpBZup18_1.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_1.TabIndex = 4
        Me.SpBZup18_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_1.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(435, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "bis"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown18_1
        '
        Me.SpBZdown18_1.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_1.Name = "SpBZdown18_1"
        Me.SpBZdown18_1.ReadOnly = True
        Me.SpBZdown18_1.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_1.TabIndex = 3
        Me.SpBZdown18_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown18_1.Value = New Decimal(New Integer() {35, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(227, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label73)
        Me.GroupBox12.Controls.Add(Me.Label74)
        Me.GroupBox12.Controls.Add(Me.SpAggrgat_High)
        Me.GroupBox12.Controls.Add(Me.SpAggrgat_low)
        Me.GroupBox12.Controls.Add(Me.Label86)
        Me.GroupBox12.Controls.Add(Me.Label87)
        Me.GroupBox12.Controls.Add(Me.Label88)
        Me.GroupBox12.Location = New System.Drawing.Point(316, 218)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox12.TabIndex = 61
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Aggregat"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(132, 82)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(14, 17)
        Me.Label73.TabIndex = 23
        Me.Label73.Text = "x"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(132, 56)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(14, 17)
        Me.Label74.TabIndex = 22
        Me.Label74.Text = "x"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpAggrgat_High
        '
        Me.SpAggrgat_High.DecimalPlaces = 2
        Me.SpAggrgat_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAggrgat_High.Location = New System.Drawing.Point(155, 82)
        Me.SpAggrgat_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAggrgat_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAggrgat_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAggrgat_High.Name = "SpAggrgat_High"
        Me.SpAggrgat_High.ReadOnly = True
        Me.SpAggrgat_High.Size = New System.Drawing.Size(48, 22)
        Me.SpAggrgat_High.TabIndex = 63
        Me.SpAggrgat_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAggrgat_High.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SpAggrgat_low
        '
        Me.SpAggrgat_low.DecimalPlaces = 2
        Me.SpAggrgat_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAggrgat_low.Location = New System.Drawing.Point(155, 56)
        Me.SpAggrgat_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAggrgat_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAggrgat_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAggrgat_low.Name = "SpAggrgat_low"
        Me.SpAggrgat_low.ReadOnly = True
        Me.SpAggrgat_low.Size = New System.Drawing.Size(48, 22)
        Me.SpAggrgat_low.TabIndex = 62
        Me.SpAggrgat_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAggrgat_low.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(17, 82)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(91, 17)
        Me.Label86.TabIndex = 2
        Me.Label86.Text = "höheren SpV"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(17, 56)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(110, 17)
        Me.Label87.TabIndex = 1
        Me.Label87.Text = "niedrigeren SpV"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(6, 28)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(99, 17)
        Me.Label88.TabIndex = 0
        Me.Label88.Text = "Spieler mit der"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(729, 35)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(118, 17)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Net.-Pkt über PZ:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpKlasse_1
        '
        Me.SpKlasse_1.DecimalPlaces = 1
        Me.SpKlasse_1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpKlasse_1.Location = New System.Drawing.Point(160, 33)
        Me.SpKlasse_1.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_1.Name = "SpKlasse_1"
        Me.SpKlasse_1.ReadOnly = True
        Me.SpKlasse_1.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_1.TabIndex = 2
        Me.SpKlasse_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_1.Value = New Decimal(New Integer() {44, 0, 0, 65536})
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox14)
        Me.TabPage2.Controls.Add(Me.GroupBox13)
        Me.TabPage2.Controls.Add(Me.GroupBox12)
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1029, 564)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label110)
        Me.GroupBox14.Location = New System.Drawing.Point(60, 359)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox14.TabIndex = 67
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Srcamble"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label57)
        Me.GroupBox11.Controls.Add(Me.Label69)
        Me.GroupBox11.Controls.Add(Me.SpVierball_High)
        Me.GroupBox11.Controls.Add(Me.SpVierball_low)
        Me.GroupBox11.Controls.Add(Me.Label70)
        Me.GroupBox11.Controls.Add(Me.Label71)
        Me.GroupBox11.Controls.Add(Me.Label72)
        Me.GroupBox11.Location = New System.Drawing.Point(60, 218)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox11.TabIndex = 58
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Vierball Bestball"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(132, 82)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(14, 17)
        Me.Label57.TabIndex = 23
        Me.Label57.Text = "x"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(132, 56)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(14, 17)
        Me.Label69.TabIndex = 22
        Me.Label69.Text = "x"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpVierball_High
        '
        Me.SpVierball_High.DecimalPlaces = 2
        Me.SpVierball_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpVierball_High.Location = New System.Drawing.Point(155, 82)
        Me.SpVierball_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpVierball_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpVierball_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpVierball_High.Name = "SpVierball_High"
        Me.SpVierball_High.ReadOnly = True
        Me.SpVierball_High.Size = New System.Drawing.Size(48, 22)
        Me.SpVierball_High.TabIndex = 60
        Me.SpVierball_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpVierball_High.Value = New Decimal(New Integer() {9, 0, 0, 65536})
        '
        'SpVierball_low
        '
        Me.SpVierball_low.DecimalPlaces = 2
        Me.SpVierball_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpVierball_low.Location = New System.Drawing.Point(155, 56)
        Me.SpVierball_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpVierball_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpVierball_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpVierball_low.Name = "SpVierball_low"
        Me.SpVierball_low.ReadOnly = True
        Me.SpVierball_low.Size = New System.Drawing.Size(48, 22)
        Me.SpVierball_low.TabIndex = 59
        Me.SpVierball_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpVierball_low.Value = New Decimal(New Integer() {9, 0, 0, 65536})
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(17, 82)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(91, 17)
        Me.Label70.TabIndex = 2
        Me.Label70.Text = "höheren SpV"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(17, 56)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(110, 17)
        Me.Label71.TabIndex = 1
        Me.Label71.Text = "niedrigeren SpV"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 28)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(99, 17)
        Me.Label72.TabIndex = 0
        Me.Label72.Text = "Spieler mit der"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label52)
        Me.GroupBox10.Controls.Add(Me.Label53)
        Me.GroupBox10.Controls.Add(Me.SpChapman_High)
        Me.GroupBox10.Controls.Add(Me.SpChapman_low)
        Me.GroupBox10.Controls.Add(Me.Label54)
        Me.GroupBox10.Controls.Add(Me.Label55)
        Me.GroupBox10.Controls.Add(Me.Label56)
        Me.GroupBox10.Location = New System.Drawing.Point(577, 76)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox10.TabIndex = 55
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Chapman"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(132, 82)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(14, 17)
        Me.Label52.TabIndex = 23
        Me.Label52.Text = "x"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(132, 56)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(14, 17)
        Me.Label53.TabIndex = 22
        Me.Label53.Text = "x"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpChapman_High
        '
        Me.SpChapman_High.DecimalPlaces = 2
        Me.SpChapman_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpChapman_High.Location = New System.Drawing.Point(155, 82)
        Me.SpChapman_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpChapman_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpChapman_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpChapman_High.Name = "SpChapman_High"
        Me.SpChapman_High.ReadOnly = True
        Me.SpChapman_High.Size = New System.Drawing.Size(48, 22)
        Me.SpChapman_High.TabIndex = 57
        Me.SpChapman_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpChapman_High.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'SpChapman_low
        '
        Me.SpChapman_low.DecimalPlaces = 2
        Me.SpChapman_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpChapman_low.Location = New System.Drawing.Point(155, 56)
        Me.SpChapman_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpChapman_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpChapman_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpChapman_low.Name = "SpChapman_low"
        Me.SpChapman_low.ReadOnly = True
        Me.SpChapman_low.Size = New System.Drawing.Size(48, 22)
        Me.SpChapman_low.TabIndex = 56
        Me.SpChapman_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpChapman_low.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(17, 82)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(91, 17)
        Me.Label54.TabIndex = 2
        Me.Label54.Text = "höheren SpV"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(17, 56)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(110, 17)
        Me.Label55.TabIndex = 1
        Me.Label55.Text = "niedrigeren SpV"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 28)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(99, 17)
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Spieler mit der"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.SpAuswahl_High)
        Me.GroupBox9.Controls.Add(Me.SpAuswahl_low)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.Label36)
        Me.GroupBox9.Location = New System.Drawing.Point(316, 76)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox9.TabIndex = 52
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Vierer mit Auswahldrive"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(132, 82)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(14, 17)
        Me.Label39.TabIndex = 23
        Me.Label39.Text = "x"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(132, 56)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(14, 17)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "x"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpAuswahl_High
        '
        Me.SpAuswahl_High.DecimalPlaces = 2
        Me.SpAuswahl_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAuswahl_High.Location = New System.Drawing.Point(155, 82)
        Me.SpAuswahl_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAuswahl_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAuswahl_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAuswahl_High.Name = "SpAuswahl_High"
        Me.SpAuswahl_High.ReadOnly = True
        Me.SpAuswahl_High.Size = New System.Drawing.Size(48, 22)
        Me.SpAuswahl_High.TabIndex = 54
        Me.SpAuswahl_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAuswahl_High.Value = New Decimal(New Integer() {4, 0, 0, 65536})
        '
        'SpAuswahl_low
        '
        Me.SpAuswahl_low.DecimalPlaces = 2
        Me.SpAuswahl_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpAuswahl_low.Location = New System.Drawing.Point(155, 56)
        Me.SpAuswahl_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpAuswahl_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpAuswahl_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpAuswahl_low.Name = "SpAuswahl_low"
        Me.SpAuswahl_low.ReadOnly = True
        Me.SpAuswahl_low.Size = New System.Drawing.Size(48, 22)
        Me.SpAuswahl_low.TabIndex = 53
        Me.SpAuswahl_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpAuswahl_low.Value = New Decimal(New Integer() {6, 0, 0, 65536})
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 82)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 17)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "höheren SpV"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(17, 56)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 17)
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "niedrigeren SpV"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(6, 28)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(99, 17)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Spieler mit der"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(57, 31)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(574, 17)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Berechnung der Spielvorgaben eines Teams durch Addition der anteiligen Spielvorgab" & _
            "en:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.SpVierer_High)
        Me.GroupBox7.Controls.Add(Me.SpVierer_low)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Location = New System.Drawing.Point(60, 76)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox7.TabIndex = 49
        Me.GroupBox7.TabStop = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(132, 82)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 17)
        Me.Label38.TabIndex = 21
        Me.Label38.Text = "x"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(132, 56)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 17)
        Me.Label37.TabIndex = 20
        Me.Label37.Text = "x"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpVierer_High
        '
        Me.SpVierer_High.DecimalPlaces = 2
        Me.SpVierer_High.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpVierer_High.Location = New System.Drawing.Point(155, 82)
        Me.SpVierer_High.Margin = New System.Windows.Forms.Padding(4)
        Me.SpVierer_High.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpVierer_High.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpVierer_High.Name = "SpVierer_High"
        Me.SpVierer_High.ReadOnly = True
        Me.SpVierer_High.Size = New System.Drawing.Size(48, 22)
        Me.SpVierer_High.TabIndex = 51
        Me.SpVierer_High.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpVierer_High.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'SpVierer_low
        '
        Me.SpVierer_low.DecimalPlaces = 2
        Me.SpVierer_low.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.SpVierer_low.Location = New System.Drawing.Point(155, 56)
        Me.SpVierer_low.Margin = New System.Windows.Forms.Padding(4)
        Me.SpVierer_low.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.SpVierer_low.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpVierer_low.Name = "SpVierer_low"
        Me.SpVierer_low.ReadOnly = True
        Me.SpVierer_low.Size = New System.Drawing.Size(48, 22)
        Me.SpVierer_low.TabIndex = 50
        Me.SpVierer_low.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpVierer_low.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(19, 82)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 17)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "höheren SpV"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(19, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 17)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "niedrigeren SpV"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 17)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Spieler mit der"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stammvorgabe bis:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(696, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 17)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "1x"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(909, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 17)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "/Schlag"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(637, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 17)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "+"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.SpUntersp_1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.SpÜbersp_1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.SpBZup9_1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.SpBZdown9_1)
        Me.GroupBox1.Controls.Add(Me.SpBZup18_1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.SpBZdown18_1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SpKlasse_1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Vorgabenklasse 1"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(833, 661)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(109, 28)
        Me.Command1.TabIndex = 77
        Me.Command1.Text = " S&peichern"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(851, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 17)
        Me.Label26.TabIndex = 18
        Me.Label26.Text = "-"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpUntersp_2
        '
        Me.SpUntersp_2.DecimalPlaces = 1
        Me.SpUntersp_2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_2.Location = New System.Drawing.Point(864, 33)
        Me.SpUntersp_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_2.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_2.Name = "SpUntersp_2"
        Me.SpUntersp_2.ReadOnly = True
        Me.SpUntersp_2.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_2.TabIndex = 16
        Me.SpUntersp_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_2.Value = New Decimal(New Integer() {2, 0, 0, 65536})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(518, 35)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(118, 17)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "Net-Pkt unter PZ:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_2
        '
        Me.SpBZup9_2.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_2.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_2.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_2.Name = "SpBZup9_2"
        Me.SpBZup9_2.ReadOnly = True
        Me.SpBZup9_2.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_2.TabIndex = 14
        Me.SpBZup9_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_2.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(435, 47)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(26, 17)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "bis"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpÜbersp_2
        '
        Me.SpÜbersp_2.DecimalPlaces = 1
        Me.SpÜbersp_2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_2.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_2.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_2.Name = "SpÜbersp_2"
        Me.SpÜbersp_2.ReadOnly = True
        Me.SpÜbersp_2.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_2.TabIndex = 15
        Me.SpÜbersp_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpÜbersp_2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label14.Location = New System.Drawing.Point(21, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(18, 20)
        Me.Label14.TabIndex = 74
        Me.Label14.Text = "#"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox8.Controls.Add(Me.Label19)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Location = New System.Drawing.Point(186, 70)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(214, 119)
        Me.GroupBox8.TabIndex = 71
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Vierer (Klassisch)"
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 1
        Me.NumericUpDown3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown3.Location = New System.Drawing.Point(148, 82)
        Me.NumericUpDown3.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {9, 0, 0, 65536})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(45, 22)
        Me.NumericUpDown3.TabIndex = 16
        Me.NumericUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown3.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.DecimalPlaces = 1
        Me.NumericUpDown4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown4.Location = New System.Drawing.Point(148, 53)
        Me.NumericUpDown4.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {9, 0, 0, 65536})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(45, 22)
        Me.NumericUpDown4.TabIndex = 15
        Me.NumericUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown4.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(27, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 17)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "höheren SpV * "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(27, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(119, 17)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "niedrigeren SpV *"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(18, 28)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(99, 17)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Spieler mit der"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(947, 661)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(110, 28)
        Me.Command2.TabIndex = 73
        Me.Command2.Text = "&Abbrechen"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(548, 661)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(109, 28)
        Me.Command3.TabIndex = 75
        Me.Command3.Text = " &Hilfe"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(665, 661)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(160, 28)
        Me.Command6.TabIndex = 76
        Me.Command6.Text = "&DGV-Standard laden"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'SpBZdown9_2
        '
        Me.SpBZdown9_2.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_2.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_2.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_2.Name = "SpBZdown9_2"
        Me.SpBZdown9_2.ReadOnly = True
        Me.SpBZdown9_2.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_2.TabIndex = 13
        Me.SpBZdown9_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown9_2.Value = New Decimal(New Integer() {35, 0, 0, 0})
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(729, 35)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(118, 17)
        Me.Label79.TabIndex = 15
        Me.Label79.Text = "Net.-Pkt über PZ:"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpÜbersp_5
        '
        Me.SpÜbersp_5.DecimalPlaces = 1
        Me.SpÜbersp_5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_5.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_5.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_5.Name = "SpÜbersp_5"
        Me.SpÜbersp_5.ReadOnly = True
        Me.SpÜbersp_5.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_5.TabIndex = 39
        Me.SpÜbersp_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(518, 35)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(118, 17)
        Me.Label80.TabIndex = 13
        Me.Label80.Text = "Net-Pkt unter PZ:"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_5
        '
        Me.SpBZup9_5.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_5.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_5.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_5.Name = "SpBZup9_5"
        Me.SpBZup9_5.ReadOnly = True
        Me.SpBZup9_5.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_5.TabIndex = 38
        Me.SpBZup9_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_5.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(435, 47)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(26, 17)
        Me.Label81.TabIndex = 11
        Me.Label81.Text = "bis"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown9_5
        '
        Me.SpBZdown9_5.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_5.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_5.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_5.Name = "SpBZdown9_5"
        Me.SpBZdown9_5.ReadOnly = True
        Me.SpBZdown9_5.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_5.TabIndex = 37
        Me.SpBZdown9_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpBZup18_5
        '
        Me.SpBZup18_5.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_5.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup18_5.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup18_5.Name = "SpBZup18_5"
        Me.SpBZup18_5.ReadOnly = True
        Me.SpBZup18_5.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_5.TabIndex = 36
        Me.SpBZup18_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_5.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(517, -360)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(118, 17)
        Me.Label103.TabIndex = 21
        Me.Label103.Text = "Net-Pkt unter PZ:"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(851, 35)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(13, 17)
        Me.Label94.TabIndex = 18
        Me.Label94.Text = "-"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpUntersp_6
        '
        Me.SpUntersp_6.DecimalPlaces = 1
        Me.SpUntersp_6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_6.Location = New System.Drawing.Point(864, 34)
        Me.SpUntersp_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_6.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_6.Name = "SpUntersp_6"
        Me.SpUntersp_6.ReadOnly = True
        Me.SpUntersp_6.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_6.TabIndex = 48
        Me.SpUntersp_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(729, 35)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(118, 17)
        Me.Label96.TabIndex = 15
        Me.Label96.Text = "Net.-Pkt über PZ:"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpÜbersp_6
        '
        Me.SpÜbersp_6.DecimalPlaces = 1
        Me.SpÜbersp_6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_6.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_6.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_6.Name = "SpÜbersp_6"
        Me.SpÜbersp_6.ReadOnly = True
        Me.SpÜbersp_6.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_6.TabIndex = 47
        Me.SpÜbersp_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(518, 35)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(118, 17)
        Me.Label97.TabIndex = 13
        Me.Label97.Text = "Net-Pkt unter PZ:"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_6
        '
        Me.SpBZup9_6.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_6.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_6.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_6.Name = "SpBZup9_6"
        Me.SpBZup9_6.ReadOnly = True
        Me.SpBZup9_6.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_6.TabIndex = 46
        Me.SpBZup9_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_6.Value = New Decimal(New Integer() {46, 0, 0, 0})
        '
        'SpBZdown18_5
        '
        Me.SpBZdown18_5.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_5.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_5.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_5.Name = "SpBZdown18_5"
        Me.SpBZdown18_5.ReadOnly = True
        Me.SpBZdown18_5.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_5.TabIndex = 35
        Me.SpBZdown18_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(435, 47)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(26, 17)
        Me.Label98.TabIndex = 11
        Me.Label98.Text = "bis"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown9_6
        '
        Me.SpBZdown9_6.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_6.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_6.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_6.Name = "SpBZdown9_6"
        Me.SpBZdown9_6.ReadOnly = True
        Me.SpBZdown9_6.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_6.TabIndex = 45
        Me.SpBZdown9_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpBZup18_6
        '
        Me.SpBZup18_6.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_6.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup18_6.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup18_6.Name = "SpBZup18_6"
        Me.SpBZup18_6.ReadOnly = True
        Me.SpBZup18_6.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_6.TabIndex = 44
        Me.SpBZup18_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_6.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(435, 21)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(26, 17)
        Me.Label99.TabIndex = 8
        Me.Label99.Text = "bis"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown18_6
        '
        Me.SpBZdown18_6.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_6.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_6.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_6.Name = "SpBZdown18_6"
        Me.SpBZdown18_6.ReadOnly = True
        Me.SpBZdown18_6.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_6.TabIndex = 43
        Me.SpBZdown18_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(227, 47)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(141, 17)
        Me.Label100.TabIndex = 6
        Me.Label100.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(227, 21)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(149, 17)
        Me.Label101.TabIndex = 5
        Me.Label101.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(435, 21)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(26, 17)
        Me.Label82.TabIndex = 8
        Me.Label82.Text = "bis"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(227, 47)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(141, 17)
        Me.Label83.TabIndex = 6
        Me.Label83.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(227, 21)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(149, 17)
        Me.Label84.TabIndex = 5
        Me.Label84.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpKlasse_5
        '
        Me.SpKlasse_5.DecimalPlaces = 1
        Me.SpKlasse_5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpKlasse_5.Location = New System.Drawing.Point(160, 33)
        Me.SpKlasse_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_5.Name = "SpKlasse_5"
        Me.SpKlasse_5.ReadOnly = True
        Me.SpKlasse_5.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_5.TabIndex = 34
        Me.SpKlasse_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_5.Value = New Decimal(New Integer() {360, 0, 0, 65536})
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(24, 35)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(129, 17)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "Stammvorgabe bis:"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(696, 35)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(22, 17)
        Me.Label75.TabIndex = 19
        Me.Label75.Text = "1x"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(637, 35)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(16, 17)
        Me.Label78.TabIndex = 17
        Me.Label78.Text = "+"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpKlasse_6
        '
        Me.SpKlasse_6.Location = New System.Drawing.Point(160, 30)
        Me.SpKlasse_6.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_6.Name = "SpKlasse_6"
        Me.SpKlasse_6.ReadOnly = True
        Me.SpKlasse_6.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_6.TabIndex = 42
        Me.SpKlasse_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_6.Value = New Decimal(New Integer() {54, 0, 0, 0})
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(851, 35)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(13, 17)
        Me.Label77.TabIndex = 18
        Me.Label77.Text = "-"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label77)
        Me.GroupBox5.Controls.Add(Me.SpUntersp_5)
        Me.GroupBox5.Controls.Add(Me.Label79)
        Me.GroupBox5.Controls.Add(Me.SpÜbersp_5)
        Me.GroupBox5.Controls.Add(Me.Label80)
        Me.GroupBox5.Controls.Add(Me.SpBZup9_5)
        Me.GroupBox5.Controls.Add(Me.Label81)
        Me.GroupBox5.Controls.Add(Me.SpBZdown9_5)
        Me.GroupBox5.Controls.Add(Me.SpBZup18_5)
        Me.GroupBox5.Controls.Add(Me.Label82)
        Me.GroupBox5.Controls.Add(Me.SpBZdown18_5)
        Me.GroupBox5.Controls.Add(Me.Label83)
        Me.GroupBox5.Controls.Add(Me.Label84)
        Me.GroupBox5.Controls.Add(Me.SpKlasse_5)
        Me.GroupBox5.Controls.Add(Me.Label85)
        Me.GroupBox5.Controls.Add(Me.Label75)
        Me.GroupBox5.Controls.Add(Me.Label76)
        Me.GroupBox5.Controls.Add(Me.Label78)
        Me.GroupBox5.Location = New System.Drawing.Point(25, 351)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox5.TabIndex = 33
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Vorgabenklasse 5"
        '
        'SpUntersp_5
        '
        Me.SpUntersp_5.DecimalPlaces = 1
        Me.SpUntersp_5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_5.Location = New System.Drawing.Point(864, 33)
        Me.SpUntersp_5.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_5.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_5.Name = "SpUntersp_5"
        Me.SpUntersp_5.ReadOnly = True
        Me.SpUntersp_5.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_5.TabIndex = 40
        Me.SpUntersp_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_5.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(909, 35)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(55, 17)
        Me.Label76.TabIndex = 20
        Me.Label76.Text = "/Schlag"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(24, 32)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(129, 17)
        Me.Label102.TabIndex = 0
        Me.Label102.Text = "Stammvorgabe bis:"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(696, 35)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(22, 17)
        Me.Label92.TabIndex = 19
        Me.Label92.Text = "1x"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(909, 35)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(55, 17)
        Me.Label93.TabIndex = 20
        Me.Label93.Text = "/Schlag"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(637, 35)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(16, 17)
        Me.Label95.TabIndex = 17
        Me.Label95.Text = "+"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(541, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(235, 17)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Veränderungen der Stammvorgabe:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpHandimax
        '
        Me.SpHandimax.DecimalPlaces = 1
        Me.SpHandimax.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpHandimax.Location = New System.Drawing.Point(580, 530)
        Me.SpHandimax.Margin = New System.Windows.Forms.Padding(4)
        Me.SpHandimax.Minimum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.SpHandimax.Name = "SpHandimax"
        Me.SpHandimax.ReadOnly = True
        Me.SpHandimax.Size = New System.Drawing.Size(45, 22)
        Me.SpHandimax.TabIndex = 51
        Me.SpHandimax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpHandimax.Value = New Decimal(New Integer() {540, 0, 0, 65536})
        '
        'SpStammmax
        '
        Me.SpStammmax.DecimalPlaces = 1
        Me.SpStammmax.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpStammmax.Location = New System.Drawing.Point(316, 530)
        Me.SpStammmax.Margin = New System.Windows.Forms.Padding(4)
        Me.SpStammmax.Name = "SpStammmax"
        Me.SpStammmax.ReadOnly = True
        Me.SpStammmax.Size = New System.Drawing.Size(45, 22)
        Me.SpStammmax.TabIndex = 50
        Me.SpStammmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpStammmax.Value = New Decimal(New Integer() {265, 0, 0, 65536})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(378, 532)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(195, 17)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Höchste Stamm/Clubvorgabe:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 532)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(280, 17)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Keine Heraufsetzungen ab Stammvorgabe:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label103)
        Me.GroupBox6.Controls.Add(Me.Label94)
        Me.GroupBox6.Controls.Add(Me.SpUntersp_6)
        Me.GroupBox6.Controls.Add(Me.Label96)
        Me.GroupBox6.Controls.Add(Me.SpÜbersp_6)
        Me.GroupBox6.Controls.Add(Me.Label97)
        Me.GroupBox6.Controls.Add(Me.SpBZup9_6)
        Me.GroupBox6.Controls.Add(Me.Label98)
        Me.GroupBox6.Controls.Add(Me.SpBZdown9_6)
        Me.GroupBox6.Controls.Add(Me.SpBZup18_6)
        Me.GroupBox6.Controls.Add(Me.Label99)
        Me.GroupBox6.Controls.Add(Me.SpBZdown18_6)
        Me.GroupBox6.Controls.Add(Me.Label100)
        Me.GroupBox6.Controls.Add(Me.Label101)
        Me.GroupBox6.Controls.Add(Me.SpKlasse_6)
        Me.GroupBox6.Controls.Add(Me.Label102)
        Me.GroupBox6.Controls.Add(Me.Label92)
        Me.GroupBox6.Controls.Add(Me.Label93)
        Me.GroupBox6.Controls.Add(Me.Label95)
        Me.GroupBox6.Location = New System.Drawing.Point(25, 432)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox6.TabIndex = 41
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Vorgabenklasse 6"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.SpHandimax)
        Me.TabPage1.Controls.Add(Me.SpStammmax)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1029, 564)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label60)
        Me.GroupBox4.Controls.Add(Me.SpUntersp_4)
        Me.GroupBox4.Controls.Add(Me.Label62)
        Me.GroupBox4.Controls.Add(Me.SpÜbersp_4)
        Me.GroupBox4.Controls.Add(Me.Label63)
        Me.GroupBox4.Controls.Add(Me.SpBZup9_4)
        Me.GroupBox4.Controls.Add(Me.Label64)
        Me.GroupBox4.Controls.Add(Me.SpBZdown9_4)
        Me.GroupBox4.Controls.Add(Me.SpBZup18_4)
        Me.GroupBox4.Controls.Add(Me.Label65)
        Me.GroupBox4.Controls.Add(Me.SpBZdown18_4)
        Me.GroupBox4.Controls.Add(Me.Label66)
        Me.GroupBox4.Controls.Add(Me.Label67)
        Me.GroupBox4.Controls.Add(Me.SpKlasse_4)
        Me.GroupBox4.Controls.Add(Me.Label68)
        Me.GroupBox4.Controls.Add(Me.Label58)
        Me.GroupBox4.Controls.Add(Me.Label59)
        Me.GroupBox4.Controls.Add(Me.Label61)
        Me.GroupBox4.Location = New System.Drawing.Point(25, 270)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Vorgabenklasse 4"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(851, 35)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(13, 17)
        Me.Label60.TabIndex = 18
        Me.Label60.Text = "-"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpUntersp_4
        '
        Me.SpUntersp_4.DecimalPlaces = 1
        Me.SpUntersp_4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_4.Location = New System.Drawing.Point(864, 33)
        Me.SpUntersp_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_4.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_4.Name = "SpUntersp_4"
        Me.SpUntersp_4.ReadOnly = True
        Me.SpUntersp_4.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_4.TabIndex = 32
        Me.SpUntersp_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_4.Value = New Decimal(New Integer() {4, 0, 0, 65536})
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(729, 35)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(118, 17)
        Me.Label62.TabIndex = 15
        Me.Label62.Text = "Net.-Pkt über PZ:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpÜbersp_4
        '
        Me.SpÜbersp_4.DecimalPlaces = 1
        Me.SpÜbersp_4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_4.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_4.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_4.Name = "SpÜbersp_4"
        Me.SpÜbersp_4.ReadOnly = True
        Me.SpÜbersp_4.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_4.TabIndex = 31
        Me.SpÜbersp_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpÜbersp_4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(518, 35)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(118, 17)
        Me.Label63.TabIndex = 13
        Me.Label63.Text = "Net-Pkt unter PZ:"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_4
        '
        Me.SpBZup9_4.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_4.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_4.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_4.Name = "SpBZup9_4"
        Me.SpBZup9_4.ReadOnly = True
        Me.SpBZup9_4.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_4.TabIndex = 30
        Me.SpBZup9_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_4.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(435, 47)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(26, 17)
        Me.Label64.TabIndex = 11
        Me.Label64.Text = "bis"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown9_4
        '
        Me.SpBZdown9_4.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_4.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_4.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_4.Name = "SpBZdown9_4"
        Me.SpBZdown9_4.ReadOnly = True
        Me.SpBZdown9_4.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_4.TabIndex = 29
        Me.SpBZdown9_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown9_4.Value = New Decimal(New Integer() {34, 0, 0, 0})
        '
        'SpBZup18_4
        '
        Me.SpBZup18_4.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_4.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup18_4.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup18_4.Name = "SpBZup18_4"
        Me.SpBZup18_4.ReadOnly = True
        Me.SpBZup18_4.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_4.TabIndex = 28
        Me.SpBZup18_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_4.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(435, 21)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(26, 17)
        Me.Label65.TabIndex = 8
        Me.Label65.Text = "bis"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown18_4
        '
        Me.SpBZdown18_4.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_4.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_4.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_4.Name = "SpBZdown18_4"
        Me.SpBZdown18_4.ReadOnly = True
        Me.SpBZdown18_4.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_4.TabIndex = 27
        Me.SpBZdown18_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown18_4.Value = New Decimal(New Integer() {32, 0, 0, 0})
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(227, 47)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(141, 17)
        Me.Label66.TabIndex = 6
        Me.Label66.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(227, 21)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(149, 17)
        Me.Label67.TabIndex = 5
        Me.Label67.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpKlasse_4
        '
        Me.SpKlasse_4.DecimalPlaces = 1
        Me.SpKlasse_4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpKlasse_4.Location = New System.Drawing.Point(160, 33)
        Me.SpKlasse_4.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_4.Name = "SpKlasse_4"
        Me.SpKlasse_4.ReadOnly = True
        Me.SpKlasse_4.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_4.TabIndex = 26
        Me.SpKlasse_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_4.Value = New Decimal(New Integer() {264, 0, 0, 65536})
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(24, 35)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(129, 17)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Stammvorgabe bis:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(696, 35)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(22, 17)
        Me.Label58.TabIndex = 19
        Me.Label58.Text = "1x"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(909, 35)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(55, 17)
        Me.Label59.TabIndex = 20
        Me.Label59.Text = "/Schlag"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(637, 35)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(16, 17)
        Me.Label61.TabIndex = 17
        Me.Label61.Text = "+"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.SpUntersp_3)
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.SpÜbersp_3)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.SpBZup9_3)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.SpBZdown9_3)
        Me.GroupBox3.Controls.Add(Me.SpBZup18_3)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.SpBZdown18_3)
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.GroupBox3.Controls.Add(Me.SpKlasse_3)
        Me.GroupBox3.Controls.Add(Me.Label51)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Location = New System.Drawing.Point(25, 189)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vorgabenklasse 3"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(851, 35)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(13, 17)
        Me.Label43.TabIndex = 18
        Me.Label43.Text = "-"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpUntersp_3
        '
        Me.SpUntersp_3.DecimalPlaces = 1
        Me.SpUntersp_3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpUntersp_3.Location = New System.Drawing.Point(864, 33)
        Me.SpUntersp_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpUntersp_3.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpUntersp_3.Name = "SpUntersp_3"
        Me.SpUntersp_3.ReadOnly = True
        Me.SpUntersp_3.Size = New System.Drawing.Size(45, 22)
        Me.SpUntersp_3.TabIndex = 24
        Me.SpUntersp_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpUntersp_3.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(729, 35)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(118, 17)
        Me.Label45.TabIndex = 15
        Me.Label45.Text = "Net.-Pkt über PZ:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpÜbersp_3
        '
        Me.SpÜbersp_3.DecimalPlaces = 1
        Me.SpÜbersp_3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpÜbersp_3.Location = New System.Drawing.Point(652, 33)
        Me.SpÜbersp_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpÜbersp_3.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpÜbersp_3.Name = "SpÜbersp_3"
        Me.SpÜbersp_3.ReadOnly = True
        Me.SpÜbersp_3.Size = New System.Drawing.Size(45, 22)
        Me.SpÜbersp_3.TabIndex = 23
        Me.SpÜbersp_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpÜbersp_3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(518, 35)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(118, 17)
        Me.Label46.TabIndex = 13
        Me.Label46.Text = "Net-Pkt unter PZ:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBZup9_3
        '
        Me.SpBZup9_3.Location = New System.Drawing.Point(468, 45)
        Me.SpBZup9_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup9_3.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZup9_3.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZup9_3.Name = "SpBZup9_3"
        Me.SpBZup9_3.ReadOnly = True
        Me.SpBZup9_3.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup9_3.TabIndex = 22
        Me.SpBZup9_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup9_3.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(435, 47)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(26, 17)
        Me.Label47.TabIndex = 11
        Me.Label47.Text = "bis"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown9_3
        '
        Me.SpBZdown9_3.Location = New System.Drawing.Point(387, 45)
        Me.SpBZdown9_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown9_3.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown9_3.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown9_3.Name = "SpBZdown9_3"
        Me.SpBZdown9_3.ReadOnly = True
        Me.SpBZdown9_3.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown9_3.TabIndex = 21
        Me.SpBZdown9_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown9_3.Value = New Decimal(New Integer() {35, 0, 0, 0})
        '
        'SpBZup18_3
        '
        Me.SpBZup18_3.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_3.Name = "SpBZup18_3"
        Me.SpBZup18_3.ReadOnly = True
        Me.SpBZup18_3.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_3.TabIndex = 20
        Me.SpBZup18_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_3.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(435, 21)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(26, 17)
        Me.Label48.TabIndex = 8
        Me.Label48.Text = "bis"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown18_3
        '
        Me.SpBZdown18_3.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_3.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_3.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_3.Name = "SpBZdown18_3"
        Me.SpBZdown18_3.ReadOnly = True
        Me.SpBZdown18_3.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_3.TabIndex = 19
        Me.SpBZdown18_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown18_3.Value = New Decimal(New Integer() {33, 0, 0, 0})
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(227, 47)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(141, 17)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(227, 21)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(149, 17)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpKlasse_3
        '
        Me.SpKlasse_3.DecimalPlaces = 1
        Me.SpKlasse_3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpKlasse_3.Location = New System.Drawing.Point(160, 33)
        Me.SpKlasse_3.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_3.Name = "SpKlasse_3"
        Me.SpKlasse_3.ReadOnly = True
        Me.SpKlasse_3.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_3.TabIndex = 18
        Me.SpKlasse_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_3.Value = New Decimal(New Integer() {184, 0, 0, 65536})
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(24, 35)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(129, 17)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Stammvorgabe bis:"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(696, 35)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(22, 17)
        Me.Label41.TabIndex = 19
        Me.Label41.Text = "1x"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(909, 35)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(55, 17)
        Me.Label42.TabIndex = 20
        Me.Label42.Text = "/Schlag"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(637, 35)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(16, 17)
        Me.Label44.TabIndex = 17
        Me.Label44.Text = "+"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.SpUntersp_2)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.SpÜbersp_2)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.SpBZup9_2)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.SpBZdown9_2)
        Me.GroupBox2.Controls.Add(Me.SpBZup18_2)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.SpBZdown18_2)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.SpKlasse_2)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(976, 75)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Vorgabenklasse 2"
        '
        'SpBZup18_2
        '
        Me.SpBZup18_2.Location = New System.Drawing.Point(468, 19)
        Me.SpBZup18_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZup18_2.Name = "SpBZup18_2"
        Me.SpBZup18_2.ReadOnly = True
        Me.SpBZup18_2.Size = New System.Drawing.Size(40, 22)
        Me.SpBZup18_2.TabIndex = 12
        Me.SpBZup18_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZup18_2.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(435, 21)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 17)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "bis"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBZdown18_2
        '
        Me.SpBZdown18_2.Location = New System.Drawing.Point(387, 19)
        Me.SpBZdown18_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpBZdown18_2.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpBZdown18_2.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.SpBZdown18_2.Name = "SpBZdown18_2"
        Me.SpBZdown18_2.ReadOnly = True
        Me.SpBZdown18_2.Size = New System.Drawing.Size(40, 22)
        Me.SpBZdown18_2.TabIndex = 11
        Me.SpBZdown18_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpBZdown18_2.Value = New Decimal(New Integer() {34, 0, 0, 0})
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(227, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(141, 17)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "Pufferzone (PZ) 9 L.:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(227, 21)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(149, 17)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "Pufferzone (PZ) 18 L.:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpKlasse_2
        '
        Me.SpKlasse_2.DecimalPlaces = 1
        Me.SpKlasse_2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SpKlasse_2.Location = New System.Drawing.Point(160, 33)
        Me.SpKlasse_2.Margin = New System.Windows.Forms.Padding(4)
        Me.SpKlasse_2.Name = "SpKlasse_2"
        Me.SpKlasse_2.ReadOnly = True
        Me.SpKlasse_2.Size = New System.Drawing.Size(45, 22)
        Me.SpKlasse_2.TabIndex = 10
        Me.SpKlasse_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpKlasse_2.Value = New Decimal(New Integer() {114, 0, 0, 65536})
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(24, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(129, 17)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Stammvorgabe bis:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(696, 35)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(22, 17)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "1x"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(909, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 17)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "/Schlag"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(637, 35)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(16, 17)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "+"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(20, 57)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1037, 593)
        Me.TabControl1.TabIndex = 72
        '
        'FEinstellungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1077, 705)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FEinstellungen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Einstellungen"
        CType(Me.SpAustralien_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpAustralien_low, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.SpUntersp_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup18_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.SpAggrgat_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpAggrgat_low, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.SpVierball_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpVierball_low, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.SpChapman_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpChapman_low, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.SpAuswahl_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpAuswahl_low, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.SpVierer_High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpVierer_low, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.SpUntersp_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup18_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpUntersp_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup18_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.SpUntersp_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpHandimax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpStammmax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.SpUntersp_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup18_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.SpUntersp_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpÜbersp_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup9_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown9_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZup18_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.SpBZup18_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpBZdown18_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpKlasse_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
End Class
