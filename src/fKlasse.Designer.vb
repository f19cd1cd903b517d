<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class FKlasse
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me._TSpieler_2 = New System.Windows.Forms.TextBox
		Me._Einser_2 = New System.Windows.Forms.ComboBox
		Me._Zehner_2 = New System.Windows.Forms.ComboBox
		Me._Label5_1 = New System.Windows.Forms.Label
		Me._SpArt_2 = New System.Windows.Forms.ComboBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._Hcp_2 = New System.Windows.Forms.TextBox
		Me._Zehner_1 = New System.Windows.Forms.ComboBox
		Me._Hcp_1 = New System.Windows.Forms.TextBox
		Me._Label5_2 = New System.Windows.Forms.Label
		Me._Label4_2 = New System.Windows.Forms.Label
		Me._Einser_1 = New System.Windows.Forms.ComboBox
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Frame1_2 = New System.Windows.Forms.GroupBox
		Me._SpArt_0 = New System.Windows.Forms.ComboBox
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._TSpieler_0 = New System.Windows.Forms.TextBox
		Me._Einser_0 = New System.Windows.Forms.ComboBox
		Me._Zehner_0 = New System.Windows.Forms.ComboBox
		Me._Label4_1 = New System.Windows.Forms.Label
		Me._Hcp_0 = New System.Windows.Forms.TextBox
		Me._Frame1_3 = New System.Windows.Forms.GroupBox
		Me._TSpieler_3 = New System.Windows.Forms.TextBox
		Me._SpArt_3 = New System.Windows.Forms.ComboBox
		Me._Einser_3 = New System.Windows.Forms.ComboBox
		Me._Zehner_3 = New System.Windows.Forms.ComboBox
		Me._Hcp_3 = New System.Windows.Forms.TextBox
		Me._Label5_3 = New System.Windows.Forms.Label
		Me._Label4_3 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label5_0 = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Klasse_0 = New System.Windows.Forms.RadioButton
		Me._Klasse_3 = New System.Windows.Forms.RadioButton
		Me._Klasse_1 = New System.Windows.Forms.RadioButton
		Me._Klasse_2 = New System.Windows.Forms.RadioButton
		Me._Klasse_4 = New System.Windows.Forms.RadioButton
		Me._Klasse_5 = New System.Windows.Forms.RadioButton
		Me._Label4_5 = New System.Windows.Forms.Label
		Me._Label4_4 = New System.Windows.Forms.Label
		Me._Label4_0 = New System.Windows.Forms.Label
		Me._Hcp_5 = New System.Windows.Forms.TextBox
		Me._Hcp_4 = New System.Windows.Forms.TextBox
		Me._Label5_5 = New System.Windows.Forms.Label
		Me._Label5_4 = New System.Windows.Forms.Label
		Me.TabStrip1 = New System.Windows.Forms.TabControl
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.Frame2 = New System.Windows.Forms.Panel
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Frame3 = New System.Windows.Forms.Panel
		Me.Option2 = New System.Windows.Forms.RadioButton
		Me.Option1 = New System.Windows.Forms.RadioButton
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Command3 = New System.Windows.Forms.Button
		Me._Frame1_5 = New System.Windows.Forms.GroupBox
		Me._TSpieler_5 = New System.Windows.Forms.TextBox
		Me._Zehner_5 = New System.Windows.Forms.ComboBox
		Me._Einser_5 = New System.Windows.Forms.ComboBox
		Me._SpArt_5 = New System.Windows.Forms.ComboBox
		Me._Frame1_4 = New System.Windows.Forms.GroupBox
		Me._TSpieler_4 = New System.Windows.Forms.TextBox
		Me._Zehner_4 = New System.Windows.Forms.ComboBox
		Me._Einser_4 = New System.Windows.Forms.ComboBox
		Me._SpArt_4 = New System.Windows.Forms.ComboBox
		Me._Frame1_0 = New System.Windows.Forms.GroupBox
		Me._Frame1_1 = New System.Windows.Forms.GroupBox
		Me._TSpieler_1 = New System.Windows.Forms.TextBox
		Me._SpArt_1 = New System.Windows.Forms.ComboBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command8 = New System.Windows.Forms.Button
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me._Frame1_2.SuspendLayout()
		Me._Frame1_3.SuspendLayout()
		Me.TabStrip1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me._Frame1_5.SuspendLayout()
		Me._Frame1_4.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		Me._Frame1_1.SuspendLayout()
		Me.SuspendLayout()
		'
		'_TSpieler_2
		'
		Me._TSpieler_2.AcceptsReturn = True
		Me._TSpieler_2.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_2.Location = New System.Drawing.Point(493, 25)
		Me._TSpieler_2.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_2.MaxLength = 0
		Me._TSpieler_2.Name = "_TSpieler_2"
		Me._TSpieler_2.ReadOnly = True
		Me._TSpieler_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_2.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_2.TabIndex = 62
		Me._TSpieler_2.TabStop = False
		'
		'_Einser_2
		'
		Me._Einser_2.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_2.Location = New System.Drawing.Point(200, 22)
		Me._Einser_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_2.Name = "_Einser_2"
		Me._Einser_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_2.Size = New System.Drawing.Size(44, 24)
		Me._Einser_2.TabIndex = 8
		'
		'_Zehner_2
		'
		Me._Zehner_2.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_2.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_2.Name = "_Zehner_2"
		Me._Zehner_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_2.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_2.TabIndex = 7
		'
		'_Label5_1
		'
		Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_1.Location = New System.Drawing.Point(413, 27)
		Me._Label5_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_1.Name = "_Label5_1"
		Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_1.Size = New System.Drawing.Size(82, 17)
		Me._Label5_1.TabIndex = 59
		Me._Label5_1.Text = "Spielerzahl:"
		Me._Label5_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_SpArt_2
		'
		Me._SpArt_2.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_2.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_2.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_2.Name = "_SpArt_2"
		Me._SpArt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_2.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_2.TabIndex = 9
		'
		'_Hcp_2
		'
		Me._Hcp_2.AcceptsReturn = True
		Me._Hcp_2.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_2.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_2.MaxLength = 0
		Me._Hcp_2.Name = "_Hcp_2"
		Me._Hcp_2.ReadOnly = True
		Me._Hcp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_2.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_2.TabIndex = 36
		Me._Hcp_2.TabStop = False
		'
		'_Zehner_1
		'
		Me._Zehner_1.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_1.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_1.Name = "_Zehner_1"
		Me._Zehner_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_1.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_1.TabIndex = 4
		'
		'_Hcp_1
		'
		Me._Hcp_1.AcceptsReturn = True
		Me._Hcp_1.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_1.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_1.MaxLength = 0
		Me._Hcp_1.Name = "_Hcp_1"
		Me._Hcp_1.ReadOnly = True
		Me._Hcp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_1.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_1.TabIndex = 39
		Me._Hcp_1.TabStop = False
		'
		'_Label5_2
		'
		Me._Label5_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_2.Location = New System.Drawing.Point(413, 27)
		Me._Label5_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_2.Name = "_Label5_2"
		Me._Label5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_2.Size = New System.Drawing.Size(82, 17)
		Me._Label5_2.TabIndex = 61
		Me._Label5_2.Text = "Spielerzahl:"
		Me._Label5_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Label4_2
		'
		Me._Label4_2.AutoSize = True
		Me._Label4_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_2.Location = New System.Drawing.Point(188, 26)
		Me._Label4_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_2.Name = "_Label4_2"
		Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_2.Size = New System.Drawing.Size(14, 20)
		Me._Label4_2.TabIndex = 46
		Me._Label4_2.Text = ","
		'
		'_Einser_1
		'
		Me._Einser_1.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_1.Location = New System.Drawing.Point(200, 22)
		Me._Einser_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_1.Name = "_Einser_1"
		Me._Einser_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_1.Size = New System.Drawing.Size(44, 24)
		Me._Einser_1.TabIndex = 5
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(96, 26)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(27, 18)
		Me._Label1_2.TabIndex = 37
		Me._Label1_2.Text = "bis"
		'
		'_Frame1_2
		'
		Me._Frame1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_2.Controls.Add(_TSpieler_2)
		Me._Frame1_2.Controls.Add(_SpArt_2)
		Me._Frame1_2.Controls.Add(_Einser_2)
		Me._Frame1_2.Controls.Add(_Zehner_2)
		Me._Frame1_2.Controls.Add(_Hcp_2)
		Me._Frame1_2.Controls.Add(_Label5_2)
		Me._Frame1_2.Controls.Add(_Label4_2)
		Me._Frame1_2.Controls.Add(_Label1_2)
		Me._Frame1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_2.Location = New System.Drawing.Point(12, 135)
		Me._Frame1_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_2.Name = "_Frame1_2"
		Me._Frame1_2.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_2.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_2.TabIndex = 35
		Me._Frame1_2.TabStop = False
		Me._Frame1_2.Text = "Klasse C"
		'
		'_SpArt_0
		'
		Me._SpArt_0.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_0.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_0.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_0.Name = "_SpArt_0"
		Me._SpArt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_0.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_0.TabIndex = 3
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(96, 26)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(27, 18)
		Me._Label1_1.TabIndex = 40
		Me._Label1_1.Text = "bis"
		'
		'_TSpieler_0
		'
		Me._TSpieler_0.AcceptsReturn = True
		Me._TSpieler_0.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_0.Location = New System.Drawing.Point(491, 25)
		Me._TSpieler_0.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_0.MaxLength = 0
		Me._TSpieler_0.Name = "_TSpieler_0"
		Me._TSpieler_0.ReadOnly = True
		Me._TSpieler_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_0.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_0.TabIndex = 58
		Me._TSpieler_0.TabStop = False
		'
		'_Einser_0
		'
		Me._Einser_0.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_0.Location = New System.Drawing.Point(200, 22)
		Me._Einser_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_0.Name = "_Einser_0"
		Me._Einser_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_0.Size = New System.Drawing.Size(44, 24)
		Me._Einser_0.TabIndex = 2
		'
		'_Zehner_0
		'
		Me._Zehner_0.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_0.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_0.Name = "_Zehner_0"
		Me._Zehner_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_0.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_0.TabIndex = 1
		'
		'_Label4_1
		'
		Me._Label4_1.AutoSize = True
		Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_1.Location = New System.Drawing.Point(188, 22)
		Me._Label4_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_1.Name = "_Label4_1"
		Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_1.Size = New System.Drawing.Size(14, 20)
		Me._Label4_1.TabIndex = 45
		Me._Label4_1.Text = ","
		'
		'_Hcp_0
		'
		Me._Hcp_0.AcceptsReturn = True
		Me._Hcp_0.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_0.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_0.MaxLength = 0
		Me._Hcp_0.Name = "_Hcp_0"
		Me._Hcp_0.ReadOnly = True
		Me._Hcp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_0.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_0.TabIndex = 42
		Me._Hcp_0.TabStop = False
		'
		'_Frame1_3
		'
		Me._Frame1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_3.Controls.Add(_TSpieler_3)
		Me._Frame1_3.Controls.Add(_SpArt_3)
		Me._Frame1_3.Controls.Add(_Einser_3)
		Me._Frame1_3.Controls.Add(_Zehner_3)
		Me._Frame1_3.Controls.Add(_Hcp_3)
		Me._Frame1_3.Controls.Add(_Label5_3)
		Me._Frame1_3.Controls.Add(_Label4_3)
		Me._Frame1_3.Controls.Add(_Label1_3)
		Me._Frame1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_3.Location = New System.Drawing.Point(12, 199)
		Me._Frame1_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_3.Name = "_Frame1_3"
		Me._Frame1_3.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_3.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_3.TabIndex = 32
		Me._Frame1_3.TabStop = False
		Me._Frame1_3.Text = "Klasse D"
		'
		'_TSpieler_3
		'
		Me._TSpieler_3.AcceptsReturn = True
		Me._TSpieler_3.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_3.Location = New System.Drawing.Point(493, 25)
		Me._TSpieler_3.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_3.MaxLength = 0
		Me._TSpieler_3.Name = "_TSpieler_3"
		Me._TSpieler_3.ReadOnly = True
		Me._TSpieler_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_3.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_3.TabIndex = 64
		Me._TSpieler_3.TabStop = False
		'
		'_SpArt_3
		'
		Me._SpArt_3.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_3.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_3.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_3.Name = "_SpArt_3"
		Me._SpArt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_3.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_3.TabIndex = 12
		'
		'_Einser_3
		'
		Me._Einser_3.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_3.Location = New System.Drawing.Point(200, 22)
		Me._Einser_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_3.Name = "_Einser_3"
		Me._Einser_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_3.Size = New System.Drawing.Size(44, 24)
		Me._Einser_3.TabIndex = 11
		'
		'_Zehner_3
		'
		Me._Zehner_3.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_3.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_3.Name = "_Zehner_3"
		Me._Zehner_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_3.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_3.TabIndex = 10
		'
		'_Hcp_3
		'
		Me._Hcp_3.AcceptsReturn = True
		Me._Hcp_3.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_3.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_3.MaxLength = 0
		Me._Hcp_3.Name = "_Hcp_3"
		Me._Hcp_3.ReadOnly = True
		Me._Hcp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_3.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_3.TabIndex = 33
		Me._Hcp_3.TabStop = False
		'
		'_Label5_3
		'
		Me._Label5_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_3.Location = New System.Drawing.Point(413, 27)
		Me._Label5_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_3.Name = "_Label5_3"
		Me._Label5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_3.Size = New System.Drawing.Size(82, 17)
		Me._Label5_3.TabIndex = 63
		Me._Label5_3.Text = "Spielerzahl:"
		Me._Label5_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Label4_3
		'
		Me._Label4_3.AutoSize = True
		Me._Label4_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_3.Location = New System.Drawing.Point(188, 26)
		Me._Label4_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_3.Name = "_Label4_3"
		Me._Label4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_3.Size = New System.Drawing.Size(14, 20)
		Me._Label4_3.TabIndex = 47
		Me._Label4_3.Text = ","
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(96, 26)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(27, 18)
		Me._Label1_3.TabIndex = 34
		Me._Label1_3.Text = "bis"
		'
		'_Label5_0
		'
		Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_0.Location = New System.Drawing.Point(411, 27)
		Me._Label5_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_0.Name = "_Label5_0"
		Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_0.Size = New System.Drawing.Size(82, 17)
		Me._Label5_0.TabIndex = 57
		Me._Label5_0.Text = "Spielerzahl:"
		Me._Label5_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Label1_5
		'
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(96, 26)
		Me._Label1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(27, 18)
		Me._Label1_5.TabIndex = 56
		Me._Label1_5.Text = "bis"
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(96, 26)
		Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(27, 18)
		Me._Label1_4.TabIndex = 52
		Me._Label1_4.Text = "bis"
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(96, 27)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(27, 18)
		Me._Label1_0.TabIndex = 43
		Me._Label1_0.Text = "bis"
		'
		'_Klasse_0
		'
		Me._Klasse_0.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_0.Location = New System.Drawing.Point(39, 223)
		Me._Klasse_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_0.Name = "_Klasse_0"
		Me._Klasse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_0.Size = New System.Drawing.Size(191, 22)
		Me._Klasse_0.TabIndex = 22
		Me._Klasse_0.TabStop = True
		Me._Klasse_0.Text = "&1"
		Me._Klasse_0.UseVisualStyleBackColor = False
		'
		'_Klasse_3
		'
		Me._Klasse_3.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_3.Location = New System.Drawing.Point(39, 294)
		Me._Klasse_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_3.Name = "_Klasse_3"
		Me._Klasse_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_3.Size = New System.Drawing.Size(191, 21)
		Me._Klasse_3.TabIndex = 25
		Me._Klasse_3.TabStop = True
		Me._Klasse_3.Text = "&4"
		Me._Klasse_3.UseVisualStyleBackColor = False
		'
		'_Klasse_1
		'
		Me._Klasse_1.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_1.Location = New System.Drawing.Point(39, 247)
		Me._Klasse_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_1.Name = "_Klasse_1"
		Me._Klasse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_1.Size = New System.Drawing.Size(188, 21)
		Me._Klasse_1.TabIndex = 23
		Me._Klasse_1.TabStop = True
		Me._Klasse_1.Text = "&2"
		Me._Klasse_1.UseVisualStyleBackColor = False
		'
		'_Klasse_2
		'
		Me._Klasse_2.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_2.Location = New System.Drawing.Point(39, 271)
		Me._Klasse_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_2.Name = "_Klasse_2"
		Me._Klasse_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_2.Size = New System.Drawing.Size(191, 21)
		Me._Klasse_2.TabIndex = 24
		Me._Klasse_2.TabStop = True
		Me._Klasse_2.Text = "&3"
		Me._Klasse_2.UseVisualStyleBackColor = False
		'
		'_Klasse_4
		'
		Me._Klasse_4.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_4.Location = New System.Drawing.Point(39, 318)
		Me._Klasse_4.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_4.Name = "_Klasse_4"
		Me._Klasse_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_4.Size = New System.Drawing.Size(188, 21)
		Me._Klasse_4.TabIndex = 26
		Me._Klasse_4.TabStop = True
		Me._Klasse_4.Text = "&5"
		Me._Klasse_4.UseVisualStyleBackColor = False
		'
		'_Klasse_5
		'
		Me._Klasse_5.BackColor = System.Drawing.SystemColors.Control
		Me._Klasse_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Klasse_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Klasse_5.Location = New System.Drawing.Point(39, 341)
		Me._Klasse_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Klasse_5.Name = "_Klasse_5"
		Me._Klasse_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Klasse_5.Size = New System.Drawing.Size(188, 21)
		Me._Klasse_5.TabIndex = 27
		Me._Klasse_5.TabStop = True
		Me._Klasse_5.Text = "&6"
		Me._Klasse_5.UseVisualStyleBackColor = False
		'
		'_Label4_5
		'
		Me._Label4_5.AutoSize = True
		Me._Label4_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_5.Location = New System.Drawing.Point(188, 26)
		Me._Label4_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_5.Name = "_Label4_5"
		Me._Label4_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_5.Size = New System.Drawing.Size(14, 20)
		Me._Label4_5.TabIndex = 55
		Me._Label4_5.Text = ","
		'
		'_Label4_4
		'
		Me._Label4_4.AutoSize = True
		Me._Label4_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_4.Location = New System.Drawing.Point(188, 26)
		Me._Label4_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_4.Name = "_Label4_4"
		Me._Label4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_4.Size = New System.Drawing.Size(14, 20)
		Me._Label4_4.TabIndex = 51
		Me._Label4_4.Text = ","
		'
		'_Label4_0
		'
		Me._Label4_0.AutoSize = True
		Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label4_0.Location = New System.Drawing.Point(188, 26)
		Me._Label4_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label4_0.Name = "_Label4_0"
		Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_0.Size = New System.Drawing.Size(14, 20)
		Me._Label4_0.TabIndex = 44
		Me._Label4_0.Text = ","
		'
		'_Hcp_5
		'
		Me._Hcp_5.AcceptsReturn = True
		Me._Hcp_5.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_5.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_5.MaxLength = 0
		Me._Hcp_5.Name = "_Hcp_5"
		Me._Hcp_5.ReadOnly = True
		Me._Hcp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_5.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_5.TabIndex = 54
		Me._Hcp_5.TabStop = False
		'
		'_Hcp_4
		'
		Me._Hcp_4.AcceptsReturn = True
		Me._Hcp_4.BackColor = System.Drawing.SystemColors.Window
		Me._Hcp_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Hcp_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Hcp_4.Location = New System.Drawing.Point(28, 22)
		Me._Hcp_4.Margin = New System.Windows.Forms.Padding(4)
		Me._Hcp_4.MaxLength = 0
		Me._Hcp_4.Name = "_Hcp_4"
		Me._Hcp_4.ReadOnly = True
		Me._Hcp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Hcp_4.Size = New System.Drawing.Size(52, 22)
		Me._Hcp_4.TabIndex = 50
		Me._Hcp_4.TabStop = False
		'
		'_Label5_5
		'
		Me._Label5_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_5.Location = New System.Drawing.Point(413, 27)
		Me._Label5_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_5.Name = "_Label5_5"
		Me._Label5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_5.Size = New System.Drawing.Size(82, 17)
		Me._Label5_5.TabIndex = 67
		Me._Label5_5.Text = "Spielerzahl:"
		Me._Label5_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Label5_4
		'
		Me._Label5_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label5_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label5_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label5_4.Location = New System.Drawing.Point(413, 27)
		Me._Label5_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label5_4.Name = "_Label5_4"
		Me._Label5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label5_4.Size = New System.Drawing.Size(82, 17)
		Me._Label5_4.TabIndex = 65
		Me._Label5_4.Text = "Spielerzahl:"
		Me._Label5_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TabStrip1
		'
		Me.TabStrip1.Controls.Add(Me.TabPage2)
		Me.TabStrip1.Location = New System.Drawing.Point(9, 10)
		Me.TabStrip1.Margin = New System.Windows.Forms.Padding(4)
		Me.TabStrip1.Name = "TabStrip1"
		Me.TabStrip1.SelectedIndex = 0
		Me.TabStrip1.Size = New System.Drawing.Size(828, 464)
		Me.TabStrip1.TabIndex = 53
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.Frame2)
		Me.TabPage2.Location = New System.Drawing.Point(4, 25)
		Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
		Me.TabPage2.Size = New System.Drawing.Size(820, 435)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Einteilung der Vorgabenklassen (Stamm- bzw. Clubvorgaben)"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Frame4)
		Me.Frame2.Controls.Add(Me.Command3)
		Me.Frame2.Controls.Add(Me._Frame1_5)
		Me.Frame2.Controls.Add(Me._Frame1_4)
		Me.Frame2.Controls.Add(Me._Frame1_0)
		Me.Frame2.Controls.Add(Me._Frame1_1)
		Me.Frame2.Controls.Add(Me._Frame1_2)
		Me.Frame2.Controls.Add(Me._Frame1_3)
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(-5, 0)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(828, 432)
		Me.Frame2.TabIndex = 31
		Me.Frame2.Text = "Frame2"
		'
		'Frame4
		'
		Me.Frame4.Controls.Add(Me._Klasse_0)
		Me.Frame4.Controls.Add(Me.Label3)
		Me.Frame4.Controls.Add(Me._Klasse_3)
		Me.Frame4.Controls.Add(Me.Frame3)
		Me.Frame4.Controls.Add(Me._Klasse_1)
		Me.Frame4.Controls.Add(Me.Label2)
		Me.Frame4.Controls.Add(Me._Klasse_2)
		Me.Frame4.Controls.Add(Me._Klasse_5)
		Me.Frame4.Controls.Add(Me._Klasse_4)
		Me.Frame4.Location = New System.Drawing.Point(572, 7)
		Me.Frame4.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(4)
		Me.Frame4.Size = New System.Drawing.Size(239, 377)
		Me.Frame4.TabIndex = 71
		Me.Frame4.TabStop = False
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(15, 20)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(27, 29)
		Me.Label3.TabIndex = 73
		Me.Label3.Text = "#"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Option2)
		Me.Frame3.Controls.Add(Me.Option1)
		Me.Frame3.Controls.Add(Me.Check1)
		Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(20, 86)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(196, 87)
		Me.Frame3.TabIndex = 71
		Me.Frame3.Text = "Frame3"
		'
		'Option2
		'
		Me.Option2.BackColor = System.Drawing.SystemColors.Control
		Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option2.Location = New System.Drawing.Point(19, 59)
		Me.Option2.Margin = New System.Windows.Forms.Padding(4)
		Me.Option2.Name = "Option2"
		Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option2.Size = New System.Drawing.Size(123, 21)
		Me.Option2.TabIndex = 21
		Me.Option2.TabStop = True
		Me.Option2.Text = "&Herren"
		Me.Option2.UseVisualStyleBackColor = False
		'
		'Option1
		'
		Me.Option1.BackColor = System.Drawing.SystemColors.Control
		Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option1.Location = New System.Drawing.Point(19, 35)
		Me.Option1.Margin = New System.Windows.Forms.Padding(4)
		Me.Option1.Name = "Option1"
		Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1.Size = New System.Drawing.Size(123, 21)
		Me.Option1.TabIndex = 20
		Me.Option1.TabStop = True
		Me.Option1.Text = "&Damen"
		Me.Option1.UseVisualStyleBackColor = False
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(8, 7)
		Me.Check1.Margin = New System.Windows.Forms.Padding(4)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(160, 21)
		Me.Check1.TabIndex = 19
		Me.Check1.Text = "Für &alle Teilnehmer"
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(25, 191)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(137, 20)
		Me.Label2.TabIndex = 72
		Me.Label2.Text = "Bitte wählen Sie:"
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(675, 396)
		Me.Command3.Margin = New System.Windows.Forms.Padding(4)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(132, 26)
		Me.Command3.TabIndex = 28
		Me.Command3.Text = "&Berechnen"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'_Frame1_5
		'
		Me._Frame1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_5.Controls.Add(_TSpieler_5)
		Me._Frame1_5.Controls.Add(_Hcp_5)
		Me._Frame1_5.Controls.Add(_Zehner_5)
		Me._Frame1_5.Controls.Add(_Einser_5)
		Me._Frame1_5.Controls.Add(_SpArt_5)
		Me._Frame1_5.Controls.Add(_Label5_5)
		Me._Frame1_5.Controls.Add(_Label1_5)
		Me._Frame1_5.Controls.Add(_Label4_5)
		Me._Frame1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_5.Location = New System.Drawing.Point(11, 327)
		Me._Frame1_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_5.Name = "_Frame1_5"
		Me._Frame1_5.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_5.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_5.TabIndex = 53
		Me._Frame1_5.TabStop = False
		Me._Frame1_5.Text = "Klasse F"
		'
		'_TSpieler_5
		'
		Me._TSpieler_5.AcceptsReturn = True
		Me._TSpieler_5.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_5.Location = New System.Drawing.Point(493, 25)
		Me._TSpieler_5.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_5.MaxLength = 0
		Me._TSpieler_5.Name = "_TSpieler_5"
		Me._TSpieler_5.ReadOnly = True
		Me._TSpieler_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_5.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_5.TabIndex = 68
		Me._TSpieler_5.TabStop = False
		'
		'_Zehner_5
		'
		Me._Zehner_5.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_5.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_5.Name = "_Zehner_5"
		Me._Zehner_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_5.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_5.TabIndex = 16
		'
		'_Einser_5
		'
		Me._Einser_5.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_5.Location = New System.Drawing.Point(200, 22)
		Me._Einser_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_5.Name = "_Einser_5"
		Me._Einser_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_5.Size = New System.Drawing.Size(44, 24)
		Me._Einser_5.TabIndex = 17
		'
		'_SpArt_5
		'
		Me._SpArt_5.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_5.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_5.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_5.Name = "_SpArt_5"
		Me._SpArt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_5.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_5.TabIndex = 18
		'
		'_Frame1_4
		'
		Me._Frame1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_4.Controls.Add(_TSpieler_4)
		Me._Frame1_4.Controls.Add(_Hcp_4)
		Me._Frame1_4.Controls.Add(_Zehner_4)
		Me._Frame1_4.Controls.Add(_Einser_4)
		Me._Frame1_4.Controls.Add(_SpArt_4)
		Me._Frame1_4.Controls.Add(_Label5_4)
		Me._Frame1_4.Controls.Add(_Label1_4)
		Me._Frame1_4.Controls.Add(_Label4_4)
		Me._Frame1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_4.Location = New System.Drawing.Point(11, 263)
		Me._Frame1_4.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_4.Name = "_Frame1_4"
		Me._Frame1_4.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_4.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_4.TabIndex = 49
		Me._Frame1_4.TabStop = False
		Me._Frame1_4.Text = "Klasse E"
		'
		'_TSpieler_4
		'
		Me._TSpieler_4.AcceptsReturn = True
		Me._TSpieler_4.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_4.Location = New System.Drawing.Point(493, 25)
		Me._TSpieler_4.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_4.MaxLength = 0
		Me._TSpieler_4.Name = "_TSpieler_4"
		Me._TSpieler_4.ReadOnly = True
		Me._TSpieler_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_4.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_4.TabIndex = 66
		Me._TSpieler_4.TabStop = False
		'
		'_Zehner_4
		'
		Me._Zehner_4.BackColor = System.Drawing.SystemColors.Window
		Me._Zehner_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Zehner_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Zehner_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Zehner_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Zehner_4.Location = New System.Drawing.Point(132, 22)
		Me._Zehner_4.Margin = New System.Windows.Forms.Padding(4)
		Me._Zehner_4.Name = "_Zehner_4"
		Me._Zehner_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Zehner_4.Size = New System.Drawing.Size(56, 24)
		Me._Zehner_4.TabIndex = 13
		'
		'_Einser_4
		'
		Me._Einser_4.BackColor = System.Drawing.SystemColors.Window
		Me._Einser_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Einser_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._Einser_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._Einser_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Einser_4.Location = New System.Drawing.Point(200, 22)
		Me._Einser_4.Margin = New System.Windows.Forms.Padding(4)
		Me._Einser_4.Name = "_Einser_4"
		Me._Einser_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Einser_4.Size = New System.Drawing.Size(44, 24)
		Me._Einser_4.TabIndex = 14
		'
		'_SpArt_4
		'
		Me._SpArt_4.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_4.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_4.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_4.Name = "_SpArt_4"
		Me._SpArt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_4.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_4.TabIndex = 15
		'
		'_Frame1_0
		'
		Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_0.Controls.Add(_TSpieler_0)
		Me._Frame1_0.Controls.Add(_SpArt_0)
		Me._Frame1_0.Controls.Add(_Einser_0)
		Me._Frame1_0.Controls.Add(_Zehner_0)
		Me._Frame1_0.Controls.Add(_Hcp_0)
		Me._Frame1_0.Controls.Add(_Label5_0)
		Me._Frame1_0.Controls.Add(_Label4_0)
		Me._Frame1_0.Controls.Add(_Label1_0)
		Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_0.Location = New System.Drawing.Point(12, 7)
		Me._Frame1_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_0.Name = "_Frame1_0"
		Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_0.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_0.TabIndex = 41
		Me._Frame1_0.TabStop = False
		Me._Frame1_0.Text = "Klasse A"
		'
		'_Frame1_1
		'
		Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_1.Controls.Add(_TSpieler_1)
		Me._Frame1_1.Controls.Add(_SpArt_1)
		Me._Frame1_1.Controls.Add(_Einser_1)
		Me._Frame1_1.Controls.Add(_Zehner_1)
		Me._Frame1_1.Controls.Add(_Hcp_1)
		Me._Frame1_1.Controls.Add(_Label5_1)
		Me._Frame1_1.Controls.Add(_Label4_1)
		Me._Frame1_1.Controls.Add(_Label1_1)
		Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_1.Location = New System.Drawing.Point(12, 71)
		Me._Frame1_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Frame1_1.Name = "_Frame1_1"
		Me._Frame1_1.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_1.Size = New System.Drawing.Size(547, 60)
		Me._Frame1_1.TabIndex = 38
		Me._Frame1_1.TabStop = False
		Me._Frame1_1.Text = "Klasse B"
		'
		'_TSpieler_1
		'
		Me._TSpieler_1.AcceptsReturn = True
		Me._TSpieler_1.BackColor = System.Drawing.SystemColors.Window
		Me._TSpieler_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TSpieler_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._TSpieler_1.Location = New System.Drawing.Point(493, 25)
		Me._TSpieler_1.Margin = New System.Windows.Forms.Padding(4)
		Me._TSpieler_1.MaxLength = 0
		Me._TSpieler_1.Name = "_TSpieler_1"
		Me._TSpieler_1.ReadOnly = True
		Me._TSpieler_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TSpieler_1.Size = New System.Drawing.Size(40, 22)
		Me._TSpieler_1.TabIndex = 60
		Me._TSpieler_1.TabStop = False
		'
		'_SpArt_1
		'
		Me._SpArt_1.BackColor = System.Drawing.SystemColors.Window
		Me._SpArt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._SpArt_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SpArt_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._SpArt_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._SpArt_1.Location = New System.Drawing.Point(272, 22)
		Me._SpArt_1.Margin = New System.Windows.Forms.Padding(4)
		Me._SpArt_1.Name = "_SpArt_1"
		Me._SpArt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SpArt_1.Size = New System.Drawing.Size(128, 24)
		Me._SpArt_1.TabIndex = 6
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(322, 401)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(345, 17)
		Me.Label6.TabIndex = 69
		Me.Label6.Text = "Gleiche Spielerzahl für alle Klassen:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(608, 481)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(113, 26)
		Me.Command1.TabIndex = 52
		Me.Command1.Text = "&Speichern"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(728, 481)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(109, 26)
		Me.Command2.TabIndex = 50
		Me.Command2.Text = "&Abbrechen"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.SystemColors.Control
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(480, 481)
		Me.Command8.Margin = New System.Windows.Forms.Padding(4)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(121, 26)
		Me.Command8.TabIndex = 51
		Me.Command8.Text = " &Hilfe"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 1500
		'
		'FKlasse
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(845, 513)
		Me.Controls.Add(Me.TabStrip1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command8)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FKlasse"
		Me.ShowInTaskbar = False
		Me.Text = "FKlasse"
		Me._Frame1_2.ResumeLayout(False)
		Me._Frame1_2.PerformLayout()
		Me._Frame1_3.ResumeLayout(False)
		Me._Frame1_3.PerformLayout()
		Me.TabStrip1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me._Frame1_5.ResumeLayout(False)
		Me._Frame1_5.PerformLayout()
		Me._Frame1_4.ResumeLayout(False)
		Me._Frame1_4.PerformLayout()
		Me._Frame1_0.ResumeLayout(False)
		Me._Frame1_0.PerformLayout()
		Me._Frame1_1.ResumeLayout(False)
		Me._Frame1_1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
End Class
