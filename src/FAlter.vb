Partial Class FAlter
	Inherits System.Windows.Forms.Form

End Class
