' Fills a DataGridView with team standings for the class picked in ComboKlasse, then shows,
' exports or prints them. Settings come from record 1 of Datum.dat. Each team entry (Wertung "M")
' of the matching class gets a bold header row, followed by the member entries (Wertung "E") that
' share its Nr. Marker values in cells 8, 9 and 11 are set while rows are built, and the ModDgv
' merge calls then run on the grid. Their state goes to arrG2 when FlagP is 3 and to arrG1
' otherwise. FlagP 0 stops after display; otherwise output goes to HTML or, through tnAusg, to
' PD_MannschaftEinzel.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Number of used entries in M_Mannschaften; the loops run from 1 to this count, so element 0
	''' is never read.
	''' </summary>
	Private M_Anzahl As Short
	
	Private M_Mannschaften() As M_MannschaftenTyp
	
	Private Sub BildTag_MannschaftNeu(ByVal Gitter As System.Windows.Forms.DataGridView)
		Dim i As Integer
		Dim j As Integer
		Dim m As Short
		Dim br As Short
		Dim bf As Short
		Dim Mitglied As Short
		Dim PF As Boolean
		Dim Gestrichen As Boolean
		Dim DateyD As DatumTyp
		Dim z1 As Short
		Dim ddc As Short
		Dim tt As String
		Dim ps As Boolean
		Dim Ct1 As String
		Dim Rangsumme As Boolean
		Dim Antwort As Long
		
		' The first character of CK1 is compared with each entry's Klasse, so only entries of the
		' chosen class are listed.
		Dim CK1 As String = IIf(ComboKlasse.SelectedIndex = 0, res("187"), res("188"))
		
		Dim FontFett As New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, 10, FontStyle.Bold)
		Dim FontDurchgestrichen As New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Strikeout)
		Dim FontNormal As New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Regular)
		
		bf = -1
		z1 = 0
		' Only record 1 is read, with the record length taken from the DatumTyp structure.
		FileOpen(1, "Datum.dat", OpenMode.Random, , OpenShare.Default, Len(DateyD))
		FileGet(1, DateyD, 1)
		FileClose(1)
		NeueGridzeile(CK1, DateyD, Gitter)
		
		' Rangsumme holds only for the class behind res("187") with a positive CrAusgleich; header
		' rows then show Z8 instead of Z7 in column 6.
		If CK1 = res("187") And DateyD.CrAusgleich > 0 Then Rangsumme = True
		
		Gitter.Columns(5).Name = CK1
		Select Case DateyD.Turnierart
			Case 0
			Case Else
				Gitter.Columns(3).Name = res("625") 'Sätze
				Gitter.Columns(4).Name = res("517") 'Partien
		End Select
		
		' z1 counts header rows only, so member rows do not advance the rank.
		Gitter.RowCount = 0    'alle Elemente löschen
		For ddc = 1 To M_Anzahl
			If M_Mannschaften(ddc).Wertung = "M" And M_Mannschaften(ddc).Klasse = VB.Left(CK1, 1) Then
				'Gesamt
				If M_Mannschaften(ddc).Z7 <> res("510") Then
					Gitter.Rows.Add()
					z1 = z1 + 1
					
					If Rangsumme Then
						' An entry whose value equals the previous entry's shows "*" instead of a
						' rank, but z1 still increments. With z1 reaching 3 on a tie, that row
						' shows "*" and the next distinct team shows 4.
						If ddc > 1 And M_Mannschaften(ddc).Z8 = M_Mannschaften(ddc - 1).Z8 Then
							tt = "*"
						Else
							tt = CStr(z1)
						End If
					Else
						If ddc > 1 And M_Mannschaften(ddc).Z7 = M_Mannschaften(ddc - 1).Z7 Then
							tt = "*"
						Else
							tt = CStr(z1)
						End If
					End If
					
					With Gitter.Rows.Item(Gitter.RowCount - 1)
						.DefaultCellStyle.Font = FontFett
						.Cells(0).Value = tt
						.Cells(1).Value = M_Mannschaften(ddc).Z1 'Nr.
						If Rangsumme Then
							.Cells(6).Value = M_Mannschaften(ddc).Z8
							.Cells(8).Value = 114
						Else
							.Cells(6).Value = M_Mannschaften(ddc).Z7
							.Cells(8).Value = 115
						End If
						.Cells(9).Value = 0
						.DividerHeight = 1
					End With
					
					br = 0
					Gestrichen = False
					PF = False
					
					'Einzelrang
					For m = 1 To M_Anzahl
						If M_Mannschaften(m).Wertung = "E" And M_Mannschaften(m).Klasse = VB.Left(CK1, 1) And M_Mannschaften(ddc).Nr = M_Mannschaften(m).Nr Then
							PF = True
							
							' With one participant per row, br counts member rows, and rows beyond
							' MannGrösse - MannStreich get parentheses. With MannGrösse 5 and
							' MannStreich 1, rows 1 to 4 are plain and row 5 on is bracketed.
							If DateyD.Teilnehmer = 1 Then
								Gitter.Rows.Add()
								br = br + 1
								ps = IIf(br <= DateyD.MannGrösse - DateyD.MannStreich, False, True)
								
								With Gitter.Rows.Item(Gitter.RowCount - 1)
									.Cells(2).Value = M_Mannschaften(m).Z1
									.Cells(3).Value = M_Mannschaften(m).Z4 'Verein
									.Cells(4).Value = M_Mannschaften(m).Z5
									If Rangsumme Then
										.Cells(6).Value = IIf(ps, "(" & M_Mannschaften(m).Z8 & ")", M_Mannschaften(m).Z8)
										.Cells(5).Value = M_Mannschaften(m).Z6
									Else
										.Cells(5).Value = IIf(ps, "(" & M_Mannschaften(m).Z6 & ")", M_Mannschaften(m).Z6)
									End If
									.Cells(8).Value = 0
									.Cells(9).Value = 1
									.DefaultCellStyle.Font = FontNormal
								End With
							Else 'Mannschaften
								' Members are grouped into blocks of Teilnehmer rows. Mitglied
								' counts rows in the current block and resets at Teilnehmer. The
								' closing row gets 2 in cell 8 plus a divider, and br counts
								' completed blocks.
								Gitter.Rows.Add()
								With Gitter.Rows.Item(Gitter.RowCount - 1)
									.Cells(9).Value = 1
									.Cells(2).Value = M_Mannschaften(m).Z1
									.Cells(3).Value = M_Mannschaften(m).Z4 'Verein
									.Cells(4).Value = M_Mannschaften(m).Z5
									Mitglied = Mitglied + 1
									'Prüfung auf Anzahl der Mitglieder
									Select Case DateyD.Turnierart
										Case 2, 3, 4, 5, 7
											.Cells(11).Value = IIf(Mitglied = DateyD.Teilnehmer, 2, 1)
										Case Else
											.Cells(11).Value = 0
									End Select
									If Mitglied = DateyD.Teilnehmer Then
										.Cells(8).Value = 2
										Mitglied = 0
										.DividerHeight = 1
										br = br + 1
									Else
										.Cells(8).Value = 1
										' ps is recomputed only on non-closing rows and carries
										' over to the closing row. With Teilnehmer 2, MannGrösse 3
										' and MannStreich 1, br reaches 2 after two blocks, so the
										' third block is bracketed.
										ps = IIf(br >= DateyD.MannGrösse - DateyD.MannStreich, True, False)
									End If
									.Cells(5).Value = IIf(ps, "(" & M_Mannschaften(m).Z6 & ")", M_Mannschaften(m).Z6)
									.DefaultCellStyle.Font = FontNormal
								End With
							End If
						End If
					Next m
					
					' This is the team's last row, or its header if it had no members; cell 9
					' records whether members were found.
					Gitter.Rows.Item(Gitter.RowCount - 1).Cells(9).Value = IIf(PF, 2, 0)
					Gitter.Rows.Item(Gitter.RowCount - 1).DividerHeight = 1
					
				End If
			End If
		Next ddc
		
		' Adds a message row so the grid is never empty; the later RowCount checks therefore
		' always see at least one row.
		If Gitter.RowCount = 0 Then
			Gitter.Rows.Add()
			Gitter.Rows.Item(0).Cells(1).Value = res("960")
		End If
		
		If FlagP = 3 Then
			' ReDim bounds are inclusive, so the array holds RowCount+1 by ColumnCount+1 elements,
			' each a fresh ModDgv.C1 with the listed properties zeroed.
			ReDim arrG2(Gitter.RowCount, Gitter.ColumnCount)
			For i = 0 To Gitter.RowCount
				For j = 0 To Gitter.ColumnCount
					arrG2(i, j) = New ModDgv.C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
				Next j
			Next i
			
			' Columns 0, 1 and 6 are passed 9 and column 5 is passed 8. Column 6 is skipped under
			' Rangsumme, and column 4 is merged only for Turnierart 2, 3, 4, 5 and 7.
			ModDgv.dgvMergeCol_extend(Gitter, 0, arrG2, 9)
			ModDgv.dgvMergeCol_extend(Gitter, 1, arrG2, 9)
			ModDgv.dgvMergeCol_extend(Gitter, 5, arrG2, 8)
			If Not Rangsumme Then
				ModDgv.dgvMergeCol_extend(Gitter, 6, arrG2, 9)
			End If
			ModDgv.dgvMergeRow_extend(Gitter, arrG2, 8)
			Select Case DateyD.Turnierart
				Case 2, 3, 4, 5, 7
					ModDgv.dgvMergeCol_extend(Gitter, 4, arrG2, 8)
			End Select
		Else
			ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
			For i = 0 To Gitter.RowCount
				For j = 0 To Gitter.ColumnCount
					arrG1(i, j) = New ModDgv.C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
				Next j
			Next i
			
			ModDgv.dgvMergeCol_extend(Gitter, 0, arrG1, 9)
			ModDgv.dgvMergeCol_extend(Gitter, 1, arrG1, 9)
			ModDgv.dgvMergeCol_extend(Gitter, 5, arrG1, 8)
			If Not Rangsumme Then
				ModDgv.dgvMergeCol_extend(Gitter, 6, arrG1, 9)
			End If
			ModDgv.dgvMergeRow_extend(Gitter, arrG1, 8)
			Select Case DateyD.Turnierart
				Case 2, 3, 4, 5, 7
					ModDgv.dgvMergeCol_extend(Gitter, 4, arrG1, 8)
			End Select
		End If
		
		' FlagP 0 means screen display only, so no export or printing follows.
		If FlagP = 0 Then
			Ini_Pfeil(0)
			Cursor.Current = Cursors.Default
			Exit Sub
		End If
		If Not HTML Then
			' Because of the placeholder row, this jump to tnAusg is always taken when HTML is
			' off.
			If Gitter.RowCount > 0 Then GoTo tnAusg
		Else
			'***** Seite 1 *****
			ItemtextD = Grid3(1, 0).Value
			' ItemtextD defaults to row 0, column 1 of Grid3 and is replaced by the first row
			' whose column 0 Tag is "C".
			For ddc = 0 To Grid3.Rows.Count - 1
				If Grid3.Item(0, ddc).Tag = "C" Then
					ItemtextD = Grid3(1, ddc).Value
					Exit For
				End If
			Next
			Ct1 = UCase(AnalysiereWertung(Me.LabelS(5).Text)) & "#"
			Schreibe_Txt(AnalysiereWertung(Me.LabelS(5).Text))
			FWeb.Vierer_HTML(Me, Gitter, 7, "", "", 1, Gitter.RowCount, arrG1, Ct1, False, True, "", False)
		End If
		
		Cursor.Current = Cursors.Default
		
		Exit Sub
		
