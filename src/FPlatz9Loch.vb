Partial Class FPlatz9Loch
	Inherits System.Windows.Forms.Form

	' New 9-hole course: either empty (Option9) or nine holes taken from a stored 18/27-hole
	' course (Option18, List1, RB1-RB3). TextBox1 is the new course's name. Tag "OK" on accept.
	' RB1-RB3 carry the texts of fplatzNeu's Combo4 items (Hole9Loch compares them).

	Private Sub FPlatz9Loch_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2080")
		Option9.Text = res("2081")
		Option18.Text = res("2082")
		Label1.Text = res("209") & ":"
		Label2.Text = res("253")
		Command1.Text = res("158")
		Command2.Text = res("1")
		Me.Tag = ""
		List1.Items.Clear()
		' Only courses of 18 (Bahnen 2) or 27 holes (Bahnen 3) can give nine holes.
		command.CommandText = "Select Name from Platzdat where Bahnen > ? order by Name"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@Bahnen", 1)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			List1.Items.Add(RTrim(CStr(dataReader.Item("Name"))))
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		Option18.Enabled = List1.Items.Count > 0
		If List1.Items.Count > 0 Then List1.SelectedIndex = 0
		Option9.Checked = True
		SetzeAuswahl()
	End Sub

	Private Sub Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option9.CheckedChanged, Option18.CheckedChanged
		SetzeAuswahl()
	End Sub

	Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
		SetzeAuswahl()
	End Sub

	''' <summary>
	''' Names the nines of the chosen course the way fplatzNeu names them: loops A-C for a
	''' 27-hole course, first/second nine for an 18-hole course (no third one there).
	''' </summary>
	Private Sub SetzeAuswahl()
		Dim Platz As PlatzTyp
		Dim Bahnen As Short = 2
		List1.Enabled = Option18.Checked
		Frame2.Enabled = Option18.Checked
		TextBox1.Enabled = Option18.Checked
		If Option18.Checked And List1.SelectedIndex >= 0 Then
			HolePlatz(List1.SelectedItem.ToString, Platz, False)
			Bahnen = Platz.Bahnen
			If TextBox1.Text = "" Then TextBox1.Text = Microsoft.VisualBasic.Left(RTrim(Platz.Name) & " (9)", 40)
		End If
		If Bahnen = 3 Then
			RB1.Text = res("209") & " A"
			RB2.Text = res("209") & " B"
			RB3.Text = res("209") & " C"
		Else
			RB1.Text = "1. " & res("215")
			RB2.Text = "2. " & res("215")
			RB3.Text = "3. " & res("215")
		End If
		RB3.Enabled = Bahnen = 3
		If Not RB3.Enabled And RB3.Checked Then RB1.Checked = True
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		If Option18.Checked And List1.SelectedIndex < 0 Then Exit Sub
		If Option18.Checked And Trim(TextBox1.Text) = "" Then
			TextBox1.Focus()
			Exit Sub
		End If
		Me.Tag = "OK"
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Me.Tag = ""
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub FPlatz9Loch_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then Me.Tag = ""
	End Sub

End Class
