<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FWeb
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code"
    ' The controls themselves are declared in FWeb.vb and FWeb.PProfil_Html.vb to FWeb.DruckPlatzprofilSW.vb.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Button1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PD_SpielerprofilC = New System.Drawing.Printing.PrintDocument
        Me.PD_SpielerprofilSW = New System.Drawing.Printing.PrintDocument
        Me.PD_PlatzprofilC = New System.Drawing.Printing.PrintDocument
        Me.PD_PlatzprofilSW = New System.Drawing.Printing.PrintDocument
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(800, 560)
        Me.WebBrowser1.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 567)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 27)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Speichern unter"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(144, 567)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(120, 27)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "Drucken"
        '
        'Command1
        '
        Me.Command1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Command1.Location = New System.Drawing.Point(668, 567)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(120, 27)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "Schließen"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'FWeb
        '
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.MinimizeBox = False
        Me.Name = "FWeb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dokument"
        Me.ResumeLayout(False)

    End Sub
#End Region
    Private components As System.ComponentModel.IContainer
End Class
