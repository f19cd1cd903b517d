Imports System.Drawing.Printing
Partial Class FSiegNeu
	Inherits System.Windows.Forms.Form

	' The prize giving on screen and on paper, the alternative to FWeb.SiegerHTML_Total with the
	' same call (FVierer.SiegerehrungHTML, Art 0, once per prize group). Each prize of the group
	' in Preise.dat is evaluated in FVierer the way FWeb does it; the rows of the ranking grid
	' follow the prize's title: winners (SiegHTM.dat, Sieg above 0, TeamNr in grid column 11) in
	' bold with their place, then Plazierung further teams. "HTML" sets Tag to "1": the caller
	' runs the output once more through FWeb.

	Private DruckZeile As Integer

	Private Sub FSiegNeu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = res("514")
		Command1.Text = res("307")
		Command2.Text = res("2042")
	End Sub

	Private Sub SchreibZeile(ByVal Werte() As Object, ByVal Fett As Boolean)
		Dim Nr As Integer = Grid1.Rows.Add(Werte)
		If Fett Then Grid1.Rows(Nr).DefaultCellStyle.Font = New Font(Grid1.Font, FontStyle.Bold)
	End Sub

	''' <summary>
	''' Winners list of one game group, from Preise.dat and the ranking grid.
	''' </summary>
	Sub SiegerHTML_Total(ByRef NurDruck As Boolean, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal Spielgruppe As Short)
		Dim Preis As PreisTyp
		Dim SiegerHTM As SiegerHTMLType
		Dim Datum As DatumTyp
		Dim DateiHandle, DateiHandle1, HTML_Datei As Integer
		Dim PreisNr, I, I1, X, X1, Y, Zwickmühle As Short
		Dim Zeilenzahl, SiegerEnde, Aufsteiger, KopfMeldung, Puffer, Tristrich, MannschaftsSieg As Integer
		Dim TeamNummer As Short
		Dim StringPasend As String = ""
		Dim Z, ZZ, Spielklasse, KlErgebnisname, NameÜSchrift, Altersklasse, NettoKlasse As String
		Dim Y1, AC As Boolean
		Dim Zeile() As Object

		' After "HTML" the second run through FWeb gives every group, so no further group is
		' shown here.
		If Tag = "1" Then Exit Sub

		DateiHandle = FreeFile()
		FileOpen(DateiHandle, "Preise.dat", OpenMode.Random, , , Len(Preis))
		For PreisNr = 1 To LOF(DateiHandle) / Len(Preis)
			FileGet(DateiHandle, Preis, PreisNr)
			If Preis.Spielgroup = Spielgruppe Then
				Y1 = True
				Exit For
			End If
		Next
		FileClose(DateiHandle)
		If Not Y1 Then Exit Sub

		FileOpen(DateiHandle, "Datum.dat", OpenMode.Random, , , Len(Datum))
		FileGet(DateiHandle, Datum, 1)
		FileClose(DateiHandle)
		' Rows per team: one for group 1, otherwise Datum.Teilnehmer.
		Zeilenzahl = IIf(Spielgruppe = 1, 1, Datum.Teilnehmer)

		FileOpen(DateiHandle, "SiegHTM.dat", OpenMode.Random, , , Len(SiegerHTM))
		FileGet(DateiHandle, SiegerHTM, 1)
		FileClose(DateiHandle)
		Label1.Text = RTrim(SiegerHTM.Titel) & vbCrLf & RTrim(SiegerHTM.SiegerZeile_0) & vbCrLf & RTrim(SiegerHTM.SiegerZeile_1) & _
			" · " & RTrim(SiegerHTM.SiegerZeile_2) & " · " & RTrim(SiegerHTM.SiegerZeile_3)

		With Grid1
			.Rows.Clear()
			.ColumnCount = ZahlSpalten
			.Columns(0).HeaderText = res("566")
			.Columns(0).Width = 40
			For X = 1 To ZahlSpalten - 1
				.Columns(X).HeaderText = Grid.Columns(X - 1).Name
				.Columns(X).Width = Grid.Columns(X - 1).Width
				.Columns(X).DefaultCellStyle.Alignment = Grid.Columns(X - 1).DefaultCellStyle.Alignment
			Next
		End With

		' The prizes are read first: FVierer.Spielauswertung below opens its files under fixed
		' numbers, so Preise.dat must not stay open meanwhile.
		Dim Preisliste As New List(Of PreisTyp)
		DateiHandle1 = FreeFile()
		FileOpen(DateiHandle1, "Preise.dat", OpenMode.Random, , , Len(Preis))
		For PreisNr = 1 To LOF(DateiHandle1) / Len(Preis)
			FileGet(DateiHandle1, Preis, PreisNr)
			Preisliste.Add(Preis)
		Next
		FileClose(DateiHandle1)
		For PreisNr = 1 To Preisliste.Count
			Preis = Preisliste(PreisNr - 1)
			If Preis.Spielgroup <> Spielgruppe Then Continue For

			' The settings of this prize in FVierer, as FWeb.SiegerHTML_Total makes them.
			FVierer.ComboWertung.SelectedIndex = IIf(Preis.Spielgroup = 1, 1, 0)
			Select Case Preis.Klasse
				Case 1
					FVierer.ComboKlasse.SelectedIndex = 0
					KlErgebnisname = res("187")
				Case 2
					FVierer.ComboKlasse.SelectedIndex = 1
					KlErgebnisname = res("188")
			End Select
			Spielklasse = KlErgebnisname
			NameÜSchrift = XLeerString(Preis.NettoKlassen)
			Altersklasse = XLeerString(Preis.Altersklassen)

			For I = 0 To FVierer.List3.Items.Count - 1
				X = InStr(FVierer.List3.Items(I).ToString, "(")
				Z = Mid(FVierer.List3.Items(I).ToString, X + 1, 1)
				If I = 0 Then
					ZZ = Z
				ElseIf Z <> ZZ Then
					ZZ = ""
					Exit For
				End If
			Next
			I = 1
			Zwickmühle = 0
			Do
				X1 = InStr(I, NameÜSchrift, ",")
				If X1 = 0 Then Exit Do
				Y = Val(Mid(NameÜSchrift, I, X1 - I))
				Zwickmühle += 1
				X = InStr(FVierer.List3.Items(Y - 1).ToString, "(")
				Z = Mid(FVierer.List3.Items(Y - 1).ToString, X + 1, 1)
				If Zwickmühle = 1 Then
					ZZ = Z
				ElseIf Z <> ZZ Then
					ZZ = ""
					Exit Do
				End If
				I = X1 + 1
			Loop
			NettoKlasse = ZZ

			Select Case Preis.Geschlecht
				Case 2
					FVierer.ComboGeschlecht.SelectedIndex = 0
				Case 1
					FVierer.ComboGeschlecht.SelectedIndex = 2
				Case 0
					FVierer.ComboGeschlecht.SelectedIndex = 1
			End Select

			' Classes of mixed game types leave the grid of the previous prize, as in FWeb.
			If NettoKlasse <> "" Then
				Tod("Transfer.dat")
				HTML_Datei = FreeFile()
				FileOpen(HTML_Datei, "Transfer.dat", OpenMode.Output)
				WriteLine(HTML_Datei, Spielklasse, NameÜSchrift, Altersklasse, NettoKlasse)
				FileClose(HTML_Datei)
				FVierer.Spielauswertung(Spielklasse)
			End If

			DateiHandle = FreeFile()
			FileOpen(DateiHandle, "SiegHTM.dat", OpenMode.Random, , , Len(SiegerHTM))
			SiegerEnde = 0
			For I1 = 1 To LOF(DateiHandle) / Len(SiegerHTM)
				FileGet(DateiHandle, SiegerHTM, I1)
				If SiegerHTM.PreisNr = PreisNr Then SiegerEnde = SiegerEnde + Zeilenzahl
			Next
			Aufsteiger = Preis.Plazierung * Zeilenzahl

			' Title of the prize from its first SiegHTM record.
			If Grid.RowCount > 0 Then
				For I1 = 1 To LOF(DateiHandle) / Len(SiegerHTM)
					FileGet(DateiHandle, SiegerHTM, I1)
					If SiegerHTM.PreisNr = PreisNr Then Exit For
				Next
				SchreibZeile(New Object() {RTrim(Replace(SiegerHTM.Brutto & " " & SiegerHTM.WertungZeile_0, vbNullChar, ""))}, True)
				SchreibZeile(New Object() {RTrim(SiegerHTM.WertungZeile_2) & " - " & RTrim(SiegerHTM.WertungZeile_3) & " - " & RTrim(SiegerHTM.WertungZeile_4)}, False)
			End If

			Tristrich = 1
			TeamNummer = 0
			KopfMeldung = 0
			Puffer = 0
			MannschaftsSieg = 0
			For I = 1 To Grid.RowCount
				AC = False
				For I1 = 1 To LOF(DateiHandle) / Len(SiegerHTM)
					FileGet(DateiHandle, SiegerHTM, I1)
					If SiegerHTM.PreisNr = PreisNr And SiegerHTM.Sieg > 0 And SiegerHTM.TeamNr = Grid.Rows(I - 1).Cells(11).Value Then
						AC = True
						If Grid.Rows(I - 1).Cells(11).Value <> TeamNummer Then
							TeamNummer = Grid.Rows(I - 1).Cells(11).Value
							' A team with the same Sieg as the team before shows "*".
							StringPasend = IIf(SiegerHTM.Sieg = MannschaftsSieg, "*", CStr(SiegerHTM.Sieg))
							MannschaftsSieg = SiegerHTM.Sieg
							Exit For
						End If
					End If
				Next

				ReDim Zeile(ZahlSpalten - 1)
				Zeile(0) = ""
				' The place once per team: on the block's first row, or on every row of one-row
				' teams.
				If AC And (I = Tristrich Or Zeilenzahl = 1) Then Zeile(0) = StringPasend
				For X = 1 To ZahlSpalten - 1
					Zeile(X) = Trim(Grid.Rows(I - 1).Cells(X - 1).Value & "")
					' Row-bounded columns keep their text on the first row of a team block only.
					If arrG2(I - 1, X - 1).RowBounded = 1 And I <> Tristrich Then Zeile(X) = ""
				Next
				SchreibZeile(Zeile, AC)
				If Grid.Rows(I - 1).DividerHeight = 1 Then Tristrich = I + 1

				If AC Then
					KopfMeldung += 1
				Else
					Puffer += 1
				End If
				If KopfMeldung >= SiegerEnde And Puffer >= Aufsteiger Then Exit For
			Next
			FileClose(DateiHandle)
			SchreibZeile(New Object() {""}, False)
		Next
		FileClose(DateiHandle1)

		Command1.Enabled = Not DemoVers
		If NurDruck And PrinterTrue Then
			Drucke()
		Else
			FStart.TopMost = False
			Me.ShowDialog()
		End If
	End Sub

	Private Sub Drucke()
		If PrinterName <> "" Then PD_Sieger.PrinterSettings.PrinterName = PrinterName
		DruckZeile = 0
		PD_Sieger.Print()
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Drucke()
	End Sub

	Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
		Tag = "1"
		Me.Close()
	End Sub

	' Header lines, then the rows of Grid1 in the widths of its columns; a title row that is the
	' only text of its row runs across the page.
	Private Sub PD_Sieger_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles PD_Sieger.PrintPage
		Dim Schrift As New Font("Arial", 9)
		Dim Fett As New Font("Arial", 9, FontStyle.Bold)
		Dim Yp As Single = ev.MarginBounds.Top
		Dim Xp, Faktor As Single
		Dim Gesamt As Integer
		Dim Reihe As DataGridViewRow
		Dim F As Font
		Dim Text As String

		For Each Spalte As DataGridViewColumn In Grid1.Columns
			Gesamt += Spalte.Width
		Next
		Faktor = IIf(Gesamt > ev.MarginBounds.Width, ev.MarginBounds.Width / Gesamt, 1)

		If DruckZeile = 0 Then
			DruckText(ev.Graphics, Label1.Text, New Font("Arial", 12, FontStyle.Bold), Brushes.Black, ev.MarginBounds.Left, Yp)
			Yp += DruckMass(ev.Graphics, Label1.Text, New Font("Arial", 12, FontStyle.Bold)).Height + 10
		End If
		Xp = ev.MarginBounds.Left
		For Each Spalte As DataGridViewColumn In Grid1.Columns
			DruckText(ev.Graphics, Spalte.HeaderText, Fett, Brushes.Black, New RectangleF(Xp, Yp, Spalte.Width * Faktor, Fett.Height))
			Xp += Spalte.Width * Faktor
		Next
		Yp += Fett.Height + 4

		Do While DruckZeile < Grid1.Rows.Count
			Reihe = Grid1.Rows(DruckZeile)
			F = IIf(Reihe.DefaultCellStyle.Font Is Nothing, Schrift, Fett)
			If Yp + F.Height > ev.MarginBounds.Bottom Then
				ev.HasMorePages = True
				Exit Sub
			End If
			Xp = ev.MarginBounds.Left
			If Reihe.Cells.Count > 1 AndAlso (Reihe.Cells(1).Value Is Nothing) Then
				DruckText(ev.Graphics, CStr(Reihe.Cells(0).Value & ""), F, Brushes.Black, Xp, Yp)
			Else
				For Each Zelle As DataGridViewCell In Reihe.Cells
					Text = CStr(Zelle.Value & "")
					DruckText(ev.Graphics, Text, F, Brushes.Black, New RectangleF(Xp, Yp, Grid1.Columns(Zelle.ColumnIndex).Width * Faktor, F.Height))
					Xp += Grid1.Columns(Zelle.ColumnIndex).Width * Faktor
				Next
			End If
			Yp += F.Height + 2
			DruckZeile += 1
		Loop
		ev.HasMorePages = False
		DruckZeile = 0
	End Sub

End Class
