Partial Class FRunden
	Inherits System.Windows.Forms.Form

	' Options of the season ranking. FJahreswertung reads these controls for its whole life, so
	' this form only hides itself (FJahreswertung_Load hides it) and is never closed here.
	' Sets AuswahlTurniere (number of chosen days, 0 = all), MFlag (best rounds counted,
	' 0 = all) and SpinRundenMin.Tag (minimum rounds), then opens FJahreswertung.

	Private Sub FRunden_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Stech0.Text = res("618")
		Stech1.Text = res("620")
		Stech2.Text = res("621")
		LadeTurniere()
	End Sub

	''' <summary>
	''' Lists the dated days of the file (Datum file); column 4 holds the TurnierNr that
	''' FJahreswertung reads for the chosen rows.
	''' </summary>
	Private Sub LadeTurniere()
		Dim T As Integer
		Dim Nr As Short
		Dim Tage As DatumTyp
		With GridTurnier
			.Rows.Clear()
			.ColumnCount = 5
			.Columns(0).HeaderText = "Datum"
			.Columns(1).HeaderText = "Turnier"
			.Columns(2).HeaderText = "9 Loch"
			.Columns(3).HeaderText = "Gespielt"
			.Columns(4).HeaderText = "Nr"
			.Columns(1).Width = 160
		End With
		If Not Exists("Datum." & File) Then Exit Sub
		Nr = FreeFile()
		FileOpen(Nr, "Datum." & File, OpenMode.Random, , , Len(Tage))
		For T = 1 To LOF(Nr) / Len(Tage)
			FileGet(Nr, Tage, T)
			If Tage.Datum <> "00.00.00" Then
				GridTurnier.Rows.Add(New Object() {Tage.Datum, RTrim(Tage.Turnier), IIf(Tage._9Lochturnier, "x", ""), IIf(Tage.Gespielt, "x", ""), Tage.TurnierNr})
			End If
		Next T
		FileClose(Nr)
		GridTurnier.ClearSelection()
	End Sub

	Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged
		GridTurnier.Enabled = Option2.Checked
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim T As Integer
		If Option2.Checked Then
			If GridTurnier.SelectedRows.Count = 0 Then Exit Sub
			AuswahlTurniere = GridTurnier.SelectedRows.Count
		Else
			AuswahlTurniere = 0
		End If
		MFlag = CShort(SpinRunden.Value)
		SpinRundenMin.Tag = CShort(SpinRundenMin.Value)
		' Eclectic over 9 holes when the counted days are 9-hole days.
		Eclectic9Loch = False
		For T = 0 To GridTurnier.RowCount - 1
			If Option1.Checked Or GridTurnier.Rows(T).Selected Then
				Eclectic9Loch = CStr(GridTurnier.Rows(T).Cells(2).Value) = "x"
				Exit For
			End If
		Next T
		FJahreswertung.Show()
	End Sub

	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Me.Hide()
	End Sub

End Class
