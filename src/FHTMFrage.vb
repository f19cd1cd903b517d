''' <summary>
''' Asks how a list is output (FragNach): printer or HTML, colour, copies, first line, and how the
''' last page ends. FragNach sets Tag "1" before showing; OK sets Tag "OK". The form is only
''' hidden after the dialog, so FragNach and the print routines read its controls afterwards.
''' </summary>
Partial Class FHTMFrage
	Inherits System.Windows.Forms.Form

	Private Sub FHTMFrage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = res("2070")
		FrameAusgabe.Text = res("2070")
		Option1.Text = res("2071")
		FrameFarbe.Text = res("2072")
		OptionF.Text = res("1049")
		OptionSW.Text = res("2073")
		LabelExemplare.Text = res("2074")
		CheckZeile1.Text = res("2075")
		Frame1.Text = res("2076")
		OptionGanzeSeite.Text = res("2077")
		OptionLetzterSpieler.Text = res("2078")
		CommandOK.Text = res("158")
		CommandAbbrechen.Text = res("1")
	End Sub

	Private Sub CommandOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOK.Click
		Me.Tag = "OK"
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged
		' Colour only matters for printed output.
		FrameFarbe.Enabled = Not Option2.Checked
	End Sub
End Class
