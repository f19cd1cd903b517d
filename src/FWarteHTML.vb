''' <summary>
''' Progress window while HTML pages are written. Aktiviere_FWarteHTML sets ProgressBar1
''' (0 to 100) and shows it.
''' </summary>
Partial Class FWarteHTML
	Inherits System.Windows.Forms.Form

	Private Sub FWarteHTML_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = res("2125")
	End Sub
End Class
