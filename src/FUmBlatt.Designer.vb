<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FUmBlatt
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'FUmBlatt
        '
        Me.ClientSize = New System.Drawing.Size(300, 200)
        Me.Name = "FUmBlatt"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
