Partial Class FAllePlätze
	Inherits System.Windows.Forms.Form

	' Course chooser: Tag holds the chosen course name (PlatzDat.Name) once the dialog is left,
	' "" when it was cancelled.

	Private Sub FAllePlätze_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		' VisibleChanged also fires when the form is hidden, so the list is rebuilt and Tag is
		' reset only when the dialog is shown.
		If Not Me.Visible Then Exit Sub
		Me.Text = res("260")
		Command1.Text = res("158")
		Command2.Text = res("1")
		Me.Tag = ""
		List1.Items.Clear()
		command.CommandText = "Select Name from Platzdat order by Name"
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			' The trimmed name is what Command1 later copies into Tag.
			List1.Items.Add(RTrim(CStr(dataReader.Item("Name"))))
		Loop
		dataReader.Close()
		If List1.Items.Count > 0 Then List1.SelectedIndex = 0
		' With no courses in the table OK stays disabled, so Tag can only be set from a listed
		' name.
		Command1.Enabled = List1.Items.Count > 0
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		If List1.SelectedIndex < 0 Then Exit Sub
		Me.Tag = List1.SelectedItem.ToString
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub List1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.DoubleClick
		' A double-click goes through Command1, so the same selection check applies.
		Command1.PerformClick()
	End Sub

	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Me.Tag = ""
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub FAllePlätze_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Closing by the window's close box leaves Tag empty; only OK keeps the chosen name.
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then Me.Tag = ""
	End Sub

End Class
