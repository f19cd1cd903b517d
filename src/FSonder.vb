Partial Class FSonder
	Inherits System.Windows.Forms.Form

End Class
