Partial Class FZockTurnier
	Inherits System.Windows.Forms.Form

End Class
