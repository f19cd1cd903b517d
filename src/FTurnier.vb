''' <summary>
''' One-line name entry. MFlag tells what is named: 101 a new label layout (FLabel), 104 a new
''' team, 105 the team selected in FMannschaft.ComboBox1 is renamed. Tag holds the name entered,
''' "" when cancelled; it is reset on every show, because one caller never disposes the form.
''' </summary>
Partial Class FTurnier
	Inherits System.Windows.Forms.Form

	Private Sub FTurnier_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		Dim F As System.Windows.Forms.Form
		If Not Me.Visible Then Exit Sub
		Me.Text = res("386")
		CommandOK.Text = res("158")
		CommandAbbrechen.Text = res("1")
		Me.Tag = ""
		Text1.Text = ""
		' Team names are stored in 30 characters (MannschaftTyp.Mannschaftsname).
		Text1.MaxLength = IIf(MFlag = 104 Or MFlag = 105, 30, 0)
		Select Case MFlag
			Case 101
				Label1.Text = res("2118")
			Case 104
				Label1.Text = res("2119")
			Case 105
				Label1.Text = res("2120")
				F = System.Windows.Forms.Application.OpenForms("FMannschaft")
				If Not F Is Nothing Then Text1.Text = RTrim(CType(F, FMannschaft).ComboBox1.Text)
			Case Else
				Label1.Text = res("386") & ":"
		End Select
		Text1.SelectAll()
		Text1.Focus()
	End Sub

	Private Sub CommandOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOK.Click
		Me.Tag = Trim(Text1.Text)
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub CommandAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandAbbrechen.Click
		Me.Tag = ""
	End Sub
End Class
