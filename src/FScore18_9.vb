Partial Class FScore18_9
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Prepares the form before the caller fills Combo2 and LV_List2 and shows it.
	''' </summary>
	Public Sub FLoad()
	End Sub

End Class
