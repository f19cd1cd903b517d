Partial Class FLochwertung
	Inherits System.Windows.Forms.Form

End Class
