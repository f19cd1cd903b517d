Partial Class FCSA
	Inherits System.Windows.Forms.Form

End Class
