''' <summary>
''' Progress window during the annual ranking and the prize-giving evaluation. Aktiviere_FWarte
''' sets ProgressBar1 and Label1 and shows it; the callers Hide or Close it at the end.
''' </summary>
Partial Class FWarte
	Inherits System.Windows.Forms.Form

	Private Sub FWarte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = res("2125")
	End Sub
End Class
