Partial Class FPlatz9Loch
	Inherits System.Windows.Forms.Form

End Class
