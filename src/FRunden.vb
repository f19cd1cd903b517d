Partial Class FRunden
	Inherits System.Windows.Forms.Form

	' Options of the season ranking. FJahreswertung reads these controls for its whole life, so
	' this form only hides itself (FJahreswertung_Load hides it) and is never closed here.
	' Sets AuswahlTurniere (number of chosen days, 0 = all), MFlag (best rounds counted,
	' 0 = all), SpinRundenMin.Tag (minimum rounds) and the globals of the counted days, then
	' closes with OK, and FStart opens FJahreswertung.

	Private Sub FRunden_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("624")
		Option1.Text = res("2089")
		Option2.Text = res("2090")
		Option3.Text = res("2091")
		Option4.Text = res("2092")
		Check1.Text = res("591")
		Label1.Text = res("2093")
		Label2.Text = res("1136") & ":"
		Frame3.Text = res("51")
		Frame4.Text = res("51") & " Eclectic"
		RBStechenOhne.Text = res("1044")
		RB_StechSchwLei.Text = res("2094")
		RB_StechLetzte.Text = res("2095")
		RBStechenSchwer.Text = res("2096")
		Command1.Text = res("158")
		Command2.Text = res("1")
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
			.Columns(0).HeaderText = res("66")
			.Columns(1).HeaderText = res("64")
			.Columns(2).HeaderText = "9 " & res("548")
			.Columns(3).HeaderText = res("2097")
			.Columns(4).HeaderText = res("1132")
			.Columns(1).Width = 160
		End With
		If Not Exists("Datum." & File) Then Exit Sub
		Nr = FreeFile()
		FileOpen(Nr, "Datum." & File, OpenMode.Random, , , Len(Tage))
		For T = 1 To LOF(Nr) / Len(Tage)
			FileGet(Nr, Tage, T)
			If Tage.Datum <> "00.00.00" Then
				GridTurnier.Rows.Add(New Object() {SchreibDat(Tage.Datum), RTrim(Tage.Turnier), IIf(Tage._9Lochturnier, "x", ""), IIf(Tage.Gespielt, "x", ""), Tage.TurnierNr})
			End If
		Next T
		FileClose(Nr)
		GridTurnier.ClearSelection()
	End Sub

	Private Sub Option2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged
		GridTurnier.Enabled = Option2.Checked
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim T, Nr, Kopie, Satz As Integer
		Dim Tage As DatumTyp
		Dim Erster As Boolean = True
		If Option2.Checked Then
			If GridTurnier.SelectedRows.Count = 0 Then Exit Sub
			AuswahlTurniere = GridTurnier.SelectedRows.Count
		Else
			AuswahlTurniere = 0
		End If
		MFlag = Getippt(SpinRunden)
		SpinRundenMin.Tag = Getippt(SpinRundenMin)
		' Over the counted days (with Option2 the chosen ones, copied to KopyDat, which
		' FJahreswertung reads instead of the Datum file): Eclectic over 9 holes when the first is a
		' 9-hole day; a team ranking (TageMannschaft) only when all are team days, else the team days
		' count singly under the type of the first other day (TurnierartM).
		Eclectic9Loch = False
		TageMannschaft = True
		TurnierartM = 0
		Tod("KopyDat." & File)
		Nr = FreeFile()
		FileOpen(Nr, "Datum." & File, OpenMode.Random, , , Len(Tage))
		If Option2.Checked Then
			Kopie = FreeFile()
			FileOpen(Kopie, "KopyDat." & File, OpenMode.Random, , , Len(Tage))
		End If
		For T = 1 To LOF(Nr) / Len(Tage)
			FileGet(Nr, Tage, T)
			If Tage.Datum = "00.00.00" Then Continue For
			If Option2.Checked Then
				If Not TagGewaehlt(Tage.TurnierNr) Then Continue For
				Satz += 1
				FilePut(Kopie, Tage, Satz)
			End If
			If Erster Then
				Eclectic9Loch = Tage._9Lochturnier
				TurnierartM = Tage.Turnierart
				' The play type the best rounds are sorted by (Kopiere): rank points ("W") for the
				' qualification, strokes or points for the Eclectic, else the day's play type of the
				' ranking FJahreswertung opens: individual (SpArtE_) on single days, else team (SpArt_).
				If Check1.Checked Then
					TournamentWertArt = "W"
				ElseIf CheckEclectic.Checked Then
					TournamentWertArt = IIf(Option3.Checked, "Z", "S")
				Else
					TournamentWertArt = IIf(Tage.Turnierart = 0, Tage.SpArtE_0, Tage.SpArt_0)
				End If
			End If
			If Not Tage.Mannschaft And TageMannschaft Then TurnierartM = Tage.Turnierart
			TageMannschaft = TageMannschaft And Tage.Mannschaft
			Erster = False
		Next T
		FileClose(Nr)
		If Option2.Checked Then FileClose(Kopie)
		' FStart opens FJahreswertung; this form stays (hidden) for it to read.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	' The number of a spin box as shown, also when typed: after the first edit of its text Mono
	' leaves Value at the old number.
	Private Function Getippt(ByVal Spin As NumericUpDown) As Short
		Return CShort(Math.Max(Spin.Minimum, Math.Min(Spin.Maximum, CDec(Val(Spin.Text)))))
	End Function

	Private Function TagGewaehlt(ByVal TurnierNr As Short) As Boolean
		Dim T As Integer
		For T = 0 To GridTurnier.RowCount - 1
			If GridTurnier.Rows(T).Selected And CShort(GridTurnier.Rows(T).Cells(4).Value) = TurnierNr Then Return True
		Next T
	End Function

	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub

End Class
