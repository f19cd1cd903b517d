''' <summary>
''' Entry of a result without hole scores, for a results-only day (Datum.Resultonly). Shown by
''' ErzeugeFScore instead of FScore after FSucheingabe; it reads FSucheingabe.Grid1 and Check_AK
''' as FScore does and writes the round to Spiel.dat the same way: MFlag 1 appends, 2 updates,
''' 3 deletes (NR 0). Per-hole values (Brutto/Netto per hole, Stableford from holes, CR result)
''' stay 0, as there are no hole scores.
''' </summary>
Partial Class FResults
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Filled from record 1 of Datum.dat when the form is shown; Command1_Click reads TurnierNr,
	''' Turnierart, vw and Mannschaft from it, so saving relies on the form having been shown first.
	''' </summary>
	Dim Datum As DatumTyp

	Private Sub FResults_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		Dim R As Rangtyp
		Dim Nr As Short
		If Not Me.Visible Then Exit Sub
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
		FileGet(1, Datum, 1)
		FileClose(1)
		Me.Text = "[ " & TurnierName() & " ] " & res("2084")
		LabelBrutto.Text = res("2085")
		LabelNetto.Text = res("2086")
		LabelPktBrutto.Text = res("2087")
		LabelPktNetto.Text = res("2088")
		Command4.Text = res("2")
		' Column 4 of the first search row gives the number that names the team when the grid has
		' more than one row, and the number LeseKarte looks up.
		Nr = Val(FSucheingabe.Grid1.Rows(0).Cells(4).Value)
		Label1.Text = FSucheingabe.Grid1.Rows(0).Cells(0).Value
		If FSucheingabe.Grid1.RowCount > 1 Then Label1.Text = "Team: " & TeamName_TeamNr(Nr, ", ")
		Label2.Text = Art(FSucheingabe.SpArt) & "   " & res(445) & " " & SHandi(FSucheingabe.Spielvorgabe, True, False)
		TBrutto.Text = ""
		TNetto.Text = ""
		TPktBrutto.Text = ""
		TPktNetto.Text = ""
		OptionNormal.Checked = True
		If (MFlag = 2 Or MFlag = 3) AndAlso FSucheingabe.LeseKarte(Nr, R) Then
			' A stored zero shows as an empty field, so a card with GesBrutto 0 leaves TBrutto
			' blank.
			TBrutto.Text = IIf(R.GesBrutto = 0, "", CStr(R.GesBrutto))
			TNetto.Text = IIf(R.GesNettostamm = 0, "", CStr(R.GesNettostamm))
			TPktBrutto.Text = IIf(R.GesPktBrutto = 0, "", CStr(R.GesPktBrutto))
			TPktNetto.Text = IIf(R.GesPktNetto = 0, "", CStr(R.GesPktNetto))
			' Status 0 keeps the OptionNormal choice made above.
			Select Case R.Status
				Case 1 : OptionNR.Checked = True
				Case 2 : OptionDQ.Checked = True
				Case 3 : OptionNA.Checked = True
			End Select
		End If
		' Mode 3 shows the card read-only and deletes it.
		TBrutto.ReadOnly = (MFlag = 3)
		TNetto.ReadOnly = (MFlag = 3)
		TPktBrutto.ReadOnly = (MFlag = 3)
		TPktNetto.ReadOnly = (MFlag = 3)
		FrameStatus.Enabled = (MFlag <> 3)
		Command1.Text = IIf(MFlag = 3, res(264), res(108))
		TBrutto.Focus()
	End Sub

	Private Sub TBrutto_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBrutto.Leave
		' Net strokes are gross less the playing handicap, unless given.
		If MFlag <> 3 And Trim(TNetto.Text) = "" And Val(TBrutto.Text) > 0 Then
			' For example, gross 85 with a playing handicap of 18 gives net 67.
			TNetto.Text = CStr(Val(TBrutto.Text) - CInt(FSucheingabe.Spielvorgabe))
		End If
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim R As Rangtyp
		Dim Sp As SpielerTyp
		Dim Platz As PlatzZuordnungsTyp
		Dim Nr As Short
		Dim i, Satz, n As Integer
		Dim Grid As DataGridView = FSucheingabe.Grid1

		If MFlag <> 3 And OptionNormal.Checked Then
			' A normal card needs gross strokes or a point total above zero; NR, DQ and NA pass
			' even with every field empty.
			If Val(TBrutto.Text) <= 0 And Val(TPktNetto.Text) <= 0 And Val(TPktBrutto.Text) <= 0 Then
				TBrutto.Focus()
				Exit Sub
			End If
		End If

		Nr = Val(Grid.Rows(0).Cells(4).Value)
		' Sized for four team members and 18 holes; the per-hole values stay 0 on this form.
		ReDim R.TeamNr(3)
		ReDim R.TeamHandi(3)
		ReDim R.Brutto(17)
		ReDim R.Netto(17)
		' Changing and deleting write into the slot of the stored card.
		If MFlag = 2 Or MFlag = 3 Then
			n = FreeFile()
			FileOpen(n, "Spiel.dat", OpenMode.Random, , , Len(R))
			' Takes the first record whose NR equals Nr; if none matches, Satz stays 0.
			For i = 1 To LOF(n) / Len(R)
				FileGet(n, R, i)
				If R.NR = Nr Then
					Satz = i
					Exit For
				End If
			Next
			FileClose(n)
			' With no stored card for that number, nothing is written and the form stays open.
			If Satz = 0 Then Exit Sub
		End If

		If MFlag = 3 Then
			' The reset needs the player number, so it runs before NR is cleared; the deleted
			' round keeps its slot with NR 0.
			If Datum.vw And Datum.Turnierart = 0 Then setzeStvgzurück(R.NR, Datum.DatumUhrzeit)
			R.NR = 0
		Else
			HolePlatzDat(CShort(Val(Grid.Rows(0).Cells(7).Value)), Platz)
			If OptionNR.Checked Then
				R.Status = 1
			ElseIf OptionDQ.Checked Then
				R.Status = 2
			ElseIf OptionNA.Checked Then
				R.Status = 3
			Else
				R.Status = 0
			End If
			' NA stores no stroke totals, but the point totals are still taken from their fields.
			If R.Status = 3 Then
				R.GesBrutto = 0
				R.GesNettostamm = 0
			Else
				R.GesBrutto = Val(TBrutto.Text)
				R.GesNettostamm = KiP(TNetto.Text, False)
			End If
			R.GesPktBrutto = Val(TPktBrutto.Text)
			R.GesPktNetto = Val(TPktNetto.Text)
			' Without hole scores, the weighted net points equal the net points as entered.
			R.GewNettoPkt = R.GesPktNetto
			R.AK = IIf(FSucheingabe.Check_AK.Checked, 1, 0)
			R.NettoKlasse = Val(Grid.Rows(0).Cells(8).Value)
			R.AlterKlasse = Val(Grid.Rows(0).Cells(9).Value)
			R.TurnierNr = Datum.TurnierNr
			R.SpArt = FSucheingabe.SpArt
			R.PNr = Val(Grid.Rows(0).Cells(7).Value)
			R.Farbe = Platz.Farbe
			Select Case Datum.Turnierart
				Case 0, 1, 2, 6, 8
					SpielerDatei(0, Sp)
					R.NR = Sp.NR
					R.Pro = Sp.Pro
					R.Geschlecht = Sp.Geschlecht
					R.TeamHandi(0) = KiP(Grid.Rows(0).Cells(3).Value, False)
					R.Stamm = KiP(Grid.Rows(0).Cells(5).Value, False)
					R.TeamNr(0) = R.NR
				Case Else
					' Other types store the team under Nr, with one TeamHandi and one TeamNr per
					' search row.
					R.NR = Nr
					For i = 0 To Grid.RowCount - 1
						R.TeamHandi(i) = KiP(Grid.Rows(i).Cells(3).Value, False)
						R.TeamNr(i) = Grid.Rows(i).Cells(2).Value
					Next
					' The playing handicap is formatted to one decimal first, so 12.34 becomes
					' 12.3.
					R.Stamm = KiP(String.Format("{0:0.0}", FSucheingabe.Spielvorgabe), False)
					R.Geschlecht = 2
					R.AlterKlasse = 0
			End Select
			' The team number is set only when a round is added; a change keeps the one read from
			' the file.
			If MFlag = 1 And Datum.Mannschaft = True Then R.MannNr = MannschaftNr(R.NR)
		End If

		n = FreeFile()
		FileOpen(n, "Spiel.dat", OpenMode.Random, , , Len(R))
		' Appending goes after the last record: with 12 records in Spiel.dat, the round becomes
		' record 13.
		If MFlag = 1 Then Satz = LOF(n) / Len(R) + 1
		FilePut(n, R, Satz)
		FileClose(n)

		DatenChange = True
		Me.Close()
		Call FSucheingabe.LoeschEintrag()
	End Sub
End Class
