Partial Class FSkin
	Inherits System.Windows.Forms.Form

End Class
