Partial Class FTeilnehmerLösch
	Inherits System.Windows.Forms.Form

	' Multi-select deletion list. The caller fills List2 and sets Tag to the list's kind
	' ("Platz") before showing; the form leaves List2 as it is. Tag "" on leaving means
	' cancelled, any other value means: delete the entries selected in List2.

	Private Sub FTeilnehmerLösch_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2116")
		Label1.Text = res("2117")
		Command1.Text = res("1038")
		Command2.Text = res("1")
		Command1.Enabled = List2.SelectedIndices.Count > 0
	End Sub

	Private Sub List2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List2.SelectedIndexChanged
		Command1.Enabled = List2.SelectedIndices.Count > 0
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		If List2.SelectedIndices.Count = 0 Then Exit Sub
		If CStr(Me.Tag) = "" Then Me.Tag = "OK"
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Me.Tag = ""
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub FTeilnehmerLösch_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then Me.Tag = ""
	End Sub

End Class
