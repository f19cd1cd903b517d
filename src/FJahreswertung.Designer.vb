<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FJahreswertung
	Inherits System.Windows.Forms.Form
#Region "Windows-Formular-Designer generierter Code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FJahreswertung))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me._Label1_6 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.List2 = New System.Windows.Forms.CheckedListBox()
        Me.List3 = New System.Windows.Forms.CheckedListBox()
        Me.ComboGeschlecht = New System.Windows.Forms.ComboBox()
        Me.ComboKlasse = New System.Windows.Forms.ComboBox()
        Me._LabelS_0 = New System.Windows.Forms.Label()
        Me.ComboClub = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListEclectic = New System.Windows.Forms.ListBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me._ListN_0 = New System.Windows.Forms.ListBox()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me._ListB_0 = New System.Windows.Forms.ListBox()
        Me._LabelS_1 = New System.Windows.Forms.Label()
        Me._LabelF_0 = New System.Windows.Forms.Label()
        Me.Grid2 = New System.Windows.Forms.DataGridView()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.PD_Woche = New System.Drawing.Printing.PrintDocument()
        Me.PD_Eclectic = New System.Drawing.Printing.PrintDocument()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PD_Mannschaftshort = New System.Drawing.Printing.PrintDocument()
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.PD_GruppeEinzel = New System.Drawing.Printing.PrintDocument()
        Me.PD_Mannschaft = New System.Drawing.Printing.PrintDocument()
        Me.PD_Gruppe = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Popup_mnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Popup_mnu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Mnu_11_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Mnu_11_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Mnu_11_3 = New System.Windows.Forms.ToolStripSeparator()
        Me._Mnu_11_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Darstellung = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_DVollständig = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_DVerkürzt = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LV_List2 = New System.Windows.Forms.ListView()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Info
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(787, 28)
        Me.Combo1.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(204, 25)
        Me.Combo1.TabIndex = 64
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(784, 388)
        Me._Label1_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(122, 17)
        Me._Label1_6.TabIndex = 75
        Me._Label1_6.Text = "Vorgabenklassen:"
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(787, 197)
        Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(96, 17)
        Me._Label1_3.TabIndex = 74
        Me._Label1_3.Text = "Altersklassen:"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(787, 150)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(79, 17)
        Me._Label1_1.TabIndex = 73
        Me._Label1_1.Text = "Geschlecht"
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.List2.CheckOnClick = True
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.IntegralHeight = False
        Me.List2.Location = New System.Drawing.Point(787, 214)
        Me.List2.Margin = New System.Windows.Forms.Padding(4)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(204, 170)
        Me.List2.Sorted = True
        Me.List2.TabIndex = 69
        '
        'List3
        '
        Me.List3.BackColor = System.Drawing.SystemColors.Window
        Me.List3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.List3.CheckOnClick = True
        Me.List3.Cursor = System.Windows.Forms.Cursors.Default
        Me.List3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List3.IntegralHeight = False
        Me.List3.Location = New System.Drawing.Point(787, 411)
        Me.List3.Margin = New System.Windows.Forms.Padding(4)
        Me.List3.Name = "List3"
        Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List3.Size = New System.Drawing.Size(204, 170)
        Me.List3.Sorted = False
        Me.List3.TabIndex = 71
        '
        'ComboGeschlecht
        '
        Me.ComboGeschlecht.BackColor = System.Drawing.SystemColors.Window
        Me.ComboGeschlecht.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboGeschlecht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGeschlecht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboGeschlecht.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboGeschlecht.Location = New System.Drawing.Point(787, 169)
        Me.ComboGeschlecht.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboGeschlecht.Name = "ComboGeschlecht"
        Me.ComboGeschlecht.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboGeschlecht.Size = New System.Drawing.Size(204, 24)
        Me.ComboGeschlecht.TabIndex = 67
        '
        'ComboKlasse
        '
        Me.ComboKlasse.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKlasse.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKlasse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKlasse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboKlasse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKlasse.Location = New System.Drawing.Point(787, 62)
        Me.ComboKlasse.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboKlasse.Name = "ComboKlasse"
        Me.ComboKlasse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKlasse.Size = New System.Drawing.Size(204, 24)
        Me.ComboKlasse.TabIndex = 65
        '
        '_LabelS_0
        '
        Me._LabelS_0.AutoSize = True
        Me._LabelS_0.BackColor = System.Drawing.Color.Gray
        Me._LabelS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelS_0.ForeColor = System.Drawing.Color.White
        Me._LabelS_0.Location = New System.Drawing.Point(8, 74)
        Me._LabelS_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._LabelS_0.Name = "_LabelS_0"
        Me._LabelS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelS_0.Size = New System.Drawing.Size(51, 17)
        Me._LabelS_0.TabIndex = 68
        Me._LabelS_0.Text = "Label1"
        '
        'ComboClub
        '
        Me.ComboClub.BackColor = System.Drawing.SystemColors.Window
        Me.ComboClub.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboClub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboClub.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboClub.Location = New System.Drawing.Point(787, 115)
        Me.ComboClub.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboClub.Name = "ComboClub"
        Me.ComboClub.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboClub.Size = New System.Drawing.Size(204, 24)
        Me.ComboClub.TabIndex = 83
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(787, 94)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(40, 17)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Club:"
        '
        'ListEclectic
        '
        Me.ListEclectic.FormattingEnabled = True
        Me.ListEclectic.ItemHeight = 16
        Me.ListEclectic.Location = New System.Drawing.Point(660, 342)
        Me.ListEclectic.Name = "ListEclectic"
        Me.ListEclectic.Size = New System.Drawing.Size(76, 180)
        Me.ListEclectic.TabIndex = 82
        Me.ListEclectic.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(411, 250)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(169, 91)
        Me.Button1.TabIndex = 78
        Me.Button1.Text = "&Zur Neuberechnung hier klicken"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        '_ListN_0
        '
        Me._ListN_0.BackColor = System.Drawing.SystemColors.Window
        Me._ListN_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ListN_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ListN_0.ItemHeight = 16
        Me._ListN_0.Location = New System.Drawing.Point(313, 306)
        Me._ListN_0.Margin = New System.Windows.Forms.Padding(4)
        Me._ListN_0.Name = "_ListN_0"
        Me._ListN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ListN_0.Size = New System.Drawing.Size(183, 180)
        Me._ListN_0.TabIndex = 81
        Me._ListN_0.Visible = False
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.Grid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Location = New System.Drawing.Point(93, 176)
        Me.Grid1.Margin = New System.Windows.Forms.Padding(4)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(656, 208)
        Me.Grid1.TabIndex = 72
        '
        '_ListB_0
        '
        Me._ListB_0.BackColor = System.Drawing.SystemColors.Window
        Me._ListB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ListB_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ListB_0.ItemHeight = 16
        Me._ListB_0.Location = New System.Drawing.Point(64, 274)
        Me._ListB_0.Margin = New System.Windows.Forms.Padding(4)
        Me._ListB_0.Name = "_ListB_0"
        Me._ListB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ListB_0.Size = New System.Drawing.Size(168, 180)
        Me._ListB_0.TabIndex = 80
        Me._ListB_0.Visible = False
        '
        '_LabelS_1
        '
        Me._LabelS_1.AutoSize = True
        Me._LabelS_1.BackColor = System.Drawing.Color.Gray
        Me._LabelS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelS_1.ForeColor = System.Drawing.Color.White
        Me._LabelS_1.Location = New System.Drawing.Point(20, 96)
        Me._LabelS_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._LabelS_1.Name = "_LabelS_1"
        Me._LabelS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelS_1.Size = New System.Drawing.Size(51, 17)
        Me._LabelS_1.TabIndex = 66
        Me._LabelS_1.Text = "Label1"
        '
        '_LabelF_0
        '
        Me._LabelF_0.BackColor = System.Drawing.Color.Gray
        Me._LabelF_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelF_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelF_0.Location = New System.Drawing.Point(4, 70)
        Me._LabelF_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._LabelF_0.Name = "_LabelF_0"
        Me._LabelF_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelF_0.Size = New System.Drawing.Size(173, 42)
        Me._LabelF_0.TabIndex = 70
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
        Me.Grid2.Location = New System.Drawing.Point(23, 192)
        Me.Grid2.Margin = New System.Windows.Forms.Padding(4)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.RowTemplate.Height = 24
        Me.Grid2.Size = New System.Drawing.Size(763, 262)
        Me.Grid2.TabIndex = 79
        Me.Grid2.TabStop = False
        Me.Grid2.Visible = False
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(158, 24)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(826, 24)
        Me.ToolStripStatusLabel5.Spring = True
        Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 563)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 29)
        Me.StatusBar1.TabIndex = 77
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Toolbar1
        '
        Me.Toolbar1.Location = New System.Drawing.Point(0, 28)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(1004, 25)
        Me.Toolbar1.TabIndex = 85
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
        Me.Popup_mnu1.Size = New System.Drawing.Size(156, 24)
        Me.Popup_mnu1.Text = "&Scorekarten"
        '
        'Mnu_10
        '
        Me.Mnu_10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Mnu_11_1, Me._Mnu_11_2, Me._Mnu_11_3, Me._Mnu_11_4})
        Me.Mnu_10.Name = "Mnu_10"
        Me.Mnu_10.Size = New System.Drawing.Size(75, 24)
        Me.Mnu_10.Text = "&Anzeige"
        '
        '_Mnu_11_1
        '
        Me._Mnu_11_1.Checked = True
        Me._Mnu_11_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Mnu_11_1.Name = "_Mnu_11_1"
        Me._Mnu_11_1.Size = New System.Drawing.Size(122, 24)
        Me._Mnu_11_1.Text = "&Netto"
        '
        '_Mnu_11_2
        '
        Me._Mnu_11_2.Name = "_Mnu_11_2"
        Me._Mnu_11_2.Size = New System.Drawing.Size(122, 24)
        Me._Mnu_11_2.Text = "&Brutto"
        '
        '_Mnu_11_3
        '
        Me._Mnu_11_3.Name = "_Mnu_11_3"
        Me._Mnu_11_3.Size = New System.Drawing.Size(119, 6)
        '
        '_Mnu_11_4
        '
        Me._Mnu_11_4.Name = "_Mnu_11_4"
        Me._Mnu_11_4.Size = New System.Drawing.Size(122, 24)
        Me._Mnu_11_4.Text = "&Zurück"
        '
        'Mnu_20
        '
        Me.Mnu_20.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_21, Me.Mnu_22})
        Me.Mnu_20.Name = "Mnu_20"
        Me.Mnu_20.Size = New System.Drawing.Size(99, 24)
        Me.Mnu_20.Text = "&Scorekarten"
        '
        'Mnu_21
        '
        Me.Mnu_21.Name = "Mnu_21"
        Me.Mnu_21.Size = New System.Drawing.Size(214, 24)
        Me.Mnu_21.Text = "&Mannschaftswertung"
        '
        'Mnu_22
        '
        Me.Mnu_22.Name = "Mnu_22"
        Me.Mnu_22.Size = New System.Drawing.Size(214, 24)
        Me.Mnu_22.Text = "&Einzelwertung"
        '
        'Mnu_Darstellung
        '
        Me.Mnu_Darstellung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_DVollständig, Me.Mnu_DVerkürzt})
        Me.Mnu_Darstellung.Name = "Mnu_Darstellung"
        Me.Mnu_Darstellung.Size = New System.Drawing.Size(97, 24)
        Me.Mnu_Darstellung.Text = "&Darstellung"
        Me.Mnu_Darstellung.Visible = False
        '
        'Mnu_DVollständig
        '
        Me.Mnu_DVollständig.Checked = True
        Me.Mnu_DVollständig.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Mnu_DVollständig.Name = "Mnu_DVollständig"
        Me.Mnu_DVollständig.Size = New System.Drawing.Size(151, 24)
        Me.Mnu_DVollständig.Text = "vollständig"
        '
        'Mnu_DVerkürzt
        '
        Me.Mnu_DVerkürzt.Name = "Mnu_DVerkürzt"
        Me.Mnu_DVerkürzt.Size = New System.Drawing.Size(151, 24)
        Me.Mnu_DVerkürzt.Text = "verkürzt"
        '
        'Mnu_30
        '
        Me.Mnu_30.Name = "Mnu_30"
        Me.Mnu_30.Size = New System.Drawing.Size(75, 24)
        Me.Mnu_30.Text = "&Drucken"
        '
        'Mnu_Help
        '
        Me.Mnu_Help.Name = "Mnu_Help"
        Me.Mnu_Help.Size = New System.Drawing.Size(28, 24)
        Me.Mnu_Help.Text = "?"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Popup_mnu, Me.Mnu_10, Me.Mnu_20, Me.Mnu_Darstellung, Me.Mnu_30, Me.Mnu_Help})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(1004, 28)
        Me.MainMenu1.TabIndex = 76
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'LV_List2
        '
        Me.LV_List2.Location = New System.Drawing.Point(488, 88)
        Me.LV_List2.MultiSelect = False
        Me.LV_List2.Name = "LV_List2"
        Me.LV_List2.Size = New System.Drawing.Size(121, 97)
        Me.LV_List2.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LV_List2.TabIndex = 86
        Me.LV_List2.UseCompatibleStateImageBehavior = False
        Me.LV_List2.View = System.Windows.Forms.View.List
        Me.LV_List2.Visible = False
        '
        'FJahreswertung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1004, 592)
        Me.Controls.Add(Me.LV_List2)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.List3)
        Me.Controls.Add(Me.ComboGeschlecht)
        Me.Controls.Add(Me.ComboKlasse)
        Me.Controls.Add(Me._Label1_6)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._LabelS_0)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.ComboClub)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListEclectic)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me._ListN_0)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me._ListB_0)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me._LabelS_1)
        Me.Controls.Add(Me._LabelF_0)
        Me.Controls.Add(Me.Grid2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(14, 102)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FJahreswertung"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
	Private components As System.ComponentModel.IContainer
	Friend WithEvents _LabelS_0 As System.Windows.Forms.Label
	Friend WithEvents _ListN_0 As System.Windows.Forms.ListBox
	Friend WithEvents _ListB_0 As System.Windows.Forms.ListBox
	Friend WithEvents _LabelS_1 As System.Windows.Forms.Label
	Friend WithEvents _LabelF_0 As System.Windows.Forms.Label
	Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents PD_GruppeEinzel As System.Drawing.Printing.PrintDocument
	Friend WithEvents PD_Gruppe As System.Drawing.Printing.PrintDocument
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Popup_mnu As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Popup_mnu1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _Mnu_11_3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents Mnu_Help As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
