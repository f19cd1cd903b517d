<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class FScore
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FScore))
        Me.L_PNOut = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.L_PBOut = New System.Windows.Forms.Label
        Me.L_PN2N = New System.Windows.Forms.Label
        Me.L_PB2N = New System.Windows.Forms.Label
        Me.L_PN1N = New System.Windows.Forms.Label
        Me.L_PB1N = New System.Windows.Forms.Label
        Me._Vor_0 = New System.Windows.Forms.Label
        Me._Strich_0 = New System.Windows.Forms.Label
        Me._Netto_0 = New System.Windows.Forms.Label
        Me._PN_0 = New System.Windows.Forms.Label
        Me._PB_0 = New System.Windows.Forms.Label
        Me._Par_0 = New System.Windows.Forms.Label
        Me._Label3_14 = New System.Windows.Forms.Label
        Me._Label3_13 = New System.Windows.Forms.Label
        Me._Label3_12 = New System.Windows.Forms.Label
        Me._Label3_16 = New System.Windows.Forms.Label
        Me._Label3_15 = New System.Windows.Forms.Label
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._Label6_0 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.NRDQ = New System.Windows.Forms.Label
        Me.Par1 = New System.Windows.Forms.Label
        Me.Par2 = New System.Windows.Forms.Label
        Me.GesBru = New System.Windows.Forms.Label
        Me.Hcp = New System.Windows.Forms.Label
        Me.GesNetto = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.NA = New System.Windows.Forms.PictureBox
        Me.DQ = New System.Windows.Forms.PictureBox
        Me.NR = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.NA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'L_PNOut
        '
        Me.L_PNOut.BackColor = System.Drawing.Color.Transparent
        Me.L_PNOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PNOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PNOut.ForeColor = System.Drawing.Color.Black
        Me.L_PNOut.Location = New System.Drawing.Point(583, 329)
        Me.L_PNOut.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PNOut.Name = "L_PNOut"
        Me.L_PNOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PNOut.Size = New System.Drawing.Size(40, 28)
        Me.L_PNOut.TabIndex = 222
        Me.L_PNOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(1086, 456)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(40, 28)
        Me.Label24.TabIndex = 223
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_PBOut
        '
        Me.L_PBOut.BackColor = System.Drawing.Color.Transparent
        Me.L_PBOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PBOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PBOut.ForeColor = System.Drawing.Color.Black
        Me.L_PBOut.Location = New System.Drawing.Point(573, 319)
        Me.L_PBOut.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PBOut.Name = "L_PBOut"
        Me.L_PBOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PBOut.Size = New System.Drawing.Size(40, 28)
        Me.L_PBOut.TabIndex = 221
        Me.L_PBOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_PN2N
        '
        Me.L_PN2N.BackColor = System.Drawing.Color.Transparent
        Me.L_PN2N.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PN2N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PN2N.ForeColor = System.Drawing.Color.Black
        Me.L_PN2N.Location = New System.Drawing.Point(547, 224)
        Me.L_PN2N.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PN2N.Name = "L_PN2N"
        Me.L_PN2N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PN2N.Size = New System.Drawing.Size(40, 28)
        Me.L_PN2N.TabIndex = 220
        Me.L_PN2N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_PB2N
        '
        Me.L_PB2N.BackColor = System.Drawing.Color.Transparent
        Me.L_PB2N.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PB2N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PB2N.ForeColor = System.Drawing.Color.Black
        Me.L_PB2N.Location = New System.Drawing.Point(562, 309)
        Me.L_PB2N.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PB2N.Name = "L_PB2N"
        Me.L_PB2N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PB2N.Size = New System.Drawing.Size(40, 28)
        Me.L_PB2N.TabIndex = 219
        Me.L_PB2N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_PN1N
        '
        Me.L_PN1N.BackColor = System.Drawing.Color.Transparent
        Me.L_PN1N.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PN1N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PN1N.ForeColor = System.Drawing.Color.Black
        Me.L_PN1N.Location = New System.Drawing.Point(539, 243)
        Me.L_PN1N.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PN1N.Name = "L_PN1N"
        Me.L_PN1N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PN1N.Size = New System.Drawing.Size(40, 28)
        Me.L_PN1N.TabIndex = 218
        Me.L_PN1N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_PB1N
        '
        Me.L_PB1N.BackColor = System.Drawing.Color.Transparent
        Me.L_PB1N.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_PB1N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_PB1N.ForeColor = System.Drawing.Color.Black
        Me.L_PB1N.Location = New System.Drawing.Point(551, 299)
        Me.L_PB1N.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_PB1N.Name = "L_PB1N"
        Me.L_PB1N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_PB1N.Size = New System.Drawing.Size(40, 28)
        Me.L_PB1N.TabIndex = 217
        Me.L_PB1N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Vor_0
        '
        Me._Vor_0.BackColor = System.Drawing.Color.Transparent
        Me._Vor_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Vor_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Vor_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Vor_0.Location = New System.Drawing.Point(1057, 395)
        Me._Vor_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Vor_0.Name = "_Vor_0"
        Me._Vor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Vor_0.Size = New System.Drawing.Size(40, 28)
        Me._Vor_0.TabIndex = 216
        Me._Vor_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Strich_0
        '
        Me._Strich_0.BackColor = System.Drawing.Color.Transparent
        Me._Strich_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Strich_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Strich_0.ForeColor = System.Drawing.Color.Black
        Me._Strich_0.Location = New System.Drawing.Point(1046, 385)
        Me._Strich_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Strich_0.Name = "_Strich_0"
        Me._Strich_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Strich_0.Size = New System.Drawing.Size(40, 28)
        Me._Strich_0.TabIndex = 215
        Me._Strich_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Netto_0
        '
        Me._Netto_0.BackColor = System.Drawing.Color.Transparent
        Me._Netto_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Netto_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Netto_0.ForeColor = System.Drawing.Color.Black
        Me._Netto_0.Location = New System.Drawing.Point(1049, 446)
        Me._Netto_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Netto_0.Name = "_Netto_0"
        Me._Netto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Netto_0.Size = New System.Drawing.Size(40, 28)
        Me._Netto_0.TabIndex = 214
        Me._Netto_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_PN_0
        '
        Me._PN_0.BackColor = System.Drawing.Color.Transparent
        Me._PN_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._PN_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._PN_0.ForeColor = System.Drawing.Color.Black
        Me._PN_0.Location = New System.Drawing.Point(1046, 451)
        Me._PN_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._PN_0.Name = "_PN_0"
        Me._PN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PN_0.Size = New System.Drawing.Size(40, 28)
        Me._PN_0.TabIndex = 213
        Me._PN_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_PB_0
        '
        Me._PB_0.BackColor = System.Drawing.Color.Transparent
        Me._PB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._PB_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._PB_0.ForeColor = System.Drawing.Color.Black
        Me._PB_0.Location = New System.Drawing.Point(1014, 431)
        Me._PB_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._PB_0.Name = "_PB_0"
        Me._PB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PB_0.Size = New System.Drawing.Size(40, 28)
        Me._PB_0.TabIndex = 212
        Me._PB_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Par_0
        '
        Me._Par_0.BackColor = System.Drawing.Color.Transparent
        Me._Par_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Par_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Par_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Par_0.Location = New System.Drawing.Point(979, 443)
        Me._Par_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Par_0.Name = "_Par_0"
        Me._Par_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Par_0.Size = New System.Drawing.Size(40, 28)
        Me._Par_0.TabIndex = 211
        Me._Par_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label3_14
        '
        Me._Label3_14.AutoSize = True
        Me._Label3_14.BackColor = System.Drawing.Color.Transparent
        Me._Label3_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_14.ForeColor = System.Drawing.Color.Black
        Me._Label3_14.Location = New System.Drawing.Point(272, 141)
        Me._Label3_14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_14.Name = "_Label3_14"
        Me._Label3_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_14.Size = New System.Drawing.Size(52, 17)
        Me._Label3_14.TabIndex = 207
        Me._Label3_14.Text = "Brutto"
        '
        '_Label3_13
        '
        Me._Label3_13.AutoSize = True
        Me._Label3_13.BackColor = System.Drawing.Color.Transparent
        Me._Label3_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_13.ForeColor = System.Drawing.Color.Black
        Me._Label3_13.Location = New System.Drawing.Point(271, 201)
        Me._Label3_13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_13.Name = "_Label3_13"
        Me._Label3_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_13.Size = New System.Drawing.Size(37, 17)
        Me._Label3_13.TabIndex = 206
        Me._Label3_13.Text = "SpV"
        '
        '_Label3_12
        '
        Me._Label3_12.AutoSize = True
        Me._Label3_12.BackColor = System.Drawing.Color.Transparent
        Me._Label3_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_12.ForeColor = System.Drawing.Color.Black
        Me._Label3_12.Location = New System.Drawing.Point(275, 170)
        Me._Label3_12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_12.Name = "_Label3_12"
        Me._Label3_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_12.Size = New System.Drawing.Size(47, 17)
        Me._Label3_12.TabIndex = 205
        Me._Label3_12.Text = "Netto"
        '
        '_Label3_16
        '
        Me._Label3_16.BackColor = System.Drawing.Color.Transparent
        Me._Label3_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_16.ForeColor = System.Drawing.Color.White
        Me._Label3_16.Location = New System.Drawing.Point(271, 239)
        Me._Label3_16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_16.Name = "_Label3_16"
        Me._Label3_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_16.Size = New System.Drawing.Size(40, 28)
        Me._Label3_16.TabIndex = 209
        Me._Label3_16.Text = "k"
        Me._Label3_16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label3_15
        '
        Me._Label3_15.BackColor = System.Drawing.Color.Transparent
        Me._Label3_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_15.ForeColor = System.Drawing.Color.White
        Me._Label3_15.Location = New System.Drawing.Point(275, 217)
        Me._Label3_15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_15.Name = "_Label3_15"
        Me._Label3_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_15.Size = New System.Drawing.Size(40, 28)
        Me._Label3_15.TabIndex = 208
        Me._Label3_15.Text = "o"
        Me._Label3_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label6_1
        '
        Me._Label6_1.AutoSize = True
        Me._Label6_1.BackColor = System.Drawing.Color.Transparent
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.Color.White
        Me._Label6_1.Location = New System.Drawing.Point(193, 142)
        Me._Label6_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(0, 17)
        Me._Label6_1.TabIndex = 203
        '
        '_Label6_0
        '
        Me._Label6_0.AutoSize = True
        Me._Label6_0.BackColor = System.Drawing.Color.Transparent
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_0.ForeColor = System.Drawing.Color.White
        Me._Label6_0.Location = New System.Drawing.Point(237, 243)
        Me._Label6_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(0, 17)
        Me._Label6_0.TabIndex = 204
        Me._Label6_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(915, 438)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(40, 28)
        Me.Label16.TabIndex = 186
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Command1.ForeColor = System.Drawing.Color.White
        Me.Command1.Location = New System.Drawing.Point(267, 579)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(160, 27)
        Me.Command1.TabIndex = 185
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Command4.ForeColor = System.Drawing.Color.White
        Me.Command4.Location = New System.Drawing.Point(705, 579)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(160, 27)
        Me.Command4.TabIndex = 184
        Me.Command4.UseVisualStyleBackColor = False
        '
        'NRDQ
        '
        Me.NRDQ.BackColor = System.Drawing.Color.White
        Me.NRDQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.NRDQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NRDQ.ForeColor = System.Drawing.Color.Blue
        Me.NRDQ.Location = New System.Drawing.Point(925, 401)
        Me.NRDQ.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NRDQ.Name = "NRDQ"
        Me.NRDQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NRDQ.Size = New System.Drawing.Size(157, 57)
        Me.NRDQ.TabIndex = 181
        Me.NRDQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NRDQ.Visible = False
        '
        'Par1
        '
        Me.Par1.BackColor = System.Drawing.Color.Transparent
        Me.Par1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Par1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par1.ForeColor = System.Drawing.Color.Black
        Me.Par1.Location = New System.Drawing.Point(718, 453)
        Me.Par1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Par1.Name = "Par1"
        Me.Par1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Par1.Size = New System.Drawing.Size(40, 28)
        Me.Par1.TabIndex = 180
        Me.Par1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Par2
        '
        Me.Par2.BackColor = System.Drawing.Color.Transparent
        Me.Par2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Par2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par2.ForeColor = System.Drawing.Color.Black
        Me.Par2.Location = New System.Drawing.Point(1075, 399)
        Me.Par2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Par2.Name = "Par2"
        Me.Par2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Par2.Size = New System.Drawing.Size(40, 28)
        Me.Par2.TabIndex = 179
        Me.Par2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GesBru
        '
        Me.GesBru.BackColor = System.Drawing.Color.Transparent
        Me.GesBru.Cursor = System.Windows.Forms.Cursors.Default
        Me.GesBru.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GesBru.ForeColor = System.Drawing.Color.Black
        Me.GesBru.Location = New System.Drawing.Point(785, 438)
        Me.GesBru.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GesBru.Name = "GesBru"
        Me.GesBru.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GesBru.Size = New System.Drawing.Size(40, 28)
        Me.GesBru.TabIndex = 177
        Me.GesBru.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Hcp
        '
        Me.Hcp.BackColor = System.Drawing.Color.Transparent
        Me.Hcp.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hcp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hcp.ForeColor = System.Drawing.Color.Black
        Me.Hcp.Location = New System.Drawing.Point(961, 416)
        Me.Hcp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Hcp.Name = "Hcp"
        Me.Hcp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hcp.Size = New System.Drawing.Size(40, 28)
        Me.Hcp.TabIndex = 176
        Me.Hcp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GesNetto
        '
        Me.GesNetto.BackColor = System.Drawing.Color.Transparent
        Me.GesNetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.GesNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GesNetto.ForeColor = System.Drawing.Color.Black
        Me.GesNetto.Location = New System.Drawing.Point(1075, 484)
        Me.GesNetto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GesNetto.Name = "GesNetto"
        Me.GesNetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GesNetto.Size = New System.Drawing.Size(40, 28)
        Me.GesNetto.TabIndex = 175
        Me.GesNetto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(961, 533)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(40, 28)
        Me.Label17.TabIndex = 174
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(1086, 409)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(40, 28)
        Me.Label4.TabIndex = 178
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(713, 446)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(40, 28)
        Me.Label18.TabIndex = 173
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(863, 538)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(40, 28)
        Me.Label19.TabIndex = 172
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(901, 411)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(40, 28)
        Me.Label20.TabIndex = 171
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(793, 438)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(40, 28)
        Me.Label21.TabIndex = 170
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(731, 419)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(40, 28)
        Me.Label22.TabIndex = 169
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(979, 561)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(40, 28)
        Me.Label23.TabIndex = 168
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(819, 443)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(40, 28)
        Me.Label25.TabIndex = 167
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(1001, 443)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(40, 28)
        Me.Label26.TabIndex = 166
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(1075, 373)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(40, 28)
        Me.Label27.TabIndex = 165
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(1084, 309)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(40, 28)
        Me.Label28.TabIndex = 164
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(970, 22)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(40, 28)
        Me.Label29.TabIndex = 163
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NA
        '
        Me.NA.BackColor = System.Drawing.SystemColors.Control
        Me.NA.Cursor = System.Windows.Forms.Cursors.Default
        Me.NA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NA.Location = New System.Drawing.Point(731, 228)
        Me.NA.Margin = New System.Windows.Forms.Padding(4)
        Me.NA.Name = "NA"
        Me.NA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NA.Size = New System.Drawing.Size(40, 25)
        Me.NA.TabIndex = 160
        Me.NA.TabStop = False
        '
        'DQ
        '
        Me.DQ.BackColor = System.Drawing.SystemColors.Control
        Me.DQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.DQ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DQ.Location = New System.Drawing.Point(654, 218)
        Me.DQ.Margin = New System.Windows.Forms.Padding(4)
        Me.DQ.Name = "DQ"
        Me.DQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DQ.Size = New System.Drawing.Size(37, 25)
        Me.DQ.TabIndex = 157
        Me.DQ.TabStop = False
        '
        'NR
        '
        Me.NR.BackColor = System.Drawing.SystemColors.Control
        Me.NR.Cursor = System.Windows.Forms.Cursors.Default
        Me.NR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NR.Location = New System.Drawing.Point(606, 213)
        Me.NR.Margin = New System.Windows.Forms.Padding(4)
        Me.NR.Name = "NR"
        Me.NR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NR.Size = New System.Drawing.Size(37, 25)
        Me.NR.TabIndex = 158
        Me.NR.TabStop = False
        '
        'Image1
        '
        Me.Image1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(742, 494)
        Me.Image1.Margin = New System.Windows.Forms.Padding(4)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(60, 43)
        Me.Image1.TabIndex = 182
        Me.Image1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "NSup.ico")
        Me.ImageList1.Images.SetKeyName(7, "NSdn.ico")
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Location = New System.Drawing.Point(197, 446)
        Me.Image2.Margin = New System.Windows.Forms.Padding(4)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(75, 65)
        Me.Image2.TabIndex = 183
        Me.Image2.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'FScore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.ForestGreen
        Me.ClientSize = New System.Drawing.Size(927, 616)
        Me.ControlBox = False
        Me.Controls.Add(Me.L_PNOut)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.L_PBOut)
        Me.Controls.Add(Me.L_PN2N)
        Me.Controls.Add(Me.L_PB2N)
        Me.Controls.Add(Me.L_PN1N)
        Me.Controls.Add(Me.L_PB1N)
        Me.Controls.Add(Me._Vor_0)
        Me.Controls.Add(Me._Strich_0)
        Me.Controls.Add(Me._Netto_0)
        Me.Controls.Add(Me._PN_0)
        Me.Controls.Add(Me._PB_0)
        Me.Controls.Add(Me._Par_0)
        Me.Controls.Add(Me._Label3_14)
        Me.Controls.Add(Me._Label3_13)
        Me.Controls.Add(Me._Label3_12)
        Me.Controls.Add(Me._Label3_16)
        Me.Controls.Add(Me._Label3_15)
        Me.Controls.Add(Me._Label6_1)
        Me.Controls.Add(Me._Label6_0)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.NRDQ)
        Me.Controls.Add(Me.Par1)
        Me.Controls.Add(Me.Par2)
        Me.Controls.Add(Me.GesBru)
        Me.Controls.Add(Me.Hcp)
        Me.Controls.Add(Me.GesNetto)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.NA)
        Me.Controls.Add(Me.DQ)
        Me.Controls.Add(Me.NR)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.Image2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(131, 78)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FScore"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.NA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Private components As System.ComponentModel.IContainer
End Class
