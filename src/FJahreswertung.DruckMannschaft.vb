' Prints the annual standings grid as a team table on A4 portrait paper. FragDrucke first asks for
' print options and fills the grid once per requested copy through Jahreswertung. Gitter is then
' pointed at Grid1. The PD_Mannschaft events lay out the page and draw Gitter row by row, resuming
' at LetzterEintrag on each further page. m_CurrentPage numbers the pages and restarts at zero
' whenever the preview dialog is activated.
Option Strict Off
Option Explicit On
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Set to False before the closing EndeDokument call and read afterwards; if it comes back
	''' True, another page is requested.
	''' </summary>
	Private cRAbbruch As Boolean
	Private l As String
	Private u As String
	
	Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
	
	Private Sub FragDrucke()
		Dim BegrifM2, Begriff, Begriff2, BegrifM As String
		Dim s, i, iD, ifD, n, z, dr As Short
		Dim iBm, FrgRunde, FrgRunde2, Unter18 As Boolean
		Dim ifB, s3 As Short
		
		FrgRunde2 = False
		
		' Team rounds are offered only when the current team mode is a team competition and single
		' scoring is off.
		FrgRunde = IIf(MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung, True, False)
		
		' Declining the dialog leaves everything unchanged; otherwise ifD receives the number of
		' passes for the loop below.
		If FragNach(False, Me, res("1039"), Unter18, ifD, FrgRunde2, False, FrgRunde, False) = False Then Exit Sub
		FStart.Refresh()
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		
		'Normal
		
		For dr = 1 To ifD
			' FlagP is set only for the duration of Jahreswertung and reset right after, so later
			' calls run in normal mode.
			FlagP = 1
			Call Jahreswertung("")
			FlagP = 0
			' The print handler reads Gitter, not Grid1, so it must point at the freshly filled
			' grid before printing starts.
			Gitter = Grid1
		Next dr
		
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Me.Show()
		
	End Sub
	
	
	Private Sub PD_Mannschaft_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Mannschaft.PrintPage
		
		Dim PosY As Single
		Dim TxtBB As Single = 10
		Dim DFont9 As New System.Drawing.Font("Arial", TxtBB)
		Dim DrBreite As Single = 90
		Dim RowN As Single
		Dim Bagger1 As New Bagger
		Dim DFB, DFASL, DFAS As System.Drawing.Font
		Dim UnterString, i, trennS As String
		Dim n, ID, i2, ifB, RowMax As Short
		Dim s3, iBm As Integer
		Dim idO As Single
		Dim Einzel As Boolean
		
		DFB = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, 9, System.Drawing.FontStyle.Bold) 'Vereinsname fett
		DFASL = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Strikeout) 'Abgesetzt
		DFAS = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Regular) 'Aufsteiger
		Try
		
		trennS = CStr(IIf(AnzahlMannIdD = 1, "Runde", "Runden"))
		
		ev.Graphics.PageUnit = GraphicsUnit.Millimeter
		' Because PageUnit is millimetres, TxtB is the text line height in millimetres.
		TxtB = DFont9.GetHeight(ev.Graphics) 'Hoehe Text
		
		' MarginBounds is in hundredths of an inch, so the factor 0.254 gives millimetres, which
		' are divided by the line height. For example, 1000 hundredths is 254 mm; at a 4.5 mm line
		' this gives 254 / 4.5 - 1 = 55.4, which rounds to 55 rows.
		RowMax = CShort(CSng(254 / 1000) * ev.MarginBounds.Height / DFont9.GetHeight(ev.Graphics) - 1) 'Maximale Zeilenzahl pro Seite
		m_CurrentPage += 1
		
		UnterString = res("517") & "#"
		
		' LetzterEintrag carries the next unprinted row across PrintPage calls, so each page
		' resumes where the previous one stopped.
		For n = LetzterEintrag To AnzahlD - 1 'Für alle Spiele im Gitter
			If RowN = 0 Then 'Neue Seite
				
				Einzel = IIf(Combo1.SelectedIndex = 0, True, False)
				
				
				ifB = 0
				
				' Only the first page gets the full heading. Later pages start the table at PosY =
				' 1.
				If m_CurrentPage = 1 Then 'Auf erster Seite einzeln eintragen
					Bagger1.Ueberschrift2(ev, TxtL, TxtB, u, l, DrBreite - 1, PosY, "")
				Else
					PosY = 1
				End If
				idO = PosY
				
				
				
				Bagger1.LinieQ(ev, True, TxtL, TxtB, PosY - 1, 0, DrBreite - 1)
				
				
				Bagger1.DZeile(ev, TxtL, TxtB, PosY, Gitter.Columns(1).Name & "#" & Gitter.Columns(2).Name & "#", "8,20,", "Links")
				
				
				Bagger1.DZeile(ev, TxtL, TxtB, PosY, Gitter.Columns(0).Name & "#" & Gitter.Columns(3).Name & "#" & Gitter.Columns(4).Name & "#" & Gitter.Columns(5).Name & "#", "4,58,11,11,", "Mitte")
				
				Bagger1.DZeile(ev, TxtL, TxtB, PosY + 1.6, u & "#", "1,", "Links", , 12)
				Bagger1.DZeile(ev, TxtL, TxtB, PosY + 2.8, l & "#", "1,", "Links", , 8)
				
				Bagger1.LinieQ(ev, False, TxtL, TxtB, PosY + 1, 0, DrBreite - 1)
				Bagger1.Linie(ev, True, TxtL, TxtB, "0," & (DrBreite - 2).ToString & ",", 4.25, PosY - 1)
				Bagger1.Linie(ev, False, TxtL, TxtB, "0,6,20,29,11,11,", 2, PosY - 1)
				
				' The page number is right-aligned across the full table width of DrBreite - 1.
				Bagger1.DZeile(ev, TxtL, TxtB, PosY + 2.5, res("331") & " " & m_CurrentPage.ToString & "#", CStr(DrBreite - 1) & ",", "Rechts")
				'SeitenZahl
				
				Bagger1.LinieQ(ev, False, TxtL, TxtB, PosY + 3.2, 0, DrBreite - 1)
				
				' Table rows start 3.2 below the heading lines; RowN is added to this base.
				PosY = PosY + 3.2
				idO = PosY
			End If
			
			' i2 counts open rows with end code 1. A page break is held back while it is nonzero.
			If Gitter.Rows(n).Cells(8).Value = 1 Then
				i2 = i2 + 1
			End If
			' Each grid row advances RowN by 1.5 in two halves: the text is drawn at the midpoint
			' and the end-code lines at the full step.
			RowN = RowN + 0.75
			Dim rowB As Boolean = IIf(Gitter.Rows(n).DefaultCellStyle.Font.Bold, True, False)
			Dim rows As Boolean = Gitter.Rows(n).DefaultCellStyle.Font.Strikeout
			Bagger1.Linie(ev, True, TxtL, TxtB, "0," & (DrBreite - 2).ToString & ",", 1.5, PosY + RowN - 0.75)
			Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN, Gitter.Rows(n).Cells(1).Value & "#" & Bagger1.MaxT(ev, TxtL, TxtBB, 30, Gitter.Rows(n).Cells(2).Value, rowB) & "#", "8,20,", "Links", rowB, , rows) 'Vereinsname
			Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN, Gitter.Rows(n).Cells(0).Value & "#" & Gitter.Rows(n).Cells(6).Value & "#", "4,84.5,24,", "Mitte", rowB, , rows) 'Tabellenplatz Punkte
			' When Cells(11) is nonzero, column 3 is printed only for end code 2 rows, in the
			' Select below.
			If Gitter.Rows(n).Cells(11).Value = 0 Then 'keine Ausgleichsrunde
				Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN, Gitter.Rows(n).Cells(3).Value & "#", "62,", "Mitte", , , rows) '6* 1 Pkt. Anzahl
			End If
			' Rows with end code 1 print no values for columns 4 and 5.
			Select Case Gitter.Rows(n).Cells(8).Value
				Case 0, 113, 114
					Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN, Gitter.Rows(n).Cells(4).Value & "#" & Gitter.Rows(n).Cells(5).Value & "#", "73,11,", "Mitte", rowB, , rows)
				Case 2 'Aufsteiger
					i2 = i2 + 1
					' s3 still holds Cells(7) of the previous row here. For example, with s3 = 3
					' the values are drawn 1.5 higher, lifted by two half-row steps.
					Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN - (s3 - 1) * 0.75, Gitter.Rows(n).Cells(4).Value & "#" & Gitter.Rows(n).Cells(5).Value & "#", "73,11,", "Mitte", rowB, , rows)
					If Gitter.Rows(n).Cells(11).Value > 0 Then Bagger1.DZeile(ev, TxtL, TxtB, PosY + RowN - (s3 - 1) * 0.75, Gitter.Rows(n).Cells(3).Value & "#", "62,", "Mitte", , , rows)
					' A promoted row closes the group, so i2 = 0 allows a page break again.
					i2 = 0
			End Select
			RowN = RowN + 0.75
			Dim ab As Boolean = False
			With Gitter.Rows(n)
				s3 = CInt(.Cells(7).Value)
				
				'Ende Codierung: 0=Normal, 1=Absteiger, 2=Aufsteiger, 113=Pokal Runde, 114=ausgeschieden
				If .Cells(8).Value >= 113 And .Cells(9).Value = 0 And .Cells(10).Value = 0 Then 'Codierung: Voll abgesetzt als abgeschieden
					
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY - 1.5, 0, DrBreite - 1)
					
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 0, DrBreite - 1)
					If .Cells(8).Value = 114 Then
						Bagger1.Linie(ev, ab, TxtL, TxtB, "7,70,", 1.5, PosY + RowN - 1.5)
					Else
						Bagger1.Linie(ev, ab, TxtL, TxtB, "7,59,11,", 1.5, PosY + RowN - 1.5)
					End If
					
				ElseIf .Cells(8).Value = 113 And .Cells(9).Value >= 1 And .Cells(10).Value = 0 Then 'Codierung: Pokal abgesetzt als ausgeschieden
					
					
					' The struck-out area is wider when the balancing round is shown: 82 instead
					' of 71.
					iBm = IIf(crAusgleichD = True, 82, 71)
					
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY - 1.5, 7, iBm)
					
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 7, iBm)
					Bagger1.Linie(ev, ab, TxtL, TxtB, "7,59,11,", 1.5, PosY + RowN - 1.5)
					
					idO = RowN
				ElseIf .Cells(8).Value = 1 And .Cells(9).Value = 1 And .Cells(10).Value = 1 And .Cells(11).Value = 0 Then
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 27, 40)
				ElseIf .Cells(8).Value = 1 And .Cells(9).Value = 1 And .Cells(10).Value = 1 And .Cells(11).Value = 1 Then
					Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 27, 29)
				ElseIf (.Cells(8).Value = 0 Or .Cells(8).Value = 2) And .Cells(9).Value > 0 And .Cells(10).Value > 0 Then 'Ab-Aufgestiegene Mannschaft
					If crAusgleichD = True Then
						Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 27, 62)
					Else
						Bagger1.LinieQ(ev, ab, TxtL, TxtB, RowN + PosY, 27, 51)
					End If
					If .Cells(8).Value = 0 Then
						Bagger1.Linie(ev, ab, TxtL, TxtB, "7,19,29,11,11,", 1.5, PosY + RowN - 1.5)
					ElseIf .Cells(8).Value = 2 Then
						Bagger1.Linie(ev, True, TxtL, TxtB, "7,19,29,11,11,", s3 * 1.5, PosY + RowN - s3 * 1.5)
					End If
				End If
			End With
			' The page ends when no code-1 group is open and either the next row plus 2 would
			' reach RowMax or this is the last row.
			If i2 = 0 And ((RowN + PosY + 2 >= RowMax) Or n = AnzahlD - 1) Then
				Bagger1.LinieQ(ev, True, TxtL, TxtB, RowN + PosY, 0, DrBreite - 1)
				
				Select Case n
					Case AnzahlD - 1
						If crAusgleichD = True Then
							cRAbbruch = False
							Bagger1.EndeDokument(ev, TxtL, TxtB, RowN + PosY, Tage.CrAusgleich, DrBreite, cRAbbruch)
							If cRAbbruch = True Then
								ev.HasMorePages = True
								RowN = 0
								' The next page starts again at the last row, so the extra content
								' from EndeDokument continues there.
								LetzterEintrag = AnzahlD - 1
								Exit Sub
							End If
						Else
							Bagger1.EndeDokument(ev, TxtL, TxtB, RowN + PosY, 0, 0, False)
							
						End If
						
					Case Else
						Bagger1.EndeDokument(ev, TxtL, TxtB, RowN + PosY, 0, 0, False)
				End Select
				If n = AnzahlD - 1 Then ev.HasMorePages = False Else ev.HasMorePages = True
				RowN = 0
				' The next PrintPage call continues with the first row not yet printed.
				LetzterEintrag = n + 1 'letztes ausgegebenes Spiel
				Exit Sub
			End If
		Next n
		
		' This is reached when the loop runs out without a break: the range is empty, or i2 was
		' still nonzero at the last row.
		ev.HasMorePages = False
		Bagger1 = Nothing
		Finally
			' The fonts are released even if drawing throws.
			DFont9.Dispose()
			DFB.Dispose()
			DFASL.Dispose()
			DFAS.Dispose()
		End Try
	End Sub

	Private Sub PD_Mannschaft_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Mannschaft.QueryPageSettings
		
		Dim DrBreite As Single = 90
		TxtL = 2
		e.PageSettings.Landscape = False
		
		' The first A4 size the printer offers is selected. If there is none, the default paper
		' size stays.
		For i As Short = 0 To PD_Mannschaft.PrinterSettings.PaperSizes.Count - 1
			Dim ps As System.Drawing.Printing.PaperSize = PD_Mannschaft.PrinterSettings.PaperSizes.Item(i)
			If ps.Kind = System.Drawing.Printing.PaperKind.A4 Then
				e.PageSettings.PaperSize = PD_Mannschaft.PrinterSettings.PaperSizes.Item(i)
				Exit For
			End If
		Next i
		Druckbereich(e.PageSettings)
		' PrintableArea is in hundredths of an inch, so multiplying by 0.254 gives millimetres.
		Dim DReal As Single = e.PageSettings.PrintableArea.Width * CSng(0.254)
		Din4Höhe = e.PageSettings.PrintableArea.Height * CSng(0.254)
		With e.PageSettings.Margins
			
			' The 90 × 2 = 180 wide table is centred. For example, a printable width of 800 gives
			' 203.2, and (203.2 - 180) / 2 = 11.6, which CInt turns into 12.
			.Left = CInt((DReal - DrBreite * TxtL) / 2)
			.Top = 10
		End With
		
	End Sub
	
	
	Private Sub PrintPreviewDialog1_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
		' Resetting the counter makes every preview pass start at page 1, and the heading is
		' printed again.
		m_CurrentPage = 0
	End Sub
	
	Private Sub PrintPreviewDialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs)
		PrintPreviewDialog1.Top = 0
	End Sub
End Class
