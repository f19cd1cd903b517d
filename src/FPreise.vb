Partial Class FPreise
	Inherits System.Windows.Forms.Form

End Class
