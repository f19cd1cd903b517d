Partial Class FTeam
	Inherits System.Windows.Forms.Form

End Class
