Partial Class FPLatzzuordnung
	Inherits System.Windows.Forms.Form

End Class
