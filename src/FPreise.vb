Partial Class FPreise
	Inherits System.Windows.Forms.Form

	' Prizes of the open day, one PreisTyp record of Preise.dat per grid row: scoring
	' (Spielgroup 2 = team/main scoring, 1 = single scoring), gross or net (Klasse 1/2), sex
	' (Geschlecht 0 men, 1 women, 2 all, as the prize giving reads it), the net and age classes
	' as comma lists (" 1, 2,"), the number of prizes (Anzahl), further places listed (Plazierung)
	' and the gross-before-net flags. OK writes Preise.dat and saves it through Speicher_Preise.

	Private Wertungen() As String
	Private Klassen() As String
	Private Geschlechter() As String

	Private Sub FPreise_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("937")
		Label1.Text = res("2056")
		Command1.Text = res("158")
		Command2.Text = res("1")
		LadePreise()
	End Sub

	Private Function AuswahlSpalte(ByVal Titel As String, ByVal Werte() As String) As DataGridViewComboBoxColumn
		AuswahlSpalte = New DataGridViewComboBoxColumn
		AuswahlSpalte.HeaderText = Titel
		AuswahlSpalte.Items.AddRange(Werte)
	End Function

	Private Function TextSpalte(ByVal Titel As String) As DataGridViewTextBoxColumn
		TextSpalte = New DataGridViewTextBoxColumn
		TextSpalte.HeaderText = Titel
	End Function

	Private Function HakenSpalte(ByVal Titel As String) As DataGridViewCheckBoxColumn
		HakenSpalte = New DataGridViewCheckBoxColumn
		HakenSpalte.HeaderText = Titel
	End Function

	Private Sub LadePreise()
		Dim Preis As PreisTyp
		Dim DateiNr, i As Integer
		' Index 0 of each list is the record value 2 (Spielgroup) or 1 (Klasse), as FVierer orders
		' ComboWertung and ComboKlasse.
		Wertungen = New String() {ExUndMenu(res("58")), ExUndMenu(res("57"))}
		Klassen = New String() {res("187"), res("188")}
		Geschlechter = New String() {res("143"), res("144"), res("142")}
		With Grid1
			.Rows.Clear()
			.Columns.Clear()
			.Columns.Add(AuswahlSpalte(res("546"), Wertungen))
			.Columns.Add(AuswahlSpalte(res("167"), Klassen))
			.Columns.Add(AuswahlSpalte(res("151"), Geschlechter))
			.Columns.Add(TextSpalte(res("165")))
			.Columns.Add(TextSpalte(res("145")))
			.Columns.Add(TextSpalte(res("937")))
			.Columns.Add(TextSpalte(res("2057")))
			.Columns.Add(HakenSpalte(res("180")))
			.Columns.Add(HakenSpalte("Dionys"))
		End With
		If Not Exists("Preise.dat") Then Exit Sub
		DateiNr = FreeFile()
		FileOpen(DateiNr, "Preise.dat", OpenMode.Random, , , Len(Preis))
		For i = 1 To LOF(DateiNr) / Len(Preis)
			FileGet(DateiNr, Preis, i)
			Grid1.Rows.Add(New Object() {Wertungen(IIf(Preis.Spielgroup = 1, 1, 0)), Klassen(IIf(Preis.Klasse = 1, 0, 1)), _
				Geschlechter(IIf(Preis.Geschlecht >= 0 And Preis.Geschlecht <= 2, Preis.Geschlecht, 2)), _
				XLeerString(RTrim(Preis.NettoKlassen)), XLeerString(RTrim(Preis.Altersklassen)), _
				Preis.Anzahl, Preis.Plazierung, Preis.BruttovorNetto, Preis.Dionys})
		Next i
		FileClose(DateiNr)
	End Sub

	Private Function Zahl(ByVal Wert As Object) As Integer
		If Wert Is Nothing OrElse System.DBNull.Value.Equals(Wert) Then Return 0
		Return CInt(Val(CStr(Wert)))
	End Function

	''' <summary>
	''' "1 2,3" becomes " 1, 2, 3,": the readers match a class as a space, the number and a comma.
	''' </summary>
	Private Function KlassenListe(ByVal Wert As Object) As String
		Dim Liste As String = ""
		For Each Teil As String In Split(Replace(CStr(Wert & ""), " ", ","), ",")
			If Val(Teil) > 0 Then Liste = Liste & " " & CInt(Val(Teil)).ToString & ","
		Next
		Return Liste
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Preis As PreisTyp
		Dim DateiNr, Satz As Integer
		Dim Gruppe, Klasse As Short
		Grid1.EndEdit()
		Tod("Preise.dat")
		DateiNr = FreeFile()
		FileOpen(DateiNr, "Preise.dat", OpenMode.Random, , , Len(Preis))
		' The prize giving takes a scoring group's records as one block, so team scoring (2) is
		' written first, then single scoring (1); within a group gross (Klasse 1) before net, the
		' order in which FVierer hands out its lists. FVierer reads the gross-before-net and Dionys
		' flags from the group's first record only: pass 0 gathers the ticks of all the group's rows
		' for that record.
		For Gruppe = 2 To 1 Step -1
			For Klasse = 0 To 2
				For Each Reihe As DataGridViewRow In Grid1.Rows
					If Reihe.IsNewRow Then Continue For
					If IIf(CStr(Reihe.Cells(0).Value & "") = Wertungen(1), 1, 2) <> Gruppe Then Continue For
					If Zahl(Reihe.Cells(5).Value) < 1 Then Continue For
					If Klasse = 0 Then
						Preis.BruttovorNetto = Preis.BruttovorNetto Or CBool(IIf(Reihe.Cells(7).Value Is Nothing, False, Reihe.Cells(7).Value))
						Preis.Dionys = Preis.Dionys Or CBool(IIf(Reihe.Cells(8).Value Is Nothing, False, Reihe.Cells(8).Value))
						Continue For
					End If
					If IIf(CStr(Reihe.Cells(1).Value & "") = Klassen(0), 1, 2) <> Klasse Then Continue For
					Preis.TurnierNr = TurnAktuellNr
					Preis.Spielgroup = Gruppe
					Preis.Klasse = Klasse
					Preis.Geschlecht = Array.IndexOf(Geschlechter, CStr(Reihe.Cells(2).Value & ""))
					If Preis.Geschlecht < 0 Then Preis.Geschlecht = 2
					Preis.NettoKlassen = KlassenListe(Reihe.Cells(3).Value)
					Preis.Altersklassen = KlassenListe(Reihe.Cells(4).Value)
					Preis.Anzahl = Zahl(Reihe.Cells(5).Value)
					Preis.Plazierung = Zahl(Reihe.Cells(6).Value)
					Satz += 1
					FilePut(DateiNr, Preis, Satz)
					Preis.BruttovorNetto = False : Preis.Dionys = False
				Next
			Next Klasse
		Next Gruppe
		FileClose(DateiNr)
		If Satz = 0 Then Tod("Preise.dat")
		Dim Dm As New Dateienmanager
		Dm.Speicher_Preise()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
