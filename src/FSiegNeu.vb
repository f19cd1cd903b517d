Partial Class FSiegNeu
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Winners list of one game group, from Preise.dat and the ranking grid.
	''' </summary>
	Sub SiegerHTML_Total(ByRef NurDruck As Boolean, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal Spielgruppe As Short)
	End Sub

End Class