tnAusg: 
		'***** Seite 1 *****
		ItemtextD = Grid3(1, 0).Value
		For ddc = 0 To Grid3.Rows.Count - 1
			If Grid3.Item(0, ddc).Tag = "C" Then
				ItemtextD = Grid3(1, ddc).Value
				Exit For
			End If
		Next
		' These form fields are set just before printing, with both counters starting at 0.
		AnzahlD = Gitter.RowCount
		aD = CK1
		LetzterEintrag = 0
		m_CurrentPage = 0
		
		Schreibe_Txt(AnalysiereWertung(Me.LabelS(5).Text))
		
		' Any error from printer setup, printing or preview jumps to nText, which shows a critical
		' message box.
		On Error GoTo nText
		If PrinterName <> "" Then PD_MannschaftEinzel.PrinterSettings.PrinterName = PrinterName
		PD_MannschaftEinzel.DocumentName = res("948")
		
		' PrinterTrue sends the document straight to the printer; otherwise it opens modally in
		' the FDruckertest preview.
		If PrinterTrue Then
			PD_MannschaftEinzel.Print()
		Else
			With FDruckertest
				.PrintPreviewControl1.Document = PD_MannschaftEinzel
				.PrintPreviewControl1.Show()
				.ShowDialog()
			End With
		End If
		Exit Sub
		
nText: 
10:
		'Fehlermeldung
		Dim meldung As String = res("322") '"Drucker bereit?"
		Dim stil As String = CStr(MsgBoxStyle.Critical)
		Dim titel As String
		titel = "Master of Tournaments©"
		Antwort = MsgBox(meldung, CInt(stil), titel)
		
	End Sub
	
End Class
