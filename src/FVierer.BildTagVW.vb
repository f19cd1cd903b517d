' Builds a daily individual result list in one of three places: a DataGridView, the shared
' M_Mannschaften array, or records appended to the Sieger file. Both routines read record 1 of
' Datum.dat for the tournament settings. They then let Sortiere_Integer reorder RangPkt and
' Laufalt, so position z's participant is read through Laufalt(z). Each result is formatted from
' its status code and its gross, net or course-rating value. In BildTagVW, FlagP chooses what
' happens after the grid is filled: 0 restores the pointer, 3 stops, and other values print,
' preview or pass the grid to FWeb.Vierer_HTML.
Option Strict Off
Option Explicit On
Imports stdole
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.printing
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set back to False before each print job started from BildTagVW.
	''' </summary>
	Dim cRAbbruch As Boolean
	''' <summary>
	''' Fills the grid with one row per participant, or appends Sieger records when FlagP is 2,
	''' using the arrays indexed through Laufalt.
	''' </summary>
	Private Sub BildTagVW(ByRef a As String, ByRef SO As String, ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef AK() As Short, ByRef Nummer() As Short, ByRef Handi() As Single, ByRef UrHandi() As Short, ByRef Ergebnisnetto() As Single, ByRef Ergebnisbrutto() As Single, ByRef crErgebnis() As Single, ByRef RangPkt() As Short, ByRef GewNPkt() As Short, ByRef FlagP As Short, ByVal Gitter As DataGridView)
		Dim s, SBrutto As String
		Dim i, g As Integer
		Dim Da As DatumTyp
		Dim DaN As SiegerTyp
		Dim j, z, x As Short
		Dim k As String
		Dim SpielerVgl As String
		Dim zahl As String
		Dim ZielZahl, Zeile, Eintrag As Short
		Dim GesPar, ZweiteDrei, Tag As Short
		Dim Eins As Short
		Dim NameR() As String
		Dim Par4N As Boolean
		Dim Format As String
		Dim MStamm As Single
		Dim bAusgleich As Boolean
		Dim FontBold As System.Drawing.Font = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Bold)
		Dim Font As System.Drawing.Font = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Regular)
		Dim erg As MsgBoxResult
		
		' NameR has indexes 0 to 10; only NameR(Tag) is written below, and Tag stays 0.
		ReDim NameR(10)
		
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Da))
		FileGet(1, Da, 1)
		FileClose(1)
		
		' For a 9-hole tournament with SpArt "S", Eins is set to 18; it is added to the net value
		' and triggers the "(net+18)" display.
		If Da._9Lochturnier = True And SpArt = "S" Then
			Eins = 18
		End If
		NeueGridzeile(a, Da, Gitter)
		
		' With course-rating compensation in the res(187) mode, column 5 shows the signed
		' crErgebnis instead of the plain net result.
		If a = res(187) And Da.CrAusgleich > 0 Then
			bAusgleich = True
			Gitter.Columns(5).Name = res(1157) 'CR-Ausgleich
		End If
		' GesPar is the column index that gets highlighted. Example: vw set, no compensation, a =
		' res(188) gives 5; no vw and no compensation with a = res(188) gives 6; any compensation
		' gives 5.
		If Da.vw = True And Da.CrAusgleich = 0 Then
			GesPar = CShort(IIf(a = res(188), 5, 4))
		Else
			If Da.CrAusgleich > 0 Then
				GesPar = 5
			Else
				GesPar = CShort(IIf(a = res(188), 6, 5))
			End If
		End If
		
		' Columns 0 to 7 must exist. Column 0 keeps its existing cell background when not
		' highlighted, because the reset at the end is limited to z > 0.
		For z = 0 To 7
			If z = GesPar Then
				Gitter.Columns(z).HeaderCell.Style.Font = New System.Drawing.Font(Gitter.Font, FontStyle.Bold)
				Gitter.Columns(z).DefaultCellStyle.Font = New System.Drawing.Font(Gitter.Font, FontStyle.Bold)
				
				Gitter.Columns(z).HeaderCell.Style.BackColor = System.Drawing.Color.Khaki
				Gitter.Columns(z).DefaultCellStyle.BackColor = System.Drawing.Color.Khaki
			Else
				Gitter.Columns(z).HeaderCell.Style.Font = New System.Drawing.Font(Gitter.Font, FontStyle.Regular)
				Gitter.Columns(z).DefaultCellStyle.Font = New System.Drawing.Font(Gitter.Font, FontStyle.Regular)
				
				Gitter.Columns(z).HeaderCell.Style.BackColor = SystemColors.Control
				If z > 0 Then Gitter.Columns(z).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
			End If
		Next 
		
			
		'Vorsortiert nach Beste Art eventuell
		Sortiere_Integer(Anzahl, RangPkt, Laufalt)
		
		Select Case FlagP
			Case 2
				' Records are written at x+z, where x is the current record count, so each call
				' appends after the existing entries.
				FileOpen(1, "Sieger." & File, OpenMode.Random, , , Len(DaN))
				
				x = CShort(LOF(1) / Len(DaN))
				
				j = CShort(IIf(Anzahl > GesDi, GesDi, Anzahl))
				
				'GewNPkt() -> AK Punkte
				For z = 1 To Anzahl
					DaN.TeamNr = Nummer(Laufalt(z))
					DaN.PNr = 1
					DaN.Stamm = UrHandi(Laufalt(z))
					' The value stored is the net result plus Eins for res(188), otherwise the
					' gross result. Example: a 9-hole net of 17 is stored as 35.
					DaN.GesStamm = CSng(IIf(a = res(188), Ergebnisnetto(Laufalt(z)) + Eins, Ergebnisbrutto(Laufalt(z))))
					DaN.Status = Status(Laufalt(z))
					' RangPkt is indexed by position z, while every other array is read through
					' Laufalt(z).
					DaN.Rang = RangPkt(z)
					DaN.SpArt = SpArt
					DaN.Wertung = Wertung
					FilePut(1, DaN, x + z)
				Next z
				FileClose(1)
				
			Case Else
				' An empty field still gets one row, holding only the "no result" text; the HTML
				' branch later checks for that text.
				Gitter.RowCount = Anzahl
				If Anzahl = 0 Then
					With Gitter
						.RowCount = 1
						.Rows(0).Cells(1).Value = " " & res(511) 'Leider kein Ergebnis!
					End With
				End If
				
				For z = 1 To Anzahl
					Eintrag = Eintrag + 1
					
					' Status 1, 2 and 3 replace both the gross and net text. Any other status
					' shows numbers.
					Select Case Status(Laufalt(z))
						Case 1
							s = "N.R."
							k = "N.R."
						Case 2
							s = "D.Q."
							k = "D.Q."
						Case 3
							s = res(1046) 'aufgegeben
							k = res(1046) 'aufgegeben
						Case Else
							s = Ergebnisbrutto(Laufalt(z)).ToString
							If bAusgleich Then 'CR Ausgleich
								Format = CStr(IIf(crErgebnis(Laufalt(z)) < 0, "", "+"))
								' The sign prefix is added only for values that are not negative.
								' Example: 1.5 gives "+1.5", -2 gives "-2.0".
								k = String.Format("{0:" & Format & "0.0}", crErgebnis(Laufalt(z)))
							Else
								If Eins > 0 Then
									' Example: a net of 17 shows "17 (35)".
									k = Ergebnisnetto(Laufalt(z)).ToString & " (" & (Ergebnisnetto(Laufalt(z)) + 18).ToString & ")"
								Else
									k = Ergebnisnetto(Laufalt(z)).ToString
								End If
							End If
					End Select
					
					' A position shares a rank with the previous row when its RangPkt is equal, or
					' when both rows have a nonzero status; it is then shown as "*". Example:
					' RangPkt 40, 38, 38 gives "1", "2", "*".
					If z > 1 And ((RangPkt(z) = RangPkt(z - 1)) Or (Status(Laufalt(z)) > 0 And Status(Laufalt(z - 1)) > 0)) Then
						zahl = "*"
					Else
						zahl = CStr(z)
						NameR(Tag) = zahl 'Laufliste Vorsortiert => Cells(0) = Rang
					End If
					
					' Cells 1 and 2 and Stammneu receive whatever SpielerVgl, SBrutto and Par4N
					' hold after this call.
					SpielerDetails(Nummer(Laufalt(z)), SpielerVgl, SBrutto, Par4N)
					
					Gitter.Rows(z - 1).Cells(0).Value = zahl
					Gitter.Rows(z - 1).Cells(1).Value = SpielerVgl
					Gitter.Rows(z - 1).Cells(2).Value = SBrutto
					
					' Handicap layout: cell 3 combines the current and original handicap, cells 4
					' and 5 hold gross and net, and cell 6 holds the target value and the new
					' handicap.
					If Da.vw = True Or Da.CrAusgleich > 0 Then
						Gitter.Rows(z - 1).Cells(3).Value = SStamm(Handi(Laufalt(z)), True) & "/" & SHandi(UrHandi(Laufalt(z)), False, False)
						Gitter.Rows(z - 1).Cells(4).Value = s '1
						Gitter.Rows(z - 1).Cells(5).Value = k '2
						j = CSA_Wert(Da.Datum, Da.CSA, GewNPkt(Laufalt(z))) 'Curslope Anpassung ZielZahl
						' Da.Datum is compared as text. The CSA_Wert adjustment is added only for
						' dates that sort before "20120101", and negative results are raised to 0.
						ZielZahl = CShort(IIf(Da.Datum < "20120101", GewNPkt(Laufalt(z)) + j, GewNPkt(Laufalt(z)))) '20110222
						If ZielZahl < 0 Then ZielZahl = 0
						
						Gitter.Rows(z - 1).Cells(6).Value = CStr(ZielZahl) & "/--"
						' A new handicap is computed only when results are not display-only, the
						' player did not retire, and the handicap is not -100. Cell 6 changes only
						' if the new handicap differs.
						If Da.Resultonly = False And (Status(Laufalt(z)) <> 3) And Handi(Laufalt(z)) <> -100 Then
							If Da.vw = True Then
								MStamm = Stammneu(Da.CSA, Da.Datum, Handi(Laufalt(z)), Status(Laufalt(z)), GewNPkt(Laufalt(z)), Par4N, Da._9Lochturnier) '17.07.2011
								If MStamm <> Handi(Laufalt(z)) Then Gitter.Rows(z - 1).Cells(6).Value = CStr(ZielZahl) & "/" & SStamm(MStamm, True)
							End If
						End If
						
						'UrHandi = Originalhcp, bei Rundenzahlabhängigem wird ein Ausgleich durchgeführt
						If AK(Laufalt(z)) > 0 Then
							If a = res(187) Then
								If Da.CrAusgleich <> 0 Then
									Gitter.Rows(z - 1).Cells(4).Value = res(1169) 'AK Pkt
								Else
									Gitter.Rows(z - 1).Cells(5).Value = res(1169) 'AK Pkt
								End If
							Else
								Gitter.Rows(z - 1).Cells(4).Value = res(1169) 'AK Pkt
							End If
						End If
					Else
						Gitter.Rows(z - 1).Cells(3).Value = SStamm(Handi(Laufalt(z)), True)
						Gitter.Rows(z - 1).Cells(4).Value = SHandi(UrHandi(Laufalt(z)), False, False)
						Gitter.Rows(z - 1).Cells(5).Value = s '2
						Gitter.Rows(z - 1).Cells(6).Value = k '3
						
						If AK(Laufalt(z)) > 0 Then
							If a = res(187) Then
								Gitter.Rows(z - 1).Cells(6).Value = res(1169) 'AK Pkt
							Else
								Gitter.Rows(z - 1).Cells(5).Value = res(1169) 'AK Pkt
							End If
						End If
					End If
					
					' Cell 11 carries the participant number, so at least 12 columns are required.
					Gitter.Rows(z - 1).Cells(11).Value = Nummer(Laufalt(z))
				Next z
				
				If FlagP = 3 Then
					' The loops run to RowCount and ColumnCount inclusive, so every slot of the
					' array, including the last row and column index, gets a zeroed C1.
					ReDim arrG2(Gitter.RowCount, Gitter.ColumnCount)
					For i = 0 To Gitter.RowCount
						For g = 0 To Gitter.ColumnCount
							arrG2(i, g) = New C1()
							arrG2(i, g).RowBounded = 0 '12.11
							arrG2(i, g).Teilnehmer = 0
							arrG2(i, g).Start = 0
							arrG2(i, g).ColBounded = 0
							arrG2(i, g).StartC = 0
							arrG2(i, g).TeilnehmerC = 0
						Next g
					Next i
					
				Else
					ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
					For i = 0 To Gitter.RowCount
						For g = 0 To Gitter.ColumnCount
							arrG1(i, g) = New C1()
							arrG1(i, g).RowBounded = 0
							arrG1(i, g).Teilnehmer = 0
							arrG1(i, g).Start = 0
							arrG1(i, g).ColBounded = 0
							arrG1(i, g).StartC = 0
							arrG1(i, g).TeilnehmerC = 0
						Next g
					Next i
				End If
				
				If FlagP = 0 Then
					Call Ini_Pfeil(0)
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				Else
					' FlagP 3 only rebuilds arrG2 and stops here.
					If FlagP = 3 Then Exit Sub
					
					If HTML = False Then
						If Anzahl > 0 Then
							' The first row's text is the default; the first Grid3 row tagged "C"
							' replaces it.
							ItemtextD = CStr(Grid3.Item(1, 0).Value)
							
							For Zeile = 0 To Grid3.Rows.Count - 1
								If Grid3.Item(0, Zeile).Tag = "C" Then 'AK
									ItemtextD = CStr(Grid3.Item(1, Zeile).Value)
									Exit For
								End If
							Next Zeile
							
							' These fields and the counters below are set before the print
							' document starts, so each print job begins at the first entry and
							' page.
							AnzahlD = Anzahl
							SOD = SO
							aD = a
							
							cRAbbruch = False
							LetzterEintrag = 0
							m_CurrentPage = 0
							
							Schreibe_Txt(SO)
							
							
							' The error handler covers only the printing steps. Any failure there
							' shows the res(322) message.
							On Error GoTo Fehler
							If PrinterName <> "" Then
								PD_TagEinzelVW.PrinterSettings.PrinterName = PrinterName
							End If
							
							PD_TagEinzelVW.DocumentName = res(952) 'Tages-Einzel Zielwertung
							If PrinterTrue Then
								PD_TagEinzelVW.Print() 'direkt auf Drucker
							Else
								With FDruckertest
									.PrintPreviewControl1.Document = PD_TagEinzelVW
									.PrintPreviewControl1.Show()
									.ShowDialog()
								End With
							End If
							' This leaves before the pointer is reset. With Anzahl = 0 and no
							' HTML, nothing is printed and only the pointer is reset.
							Exit Sub
						End If
						
					Else
						If Gitter.Rows(0).Cells(1).Value = " " & res(511) Then Exit Sub 'Leider kein Ergebnis! '16.04.2015
						
						ZweiteDrei = 0
						ItemtextD = CStr(Grid3.Item(1, 0).Value)
						
						For Zeile = 0 To Grid3.Rows.Count - 1
							If Grid3.Item(0, Zeile).Tag = "C" Then
								ItemtextD = CStr(Grid3.Item(1, Zeile).Value)
								Exit For
							End If
						Next Zeile
						' SpielerVgl is reused here to hold the evaluation text passed to
						' Vierer_HTML along with arrG1.
						SpielerVgl = AnalysiereWertung(LabelS(5).Text)
						Schreibe_Txt(SO)
						FWeb.Vierer_HTML(Me, Gitter, 7, "", "", 1, Anzahl, arrG1, SpielerVgl, False, False, SpArt, False)
						
					End If
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				End If
		End Select
		Exit Sub
Fehler: 
		erg = MsgBox(res(322), 16, "Master of Tournaments©")
	End Sub
	''' <summary>
	''' Appends one entry per participant to M_Mannschaften with the same status and result
	''' formatting as BildTagVW, without touching a grid.
	''' </summary>
	Private Sub BildTagVWFlagM(ByRef a As String, ByRef SO As String, ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef AK() As Short, ByRef Nummer() As Short, ByRef Handi() As Single, ByRef UrHandi() As Short, ByRef Ergebnisnetto() As Single, ByRef Ergebnisbrutto() As Single, ByRef crErgebnis() As Single, ByRef RangPkt() As Short, ByRef GewNPkt() As Short, ByRef FlagP As Short)
		Dim s, SBrutto As String
		Dim Da As DatumTyp
		Dim z As Short
		Dim SpielerVgl As String
		Dim Tag As Short
		Dim Eins As Short
		Dim Par4N As Boolean
		Dim Format As String
		Dim bAusgleich As Boolean
		Dim Lvi As ListViewItem
		Dim M_Mannschaft As String
		Dim Platz As Short
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Da))
		FileGet(1, Da, 1)
		FileClose(1)
		
		If Da._9Lochturnier = True And SpArt = "S" Then
			Eins = 18
		End If
		
		If a = res(187) And Da.CrAusgleich > 0 Then bAusgleich = True 'CR-Ausgleich
		
		
		
		'Vorsortiert nach Beste Art eventuell
		Sortiere_Integer(Anzahl, RangPkt, Laufalt)
		
		' Unlike the grid, Rang here is the plain position, so tied participants get consecutive
		' numbers.
		For Platz = 1 To Anzahl
			Tag = Tag + 1
			
			Select Case Status(Laufalt(Platz))
				Case 1
					s = "N.R."
					M_Mannschaft = "N.R."
				Case 2
					s = "D.Q."
					M_Mannschaft = "D.Q."
				Case 3
					s = res(1046) 'aufgegeben
					M_Mannschaft = res(1046) 'aufgegeben
				Case Else
					s = Ergebnisbrutto(Laufalt(Platz)).ToString
					If bAusgleich Then 'CR Ausgleich
						Format = CStr(IIf(crErgebnis(Laufalt(Platz)) < 0, "", "+"))
						M_Mannschaft = String.Format("{0:" & Format & "0.0}", crErgebnis(Laufalt(Platz)))
					Else
						If Eins > 0 Then
							M_Mannschaft = Ergebnisnetto(Laufalt(Platz)).ToString & " (" & (Ergebnisnetto(Laufalt(Platz)) + 18).ToString & ")"
						Else
							M_Mannschaft = Ergebnisnetto(Laufalt(Platz)).ToString
						End If
					End If
			End Select
			
			' SBrutto and SpielerVgl are passed in the opposite order to the call in BildTagVW. Z1
			' takes SBrutto as it stands after the call.
			SpielerDetails(Nummer(Laufalt(Platz)), SBrutto, SpielerVgl, Par4N)
			M_Anzahl = M_Anzahl + 1
			' M_Anzahl is incremented before the resize, so entries start at index M_Anzahl+1, and
			' existing entries are kept.
			ReDim Preserve M_Mannschaften(M_Anzahl)
			z = M_Anzahl
			M_Mannschaften(z).Wertung = "E"
			Lvi = LV_Geschlecht.FindItemWithText(CStr(ComboGeschlecht.Items.Item(ComboGeschlecht.SelectedIndex).ToString), False, 0, False)
			' Nr is the ImageKey, as an integer, of the LV_Geschlecht item whose text matches the
			' selected ComboGeschlecht entry.
			M_Mannschaften(z).Nr = CInt(Lvi.ImageKey)
			M_Mannschaften(z).Rang = Platz.ToString()
			M_Mannschaften(z).Z1 = SBrutto
			M_Mannschaften(z).Z4 = SStamm(Handi(Laufalt(Platz)), True)
			M_Mannschaften(z).Z5 = SHandi(UrHandi(Laufalt(Platz)), False, False)
			M_Mannschaften(z).Z8 = M_Mannschaft
			' For res(188), Z6 holds the net or compensation text; otherwise it holds the gross
			' text. Z8 always holds the net or compensation text.
			If a = res(188) Then
				M_Mannschaften(z).Z6 = M_Mannschaft
			Else
				M_Mannschaften(z).Z6 = s
			End If
			M_Mannschaften(z).Klasse = VB.Left(a, 1)
		Next Platz
	End Sub
	
End Class
