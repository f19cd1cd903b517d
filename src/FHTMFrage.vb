''' <summary>
''' Asks how a list is output (FragNach): printer or HTML, colour, copies, first line, and how the
''' last page ends. FragNach sets Tag "1" before showing; OK sets Tag "OK". The form is only
''' hidden after the dialog, so FragNach and the print routines read its controls afterwards.
''' </summary>
Partial Class FHTMFrage
	Inherits System.Windows.Forms.Form

	Private Sub CommandOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOK.Click
		Me.Tag = "OK"
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged
		' Colour only matters for printed output.
		FrameFarbe.Enabled = Not Option2.Checked
	End Sub
End Class
