''' <summary>
''' Progress window while HTML pages are written. Aktiviere_FWarteHTML sets ProgressBar1
''' (0 to 100) and shows it.
''' </summary>
Partial Class FWarteHTML
	Inherits System.Windows.Forms.Form
End Class
