<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FVierer
	Inherits System.Windows.Forms.Form
#Region "Vom Windows Form Designer generierter Code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FVierer))
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.List5 = New System.Windows.Forms.ListBox
		Me.List4 = New System.Windows.Forms.ListBox
		Me.ComboClub = New System.Windows.Forms.ComboBox
		Me._ListB_0 = New System.Windows.Forms.ListBox
		Me._ListN_0 = New System.Windows.Forms.ListBox
		Me.ComboKlasse = New System.Windows.Forms.ComboBox
		Me.ComboGeschlecht = New System.Windows.Forms.ComboBox
		Me.List3 = New System.Windows.Forms.CheckedListBox
		Me.List2 = New System.Windows.Forms.CheckedListBox
		Me.List1 = New System.Windows.Forms.ListBox
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_6 = New System.Windows.Forms.Label
		Me.PD_ViererEinzel = New System.Drawing.Printing.PrintDocument
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PD_Vierer = New System.Drawing.Printing.PrintDocument
		Me._LabelF_0 = New System.Windows.Forms.Label
		Me._LabelS_0 = New System.Windows.Forms.Label
		Me._LabelS_1 = New System.Windows.Forms.Label
		Me._Mnu_11_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._Mnu_11_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._Mnu_11_1 = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_30 = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_31 = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_32 = New System.Windows.Forms.ToolStripMenuItem
		Me._Mnu_11_3 = New System.Windows.Forms.ToolStripSeparator
		Me.Popup_mnu = New System.Windows.Forms.ToolStripMenuItem
		Me.Popup_mnu1 = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_10 = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_CSA = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_20 = New System.Windows.Forms.ToolStripMenuItem
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.Mnu_Sieger = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_Sonder = New System.Windows.Forms.ToolStripMenuItem
		Me.ZockerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SkinsDiesesTurniersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SkinstabelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.Mnu_Help = New System.Windows.Forms.ToolStripMenuItem
		Me.ComboWertung = New System.Windows.Forms.ComboBox
		Me.Toolbar1 = New System.Windows.Forms.ToolStrip
		Me.Grid2 = New System.Windows.Forms.DataGridView
		Me.Grid1 = New System.Windows.Forms.DataGridView
		Me.PD_Mannschaft = New System.Drawing.Printing.PrintDocument
		Me.PD_TagEinzelVW = New System.Drawing.Printing.PrintDocument
		Me.PD_MannschaftEinzel = New System.Drawing.Printing.PrintDocument
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.LabelS_5 = New System.Windows.Forms.Label
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me.Label2 = New System.Windows.Forms.Label
		Me.Grid3 = New System.Windows.Forms.DataGridView
		Me.LV_Geschlecht = New System.Windows.Forms.ListView
		Me.MainMenu1.SuspendLayout()
		CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		CType(Me.Grid3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'List5
		'
		Me.List5.BackColor = System.Drawing.SystemColors.GradientActiveCaption
		Me.List5.Cursor = System.Windows.Forms.Cursors.Default
		Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List5.ItemHeight = 16
		Me.List5.Location = New System.Drawing.Point(536, 345)
		Me.List5.Margin = New System.Windows.Forms.Padding(4)
		Me.List5.Name = "List5"
		Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List5.Size = New System.Drawing.Size(184, 52)
		Me.List5.Sorted = True
		Me.List5.TabIndex = 59
		Me.List5.Visible = False
		'
		'List4
		'
		Me.List4.BackColor = System.Drawing.SystemColors.Window
		Me.List4.Cursor = System.Windows.Forms.Cursors.Default
		Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List4.ItemHeight = 16
		Me.List4.Location = New System.Drawing.Point(59, 428)
		Me.List4.Margin = New System.Windows.Forms.Padding(4)
		Me.List4.Name = "List4"
		Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List4.Size = New System.Drawing.Size(155, 52)
		Me.List4.Sorted = True
		Me.List4.TabIndex = 58
		Me.List4.Visible = False
		'
		'ComboClub
		'
		Me.ComboClub.BackColor = System.Drawing.SystemColors.Window
		Me.ComboClub.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboClub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboClub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboClub.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboClub.Location = New System.Drawing.Point(804, 151)
		Me.ComboClub.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboClub.Name = "ComboClub"
		Me.ComboClub.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboClub.Size = New System.Drawing.Size(204, 24)
		Me.ComboClub.TabIndex = 42
		'
		'_ListB_0
		'
		Me._ListB_0.BackColor = System.Drawing.SystemColors.Window
		Me._ListB_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ListB_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ListB_0.ItemHeight = 16
		Me._ListB_0.Location = New System.Drawing.Point(552, 122)
		Me._ListB_0.Margin = New System.Windows.Forms.Padding(4)
		Me._ListB_0.Name = "_ListB_0"
		Me._ListB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ListB_0.Size = New System.Drawing.Size(168, 180)
		Me._ListB_0.TabIndex = 57
		Me._ListB_0.Visible = False
		'
		'_ListN_0
		'
		Me._ListN_0.BackColor = System.Drawing.SystemColors.Window
		Me._ListN_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ListN_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ListN_0.ItemHeight = 16
		Me._ListN_0.Location = New System.Drawing.Point(344, 133)
		Me._ListN_0.Margin = New System.Windows.Forms.Padding(4)
		Me._ListN_0.Name = "_ListN_0"
		Me._ListN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ListN_0.Size = New System.Drawing.Size(183, 180)
		Me._ListN_0.TabIndex = 56
		Me._ListN_0.Visible = False
		'
		'ComboKlasse
		'
		Me.ComboKlasse.BackColor = System.Drawing.SystemColors.Window
		Me.ComboKlasse.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboKlasse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboKlasse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboKlasse.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboKlasse.Location = New System.Drawing.Point(804, 60)
		Me.ComboKlasse.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboKlasse.Name = "ComboKlasse"
		Me.ComboKlasse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboKlasse.Size = New System.Drawing.Size(204, 24)
		Me.ComboKlasse.TabIndex = 40
		'
		'ComboGeschlecht
		'
		Me.ComboGeschlecht.BackColor = System.Drawing.SystemColors.Window
		Me.ComboGeschlecht.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboGeschlecht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboGeschlecht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboGeschlecht.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboGeschlecht.Location = New System.Drawing.Point(804, 105)
		Me.ComboGeschlecht.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboGeschlecht.Name = "ComboGeschlecht"
		Me.ComboGeschlecht.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboGeschlecht.Size = New System.Drawing.Size(204, 24)
		Me.ComboGeschlecht.TabIndex = 41
		'
		'List3
		'
		Me.List3.BackColor = System.Drawing.SystemColors.Window
		Me.List3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.List3.CheckOnClick = True
		Me.List3.Cursor = System.Windows.Forms.Cursors.Default
		Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List3.Location = New System.Drawing.Point(804, 439)
		Me.List3.Margin = New System.Windows.Forms.Padding(4)
		Me.List3.Name = "List3"
		Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List3.Size = New System.Drawing.Size(204, 136)
		Me.List3.Sorted = False
		Me.List3.TabIndex = 44
		'
		'List2
		'
		Me.List2.BackColor = System.Drawing.SystemColors.Window
		Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.List2.CheckOnClick = True
		Me.List2.Cursor = System.Windows.Forms.Cursors.Default
		Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List2.IntegralHeight = False
		Me.List2.Location = New System.Drawing.Point(804, 198)
		Me.List2.Margin = New System.Windows.Forms.Padding(4)
		Me.List2.Name = "List2"
		Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List2.Size = New System.Drawing.Size(204, 213)
		Me.List2.Sorted = True
		Me.List2.TabIndex = 43
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 16
		Me.List1.Location = New System.Drawing.Point(587, 447)
		Me.List1.Margin = New System.Windows.Forms.Padding(4)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(101, 20)
		Me.List1.Sorted = True
		Me.List1.TabIndex = 45
		Me.List1.Visible = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.Color.Transparent
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(801, 86)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(83, 17)
		Me._Label1_1.TabIndex = 52
		Me._Label1_1.Text = "Geschlecht:"
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.Color.Transparent
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(801, 576)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(146, 17)
		Me._Label1_0.TabIndex = 51
		Me._Label1_0.Text = "Golfplätze/Abschläge:"
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.Color.Transparent
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(801, 130)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(40, 17)
		Me._Label1_3.TabIndex = 50
		Me._Label1_3.Text = "Club:"
		'
		'_Label1_6
		'
		Me._Label1_6.AutoSize = True
		Me._Label1_6.BackColor = System.Drawing.Color.Transparent
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Location = New System.Drawing.Point(804, 418)
		Me._Label1_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.Size = New System.Drawing.Size(122, 17)
		Me._Label1_6.TabIndex = 49
		Me._Label1_6.Text = "Vorgabenklassen:"
		'
		'PD_ViererEinzel
		'
		'
		'Timer1
		'
		Me.Timer1.Interval = 1
		'
		'PD_Vierer
		'
		'
		'_LabelF_0
		'
		Me._LabelF_0.BackColor = System.Drawing.Color.Gray
		Me._LabelF_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelF_0.ForeColor = System.Drawing.Color.White
		Me._LabelF_0.Location = New System.Drawing.Point(13, 53)
		Me._LabelF_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._LabelF_0.Name = "_LabelF_0"
		Me._LabelF_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelF_0.Size = New System.Drawing.Size(173, 42)
		Me._LabelF_0.TabIndex = 48
		'
		'_LabelS_0
		'
		Me._LabelS_0.AutoSize = True
		Me._LabelS_0.BackColor = System.Drawing.Color.Gray
		Me._LabelS_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelS_0.ForeColor = System.Drawing.Color.White
		Me._LabelS_0.Location = New System.Drawing.Point(30, 76)
		Me._LabelS_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._LabelS_0.Name = "_LabelS_0"
		Me._LabelS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelS_0.Size = New System.Drawing.Size(0, 17)
		Me._LabelS_0.TabIndex = 47
		'
		'_LabelS_1
		'
		Me._LabelS_1.AutoSize = True
		Me._LabelS_1.BackColor = System.Drawing.Color.Gray
		Me._LabelS_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LabelS_1.ForeColor = System.Drawing.Color.White
		Me._LabelS_1.Location = New System.Drawing.Point(140, 84)
		Me._LabelS_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._LabelS_1.Name = "_LabelS_1"
		Me._LabelS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelS_1.Size = New System.Drawing.Size(0, 17)
		Me._LabelS_1.TabIndex = 46
		'
		'_Mnu_11_2
		'
		Me._Mnu_11_2.Name = "_Mnu_11_2"
		Me._Mnu_11_2.Size = New System.Drawing.Size(122, 24)
		Me._Mnu_11_2.Text = "&Netto"
		'
		'_Mnu_11_4
		'
		Me._Mnu_11_4.Name = "_Mnu_11_4"
		Me._Mnu_11_4.Size = New System.Drawing.Size(122, 24)
		Me._Mnu_11_4.Text = "&Zurück"
		'
		'_Mnu_11_1
		'
		Me._Mnu_11_1.Checked = True
		Me._Mnu_11_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Mnu_11_1.Name = "_Mnu_11_1"
		Me._Mnu_11_1.Size = New System.Drawing.Size(122, 24)
		Me._Mnu_11_1.Text = "&Brutto"
		'
		'Mnu_30
		'
		Me.Mnu_30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_31, Me.Mnu_32})
		Me.Mnu_30.Name = "Mnu_30"
		Me.Mnu_30.Size = New System.Drawing.Size(99, 24)
		Me.Mnu_30.Text = "&Scorekarten"
		'
		'Mnu_31
		'
		Me.Mnu_31.Name = "Mnu_31"
		Me.Mnu_31.Size = New System.Drawing.Size(208, 24)
		Me.Mnu_31.Text = "&Mannschaftwertung"
		'
		'Mnu_32
		'
		Me.Mnu_32.Name = "Mnu_32"
		Me.Mnu_32.Size = New System.Drawing.Size(208, 24)
		Me.Mnu_32.Text = "&Einzelwertung"
		'
		'_Mnu_11_3
		'
		Me._Mnu_11_3.Name = "_Mnu_11_3"
		Me._Mnu_11_3.Size = New System.Drawing.Size(119, 6)
		'
		'Popup_mnu
		'
		Me.Popup_mnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Popup_mnu1})
		Me.Popup_mnu.Name = "Popup_mnu"
		Me.Popup_mnu.Size = New System.Drawing.Size(12, 24)
		Me.Popup_mnu.Visible = False
		'
		'Popup_mnu1
		'
		Me.Popup_mnu1.Name = "Popup_mnu1"
		Me.Popup_mnu1.Size = New System.Drawing.Size(212, 24)
		Me.Popup_mnu1.Text = "&Scorekarte anzeigen"
		'
		'Mnu_10
		'
		Me.Mnu_10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Mnu_11_1, Me._Mnu_11_2, Me._Mnu_11_3, Me._Mnu_11_4})
		Me.Mnu_10.Name = "Mnu_10"
		Me.Mnu_10.Size = New System.Drawing.Size(75, 24)
		Me.Mnu_10.Text = "&Anzeige"
		'
		'Mnu_CSA
		'
		Me.Mnu_CSA.Name = "Mnu_CSA"
		Me.Mnu_CSA.Size = New System.Drawing.Size(111, 24)
		Me.Mnu_CSA.Text = "&CSA-Wertung"
		'
		'Mnu_20
		'
		Me.Mnu_20.Name = "Mnu_20"
		Me.Mnu_20.Size = New System.Drawing.Size(75, 24)
		Me.Mnu_20.Text = "&Drucken"
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Popup_mnu, Me.Mnu_10, Me.Mnu_30, Me.Mnu_CSA, Me.Mnu_20, Me.Mnu_Sieger, Me.Mnu_Sonder, Me.ZockerToolStripMenuItem, Me.Mnu_Help})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
		Me.MainMenu1.Size = New System.Drawing.Size(1019, 28)
		Me.MainMenu1.TabIndex = 72
		'
		'Mnu_Sieger
		'
		Me.Mnu_Sieger.Name = "Mnu_Sieger"
		Me.Mnu_Sieger.Size = New System.Drawing.Size(109, 24)
		Me.Mnu_Sieger.Text = "Sieger&ehrung"
		'
		'Mnu_Sonder
		'
		Me.Mnu_Sonder.Name = "Mnu_Sonder"
		Me.Mnu_Sonder.Size = New System.Drawing.Size(108, 24)
		Me.Mnu_Sonder.Text = "Sonderpreise"
		'
		'ZockerToolStripMenuItem
		'
		Me.ZockerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SkinsDiesesTurniersToolStripMenuItem, Me.SkinstabelleToolStripMenuItem})
		Me.ZockerToolStripMenuItem.Name = "ZockerToolStripMenuItem"
		Me.ZockerToolStripMenuItem.Size = New System.Drawing.Size(66, 24)
		Me.ZockerToolStripMenuItem.Text = "Zocker"
		'
		'SkinsDiesesTurniersToolStripMenuItem
		'
		Me.SkinsDiesesTurniersToolStripMenuItem.Name = "SkinsDiesesTurniersToolStripMenuItem"
		Me.SkinsDiesesTurniersToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
		Me.SkinsDiesesTurniersToolStripMenuItem.Text = "Zockerbilanz"
		'
		'SkinstabelleToolStripMenuItem
		'
		Me.SkinstabelleToolStripMenuItem.Name = "SkinstabelleToolStripMenuItem"
		Me.SkinstabelleToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
		Me.SkinstabelleToolStripMenuItem.Text = "Zocktabelle"
		'
		'Mnu_Help
		'
		Me.Mnu_Help.Name = "Mnu_Help"
		Me.Mnu_Help.Size = New System.Drawing.Size(28, 24)
		Me.Mnu_Help.Text = "?"
		'
		'ComboWertung
		'
		Me.ComboWertung.BackColor = System.Drawing.SystemColors.Info
		Me.ComboWertung.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboWertung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboWertung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ComboWertung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ComboWertung.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboWertung.Location = New System.Drawing.Point(804, 28)
		Me.ComboWertung.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboWertung.Name = "ComboWertung"
		Me.ComboWertung.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboWertung.Size = New System.Drawing.Size(204, 25)
		Me.ComboWertung.TabIndex = 76
		'
		'Toolbar1
		'
		Me.Toolbar1.Location = New System.Drawing.Point(0, 28)
		Me.Toolbar1.Name = "Toolbar1"
		Me.Toolbar1.Size = New System.Drawing.Size(1019, 25)
		Me.Toolbar1.TabIndex = 75
		'
		'Grid2
		'
		Me.Grid2.AllowUserToAddRows = False
		Me.Grid2.AllowUserToDeleteRows = False
		Me.Grid2.AllowUserToResizeColumns = False
		Me.Grid2.AllowUserToResizeRows = False
		Me.Grid2.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.Grid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid2.Location = New System.Drawing.Point(139, 335)
		Me.Grid2.Margin = New System.Windows.Forms.Padding(4)
		Me.Grid2.Name = "Grid2"
		Me.Grid2.RowTemplate.Height = 24
		Me.Grid2.Size = New System.Drawing.Size(633, 208)
		Me.Grid2.TabIndex = 78
		Me.Grid2.Visible = False
		'
		'Grid1
		'
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.AllowUserToResizeColumns = False
		Me.Grid1.AllowUserToResizeRows = False
		Me.Grid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
		Me.Grid1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
		Me.Grid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid1.Location = New System.Drawing.Point(90, 324)
		Me.Grid1.Margin = New System.Windows.Forms.Padding(4)
		Me.Grid1.Name = "Grid1"
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
		Me.Grid1.RowTemplate.Height = 24
		Me.Grid1.Size = New System.Drawing.Size(691, 208)
		Me.Grid1.TabIndex = 77
		'
		'PD_Mannschaft
		'
		'
		'PD_TagEinzelVW
		'
		'
		'PD_MannschaftEinzel
		'
		'
		'Timer2
		'
		Me.Timer2.Interval = 1
		'
		'LabelS_5
		'
		Me.LabelS_5.AutoSize = True
		Me.LabelS_5.BackColor = System.Drawing.Color.Transparent
		Me.LabelS_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelS_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelS_5.Location = New System.Drawing.Point(56, 67)
		Me.LabelS_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LabelS_5.Name = "LabelS_5"
		Me.LabelS_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelS_5.Size = New System.Drawing.Size(16, 17)
		Me.LabelS_5.TabIndex = 80
		Me.LabelS_5.Text = "#"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		Me.ImageList1.Images.SetKeyName(3, "")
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
		'StatusBar1
		'
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 649)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
		Me.StatusBar1.Size = New System.Drawing.Size(1019, 29)
		Me.StatusBar1.TabIndex = 82
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(158, 24)
		Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.ToolStripStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(158, 24)
		Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel3
		'
		Me.ToolStripStatusLabel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.ToolStripStatusLabel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
		Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(158, 24)
		Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel4
		'
		Me.ToolStripStatusLabel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
		Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(158, 24)
		Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ToolStripStatusLabel5
		'
		Me.ToolStripStatusLabel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.ToolStripStatusLabel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
		Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(367, 24)
		Me.ToolStripStatusLabel5.Spring = True
		Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(804, 177)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(96, 17)
		Me.Label2.TabIndex = 83
		Me.Label2.Text = "Altersklassen:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Grid3
		'
		Me.Grid3.BackgroundColor = System.Drawing.SystemColors.Window
		Me.Grid3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Grid3.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		Me.Grid3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.Grid3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.Grid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid3.ColumnHeadersVisible = False
		Me.Grid3.Location = New System.Drawing.Point(804, 596)
		Me.Grid3.Name = "Grid3"
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.Grid3.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Grid3.RowsDefaultCellStyle = DataGridViewCellStyle1
		Me.Grid3.RowTemplate.Height = 24
		Me.Grid3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.Grid3.Size = New System.Drawing.Size(204, 67)
		Me.Grid3.TabIndex = 84
		'
		'LV_Geschlecht
		'
		Me.LV_Geschlecht.Location = New System.Drawing.Point(477, 291)
		Me.LV_Geschlecht.MultiSelect = False
		Me.LV_Geschlecht.Name = "LV_Geschlecht"
		Me.LV_Geschlecht.Size = New System.Drawing.Size(121, 97)
		Me.LV_Geschlecht.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.LV_Geschlecht.TabIndex = 86
		Me.LV_Geschlecht.UseCompatibleStateImageBehavior = False
		Me.LV_Geschlecht.View = System.Windows.Forms.View.List
		Me.LV_Geschlecht.Visible = False
		'
		'FVierer
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(1019, 678)
		Me.Controls.Add(Me.LV_Geschlecht)
		Me.Controls.Add(Me.Grid3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.LabelS_5)
		Me.Controls.Add(Me.Grid2)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.ComboWertung)
		Me.Controls.Add(Me.Toolbar1)
		Me.Controls.Add(Me.MainMenu1)
		Me.Controls.Add(Me.List5)
		Me.Controls.Add(Me.List4)
		Me.Controls.Add(Me.ComboClub)
		Me.Controls.Add(Me._ListB_0)
		Me.Controls.Add(Me._ListN_0)
		Me.Controls.Add(Me.ComboKlasse)
		Me.Controls.Add(Me.ComboGeschlecht)
		Me.Controls.Add(Me.List3)
		Me.Controls.Add(Me.List2)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Controls.Add(Me._Label1_3)
		Me.Controls.Add(Me._Label1_6)
		Me.Controls.Add(Me._LabelF_0)
		Me.Controls.Add(Me._LabelS_0)
		Me.Controls.Add(Me._LabelS_1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FVierer"
		Me.ShowInTaskbar = False
		Me.Text = "FVierer"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		CType(Me.Grid3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
	Private components As System.ComponentModel.IContainer
End Class
