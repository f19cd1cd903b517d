''' <summary>
''' Progress window while a list is written (Word/HTML). Aktiviere_FWarteDruck sets ProgressBar1
''' (0 to 100) and shows it; the callers fill Label1/Label2 and Hide or Close it at the end.
''' </summary>
Partial Class FWarteDruck
	Inherits System.Windows.Forms.Form

	Private Sub FWarteDruck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = res("2125")
	End Sub
End Class
