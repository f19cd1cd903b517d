<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FTag
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command6 = New System.Windows.Forms.Button
        Me.DatumP = New System.Windows.Forms.DateTimePicker
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me._Option4_3 = New System.Windows.Forms.RadioButton
        Me._Option4_2 = New System.Windows.Forms.RadioButton
        Me._Option4_1 = New System.Windows.Forms.RadioButton
        Me._Option4_0 = New System.Windows.Forms.RadioButton
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.RBStechenSchwer = New System.Windows.Forms.RadioButton
        Me.RBStechenOhne = New System.Windows.Forms.RadioButton
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Command7 = New System.Windows.Forms.Button
        Me._Label6_0 = New System.Windows.Forms.Label
        Me._Label4_1 = New System.Windows.Forms.Label
        Me._Label4_0 = New System.Windows.Forms.Label
        Me.Option5 = New System.Windows.Forms.RadioButton
        Me.Option6 = New System.Windows.Forms.RadioButton
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.OptionDezimal = New System.Windows.Forms.RadioButton
        Me.OptionBruch = New System.Windows.Forms.RadioButton
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me._Text3_0 = New System.Windows.Forms.TextBox
        Me._Text3_1 = New System.Windows.Forms.TextBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me.Command9 = New System.Windows.Forms.Button
        Me._Option3_0 = New System.Windows.Forms.RadioButton
        Me._Option3_1 = New System.Windows.Forms.RadioButton
        Me._Option3_2 = New System.Windows.Forms.RadioButton
        Me.Command10 = New System.Windows.Forms.Button
        Me.TabStrip1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.LV_List1 = New System.Windows.Forms.ListView
        Me.GB_Lochwettspiel = New System.Windows.Forms.GroupBox
        Me.B_Lwsp_Wertung = New System.Windows.Forms.Button
        Me.RB_Lwsp_Netto = New System.Windows.Forms.RadioButton
        Me.RB_Lwsp_Brutto = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.CB_Lochwettspiel = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.CheckResults = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CheckCSA = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.MBox1_0 = New System.Windows.Forms.TextBox
        Me.MBox1_3 = New System.Windows.Forms.TextBox
        Me.MBox1_2 = New System.Windows.Forms.TextBox
        Me.MBox1_1 = New System.Windows.Forms.TextBox
        Me.GB_Mannschaft = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.T_Streich = New System.Windows.Forms.TextBox
        Me.T_Mannschaft = New System.Windows.Forms.TextBox
        Me.C_Mannschaft = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OptCRDifferenz = New System.Windows.Forms.RadioButton
        Me.OptBruttounterschied = New System.Windows.Forms.RadioButton
        Me.OptCR_Automatic = New System.Windows.Forms.RadioButton
        Me.CheckCRAusgleich = New System.Windows.Forms.CheckBox
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.GBLogo = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.BLogo = New System.Windows.Forms.Button
        Me.CheckLogo = New System.Windows.Forms.CheckBox
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me._Text5_0 = New System.Windows.Forms.TextBox
        Me._Text5_1 = New System.Windows.Forms.TextBox
        Me._Label2_1 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Command8 = New System.Windows.Forms.Button
        Me.GB_Teilnehmer = New System.Windows.Forms.GroupBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Frame7.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabStrip1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GB_Lochwettspiel.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.GB_Mannschaft.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.GBLogo.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.GB_Teilnehmer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(43, 32)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(153, 26)
        Me.Command6.TabIndex = 29
        Me.Command6.Text = "Ei&nzelwertung"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'DatumP
        '
        Me.DatumP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatumP.Location = New System.Drawing.Point(131, 117)
        Me.DatumP.Margin = New System.Windows.Forms.Padding(4)
        Me.DatumP.Name = "DatumP"
        Me.DatumP.Size = New System.Drawing.Size(116, 22)
        Me.DatumP.TabIndex = 4
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Check1)
        Me.Frame7.Controls.Add(Me._Option4_3)
        Me.Frame7.Controls.Add(Me._Option4_2)
        Me.Frame7.Controls.Add(Me._Option4_1)
        Me.Frame7.Controls.Add(Me._Option4_0)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(588, 132)
        Me.Frame7.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(300, 107)
        Me.Frame7.TabIndex = 35
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "36"
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(19, 68)
        Me.Check1.Margin = New System.Windows.Forms.Padding(4)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(273, 21)
        Me.Check1.TabIndex = 41
        Me.Check1.Text = "&Bester Spieler/Pro zählt auf jeden Fall"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_Option4_3
        '
        Me._Option4_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_3.Location = New System.Drawing.Point(216, 28)
        Me._Option4_3.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_3.Name = "_Option4_3"
        Me._Option4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_3.Size = New System.Drawing.Size(64, 22)
        Me._Option4_3.TabIndex = 40
        Me._Option4_3.TabStop = True
        Me._Option4_3.Text = "&vier"
        Me._Option4_3.UseVisualStyleBackColor = False
        '
        '_Option4_2
        '
        Me._Option4_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_2.Location = New System.Drawing.Point(148, 28)
        Me._Option4_2.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_2.Name = "_Option4_2"
        Me._Option4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_2.Size = New System.Drawing.Size(63, 22)
        Me._Option4_2.TabIndex = 39
        Me._Option4_2.TabStop = True
        Me._Option4_2.Text = "d&rei"
        Me._Option4_2.UseVisualStyleBackColor = False
        '
        '_Option4_1
        '
        Me._Option4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_1.Location = New System.Drawing.Point(83, 28)
        Me._Option4_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_1.Name = "_Option4_1"
        Me._Option4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_1.Size = New System.Drawing.Size(61, 22)
        Me._Option4_1.TabIndex = 38
        Me._Option4_1.TabStop = True
        Me._Option4_1.Text = "z&wei"
        Me._Option4_1.UseVisualStyleBackColor = False
        '
        '_Option4_0
        '
        Me._Option4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_0.Checked = True
        Me._Option4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option4_0.Location = New System.Drawing.Point(20, 28)
        Me._Option4_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Option4_0.Name = "_Option4_0"
        Me._Option4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_0.Size = New System.Drawing.Size(64, 22)
        Me._Option4_0.TabIndex = 37
        Me._Option4_0.TabStop = True
        Me._Option4_0.Text = "&eins"
        Me._Option4_0.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.RBStechenSchwer)
        Me.Frame4.Controls.Add(Me.RBStechenOhne)
        Me.Frame4.Controls.Add(Me.Option1)
        Me.Frame4.Controls.Add(Me.Option2)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(341, 86)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(234, 134)
        Me.Frame4.TabIndex = 20
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Stechen"
        '
        'RBStechenSchwer
        '
        Me.RBStechenSchwer.BackColor = System.Drawing.SystemColors.Control
        Me.RBStechenSchwer.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBStechenSchwer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBStechenSchwer.Location = New System.Drawing.Point(23, 103)
        Me.RBStechenSchwer.Margin = New System.Windows.Forms.Padding(4)
        Me.RBStechenSchwer.Name = "RBStechenSchwer"
        Me.RBStechenSchwer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBStechenSchwer.Size = New System.Drawing.Size(206, 21)
        Me.RBStechenSchwer.TabIndex = 24
        Me.RBStechenSchwer.TabStop = True
        Me.RBStechenSchwer.UseVisualStyleBackColor = False
        '
        'RBStechenOhne
        '
        Me.RBStechenOhne.BackColor = System.Drawing.SystemColors.Control
        Me.RBStechenOhne.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBStechenOhne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBStechenOhne.Location = New System.Drawing.Point(23, 26)
        Me.RBStechenOhne.Margin = New System.Windows.Forms.Padding(4)
        Me.RBStechenOhne.Name = "RBStechenOhne"
        Me.RBStechenOhne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBStechenOhne.Size = New System.Drawing.Size(206, 21)
        Me.RBStechenOhne.TabIndex = 21
        Me.RBStechenOhne.TabStop = True
        Me.RBStechenOhne.UseVisualStyleBackColor = False
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Checked = True
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(23, 51)
        Me.Option1.Margin = New System.Windows.Forms.Padding(4)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(206, 21)
        Me.Option1.TabIndex = 22
        Me.Option1.TabStop = True
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(23, 77)
        Me.Option2.Margin = New System.Windows.Forms.Padding(4)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(206, 21)
        Me.Option2.TabIndex = 23
        Me.Option2.TabStop = True
        Me.Option2.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(20, 48)
        Me.Text1.Margin = New System.Windows.Forms.Padding(4)
        Me.Text1.MaxLength = 30
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(276, 22)
        Me.Text1.TabIndex = 1
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(43, 64)
        Me.Command7.Margin = New System.Windows.Forms.Padding(4)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(153, 26)
        Me.Command7.TabIndex = 30
        Me.Command7.Text = "&Teamwertung"
        Me.Command7.UseVisualStyleBackColor = False
        '
        '_Label6_0
        '
        Me._Label6_0.AutoSize = True
        Me._Label6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(17, 30)
        Me._Label6_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(129, 17)
        Me._Label6_0.TabIndex = 38
        Me._Label6_0.Text = "Name des Turniers"
        '
        '_Label4_1
        '
        Me._Label4_1.AutoSize = True
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Location = New System.Drawing.Point(12, 110)
        Me._Label4_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(226, 17)
        Me._Label4_1.TabIndex = 46
        Me._Label4_1.Text = "Vierer: max. addierte Spielvorgabe"
        '
        '_Label4_0
        '
        Me._Label4_0.AutoSize = True
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Location = New System.Drawing.Point(12, 81)
        Me._Label4_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(231, 17)
        Me._Label4_0.TabIndex = 45
        Me._Label4_0.Text = "Vierer: max. gemeins. Spielvorgabe"
        '
        'Option5
        '
        Me.Option5.BackColor = System.Drawing.SystemColors.Control
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.Location = New System.Drawing.Point(24, 45)
        Me.Option5.Margin = New System.Windows.Forms.Padding(4)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(189, 22)
        Me.Option5.TabIndex = 19
        Me.Option5.TabStop = True
        Me.Option5.UseVisualStyleBackColor = False
        '
        'Option6
        '
        Me.Option6.BackColor = System.Drawing.SystemColors.Control
        Me.Option6.Checked = True
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.Location = New System.Drawing.Point(24, 26)
        Me.Option6.Margin = New System.Windows.Forms.Padding(4)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(183, 21)
        Me.Option6.TabIndex = 18
        Me.Option6.TabStop = True
        Me.Option6.UseVisualStyleBackColor = False
        '
        '_Label3_0
        '
        Me._Label3_0.AutoSize = True
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(12, 52)
        Me._Label3_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(200, 17)
        Me._Label3_0.TabIndex = 44
        Me._Label3_0.Text = "Begrenzung d. Stammvorgabe"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.OptionDezimal)
        Me.Frame1.Controls.Add(Me.OptionBruch)
        Me.Frame1.Controls.Add(Me.Combo3)
        Me.Frame1.Controls.Add(Me._Text3_0)
        Me.Frame1.Controls.Add(Me._Text3_1)
        Me.Frame1.Controls.Add(Me.Check4)
        Me.Frame1.Controls.Add(Me._Label2_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(588, 245)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(300, 166)
        Me.Frame1.TabIndex = 42
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Handicap-Teilfaktoren Scramble"
        '
        'OptionDezimal
        '
        Me.OptionDezimal.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDezimal.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDezimal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDezimal.Location = New System.Drawing.Point(136, 34)
        Me.OptionDezimal.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionDezimal.Name = "OptionDezimal"
        Me.OptionDezimal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDezimal.Size = New System.Drawing.Size(136, 22)
        Me.OptionDezimal.TabIndex = 44
        Me.OptionDezimal.Text = "als De&zimalwert"
        Me.OptionDezimal.UseVisualStyleBackColor = False
        '
        'OptionBruch
        '
        Me.OptionBruch.BackColor = System.Drawing.SystemColors.Control
        Me.OptionBruch.Checked = True
        Me.OptionBruch.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionBruch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionBruch.Location = New System.Drawing.Point(28, 34)
        Me.OptionBruch.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionBruch.Name = "OptionBruch"
        Me.OptionBruch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionBruch.Size = New System.Drawing.Size(100, 22)
        Me.OptionBruch.TabIndex = 43
        Me.OptionBruch.TabStop = True
        Me.OptionBruch.Text = "als Bru&ch"
        Me.OptionBruch.UseVisualStyleBackColor = False
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Location = New System.Drawing.Point(28, 68)
        Me.Combo3.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(140, 24)
        Me.Combo3.TabIndex = 45
        '
        '_Text3_0
        '
        Me._Text3_0.AcceptsReturn = True
        Me._Text3_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_0.Location = New System.Drawing.Point(180, 68)
        Me._Text3_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Text3_0.MaxLength = 1
        Me._Text3_0.Name = "_Text3_0"
        Me._Text3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_0.Size = New System.Drawing.Size(24, 22)
        Me._Text3_0.TabIndex = 46
        Me._Text3_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text3_1
        '
        Me._Text3_1.AcceptsReturn = True
        Me._Text3_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_1.Location = New System.Drawing.Point(216, 68)
        Me._Text3_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Text3_1.MaxLength = 1
        Me._Text3_1.Name = "_Text3_1"
        Me._Text3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_1.Size = New System.Drawing.Size(26, 22)
        Me._Text3_1.TabIndex = 47
        Me._Text3_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(28, 108)
        Me.Check4.Margin = New System.Windows.Forms.Padding(4)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(185, 27)
        Me.Check4.TabIndex = 48
        Me.Check4.Text = "&Team-Hcp mit Komma"
        Me.Check4.UseVisualStyleBackColor = False
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(204, 70)
        Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(12, 17)
        Me._Label2_0.TabIndex = 50
        Me._Label2_0.Text = "/"
        '
        '_Label3_1
        '
        Me._Label3_1.AutoSize = True
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(12, 23)
        Me._Label3_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(188, 17)
        Me._Label3_1.TabIndex = 43
        Me._Label3_1.Text = "Begrenzung d. Spielvorgabe"
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(43, 62)
        Me.Command9.Margin = New System.Windows.Forms.Padding(4)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(153, 27)
        Me.Command9.TabIndex = 27
        Me.Command9.Text = "Alters&klassen"
        Me.Command9.UseVisualStyleBackColor = False
        '
        '_Option3_0
        '
        Me._Option3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_0.Location = New System.Drawing.Point(69, 27)
        Me._Option3_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Option3_0.Name = "_Option3_0"
        Me._Option3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_0.Size = New System.Drawing.Size(139, 21)
        Me._Option3_0.TabIndex = 33
        Me._Option3_0.TabStop = True
        Me._Option3_0.Text = "zwe&i Teilnehmer"
        Me._Option3_0.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_1.Location = New System.Drawing.Point(69, 53)
        Me._Option3_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(149, 21)
        Me._Option3_1.TabIndex = 34
        Me._Option3_1.TabStop = True
        Me._Option3_1.Text = "&drei Teilnehmer"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        '_Option3_2
        '
        Me._Option3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option3_2.Location = New System.Drawing.Point(69, 80)
        Me._Option3_2.Margin = New System.Windows.Forms.Padding(4)
        Me._Option3_2.Name = "_Option3_2"
        Me._Option3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_2.Size = New System.Drawing.Size(136, 21)
        Me._Option3_2.TabIndex = 35
        Me._Option3_2.TabStop = True
        Me._Option3_2.Text = "vier Teilne&hmer"
        Me._Option3_2.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(384, 455)
        Me.Command10.Margin = New System.Windows.Forms.Padding(4)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(153, 43)
        Me.Command10.TabIndex = 31
        Me.Command10.Text = "Prei&se für Siegerehrung"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'TabStrip1
        '
        Me.TabStrip1.Controls.Add(Me.TabPage1)
        Me.TabStrip1.Location = New System.Drawing.Point(13, 4)
        Me.TabStrip1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabStrip1.Name = "TabStrip1"
        Me.TabStrip1.SelectedIndex = 0
        Me.TabStrip1.Size = New System.Drawing.Size(1145, 550)
        Me.TabStrip1.TabIndex = 60
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Command10)
        Me.TabPage1.Controls.Add(Me.GB_Lochwettspiel)
        Me.TabPage1.Controls.Add(Me.Frame5)
        Me.TabPage1.Controls.Add(Me.Frame4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.Frame7)
        Me.TabPage1.Controls.Add(Me.Frame8)
        Me.TabPage1.Controls.Add(Me.GB_Mannschaft)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.Frame12)
        Me.TabPage1.Controls.Add(Me.GBLogo)
        Me.TabPage1.Controls.Add(Me.Frame11)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.GB_Teilnehmer)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(1137, 521)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'LV_List1
        '
        Me.LV_List1.Location = New System.Drawing.Point(502, 571)
        Me.LV_List1.MultiSelect = False
        Me.LV_List1.Name = "LV_List1"
        Me.LV_List1.Size = New System.Drawing.Size(139, 134)
        Me.LV_List1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LV_List1.TabIndex = 73
        Me.LV_List1.UseCompatibleStateImageBehavior = False
        Me.LV_List1.View = System.Windows.Forms.View.List
        Me.LV_List1.Visible = False
        '
        'GB_Lochwettspiel
        '
        Me.GB_Lochwettspiel.BackColor = System.Drawing.SystemColors.Control
        Me.GB_Lochwettspiel.Controls.Add(Me.B_Lwsp_Wertung)
        Me.GB_Lochwettspiel.Controls.Add(Me.RB_Lwsp_Netto)
        Me.GB_Lochwettspiel.Controls.Add(Me.RB_Lwsp_Brutto)
        Me.GB_Lochwettspiel.Controls.Add(Me.Label10)
        Me.GB_Lochwettspiel.Controls.Add(Me.CB_Lochwettspiel)
        Me.GB_Lochwettspiel.Controls.Add(Me.TextBox1)
        Me.GB_Lochwettspiel.Controls.Add(Me.TextBox2)
        Me.GB_Lochwettspiel.Controls.Add(Me.Label9)
        Me.GB_Lochwettspiel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_Lochwettspiel.Location = New System.Drawing.Point(900, 8)
        Me.GB_Lochwettspiel.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_Lochwettspiel.Name = "GB_Lochwettspiel"
        Me.GB_Lochwettspiel.Padding = New System.Windows.Forms.Padding(0)
        Me.GB_Lochwettspiel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GB_Lochwettspiel.Size = New System.Drawing.Size(227, 195)
        Me.GB_Lochwettspiel.TabIndex = 52
        Me.GB_Lochwettspiel.TabStop = False
        Me.GB_Lochwettspiel.Text = "Lochwettspiel"
        '
        'B_Lwsp_Wertung
        '
        Me.B_Lwsp_Wertung.BackColor = System.Drawing.SystemColors.Control
        Me.B_Lwsp_Wertung.Cursor = System.Windows.Forms.Cursors.Default
        Me.B_Lwsp_Wertung.Enabled = False
        Me.B_Lwsp_Wertung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.B_Lwsp_Wertung.Location = New System.Drawing.Point(29, 159)
        Me.B_Lwsp_Wertung.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Lwsp_Wertung.Name = "B_Lwsp_Wertung"
        Me.B_Lwsp_Wertung.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.B_Lwsp_Wertung.Size = New System.Drawing.Size(176, 28)
        Me.B_Lwsp_Wertung.TabIndex = 58
        Me.B_Lwsp_Wertung.Text = "&Wertungpunkte"
        Me.B_Lwsp_Wertung.UseVisualStyleBackColor = False
        '
        'RB_Lwsp_Netto
        '
        Me.RB_Lwsp_Netto.AutoSize = True
        Me.RB_Lwsp_Netto.Checked = True
        Me.RB_Lwsp_Netto.Enabled = False
        Me.RB_Lwsp_Netto.Location = New System.Drawing.Point(29, 87)
        Me.RB_Lwsp_Netto.Name = "RB_Lwsp_Netto"
        Me.RB_Lwsp_Netto.Size = New System.Drawing.Size(113, 21)
        Me.RB_Lwsp_Netto.TabIndex = 55
        Me.RB_Lwsp_Netto.TabStop = True
        Me.RB_Lwsp_Netto.Text = "Nettowertung"
        Me.RB_Lwsp_Netto.UseVisualStyleBackColor = True
        '
        'RB_Lwsp_Brutto
        '
        Me.RB_Lwsp_Brutto.AutoSize = True
        Me.RB_Lwsp_Brutto.Enabled = False
        Me.RB_Lwsp_Brutto.Location = New System.Drawing.Point(29, 60)
        Me.RB_Lwsp_Brutto.Name = "RB_Lwsp_Brutto"
        Me.RB_Lwsp_Brutto.Size = New System.Drawing.Size(117, 21)
        Me.RB_Lwsp_Brutto.TabIndex = 54
        Me.RB_Lwsp_Brutto.Text = "Bruttowertung"
        Me.RB_Lwsp_Brutto.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(104, 114)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(101, 37)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "Differenz der Spielvorgaben"
        '
        'CB_Lochwettspiel
        '
        Me.CB_Lochwettspiel.BackColor = System.Drawing.SystemColors.Control
        Me.CB_Lochwettspiel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_Lochwettspiel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_Lochwettspiel.Location = New System.Drawing.Point(20, 28)
        Me.CB_Lochwettspiel.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_Lochwettspiel.Name = "CB_Lochwettspiel"
        Me.CB_Lochwettspiel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_Lochwettspiel.Size = New System.Drawing.Size(185, 27)
        Me.CB_Lochwettspiel.TabIndex = 53
        Me.CB_Lochwettspiel.Text = "&Lochwettspiel"
        Me.CB_Lochwettspiel.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Enabled = False
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(45, 120)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.MaxLength = 1
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(18, 22)
        Me.TextBox1.TabIndex = 56
        Me.TextBox1.Text = "3"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.Enabled = False
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox2.Location = New System.Drawing.Point(78, 120)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.MaxLength = 1
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox2.Size = New System.Drawing.Size(18, 22)
        Me.TextBox2.TabIndex = 57
        Me.TextBox2.Text = "4"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(65, 123)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(12, 17)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "/"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.CheckResults)
        Me.Frame5.Controls.Add(Me.Label14)
        Me.Frame5.Controls.Add(Me.DatumP)
        Me.Frame5.Controls.Add(Me.Label13)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.Label12)
        Me.Frame5.Controls.Add(Me.Label11)
        Me.Frame5.Controls.Add(Me._Label6_0)
        Me.Frame5.Controls.Add(Me.CheckCSA)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 8)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(321, 179)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Turnier"
        '
        'CheckResults
        '
        Me.CheckResults.BackColor = System.Drawing.SystemColors.Control
        Me.CheckResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckResults.Location = New System.Drawing.Point(20, 147)
        Me.CheckResults.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckResults.Name = "CheckResults"
        Me.CheckResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckResults.Size = New System.Drawing.Size(177, 23)
        Me.CheckResults.TabIndex = 71
        Me.CheckResults.Text = "Nur Gesamtergebnisse"
        Me.CheckResults.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(128, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 17)
        Me.Label14.TabIndex = 70
        Me.Label14.Text = "Label14"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(17, 84)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(75, 17)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "Turnierart:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(17, 119)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(53, 17)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Datum:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(17, 27)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(129, 17)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Name des Turniers"
        '
        'CheckCSA
        '
        Me.CheckCSA.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCSA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckCSA.Location = New System.Drawing.Point(204, 147)
        Me.CheckCSA.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckCSA.Name = "CheckCSA"
        Me.CheckCSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCSA.Size = New System.Drawing.Size(113, 23)
        Me.CheckCSA.TabIndex = 6
        Me.CheckCSA.Text = "ohne &CBA"
        Me.CheckCSA.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Option5)
        Me.GroupBox3.Controls.Add(Me.Option6)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(341, 8)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(234, 74)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.MBox1_0)
        Me.Frame8.Controls.Add(Me.MBox1_3)
        Me.Frame8.Controls.Add(Me.MBox1_2)
        Me.Frame8.Controls.Add(Me.MBox1_1)
        Me.Frame8.Controls.Add(Me._Label4_1)
        Me.Frame8.Controls.Add(Me._Label4_0)
        Me.Frame8.Controls.Add(Me._Label3_0)
        Me.Frame8.Controls.Add(Me._Label3_1)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(9, 364)
        Me.Frame8.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(319, 149)
        Me.Frame8.TabIndex = 12
        Me.Frame8.TabStop = False
        '
        'MBox1_0
        '
        Me.MBox1_0.Location = New System.Drawing.Point(257, 49)
        Me.MBox1_0.Margin = New System.Windows.Forms.Padding(4)
        Me.MBox1_0.MaxLength = 4
        Me.MBox1_0.Name = "MBox1_0"
        Me.MBox1_0.Size = New System.Drawing.Size(40, 22)
        Me.MBox1_0.TabIndex = 14
        Me.MBox1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MBox1_3
        '
        Me.MBox1_3.Location = New System.Drawing.Point(257, 107)
        Me.MBox1_3.Margin = New System.Windows.Forms.Padding(4)
        Me.MBox1_3.MaxLength = 3
        Me.MBox1_3.Name = "MBox1_3"
        Me.MBox1_3.Size = New System.Drawing.Size(40, 22)
        Me.MBox1_3.TabIndex = 16
        Me.MBox1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MBox1_2
        '
        Me.MBox1_2.Location = New System.Drawing.Point(257, 78)
        Me.MBox1_2.Margin = New System.Windows.Forms.Padding(4)
        Me.MBox1_2.MaxLength = 3
        Me.MBox1_2.Name = "MBox1_2"
        Me.MBox1_2.Size = New System.Drawing.Size(40, 22)
        Me.MBox1_2.TabIndex = 15
        Me.MBox1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MBox1_1
        '
        Me.MBox1_1.Location = New System.Drawing.Point(257, 20)
        Me.MBox1_1.Margin = New System.Windows.Forms.Padding(4)
        Me.MBox1_1.MaxLength = 2
        Me.MBox1_1.Name = "MBox1_1"
        Me.MBox1_1.Size = New System.Drawing.Size(41, 22)
        Me.MBox1_1.TabIndex = 13
        Me.MBox1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GB_Mannschaft
        '
        Me.GB_Mannschaft.Controls.Add(Me.Label5)
        Me.GB_Mannschaft.Controls.Add(Me.Label1)
        Me.GB_Mannschaft.Controls.Add(Me.T_Streich)
        Me.GB_Mannschaft.Controls.Add(Me.T_Mannschaft)
        Me.GB_Mannschaft.Controls.Add(Me.C_Mannschaft)
        Me.GB_Mannschaft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_Mannschaft.Location = New System.Drawing.Point(901, 210)
        Me.GB_Mannschaft.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_Mannschaft.Name = "GB_Mannschaft"
        Me.GB_Mannschaft.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_Mannschaft.Size = New System.Drawing.Size(227, 130)
        Me.GB_Mannschaft.TabIndex = 59
        Me.GB_Mannschaft.TabStop = False
        Me.GB_Mannschaft.Text = "Mannschaft"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(71, 92)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(122, 17)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Streichergebnisse"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(71, 60)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(126, 17)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Mannschaftsgröße"
        '
        'T_Streich
        '
        Me.T_Streich.AcceptsReturn = True
        Me.T_Streich.BackColor = System.Drawing.SystemColors.Window
        Me.T_Streich.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T_Streich.Enabled = False
        Me.T_Streich.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T_Streich.Location = New System.Drawing.Point(31, 90)
        Me.T_Streich.Margin = New System.Windows.Forms.Padding(4)
        Me.T_Streich.MaxLength = 1
        Me.T_Streich.Name = "T_Streich"
        Me.T_Streich.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_Streich.Size = New System.Drawing.Size(32, 22)
        Me.T_Streich.TabIndex = 62
        Me.T_Streich.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'T_Mannschaft
        '
        Me.T_Mannschaft.AcceptsReturn = True
        Me.T_Mannschaft.BackColor = System.Drawing.SystemColors.Window
        Me.T_Mannschaft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T_Mannschaft.Enabled = False
        Me.T_Mannschaft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T_Mannschaft.Location = New System.Drawing.Point(31, 59)
        Me.T_Mannschaft.Margin = New System.Windows.Forms.Padding(4)
        Me.T_Mannschaft.MaxLength = 3
        Me.T_Mannschaft.Name = "T_Mannschaft"
        Me.T_Mannschaft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_Mannschaft.Size = New System.Drawing.Size(32, 22)
        Me.T_Mannschaft.TabIndex = 61
        Me.T_Mannschaft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'C_Mannschaft
        '
        Me.C_Mannschaft.BackColor = System.Drawing.SystemColors.Control
        Me.C_Mannschaft.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_Mannschaft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C_Mannschaft.Location = New System.Drawing.Point(20, 23)
        Me.C_Mannschaft.Margin = New System.Windows.Forms.Padding(4)
        Me.C_Mannschaft.Name = "C_Mannschaft"
        Me.C_Mannschaft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_Mannschaft.Size = New System.Drawing.Size(185, 27)
        Me.C_Mannschaft.TabIndex = 60
        Me.C_Mannschaft.Text = "&Mannschaftswertung"
        Me.C_Mannschaft.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OptCRDifferenz)
        Me.GroupBox2.Controls.Add(Me.OptBruttounterschied)
        Me.GroupBox2.Controls.Add(Me.OptCR_Automatic)
        Me.GroupBox2.Controls.Add(Me.CheckCRAusgleich)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(9, 190)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(320, 171)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "CR-Ausgleich"
        '
        'OptCRDifferenz
        '
        Me.OptCRDifferenz.BackColor = System.Drawing.SystemColors.Control
        Me.OptCRDifferenz.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptCRDifferenz.Enabled = False
        Me.OptCRDifferenz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptCRDifferenz.Location = New System.Drawing.Point(31, 130)
        Me.OptCRDifferenz.Margin = New System.Windows.Forms.Padding(4)
        Me.OptCRDifferenz.Name = "OptCRDifferenz"
        Me.OptCRDifferenz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptCRDifferenz.Size = New System.Drawing.Size(267, 22)
        Me.OptCRDifferenz.TabIndex = 11
        Me.OptCRDifferenz.Text = "Brutto CR-Differenz als Vorgabe"
        Me.OptCRDifferenz.UseVisualStyleBackColor = False
        '
        'OptBruttounterschied
        '
        Me.OptBruttounterschied.BackColor = System.Drawing.SystemColors.Control
        Me.OptBruttounterschied.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptBruttounterschied.Enabled = False
        Me.OptBruttounterschied.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptBruttounterschied.Location = New System.Drawing.Point(31, 100)
        Me.OptBruttounterschied.Margin = New System.Windows.Forms.Padding(4)
        Me.OptBruttounterschied.Name = "OptBruttounterschied"
        Me.OptBruttounterschied.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptBruttounterschied.Size = New System.Drawing.Size(271, 22)
        Me.OptBruttounterschied.TabIndex = 10
        Me.OptBruttounterschied.Text = "in den Brutto-Unterschied einrechnen"
        Me.OptBruttounterschied.UseVisualStyleBackColor = False
        '
        'OptCR_Automatic
        '
        Me.OptCR_Automatic.BackColor = System.Drawing.SystemColors.Control
        Me.OptCR_Automatic.Checked = True
        Me.OptCR_Automatic.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptCR_Automatic.Enabled = False
        Me.OptCR_Automatic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptCR_Automatic.Location = New System.Drawing.Point(31, 69)
        Me.OptCR_Automatic.Margin = New System.Windows.Forms.Padding(4)
        Me.OptCR_Automatic.Name = "OptCR_Automatic"
        Me.OptCR_Automatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptCR_Automatic.Size = New System.Drawing.Size(271, 22)
        Me.OptCR_Automatic.TabIndex = 9
        Me.OptCR_Automatic.TabStop = True
        Me.OptCR_Automatic.Text = "&automatisch"
        Me.OptCR_Automatic.UseVisualStyleBackColor = False
        '
        'CheckCRAusgleich
        '
        Me.CheckCRAusgleich.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCRAusgleich.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCRAusgleich.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckCRAusgleich.Location = New System.Drawing.Point(18, 29)
        Me.CheckCRAusgleich.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckCRAusgleich.Name = "CheckCRAusgleich"
        Me.CheckCRAusgleich.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCRAusgleich.Size = New System.Drawing.Size(277, 27)
        Me.CheckCRAusgleich.TabIndex = 8
        Me.CheckCRAusgleich.Text = "mit CR-A&usgleich"
        Me.CheckCRAusgleich.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Command7)
        Me.Frame12.Controls.Add(Me.Command6)
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(341, 331)
        Me.Frame12.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(235, 110)
        Me.Frame12.TabIndex = 28
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Vorgabenklassen && Wettspielart"
        '
        'GBLogo
        '
        Me.GBLogo.Controls.Add(Me.Button2)
        Me.GBLogo.Controls.Add(Me.Button1)
        Me.GBLogo.Controls.Add(Me.BLogo)
        Me.GBLogo.Controls.Add(Me.CheckLogo)
        Me.GBLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GBLogo.Location = New System.Drawing.Point(905, 353)
        Me.GBLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.GBLogo.Name = "GBLogo"
        Me.GBLogo.Padding = New System.Windows.Forms.Padding(4)
        Me.GBLogo.Size = New System.Drawing.Size(228, 160)
        Me.GBLogo.TabIndex = 63
        Me.GBLogo.TabStop = False
        Me.GBLogo.Text = "Logo"
        Me.GBLogo.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Enabled = False
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(39, 119)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(153, 26)
        Me.Button2.TabIndex = 67
        Me.Button2.Text = "Logo l&öschen"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Enabled = False
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(39, 90)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(153, 26)
        Me.Button1.TabIndex = 66
        Me.Button1.Text = "Logo &zeigen"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'BLogo
        '
        Me.BLogo.BackColor = System.Drawing.SystemColors.Control
        Me.BLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BLogo.Enabled = False
        Me.BLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLogo.Location = New System.Drawing.Point(39, 59)
        Me.BLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.BLogo.Name = "BLogo"
        Me.BLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BLogo.Size = New System.Drawing.Size(153, 26)
        Me.BLogo.TabIndex = 65
        Me.BLogo.Text = "An&deres Logo"
        Me.BLogo.UseVisualStyleBackColor = False
        '
        'CheckLogo
        '
        Me.CheckLogo.BackColor = System.Drawing.SystemColors.Control
        Me.CheckLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckLogo.Location = New System.Drawing.Point(20, 23)
        Me.CheckLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckLogo.Name = "CheckLogo"
        Me.CheckLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckLogo.Size = New System.Drawing.Size(132, 27)
        Me.CheckLogo.TabIndex = 64
        Me.CheckLogo.Text = "&Logo einfügen"
        Me.CheckLogo.UseVisualStyleBackColor = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me._Text5_0)
        Me.Frame11.Controls.Add(Me._Text5_1)
        Me.Frame11.Controls.Add(Me._Label2_1)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(588, 419)
        Me.Frame11.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(300, 94)
        Me.Frame11.TabIndex = 49
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Handicap-Teilfaktor"
        '
        '_Text5_0
        '
        Me._Text5_0.AcceptsReturn = True
        Me._Text5_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_0.Location = New System.Drawing.Point(127, 45)
        Me._Text5_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Text5_0.MaxLength = 1
        Me._Text5_0.Name = "_Text5_0"
        Me._Text5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_0.Size = New System.Drawing.Size(24, 22)
        Me._Text5_0.TabIndex = 50
        Me._Text5_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text5_1
        '
        Me._Text5_1.AcceptsReturn = True
        Me._Text5_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_1.Location = New System.Drawing.Point(167, 44)
        Me._Text5_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Text5_1.MaxLength = 1
        Me._Text5_1.Name = "_Text5_1"
        Me._Text5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_1.Size = New System.Drawing.Size(24, 22)
        Me._Text5_1.TabIndex = 51
        Me._Text5_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(153, 49)
        Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(12, 17)
        Me._Label2_1.TabIndex = 52
        Me._Label2_1.Text = "/"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Command9)
        Me.Frame3.Controls.Add(Me.Command8)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(341, 228)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(234, 98)
        Me.Frame3.TabIndex = 25
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Golfplätze && Altersklassen"
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(43, 28)
        Me.Command8.Margin = New System.Windows.Forms.Padding(4)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(153, 27)
        Me.Command8.TabIndex = 26
        Me.Command8.UseVisualStyleBackColor = False
        '
        'GB_Teilnehmer
        '
        Me.GB_Teilnehmer.BackColor = System.Drawing.SystemColors.Control
        Me.GB_Teilnehmer.Controls.Add(Me._Option3_0)
        Me.GB_Teilnehmer.Controls.Add(Me._Option3_1)
        Me.GB_Teilnehmer.Controls.Add(Me._Option3_2)
        Me.GB_Teilnehmer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_Teilnehmer.Location = New System.Drawing.Point(588, 8)
        Me.GB_Teilnehmer.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_Teilnehmer.Name = "GB_Teilnehmer"
        Me.GB_Teilnehmer.Padding = New System.Windows.Forms.Padding(0)
        Me.GB_Teilnehmer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GB_Teilnehmer.Size = New System.Drawing.Size(300, 117)
        Me.GB_Teilnehmer.TabIndex = 32
        Me.GB_Teilnehmer.TabStop = False
        Me.GB_Teilnehmer.Text = "Teilnehmer pro Team"
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(47, 562)
        Me.Combo2.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(179, 24)
        Me.Combo2.TabIndex = 42
        Me.Combo2.TabStop = False
        Me.Combo2.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(934, 562)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(109, 28)
        Me.Command1.TabIndex = 70
        Me.Command1.Text = " S&peichern"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(705, 562)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(109, 28)
        Me.Command3.TabIndex = 68
        Me.Command3.Text = " &Hilfe"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(1048, 562)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(110, 28)
        Me.Command2.TabIndex = 71
        Me.Command2.Text = "&Abbrechen"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(234, 571)
        Me.List1.Margin = New System.Windows.Forms.Padding(4)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(184, 20)
        Me.List1.Sorted = True
        Me.List1.TabIndex = 59
        Me.List1.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(819, 562)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(110, 28)
        Me.Button3.TabIndex = 69
        Me.Button3.Text = " Einstellungen"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'FTag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 604)
        Me.Controls.Add(Me.LV_List1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TabStrip1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Combo2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTag"
        Me.ShowInTaskbar = False
        Me.Text = "im Max"
        Me.Frame7.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabStrip1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GB_Lochwettspiel.ResumeLayout(False)
        Me.GB_Lochwettspiel.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.GB_Mannschaft.ResumeLayout(False)
        Me.GB_Mannschaft.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.GBLogo.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.GB_Teilnehmer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Private components As System.ComponentModel.IContainer
    Friend WithEvents RBStechenSchwer As System.Windows.Forms.RadioButton
    Friend WithEvents RBStechenOhne As System.Windows.Forms.RadioButton
    Friend WithEvents GB_Lochwettspiel As System.Windows.Forms.GroupBox
    Friend WithEvents B_Lwsp_Wertung As System.Windows.Forms.Button
    Friend WithEvents RB_Lwsp_Netto As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Lwsp_Brutto As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CB_Lochwettspiel As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckResults As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OptCRDifferenz As System.Windows.Forms.RadioButton
    Friend WithEvents OptBruttounterschied As System.Windows.Forms.RadioButton
    Friend WithEvents OptCR_Automatic As System.Windows.Forms.RadioButton
    Friend WithEvents CheckCRAusgleich As System.Windows.Forms.CheckBox
    Friend WithEvents GBLogo As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BLogo As System.Windows.Forms.Button
    Friend WithEvents CheckLogo As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
