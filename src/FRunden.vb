Partial Class FRunden
	Inherits System.Windows.Forms.Form

End Class
