Partial Class FTeilnehmerLösch
	Inherits System.Windows.Forms.Form

End Class
