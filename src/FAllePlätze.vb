Partial Class FAllePlätze
	Inherits System.Windows.Forms.Form

End Class
