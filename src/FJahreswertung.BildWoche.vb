' Fills the grid Gitter with a ranked standings table and then, depending on FlagP, stores, shows,
' prints or exports it. With FlagP = 2 it only appends one record per entry to the random file
' "Sieger." & File and returns. Otherwise it walks the entries in the order given by Laufneu. For
' each entry it builds a string of the latest round results with the earlier rounds folded into
' one leading value, reads the team names, and writes one block of TN rows. It then prepares arrG1
' or arrG2 for dgvMergeCol and ends with Ini_Pfeil (FlagP = 0), a plain exit (FlagP = 3), printing
' through PD_Woche, or an HTML export via FWeb.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Document that the Drucken section sends straight to the printer, or hands to FDruckertest's
	''' preview control when PrinterTrue is false.
	''' </summary>
	Friend WithEvents PD_Woche As System.Drawing.Printing.PrintDocument
	''' <summary>
	''' When set, the round count comes from AuswahlTurniere instead of GridTurnier_RowCount.
	''' </summary>
	Dim Option2_Checked As Boolean
	Dim GridTurnier_RowCount As Short
	
	''' <summary>
	''' Laufneu maps a rank position (1 to Anzahl) to the entry index used in Nummer, SuP, Sp,
	''' Einzel and EinzelStamm, while Rangfolge is indexed by rank position. FlagP selects the
	''' output mode.
	''' </summary>
	Private Sub BildWoche(ByRef TStechen As Short, ByRef Wertung As String, ByRef SpArt As String, ByRef Anzahl As Short, ByRef Laufneu() As Short, ByRef Nummer() As Short, ByRef SuP() As Single, ByRef FlagP As Short, ByRef SO As String, ByRef Sp() As Short, ByRef Einzel(,) As Single, ByRef EinzelStamm() As Single, ByRef Rangfolge() As Short)
		
		Dim MehrereZ As Short
		Dim Zaehl As Short
		Dim Stechen As String
		Dim NurTS As Boolean
		Dim TestBreit As SiegerTyp
		Dim Num As New Bagger
		Dim Saetze As Short
		Dim ZKlein As Short
		Dim Tabelle(10) As String
		Dim AnzahlE As Short
		Dim Zaehl2 As Short
		Dim Summe As Single
		Dim SummeStr As String
		Dim Zaehl3 As Short
		Dim DReturn As String
		Dim VKl As Short
		Dim NamenS() As String
		Dim TNr As Short
		Dim HCPArr() As Single
		Dim BoolArr() As Boolean
		Dim TN As Short
		Dim ReturnS As String
		Dim ReturnSP As String
		Dim IsZ As Boolean
		Dim TAns As String
		Dim Ueber As String
		Dim Saetze1 As Short
		Dim AnzahlT As Single
		Dim Ueberschreiben As Boolean
		Dim Text_aufnehmen As String
		Dim ZNeu, Schritt As Short
		Dim ZNr As Single
		Dim TS2 As Boolean
		Dim MNr, DIn As String
		Dim Anzahl2 As Short
		Dim Einzelsumme As String
		Dim Platz As String
		Dim Summe2 As Single
		Dim Reihe As Short = -1
		Dim Zaehl4 As Short
		Dim TurnierArt As String
		Dim SOText As String
		Dim TurTremp As String
		Dim Meldung As String
		Dim Titel As String
		Dim Antwort As Long
		' New records go after the existing ones, whose count is file length divided by record
		' length; with 300 bytes and 60-byte records, the first new record is number 6.
		If FlagP = 2 Then
			FileOpen(1, "Sieger." & File, OpenMode.Random, , , Len(TestBreit))
			AnzahlE = LOF(1) / Len(TestBreit)
			For Zaehl = 1 To Anzahl
				TestBreit.TeamNr = Nummer(Laufneu(Zaehl))
				TestBreit.GesStamm = SuP(Laufneu(Zaehl))
				TestBreit.SpArt = SpArt
				TestBreit.Wertung = Wertung
				FilePut(1, TestBreit, AnzahlE + Zaehl)
			Next Zaehl
			FileClose(1)
			Exit Sub
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		DruckVierer = False
		DruckEinzel = False

		'Was ist gesetzt und wird gedruckt ?
		MehrereZ = 7
		' Kept for printing as ZKorD; with 4 participants it is 2.25.
		AnzahlT = (Tage.Teilnehmer - 1) * 0.75
		' Rows per entry: one in single view (Combo1 index above 0), otherwise one per team
		' member.
		TN = CShort(IIf(Combo1.SelectedIndex > 0, 1, Tage.Teilnehmer))
		Anzahl2 = 1
		Gitter.RowCount = 0
		' Anzahl2 is 1 here, so more than one row needed gives Anzahl*TN rows; otherwise 1 is
		' rounded up to a multiple of TN (TN = 4 gives 4), and an empty list is then cut back to
		' one row.
		If Anzahl2 < Anzahl * TN Then
			Gitter.RowCount = Anzahl * TN
		Else
			If Anzahl2 Mod TN > 0 Then
				Anzahl2 = Anzahl2 + TN - Anzahl2 Mod TN
			End If
			Gitter.RowCount = Anzahl2
		End If
		If Anzahl = 0 Then Gitter.RowCount = 1
		ZNeu = 1

		For Zaehl = 1 To Anzahl
			' Every tenth entry, when FlagP is 0, Aktiviere_FWarte gets a value scaled from 40 to
			' 100; entry 20 of 50 gives 64.
			Schritt = Schritt + 1
			If Schritt = 10 Then
				Schritt = 0
				If FlagP = 0 Then
					Aktiviere_FWarte(40 + Zaehl / Anzahl * 60, 100)
				End If
			End If

			' In team view a divider is put under the previous entry's last row, which Reihe still
			' points to.
			If Combo1.SelectedIndex = 0 Then
				If Zaehl > 1 Then
					Gitter.Rows(Reihe).DividerHeight = 1
				End If
			End If

			Platz = Zaehl.ToString
			Einzelsumme = ""
			Summe = 0
			ZKlein = 0
			IsZ = False
			Ueberschreiben = False
			TS2 = False

			'Summenspalte
			If Option2_Checked Then
				If MFlag = 0 Then
					Saetze = CShort(AuswahlTurniere)
				Else
					Saetze = CShort(IIf(MFlag > AuswahlTurniere, AuswahlTurniere, MFlag))
				End If
			Else
				Saetze = CShort(IIf(MFlag > 0 And MFlag < GridTurnier_RowCount, MFlag, GridTurnier_RowCount))
			End If

			' With a cap, all available rounds of the entry are first sorted by Arraysort so that
			' the first Saetze positions are the ones counted.
			If MFlag > 0 Then
				'Sortierung bei max. Anzahl der gespielten Sätze
				Saetze1 = CType(IIf(Option2_Checked, AuswahlTurniere, GridTurnier_RowCount), Short)
				Arraysort(0, Saetze1 - 1, Laufneu(Zaehl), Einzel, Multi(SpArt))
			End If

			' Walks from the last counted round back to round 0 and prepends each text, so the
			' listed part ends up in round order. The latest seven non-empty results (MehrereZ)
			' are listed, and older ones are added into Summe: with 10 non-empty rounds, rounds 9
			' to 3 are listed and rounds 2 to 0 summed. Values of magnitude 1000 or more are
			' result codes and set IsZ.
			For Zaehl3 = Saetze - 1 To 0 Step -1
				If Math.Abs(Einzel(Laufneu(Zaehl), Zaehl3)) >= 1000 Then IsZ = True
				TAns = SchreibEinzel(Einzelsumme, MehrereZ, Einzel(Laufneu(Zaehl), Zaehl3), Sp(Laufneu(Zaehl)), SuP(Laufneu(Zaehl)), Zaehl3, SpArt)
				If TAns <> "" Then ZKlein = ZKlein + 1
				If ZKlein > MehrereZ Then
					Summe = Summe + ZählEinzel(Einzel(Laufneu(Zaehl), Zaehl3))
					If Math.Abs(Einzel(Laufneu(Zaehl), Zaehl3)) >= 1000 Then
						TS2 = True
						Text_aufnehmen = TAns
					End If
				Else
					Einzelsumme = TAns & Einzelsumme
					If Zaehl3 = 0 Then
						Ueberschreiben = True
					End If
				End If
			Next Zaehl3
			If MFlag > 0 Then
				'Aufraeumen bei max. Anzahl der gespielten Sätze
				For Zaehl3 = Saetze To Saetze1 - 1
					TAns = SchreibEinzel(Einzelsumme, MehrereZ, Einzel(Laufneu(Zaehl), Zaehl3), Sp(Laufneu(Zaehl)), SuP(Laufneu(Zaehl)), Zaehl3, SpArt)
				Next Zaehl3
				' For SpArt "Z", fewer non-empty results than counted rounds also counts as a
				' coded result.
				If SpArt = "Z" And (ZKlein < Saetze) Then IsZ = True
			End If
			' Ergebnis für nur einen Satz?
			If ZKlein > MehrereZ Then
				If IsZ And SpArt = "Z" Then
					If (ZKlein - 1) = MehrereZ Then
						Ueber = Text_aufnehmen
					Else
						Ueber = IIf(TS2, "(...)", "(" & Summe.ToString & ")")
					End If
				Else
					If (Ueberschreiben = True) Or ((ZKlein - 1) = MehrereZ) Then
						Select Case Math.Abs(Einzel(Laufneu(Zaehl), 0))
							Case 1000
								Ueber = "NR"
							Case 1010
								Ueber = "DQ"
							Case 1020
								Ueber = "Ø"
							Case 999
								If Not Gruppe Then
									Ueber = "Ø"
								End If
							Case Else
								Ueber = Summe.ToString
						End Select
					Else
						Ueber = "(" & Summe.ToString & ")"
					End If
				End If
			Else
				Ueber = ""
			End If
			Einzelsumme = Ueber & Einzelsumme

			' Removes a leading plus sign left by the first listed result.
			If VB.Left(Einzelsumme, 1) = "+" Then
				Einzelsumme = VB.Right(Einzelsumme, Len(Einzelsumme) - 1)
			End If

			' Tied rank with the previous entry shows "*" instead of a place number.
			If Zaehl > 1 And Rangfolge(Zaehl) = Rangfolge(Zaehl - 1) Then
				Platz = "*"
			End If

			' SummeStr still holds the previous entry's value here, so an entry following one with
			' total res("616") also gets "*".
			If SummeStr = res("616") Then
				Platz = "*"
			End If

			'Summe 0 setzen bei Stechen (außer bei Standard-Addition) bei nicht gespieltem Ergebnis
			If IsZ And (SpArt <> "S") And (Check1_CheckState = 0) Then
				SummeStr = res("616")
				Summe2 = 0.1
			Else
				SummeStr = SuP(Laufneu(Zaehl)).ToString
				Summe2 = SuP(Laufneu(Zaehl))
			End If

			If Math.Abs(SuP(Laufneu(Zaehl))) = 1000000 Then
				SummeStr = res("616")
			End If
			ZNr = Summe2

			' Room for up to four names. HoleTeamNamen reports in TNr how many it filled.
			ReDim NamenS(3)
			ReDim HCPArr(3)
			ReDim BoolArr(3)
			Call HoleTeamNamen(Tage.Turnierart, Tage.Datum, Nummer(Laufneu(Zaehl)), NamenS, HCPArr, EinzelStamm, Laufneu(Zaehl), BoolArr, TNr, False, Nothing)
			' One row per returned name, all repeating place, played count, result string and
			' total. The entry number goes to column 11.
			For Zaehl2 = 0 To TNr - 1
				Reihe = Reihe + 1
				Gitter.Rows(Reihe).Cells(0).Value = Platz
				Gitter.Rows(Reihe).Cells(1).Value = NamenS(Zaehl2)
				' In team view the handicap column format follows Tage.Turnierart. In single view
				' it follows the column's name, and is left empty when nothing was played.
				If Combo1.SelectedIndex = 0 Then
					Select Case Tage.Turnierart
						Case 3, 4, 5
							Gitter.Rows(Reihe).Cells(2).Value = SHandi(HCPArr(Zaehl2), BoolArr(Zaehl2), False)
						Case 0, 6
							Gitter.Rows(Reihe).Cells(2).Value = SStamm(HCPArr(Zaehl2), BoolArr(Zaehl2))
						Case Else
							Gitter.Rows(Reihe).Cells(2).Value = SHandi(HCPArr(Zaehl2), BoolArr(Zaehl2), False)
					End Select

				Else
					If Sp(Laufneu(Zaehl)) = 0 Then
						Gitter.Rows(Reihe).Cells(2).Value = ""
					Else
						If Gitter.Columns(2).Name = res("444") Then
							Gitter.Rows(Reihe).Cells(2).Value = SStamm(HCPArr(Zaehl2), BoolArr(Zaehl2))
						Else
							Gitter.Rows(Reihe).Cells(2).Value = SHandi(HCPArr(Zaehl2), BoolArr(Zaehl2), False)
						End If
					End If
				End If
				Gitter.Rows(Reihe).Cells(3).Value = Sp(Laufneu(Zaehl)).ToString
				Gitter.Rows(Reihe).Cells(4).Value = Einzelsumme
				If SummeStr = res("616") Then
					Gitter.Rows(Reihe).Cells(5).Value = SummeStr
				Else
					If Sp(Laufneu(Zaehl)) = 0 Then
						Gitter.Rows(Reihe).Cells(5).Value = "Ø"
					Else
						' Total and average per game, e.g. SuP 45 and Sp 6 give "45/7.5".
						Gitter.Rows(Reihe).Cells(5).Value = SummeStr & "/" & String.Format("{0:0.0}", SuP(Laufneu(Zaehl)) / Sp(Laufneu(Zaehl)))
					End If
				End If
				' Laufnummer nehmen
				Gitter.Rows(Reihe).Cells(11).Value = Nummer(Laufneu(Zaehl))
			Next Zaehl2
			' Pads the block to TN rows with "---" when the team has fewer names. The handicap is
			' taken from the last filled name.
			For Zaehl4 = Zaehl2 To TN - 1
				Reihe = Reihe + 1
				Gitter.Rows(Reihe).Cells(0).Value = Platz
				Gitter.Rows(Reihe).Cells(1).Value = "---"
				If (Tage.Turnierart = 6) And (Combo1.SelectedIndex = 0) Then
					Gitter.Rows(Reihe).Cells(2).Value = "---"
				Else
					Gitter.Rows(Reihe).Cells(2).Value = SHandi(HCPArr(Zaehl2 - 1), NurTS, False)
				End If
				Gitter.Rows(Reihe).Cells(3).Value = Sp(Laufneu(Zaehl)).ToString
				Gitter.Rows(Reihe).Cells(4).Value = Einzelsumme
				Gitter.Rows(Reihe).Cells(5).Value = SummeStr
				Gitter.Rows(Reihe).Cells(11).Value = Nummer(Laufneu(Zaehl))
			Next
		Next Zaehl
		' The cell-info array is sized one beyond the row and column counts and reset to zero
		' values. FlagP 3 uses arrG2, all other modes arrG1.
		If FlagP = 3 Then
			ReDim MODULE1.arrG2(Gitter.RowCount, Gitter.ColumnCount)
			For Zeile As Short = 0 To Gitter.RowCount
				For Spalte As Short = 0 To Gitter.ColumnCount
					MODULE1.arrG2(Zeile, Spalte) = New ModDgv.C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
				Next
			Next
		Else
			ReDim MODULE1.arrG1(Gitter.RowCount, Gitter.ColumnCount)
			For Zeile As Short = 0 To Gitter.RowCount
				For Spalte As Short = 0 To Gitter.ColumnCount
					MODULE1.arrG1(Zeile, Spalte) = New ModDgv.C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
				Next
			Next
		End If
		' Single view: columns 0 to 5 are handed to dgvMergeCol. An empty list shows res("365") in
		' the name column.
		If Combo1.SelectedIndex > 0 Then
			If Anzahl = 0 Then
				Gitter.Rows(0).Cells(1).Value = res("365")
			End If
			With Gitter
				If FlagP = 3 Then
					dgvMergeCol(Gitter, 0, arrG2)
					dgvMergeCol(Gitter, 1, arrG2)
					dgvMergeCol(Gitter, 2, arrG2)
					dgvMergeCol(Gitter, 3, arrG2)
					dgvMergeCol(Gitter, 4, arrG2)
					dgvMergeCol(Gitter, 5, arrG2)
				Else
					dgvMergeCol(Gitter, 0, arrG1)
					dgvMergeCol(Gitter, 1, arrG1)
					dgvMergeCol(Gitter, 2, arrG1)
					dgvMergeCol(Gitter, 3, arrG1)
					dgvMergeCol(Gitter, 4, arrG1)
					dgvMergeCol(Gitter, 5, arrG1)
				End If
			End With
		Else
			' Team view: rows past Reihe up to the grid end are filled with space strings whose
			' length grows every Tage.teilnehmer rows, so consecutive blocks get different texts.
			' The name column is left out of filling and merging.
			ZNeu = ZNeu + 1
			VKl = 0
			If Anzahl > 0 Then
				Gitter.Rows(Reihe).DividerHeight = 1
			Else
				With Gitter
					.Rows(0).Cells(1).Value = res("365")
				End With
			End If
			Zaehl = Reihe
			AnzahlE = Gitter.RowCount
			Do Until Zaehl = AnzahlE - 1
				Zaehl = Zaehl + 1
				If VKl = Tage.teilnehmer Then
					VKl = 0
					ZNeu = ZNeu + 1
					Gitter.Rows(Zaehl).DividerHeight = 1
				End If
				Gitter.Rows(Zaehl).Cells(0).Value = New String(" "c, ZNeu)
				Gitter.Rows(Zaehl).Cells(2).Value = New String(" "c, ZNeu)
				Gitter.Rows(Zaehl).Cells(3).Value = New String(" "c, ZNeu)
				Gitter.Rows(Zaehl).Cells(4).Value = New String(" "c, ZNeu)
				Gitter.Rows(Zaehl).Cells(5).Value = New String(" "c, ZNeu)

				VKl = VKl + 1
			Loop
			ZNeu = 0
			If FlagP = 3 Then
				dgvMergeCol(Gitter, 0, arrG2)
				' Column 2 is not merged for tournament type 6 in team view.
				If Not (Tage.Turnierart = 6 And Combo1.SelectedIndex = 0) Then
					dgvMergeCol(Gitter, 2, arrG2)
				End If

				dgvMergeCol(Gitter, 3, arrG2)
				dgvMergeCol(Gitter, 4, arrG2)
				dgvMergeCol(Gitter, 5, arrG2)
			Else
				dgvMergeCol(Gitter, 0, arrG1)
				If Not (Tage.Turnierart = 6 And Combo1.SelectedIndex = 0) Then
					dgvMergeCol(Gitter, 2, arrG1)
				End If

				dgvMergeCol(Gitter, 3, arrG1)
				dgvMergeCol(Gitter, 4, arrG1)
				dgvMergeCol(Gitter, 5, arrG1)
			End If
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' FlagP 0 refreshes the form and FlagP 3 stops here. Any other value writes text "E", then
		' either prints when entries exist or builds the HTML export.
		If FlagP = 0 Then
			Ini_Pfeil(0)
		ElseIf FlagP = 3 Then
			Exit Sub
		Else
			SchreibTxt("E")
			If Not HTML Then
				If Anzahl > 0 Then
					If Combo1.SelectedIndex = 0 Then
						DruckVierer = True
					Else
						DruckEinzel = True
					End If
					GoTo Drucken
				End If
			Else
				If Combo1.Visible And Combo1.SelectedIndex = 1 Then
					' Changes the shared Tage.teilnehmer to 1 for the single-view export.
					Tage.teilnehmer = 1
					TurnierArt = "Einzel "
				End If
				If Check1_CheckState <> 0 Then
					Stechen = "(" & res("591") & ")"
				End If
				MNr = IIf(Combo1.SelectedIndex = 0, "F", "")
				SOText = IIf(DruckerAktiv = False, LabelS(5).Text, SO)
				ReturnSP = IIf(Check1_CheckState = 1, " " & res("591"), "")
				ReturnS = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & res("40") & ")")
				DIn = SOText & ReturnSP & " · " & res("145") & ": " & Me.LabelS(4).Text & "#"
				' Header lines for Vierer_HTML are joined with "#" separators.
				TurTremp = TurnierName() & "#TOURNAMENT: " & res("624") & " " & UCase(AnalysiereWertung(LabelS(5).Text)) & "#" & Me.StatusBar1.Items(0).Text & "#" & LabelS(2).Text & " - " & LabelS(3).Text & "#" & DIn

				FWeb.Vierer_HTML((Me), Gitter, 6, "", TurTremp, Tage.teilnehmer, Anzahl, arrG1, True, True, False, "", False)
			End If
		End If
		Num = Nothing
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
' Hands count, text and reset page counters to the print routine before printing. Any error from
' here on jumps to label 10.
Drucken:
		ZKorD = AnzahlT
		SOD = SO
		Me.PD_Woche.DocumentName = res("947")
		AnzahlD = Anzahl - 1
		LetzterEintrag = 0
		m_CurrentPage = 0
		On Error GoTo 10
		' DruckerSetup
		If (PrinterName <> "") Then PD_Woche.PrinterSettings.PrinterName = PrinterName
		If PrinterTrue Then
			PD_Woche.Print()
		Else
			With FDruckertest
				.PrintPreviewControl1.Document = Me.PD_Woche
				.PrintPreviewControl1.Show()
				.ShowDialog()
			End With
		End If

		Exit Sub
10:
		' Shows res("322") as a critical message box.
		Meldung = res("322")
		DReturn = CStr(vbCritical)
		Titel = "Master of Tournaments©"
		Antwort = MsgBox(Meldung, DReturn, Titel)
	End Sub
	
End Class
