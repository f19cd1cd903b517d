Imports System.Data.OleDb
''' <summary>
''' Picks the player (or team) whose card is entered, changed (MFlag 2) or deleted (MFlag 3) in
''' ErzeugeFScore's loop. Cancel sets MFlag -1, which ends the loop. On OK the chosen player goes
''' to GVX.dat (SpielerDatei), Grid1 keeps the chosen row (team: one row per member) and FScore's
''' head, course and handicap strokes are filled the way ModScore.Dream does; for MFlag 2 and 3
''' the stored card is loaded. Grid1 columns: 0 name, 1 club, 2 player no. (team member),
''' 3 playing handicap, 4 no. of the card (player or team), 5 Stamm, 6 Geschlecht, 7 PNr,
''' 8 NettoKlasse, 9 AlterKlasse. FScore and FResults read Grid1 and Check_AK while they are open,
''' so the form is only hidden.
''' </summary>
Partial Class FSucheingabe
	Inherits System.Windows.Forms.Form

	Dim Tage As DatumTyp
	' One entry per participant (or team): NR, Name, Club, Stamm, Geschlecht, XAlter, Pro,
	' Jahrgang, team member numbers (Short(), Nothing for a player).
	Dim Liste As New List(Of Object())
	' Game type (Z/S/P) and playing handicap of the chosen entry, for FResults.
	Public SpArt As String = ""
	Public Spielvorgabe As Single

	Private Sub FSucheingabe_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		' Loaded on every show: the cards and MFlag change between shows.
		If Me.Visible Then
			LadeListe()
			Text1.Focus()
		End If
	End Sub

	''' <summary>
	''' Called by FScore after a card was saved: clears the choice for the next card.
	''' </summary>
	Public Sub LoeschEintrag()
		Grid1.RowCount = 0
		Check_AK.Checked = False
		Text1.Text = ""
	End Sub

	Private Function Team() As Boolean
		' Game types 0, 1, 2, 6 and 8 enter one card per player (FScore.Command1_Click).
		Select Case Tage.Turnierart
			Case 0, 1, 2, 6, 8
				Team = False
			Case Else
				Team = True
		End Select
	End Function

	''' <summary>
	''' Participants of the day that fit MFlag: without a card for a new one, with a card for
	''' changing or deleting.
	''' </summary>
	Sub LadeListe()
		Dim Karten As New List(Of Short)
		Dim R As Rangtyp
		Dim T As TeamNeutyp
		Dim i, n As Integer
		Dim Reader As OleDbDataReader
		Dim Nr As Short

		Grid1.RowCount = 0
		Check_AK.Checked = False
		Text1.Text = ""
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)
		Me.Text = "[ " & TurnierName() & " ] " & IIf(Team(), res("2106"), res("2105"))
		LabelSuche.Text = res("2107")
		Check_AK.Text = res("2108")
		CommandOK.Text = res("158")
		CommandAbbrechen.Text = res("1")

		ReDim R.TeamNr(3)
		ReDim R.TeamHandi(3)
		ReDim R.Brutto(17)
		ReDim R.Netto(17)
		If Exists("Spiel.dat") Then
			n = FreeFile()
			FileOpen(n, "Spiel.dat", OpenMode.Random, , , Len(R))
			For i = 1 To LOF(n) / Len(R)
				FileGet(n, R, i)
				' A deleted card keeps its slot with NR 0.
				If R.NR <> 0 Then Karten.Add(R.NR)
			Next
			FileClose(n)
		End If

		Liste.Clear()
		If Team() Then
			If Exists("TeamFile.dat") Then
				T.Initialize()
				n = FreeFile()
				FileOpen(n, "TeamFile.dat", OpenMode.Random, , , Len(T))
				For i = 1 To LOF(n) / Len(T)
					FileGet(n, T, i)
					If T.TeamNr <> 0 Then
						Liste.Add(New Object() {T.TeamNr, TeamName_TeamNr(T.TeamNr, ", "), "", 0.0!, 2S, 0S, False, 0, T.SpNr.Clone})
					End If
				Next
				FileClose(n)
			End If
		Else
			commandC.CommandText = "Select * from Namelist where FileNr = ? and TurnierNr = ? order by Name"
			commandC.Parameters.Clear()
			commandC.Parameters.AddWithValue("@FileNr", CInt(Val(File)))
			commandC.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
			Reader = commandC.ExecuteReader
			Do While Reader.Read
				Liste.Add(New Object() {CShort(Reader.Item("NR")), RTrim(Reader.Item("Name").ToString), RTrim(Reader.Item("Club").ToString), CSng(Reader.Item("Stamm")), CShort(Reader.Item("Geschlecht")), CShort(Val(Reader.Item("XAlter").ToString)), CBool(Reader.Item("Pro")), CInt(Val(Reader.Item("Jahrgang").ToString)), Nothing})
			Loop
			Reader.Close()
			commandC.Parameters.Clear()
		End If

		' MFlag 1 offers those without a card, 2 and 3 those with one.
		For i = Liste.Count - 1 To 0 Step -1
			Nr = Liste(i)(0)
			If Karten.Contains(Nr) = (MFlag = 1) Then Liste.RemoveAt(i)
		Next
		ZeigeListe()
	End Sub

	Sub ZeigeListe()
		Dim Such As String = LCase(Trim(Text1.Text))
		GridAuswahl.RowCount = 0
		GridAuswahl.Columns(0).HeaderText = res("1132")
		GridAuswahl.Columns(1).HeaderText = res("386")
		GridAuswahl.Columns(2).HeaderText = "Club"
		GridAuswahl.Columns(3).HeaderText = "Hcp"
		For Each E As Object() In Liste
			If Such = "" OrElse InStr(LCase(E(1)), Such) > 0 OrElse CStr(E(0)) = Such Then
				GridAuswahl.Rows.Add(New Object() {E(0), E(1), E(2), IIf(E(8) Is Nothing, SHandi(E(3), True, True), "")})
			End If
		Next
		If GridAuswahl.RowCount > 0 Then GridAuswahl.Rows(0).Selected = True
	End Sub

	Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
		ZeigeListe()
	End Sub

	Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		Dim i As Integer
		If GridAuswahl.RowCount = 0 Then Exit Sub
		If GridAuswahl.SelectedRows.Count > 0 Then i = GridAuswahl.SelectedRows(0).Index
		If e.KeyCode = Keys.Down And i < GridAuswahl.RowCount - 1 Then
			GridAuswahl.Rows(i + 1).Selected = True
			e.Handled = True
		ElseIf e.KeyCode = Keys.Up And i > 0 Then
			GridAuswahl.Rows(i - 1).Selected = True
			e.Handled = True
		End If
	End Sub

	Private Sub GridAuswahl_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridAuswahl.CellDoubleClick
		If e.RowIndex >= 0 Then CommandOK.PerformClick()
	End Sub

	Private Sub CommandAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandAbbrechen.Click
		MFlag = -1
		Grid1.RowCount = 0
	End Sub

	Private Sub FSucheingabe_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Closed without OK (window button, Esc): end the entry loop.
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then MFlag = -1
	End Sub

	Private Sub CommandOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOK.Click
		Dim Nr As Short
		Dim Eintrag As Object() = Nothing
		If GridAuswahl.SelectedRows.Count = 0 Then Exit Sub
		Nr = CShort(GridAuswahl.SelectedRows(0).Cells(0).Value)
		For Each X As Object() In Liste
			If X(0) = Nr Then Eintrag = X
		Next
		If Eintrag Is Nothing Then Exit Sub
		If Not Wähle(Eintrag) Then Exit Sub
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	''' <summary>
	''' Fills Grid1, GVX.dat and FScore for the chosen entry. False when no playing handicap can
	''' be worked out for it.
	''' </summary>
	Function Wähle(ByVal E As Object()) As Boolean
		Dim Sp As SpielerTyp
		Dim Erfolg As Boolean
		Dim ZahlT, i As Short
		Dim SpNr(3) As Short
		Dim Stamm(3), THcp(3) As Single
		Dim Geschlecht(3), Alter(3) As Short
		Dim Name(3), Club(3) As String
		Dim SpA As String = ""
		Dim PNr, NK, AK As Short
		Dim V As Single

		Grid1.RowCount = 0
		If E(8) Is Nothing Then
			ZahlT = 1
			SpNr(0) = E(0) : Name(0) = E(1) : Club(0) = E(2) : Stamm(0) = E(3) : Geschlecht(0) = E(4) : Alter(0) = E(5)
			Sp.Name = E(1)
			Sp.NR = E(0)
			Sp.Geschlecht = E(4)
			Sp.Stamm = E(3)
			Sp.Pro = E(6)
			Sp.Alter = E(5)
			Sp.Jahrgang = E(7)
			Sp.Club = E(2)
			Sp.TurnierNr = TurnAktuellNr
		Else
			For i = 0 To UBound(E(8))
				If E(8)(i) <> 0 And ZahlT < 4 Then
					SpNr(ZahlT) = E(8)(i)
					Club(ZahlT) = ""
					Name(ZahlT) = RTrim(NameVonNr(SpNr(ZahlT), Club(ZahlT), Stamm(ZahlT), Geschlecht(ZahlT), False, Alter(ZahlT), True))
					ZahlT = ZahlT + 1
				End If
			Next
			If ZahlT = 0 Then Return False
		End If

		V = TeamHcp2001(Erfolg, ZahlT, SpNr, Stamm, THcp, 0, Geschlecht, Alter, SpA, PNr, NK, AK, False, False, False)
		If Not Erfolg Then
			MsgBox(res("315") & " " & E(1) & res("2109"), MsgBoxStyle.Exclamation, res(115))
			Return False
		End If
		If RTrim(SpA) = "" Then SpA = "S"

		For i = 0 To ZahlT - 1
			Grid1.Rows.Add(New Object() {Name(i), Club(i), SpNr(i), IIf(ZahlT = 1, V, THcp(i)).ToString, E(0), Stamm(i).ToString, Geschlecht(i), PNr, NK, IIf(ZahlT = 1, AK, 0S)})
		Next
		If E(8) Is Nothing Then SpielerDatei(1, Sp)
		SpArt = SpA
		Spielvorgabe = V

		' A results-only day has no hole card (FResults).
		If Tage.Resultonly Then
			Dim R As Rangtyp
			If (MFlag = 2 Or MFlag = 3) AndAlso LeseKarte(E(0), R) Then Check_AK.Checked = (R.AK = 1)
		Else
			FülleFScore(E, V, SpA, PNr)
		End If
		Return True
	End Function

	''' <summary>
	''' FScore's head, course, par, stroke index and handicap strokes, as ModScore.Dream fills them;
	''' for MFlag 2 and 3 also the stored card.
	''' </summary>
	Sub FülleFScore(ByVal E As Object(), ByVal V As Single, ByVal SpA As String, ByVal PNr As Short)
		Dim PlZu As PlatzZuordnungsTyp
		Dim R As Rangtyp
		Dim Hand(17) As Short
		Dim Ind, GPar As Short

		HolePlatzDat(PNr, PlZu)
		With FScore.Image1
			.Visible = PlZu.Farbe > 0
			If PlZu.Farbe > 0 Then .BackgroundImage = FStart.IL_Tees.Images.Item(PlZu.Farbe - 1)
		End With
		FScore.label5(5).Text = Art(SpA)
		FScore.label5(6).Tag = SpA
		FScore.label5(7).Tag = CStr(PNr)
		FScore.label5(9).Tag = Tage.Datum
		FScore.label5(7).Text = Fuelle(ExUnd(PlZu.Name))
		FScore.label5(0).Text = MaxLabel(FScore, FScore.label5(0).Font, 325, Fuelle(ExUnd(TurnierName())))
		FScore.label5(8).Text = "Tee " & AbschlagSex(PlZu.AbschlagGeschlecht) & ":"
		FScore._Label6_0.Text = PlatzNameNeun(1, PlZu.Platzfolge)
		FScore._Label6_1.Text = PlatzNameNeun(2, PlZu.Platzfolge)
		For Ind = 0 To IIf(Tage._9Lochturnier, 8, 17)
			FScore.Par(Ind).Text = PlZu.Par(Ind).ToString
			GPar = GPar + PlZu.Par(Ind)
			If Ind = 8 Then FScore.Par1.Text = LTrim(GPar)
			FScore.Vor(Ind).Text = PlZu.Vor(Ind).ToString
			FScore.label2(Ind).Text = PlZu.NR(Ind).ToString
		Next
		FScore.Label4.Text = FScore.Par1.Text
		FScore.Par2.Text = (GPar - Val(FScore.Par1.Text)).ToString
		If E(8) Is Nothing Then
			FScore.label5(1).Text = MaxLabel(FScore, FScore.label5(1).Font, 325, res(92) & ": " & ExUnd(E(1)))
		Else
			FScore.label5(1).Text = MaxLabel(FScore, FScore.label5(1).Font, 325, "Team: " & ExUnd(Trim(E(1))))
		End If
		FScore.Hcp.Tag = CStr(V)
		FScore.label5(4).Text = res(445) & " " & SHandi(V, True, False)
		Handicap(CShort(V), PlZu.Vor, Hand)
		For Ind = 0 To IIf(Tage._9Lochturnier, 8, 17)
			FScore.Strich(Ind).Text = TStrich(CShort(Hand(Ind) + 1))
		Next

		If MFlag = 2 Or MFlag = 3 Then
			If LeseKarte(E(0), R) Then
				Check_AK.Checked = (R.AK = 1)
				For Ind = 0 To IIf(Tage._9Lochturnier, 8, 17)
					FScore.Score(Ind).Text = SchreibScore(R.Brutto(Ind), True)
					FScore.Rechne(Ind, CShort(Val(FScore.Par(Ind).Text)), Hand(Ind), False)
				Next
				FScore.NR_Value(R.Status = 1)
				FScore.DQ_Value(R.Status = 2)
				FScore.NA_Value(R.Status = 3)
			End If
		End If
		BerechneSummen(E(0))
		FScore.Versetze_Handi(SpA)
	End Sub

	''' <summary>
	''' The stored card (Spiel.dat) of player or team Nr.
	''' </summary>
	Public Function LeseKarte(ByVal Nr As Short, ByRef R As Rangtyp) As Boolean
		Dim n, i As Integer
		ReDim R.TeamNr(3)
		ReDim R.TeamHandi(3)
		ReDim R.Brutto(17)
		ReDim R.Netto(17)
		If Not Exists("Spiel.dat") Then Return False
		n = FreeFile()
		FileOpen(n, "Spiel.dat", OpenMode.Random, , , Len(R))
		For i = 1 To LOF(n) / Len(R)
			FileGet(n, R, i)
			If R.NR = Nr Then
				LeseKarte = True
				Exit For
			End If
		Next
		FileClose(n)
	End Function
End Class
