Partial Class FNaListe
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Loads the open day's participants without showing the form.
	''' </summary>
	Public Sub Frm_Load()
	End Sub

End Class
