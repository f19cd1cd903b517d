Partial Class FPLatzzuordnung
	Inherits System.Windows.Forms.Form

	' Course and tee assignment of the open day: one PlatzZuordnungsTyp record of PlatzOrd.dat per
	' player group (sex, age classes, net classes), as HoleSpielerdaten matches players against
	' it. Each record holds the course (table PlatzDat, read by HolePlatz), the nines played
	' (Platzfolge), the tee (Farbe 1..7, men's or women's rating) and the per-hole par, stroke
	' index, hole number and length of that layout. OK writes PlatzOrd.dat and marks the day
	' changed, so FTag's save checks it (Plausibel) and stores it through Speicher_PlatzOrd.

	Private Plätze As New List(Of PlatzZuordnungsTyp)
	Private AktPlatz As PlatzTyp
	Private Folgen As New List(Of Short())
	Private Geändert As Boolean
	Private Lädt As Boolean
	Private Geschlechter() As String

	Private Sub FPLatzzuordnung_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2050")
		Label1.Text = res("209") & ":"
		Label2.Text = res("2051") & ":"
		Label3.Text = res("2052") & ":"
		Label4.Text = res("1032")
		Label5.Text = res("145") & ":"
		Label6.Text = res("165") & ":"
		CmdNeu.Text = res("2053")
		CmdÄndern.Text = res("249")
		CmdLöschen.Text = res("2054")
		Command1.Text = res("158")
		Command2.Text = res("1")
		Geschlechter = New String() {res("171"), res("170"), res("142")}
		LadeZuordnung()
	End Sub

	Private Sub LadeZuordnung()
		Dim Satz As PlatzZuordnungsTyp
		Dim DateiNr, i As Integer
		Lädt = True
		Geändert = False
		ComboGeschlecht.Items.Clear()
		ComboGeschlecht.Items.AddRange(Geschlechter)
		ComboGeschlecht.SelectedIndex = 2
		ComboAbschlag.Items.Clear()
		ComboAbschlag.Items.Add(res("171"))
		ComboAbschlag.Items.Add(res("170"))
		ComboAbschlag.SelectedIndex = 0
		ComboTee.Items.Clear()
		For i = 1 To 7
			ComboTee.Items.Add(Schreib_Farbe(CShort(i)))
		Next i
		ComboTee.SelectedIndex = 2
		ComboPlatz.Items.Clear()
		command.Parameters.Clear()
		command.CommandText = "Select Name from PlatzDat order by Name"
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			ComboPlatz.Items.Add(RTrim(CStr(dataReader.Item("Name"))))
		Loop
		dataReader.Close()
		Plätze.Clear()
		If Exists("PlatzOrd.dat") Then
			Satz.Initialize()
			DateiNr = FreeFile()
			FileOpen(DateiNr, "PlatzOrd.dat", OpenMode.Random, , , Len(Satz))
			For i = 1 To LOF(DateiNr) / Len(Satz)
				FileGet(DateiNr, Satz, i)
				Plätze.Add(Satz)
				Satz.Initialize()
			Next i
			FileClose(DateiNr)
		End If
		Lädt = False
		ZeigeListe()
		If ComboPlatz.Items.Count > 0 Then ComboPlatz.SelectedIndex = 0
	End Sub

	Private Sub ZeigeListe()
		Dim Tee As String
		Dim War As Boolean = Lädt
		Lädt = True
		With Grid1
			.Rows.Clear()
			.ColumnCount = 9
			.Columns(0).HeaderText = res("1132")
			.Columns(1).HeaderText = res("92")
			.Columns(2).HeaderText = res("145")
			.Columns(3).HeaderText = res("165")
			.Columns(4).HeaderText = res("209")
			.Columns(5).HeaderText = res("2051")
			.Columns(6).HeaderText = res("2052")
			.Columns(7).HeaderText = "CR / Slope"
			.Columns(8).HeaderText = "Par"
			.Columns(4).Width = 160
		End With
		For Each Satz As PlatzZuordnungsTyp In Plätze
			Tee = IIf(Satz.AbschlagGeschlecht = 0, res("171"), res("170"))
			If Satz.Farbe >= 1 And Satz.Farbe <= 7 Then Tee = Schreib_Farbe(Satz.Farbe) & " " & Tee
			Grid1.Rows.Add(New Object() {Satz.PNr, Geschlechter(IIf(Satz.Geschlecht >= 0 And Satz.Geschlecht <= 2, Satz.Geschlecht, 2)), _
				XLeerString(Trim(Satz.Altersklassen)), XLeerString(Trim(Satz.NettoKlassen)), RTrim(Satz.Name), _
				wandlePlatzfolge(Satz.Platzfolge), Tee, String.Format("{0:0.0}", Satz.CR) & " / " & Satz.Slope.ToString, Satz.PPar})
		Next
		Grid1.ClearSelection()
		Lädt = War
		CmdÄndern.Enabled = False
		CmdLöschen.Enabled = False
	End Sub

	''' <summary>
	''' Name of nine b (0..2) of the course as fplatzNeu labels it: "1. Neun" or "Platz A".
	''' </summary>
	Private Function NeunName(ByVal b As Short) As String
		Dim Namen() As String = {"1. " & res("215"), "2. " & res("215"), "3. " & res("215"), res("209") & " A", res("209") & " B", res("209") & " C"}
		Select Case AktPlatz.Bahnen
			Case 1
				If AktPlatz.BahnenName >= 0 And AktPlatz.BahnenName <= 5 Then Return Namen(AktPlatz.BahnenName)
				Return Namen(0)
			Case 3
				If AktPlatz.BahnenName = 1 Then Return Namen(b)
				Return Namen(b + 3)
			Case Else
				Return Namen(b)
		End Select
	End Function

	Private Function FolgeText(ByVal Folge() As Short) As String
		Dim i As Short
		FolgeText = ""
		For i = 0 To UBound(Folge)
			FolgeText = FolgeText & IIf(i > 0, "·", "") & NeunName(Folge(i))
		Next i
	End Function

	' The nines a course can be played in: a 9-hole course once, 18 holes front or back nine
	' first, 27 holes any two of the three nines.
	Private Sub ComboPlatz_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPlatz.SelectedIndexChanged
		If Lädt Or ComboPlatz.SelectedIndex < 0 Then Exit Sub
		HolePlatz(CStr(ComboPlatz.SelectedItem), AktPlatz)
		Folgen.Clear()
		ComboFolge.Items.Clear()
		Select Case AktPlatz.Bahnen
			Case 1
				Folgen.Add(New Short() {0})
			Case 3
				Folgen.Add(New Short() {0, 1}) : Folgen.Add(New Short() {1, 0})
				Folgen.Add(New Short() {1, 2}) : Folgen.Add(New Short() {2, 1})
				Folgen.Add(New Short() {2, 0}) : Folgen.Add(New Short() {0, 2})
			Case Else
				Folgen.Add(New Short() {0, 1}) : Folgen.Add(New Short() {1, 0})
		End Select
		For Each Folge As Short() In Folgen
			ComboFolge.Items.Add(FolgeText(Folge))
		Next
		ComboFolge.SelectedIndex = 0
	End Sub

	''' <summary>
	''' "1 2,3" becomes "1,2,3," (age classes, found by InStr of "n,") or " 1, 2, 3," (net
	''' classes, found by InStr of " n,").
	''' </summary>
	Private Function KlassenListe(ByVal Wert As String, ByVal MitLeer As Boolean) As String
		Dim Liste As String = ""
		For Each Teil As String In Split(Replace(Wert, " ", ","), ",")
			If Val(Teil) > 0 Then Liste = Liste & IIf(MitLeer, " ", "") & CInt(Val(Teil)).ToString & ","
		Next
		Return Liste
	End Function

	''' <summary>
	''' Builds the record for the chosen course, nines, tee and player group. False (with a
	''' message) when the course has no rating for that tee.
	''' </summary>
	Private Function BaueSatz(ByRef Satz As PlatzZuordnungsTyp) As Boolean
		Dim Folge() As Short
		Dim Kombi, p, h, Quelle, Ziel, Tee As Short
		If ComboPlatz.SelectedIndex < 0 Or ComboFolge.SelectedIndex < 0 Then Return False
		Folge = Folgen(ComboFolge.SelectedIndex)
		Tee = ComboTee.SelectedIndex
		' A 27-hole course rates the pairs A&B, B&C and C&A (slots 0..2): nine k plays its first
		' stroke index (Vor1), nine k+1 its second (Vor2).
		Kombi = 0
		If AktPlatz.Bahnen = 3 Then
			Kombi = IIf((Folge(0) + 1) Mod 3 = Folge(1), Folge(0), Folge(1))
		End If
		Satz.Initialize()
		Satz.TurnierNr = TurnAktuellNr
		Satz.Name = RTrim(AktPlatz.Name)
		Satz.Platzfolge = wandlePlatzfolgeRück(FolgeText(Folge))
		Satz.Farbe = Tee + 1
		Satz.AbschlagGeschlecht = ComboAbschlag.SelectedIndex
		Satz.Geschlecht = ComboGeschlecht.SelectedIndex
		Satz.Altersklassen = KlassenListe(TextAlter.Text, False)
		Satz.NettoKlassen = KlassenListe(TextNetto.Text, True)
		If Satz.AbschlagGeschlecht = 0 Then
			Satz.CR = AktPlatz.CR_m(Kombi, Tee)
			Satz.Slope = AktPlatz.Slope_m(Kombi, Tee)
		Else
			Satz.CR = AktPlatz.CR_f(Kombi, Tee)
			Satz.Slope = AktPlatz.Slope_f(Kombi, Tee)
		End If
		If Satz.CR <= 0 Or Satz.Slope <= 0 Then
			MsgBox(res("2055"), 64, res("115"))
			Return False
		End If
		Satz.PPar = 0
		For p = 0 To UBound(Folge)
			For h = 0 To 8
				Quelle = Folge(p) * 9 + h
				Ziel = p * 9 + h
				Satz.Par(Ziel) = AktPlatz.Par(Quelle)
				Satz.NR(Ziel) = AktPlatz.NR(Quelle)
				Satz.Laenge(Ziel) = AktPlatz.Laenge(Tee, Quelle)
				If AktPlatz.Bahnen = 3 And Folge(p) <> Kombi Then
					Satz.Vor(Ziel) = AktPlatz.Vor2(Quelle)
				Else
					Satz.Vor(Ziel) = AktPlatz.Vor1(Quelle)
				End If
				Satz.PPar = Satz.PPar + Satz.Par(Ziel)
			Next h
		Next p
		Return True
	End Function

	Private Sub Grid1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
		Dim Satz As PlatzZuordnungsTyp
		Dim i As Integer
		If Lädt Or Grid1.SelectedRows.Count = 0 Then Exit Sub
		Satz = Plätze(Grid1.SelectedRows(0).Index)
		i = ComboPlatz.Items.IndexOf(RTrim(Satz.Name))
		If i >= 0 Then
			If ComboPlatz.SelectedIndex = i Then ComboPlatz_SelectedIndexChanged(Nothing, Nothing) Else ComboPlatz.SelectedIndex = i
			For i = 0 To Folgen.Count - 1
				If wandlePlatzfolgeRück(FolgeText(Folgen(i))) = RTrim(Satz.Platzfolge) Then ComboFolge.SelectedIndex = i
			Next i
		End If
		If Satz.Farbe >= 1 And Satz.Farbe <= 7 Then ComboTee.SelectedIndex = Satz.Farbe - 1
		ComboAbschlag.SelectedIndex = IIf(Satz.AbschlagGeschlecht = 0, 0, 1)
		ComboGeschlecht.SelectedIndex = IIf(Satz.Geschlecht >= 0 And Satz.Geschlecht <= 2, Satz.Geschlecht, 2)
		TextAlter.Text = XLeerString(Trim(Satz.Altersklassen))
		TextNetto.Text = Trim(XLeerString(Trim(Satz.NettoKlassen)))
		CmdÄndern.Enabled = True
		CmdLöschen.Enabled = True
	End Sub

	' A new group gets the next PNr; numbers of other groups stay, as players keep theirs.
	Private Sub CmdNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNeu.Click
		Dim Satz As PlatzZuordnungsTyp
		Dim Max As Short
		If Not BaueSatz(Satz) Then Exit Sub
		For Each Alt As PlatzZuordnungsTyp In Plätze
			If Alt.PNr > Max Then Max = Alt.PNr
		Next
		Satz.PNr = Max + 1
		Plätze.Add(Satz)
		Geändert = True
		ZeigeListe()
	End Sub

	Private Sub CmdÄndern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdÄndern.Click
		Dim Satz As PlatzZuordnungsTyp
		Dim i As Integer
		If Grid1.SelectedRows.Count = 0 Then Exit Sub
		i = Grid1.SelectedRows(0).Index
		If Not BaueSatz(Satz) Then Exit Sub
		Satz.PNr = Plätze(i).PNr
		Satz.CrDelta = Plätze(i).CrDelta
		Plätze(i) = Satz
		Geändert = True
		ZeigeListe()
	End Sub

	Private Sub CmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLöschen.Click
		If Grid1.SelectedRows.Count = 0 Then Exit Sub
		Plätze.RemoveAt(Grid1.SelectedRows(0).Index)
		Geändert = True
		ZeigeListe()
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Satz As PlatzZuordnungsTyp
		Dim DateiNr, i As Integer
		If Geändert Then
			Tod("PlatzOrd.dat")
			If Plätze.Count > 0 Then
				DateiNr = FreeFile()
				FileOpen(DateiNr, "PlatzOrd.dat", OpenMode.Random, , , Len(Satz))
				For i = 0 To Plätze.Count - 1
					Satz = Plätze(i)
					Satz.TurnierNr = TurnAktuellNr
					FilePut(DateiNr, Satz, i + 1)
				Next i
				FileClose(DateiNr)
			End If
			' FTag saves the day (Speicher_PlatzOrd) when DatenChange is set, and checks the new
			' course selection against the scores first when ChangeCS is set.
			DatenChange = True
			ChangeCS = True
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
