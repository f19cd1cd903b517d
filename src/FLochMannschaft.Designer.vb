<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FLochMannschaft
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLochMannschaft))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
    Me.Command10 = New System.Windows.Forms.Button
    Me.Command9 = New System.Windows.Forms.Button
    Me.L_Mannschaft = New System.Windows.Forms.Label
    Me.T_MannschaftA = New System.Windows.Forms.TextBox
    Me._Label2_6 = New System.Windows.Forms.Label
    Me.PD_Druck = New System.Drawing.Printing.PrintDocument
    Me.GridStart = New System.Windows.Forms.DataGridView
    Me.GridNamen = New System.Windows.Forms.DataGridView
    Me.GridStartBeginn = New System.Windows.Forms.DataGridView
    Me.GridN = New System.Windows.Forms.DataGridView
    Me.GridStartEnde = New System.Windows.Forms.DataGridView
    Me.Grid1 = New System.Windows.Forms.DataGridView
    Me._GridSKopie_0 = New System.Windows.Forms.DataGridView
    Me._GridSKopie_1 = New System.Windows.Forms.DataGridView
    Me.ComboSortiere = New System.Windows.Forms.ComboBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.GridStartB = New System.Windows.Forms.DataGridView
    Me.T_MannschaftB = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.GridDruck = New System.Windows.Forms.DataGridView
    Me.Button1 = New System.Windows.Forms.Button
    CType(Me.GridStart, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridN, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridStartB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridDruck, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Command10
    '
    Me.Command10.BackColor = System.Drawing.SystemColors.Control
    Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
    Me.Command10.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Command10.Location = New System.Drawing.Point(1069, 590)
    Me.Command10.Margin = New System.Windows.Forms.Padding(4)
    Me.Command10.Name = "Command10"
    Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Command10.Size = New System.Drawing.Size(99, 28)
    Me.Command10.TabIndex = 0
    Me.Command10.Text = "&Zurück"
    Me.Command10.UseVisualStyleBackColor = False
    '
    'Command9
    '
    Me.Command9.BackColor = System.Drawing.SystemColors.Control
    Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
    Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Command9.Location = New System.Drawing.Point(855, 590)
    Me.Command9.Margin = New System.Windows.Forms.Padding(4)
    Me.Command9.Name = "Command9"
    Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Command9.Size = New System.Drawing.Size(99, 28)
    Me.Command9.TabIndex = 8
    Me.Command9.Text = "&Drucken"
    Me.Command9.UseVisualStyleBackColor = False
    '
    'L_Mannschaft
    '
    Me.L_Mannschaft.AutoSize = True
    Me.L_Mannschaft.BackColor = System.Drawing.Color.Transparent
    Me.L_Mannschaft.Cursor = System.Windows.Forms.Cursors.Default
    Me.L_Mannschaft.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.L_Mannschaft.ForeColor = System.Drawing.SystemColors.ControlText
    Me.L_Mannschaft.Location = New System.Drawing.Point(13, 81)
    Me.L_Mannschaft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.L_Mannschaft.Name = "L_Mannschaft"
    Me.L_Mannschaft.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.L_Mannschaft.Size = New System.Drawing.Size(169, 17)
    Me.L_Mannschaft.TabIndex = 68
    Me.L_Mannschaft.Text = "Name dieser Mannschaft:"
    '
    'T_MannschaftA
    '
    Me.T_MannschaftA.Location = New System.Drawing.Point(16, 102)
    Me.T_MannschaftA.Margin = New System.Windows.Forms.Padding(4)
    Me.T_MannschaftA.MaxLength = 30
    Me.T_MannschaftA.Name = "T_MannschaftA"
    Me.T_MannschaftA.Size = New System.Drawing.Size(299, 22)
    Me.T_MannschaftA.TabIndex = 1
    '
    '_Label2_6
    '
    Me._Label2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me._Label2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label2_6.ForeColor = System.Drawing.SystemColors.WindowText
    Me._Label2_6.Location = New System.Drawing.Point(16, 11)
    Me._Label2_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me._Label2_6.Name = "_Label2_6"
    Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label2_6.Size = New System.Drawing.Size(355, 62)
    Me._Label2_6.TabIndex = 52
    Me._Label2_6.Text = "#"
    Me._Label2_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PD_Druck
    '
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
    Me.GridStart.Location = New System.Drawing.Point(15, 158)
    Me.GridStart.Margin = New System.Windows.Forms.Padding(4)
    Me.GridStart.Name = "GridStart"
    Me.GridStart.RowTemplate.Height = 24
    Me.GridStart.Size = New System.Drawing.Size(417, 442)
    Me.GridStart.TabIndex = 4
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
    Me.GridNamen.Location = New System.Drawing.Point(887, 185)
    Me.GridNamen.Margin = New System.Windows.Forms.Padding(4)
    Me.GridNamen.Name = "GridNamen"
    Me.GridNamen.RowTemplate.Height = 24
    Me.GridNamen.Size = New System.Drawing.Size(281, 415)
    Me.GridNamen.TabIndex = 6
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
    Me.GridStartBeginn.Location = New System.Drawing.Point(450, 505)
    Me.GridStartBeginn.Margin = New System.Windows.Forms.Padding(4)
    Me.GridStartBeginn.Name = "GridStartBeginn"
    Me.GridStartBeginn.RowTemplate.Height = 24
    Me.GridStartBeginn.Size = New System.Drawing.Size(292, 188)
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
    Me.GridN.Location = New System.Drawing.Point(164, 505)
    Me.GridN.Margin = New System.Windows.Forms.Padding(4)
    Me.GridN.Name = "GridN"
    Me.GridN.RowTemplate.Height = 24
    Me.GridN.Size = New System.Drawing.Size(278, 188)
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
    Me.GridStartEnde.Location = New System.Drawing.Point(693, 255)
    Me.GridStartEnde.Margin = New System.Windows.Forms.Padding(4)
    Me.GridStartEnde.Name = "GridStartEnde"
    Me.GridStartEnde.RowTemplate.Height = 24
    Me.GridStartEnde.Size = New System.Drawing.Size(397, 188)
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
    Me.Grid1.Location = New System.Drawing.Point(409, 193)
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
    Me._GridSKopie_0.Location = New System.Drawing.Point(227, 193)
    Me._GridSKopie_0.Margin = New System.Windows.Forms.Padding(4)
    Me._GridSKopie_0.Name = "_GridSKopie_0"
    Me._GridSKopie_0.RowTemplate.Height = 24
    Me._GridSKopie_0.Size = New System.Drawing.Size(476, 202)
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
    'ComboSortiere
    '
    Me.ComboSortiere.BackColor = System.Drawing.SystemColors.Info
    Me.ComboSortiere.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboSortiere.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.ComboSortiere.FormattingEnabled = True
    Me.ComboSortiere.Location = New System.Drawing.Point(1017, 78)
    Me.ComboSortiere.Margin = New System.Windows.Forms.Padding(4)
    Me.ComboSortiere.Name = "ComboSortiere"
    Me.ComboSortiere.Size = New System.Drawing.Size(151, 24)
    Me.ComboSortiere.TabIndex = 3
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label4.Location = New System.Drawing.Point(884, 81)
    Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label4.Name = "Label4"
    Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label4.Size = New System.Drawing.Size(125, 17)
    Me.Label4.TabIndex = 70
    Me.Label4.Text = "Sortierreihenfolge:"
    '
    'GridStartB
    '
    Me.GridStartB.AllowUserToAddRows = False
    Me.GridStartB.AllowUserToDeleteRows = False
    Me.GridStartB.AllowUserToResizeColumns = False
    Me.GridStartB.AllowUserToResizeRows = False
    Me.GridStartB.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
    Me.GridStartB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.GridStartB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.GridStartB.Location = New System.Drawing.Point(444, 193)
    Me.GridStartB.Margin = New System.Windows.Forms.Padding(4)
    Me.GridStartB.Name = "GridStartB"
    Me.GridStartB.RowTemplate.Height = 24
    Me.GridStartB.Size = New System.Drawing.Size(417, 268)
    Me.GridStartB.TabIndex = 5
    '
    'T_MannschaftB
    '
    Me.T_MannschaftB.Location = New System.Drawing.Point(443, 102)
    Me.T_MannschaftB.Margin = New System.Windows.Forms.Padding(4)
    Me.T_MannschaftB.MaxLength = 30
    Me.T_MannschaftB.Name = "T_MannschaftB"
    Me.T_MannschaftB.Size = New System.Drawing.Size(301, 22)
    Me.T_MannschaftB.TabIndex = 2
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(441, 81)
    Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(169, 17)
    Me.Label1.TabIndex = 73
    Me.Label1.Text = "Name dieser Mannschaft:"
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Label3.Location = New System.Drawing.Point(379, 11)
    Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(789, 62)
    Me.Label3.TabIndex = 74
    Me.Label3.Text = "#"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'GridDruck
    '
    Me.GridDruck.AllowUserToAddRows = False
    Me.GridDruck.AllowUserToDeleteRows = False
    Me.GridDruck.AllowUserToResizeColumns = False
    Me.GridDruck.AllowUserToResizeRows = False
    Me.GridDruck.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
    Me.GridDruck.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.GridDruck.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.GridDruck.Location = New System.Drawing.Point(490, 158)
    Me.GridDruck.Margin = New System.Windows.Forms.Padding(4)
    Me.GridDruck.Name = "GridDruck"
    Me.GridDruck.RowTemplate.Height = 24
    Me.GridDruck.Size = New System.Drawing.Size(646, 377)
    Me.GridDruck.TabIndex = 75
    Me.GridDruck.TabStop = False
    Me.GridDruck.Visible = False
    '
    'Button1
    '
    Me.Button1.BackColor = System.Drawing.SystemColors.Control
    Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Button1.Location = New System.Drawing.Point(962, 590)
    Me.Button1.Margin = New System.Windows.Forms.Padding(4)
    Me.Button1.Name = "Button1"
    Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Button1.Size = New System.Drawing.Size(99, 28)
    Me.Button1.TabIndex = 9
    Me.Button1.Text = "&Hilfe"
    Me.Button1.UseVisualStyleBackColor = False
    '
    'FLochMannschaft
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.CancelButton = Me.Command10
    Me.ClientSize = New System.Drawing.Size(1233, 694)
    Me.Controls.Add(Me.GridStartBeginn)
    Me.Controls.Add(Me.GridStartEnde)
    Me.Controls.Add(Me.GridDruck)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.T_MannschaftB)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.GridStartB)
    Me.Controls.Add(Me.T_MannschaftA)
    Me.Controls.Add(Me.L_Mannschaft)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.ComboSortiere)
    Me.Controls.Add(Me.GridN)
    Me.Controls.Add(Me.Command10)
    Me.Controls.Add(Me.Command9)
    Me.Controls.Add(Me._Label2_6)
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
    Me.Name = "FLochMannschaft"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Form1"
    CType(Me.GridStart, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridNamen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridStartBeginn, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridN, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridStartEnde, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me._GridSKopie_0, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me._GridSKopie_1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridStartB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridDruck, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents PD_Druck As System.Drawing.Printing.PrintDocument
  Friend WithEvents GridStart As System.Windows.Forms.DataGridView
  Friend WithEvents GridNamen As System.Windows.Forms.DataGridView
  Friend WithEvents GridStartBeginn As System.Windows.Forms.DataGridView
#End Region
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents _GridSKopie_1 As System.Windows.Forms.DataGridView
End Class
