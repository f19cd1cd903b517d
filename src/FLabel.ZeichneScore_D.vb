' Draws one golf scorecard onto a print page, placed in the left or right half of a landscape A4
' sheet or at a fixed left position. BereinigeTees first supplies the tee lengths, colour indexes
' and the ok flag, and ok decides whether one or two length columns are printed. The method then
' picks the marker from the start list, optionally colours the length cells, writes lengths and
' nine-hole sums, draws the grid, and prints hole numbers, Vor, par and the player's strokes.
' Last, it looks up the marker in GridStart and may print the marker's strokes in column 105. o_Sc
' and L_Sc are not declared here and are overwritten on each call.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form
	
	
	Public Sub ZeichneScore_D(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef Hcp As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche() As Short, ByRef Laufz As Short, ByRef Zähler() As String, ByRef ZählerSpArt() As String, ByRef NrInStartliste As Short, ByVal NurEinzel As Boolean, ByVal PNr() As Short, ByVal SpArt As String)
		Dim Zähler1 As String
		Dim ZählerSpArt1 As String
		Dim Par_9, Gefte, z1, i, ProMann, m, R As Short
		Dim y1(2), y2(2) As Short
		Dim StartH_9 As Short
		' The thin pen draws ordinary grid lines and the 0.4 pen draws the outline and section
		' borders; both are disposed in the Finally block.
		Dim SchwarzStift As New System.Drawing.Pen(System.Drawing.Color.Black, 0.1)
		Dim SchwarzStiftD As New System.Drawing.Pen(System.Drawing.Color.Black, 0.4)
		Dim ZeileStift As System.Drawing.Pen
		Dim ZStiftD As System.Drawing.Pen
        ' DashPattern values are multiples of the pen width, so this gives dash 4, gap 2, dash 1,
        ' gap 3 for the dividing line.
        Dim FarbArr() As Single = New Single() {4, 2, 1, 3}
        Dim Fett As Boolean = True

        ' Indexes 0 to 4 exist, but the loop below only creates hole arrays for 1 to 4. Any use of
        ' index 0 depends on what BereinigeTees puts there.
        Dim m_Laenge(4) As PlatzZuordnungsTyp
        Dim DieTees As PlatzZuordnungsTyp
        Dim ok As Boolean
        Dim gefunden As Boolean
        Dim Vorg44 As String
        Dim L_ML, Ln As Single

        Dim c(3) As Short
        ' c holds the colour indexes for the left and right length columns. s holds tee numbers
        ' that are compared with Farbe - 1 further down.
        Dim s(4) As Short
        Dim Rd As Short = 0

        Dim FarbeMann(4) As Short

        Dim PlatzZ As Short

        ZStiftD = New System.Drawing.Pen(System.Drawing.Color.Black, 0.1)
        Try

        With ZStiftD
            .DashPattern = FarbArr
        End With

        For ProMann = 1 To 4
            ' New Short(17) gives 18 elements, indexes 0 to 17, one per hole.
            m_Laenge(ProMann).Par = New Short(17) {}
            m_Laenge(ProMann).Vor = New Short(17) {}
            m_Laenge(ProMann).NR = New Short(17) {}
            m_Laenge(ProMann).Laenge = New Short(17) {}
        Next ProMann

        BereinigeTees(PNr, m_Laenge, c, s, Teilnehmer, ok, Vorg44)

        ' The marker is the next player in the start list, and the last player wraps to entry 0.
        ' With Laufz 3, position 1 takes Zähler(2) and position 3 takes Zähler(0). If either value
        ' is -1, Zähler1 stays Nothing, so the GridStart lookup below finds nothing.
        If NrInStartliste > -1 And Laufz > -1 Then
            If NrInStartliste < Laufz Then
                Zähler1 = Zähler(NrInStartliste + 1)
                ZählerSpArt1 = ZählerSpArt(NrInStartliste + 1)
            Else
                Zähler1 = Zähler(0)
                ZählerSpArt1 = ZählerSpArt(0)
            End If
        End If

        ' The top edge sits 27 mm down, corrected by the printer's top margin after conversion
        ' with Zoll100toMM.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM

        If proseite = 1 Then
            If RB_A4.Checked Then
                ' Centres the 130-wide card in the left half. For a half width of 148.5 this gives
                ' (148.5 - 130) / 2 = 9.25, minus half the left margin.
                L_Sc = (DinA4Höhe / 2 - 130) / 2 - RechteckL.Left / 2 * Zoll100toMM 'Linker Seitenrand berücksichtigen
                ' A dashed vertical line is drawn at mid-sheet, across the full sheet height, only
                ' for the first card on an A4 sheet.
                ev.Graphics.DrawLine(ZStiftD, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9 - RechteckL.Left * Zoll100toMM
            End If
        Else
            ' The second card is centred the same way in the right half, so it starts at half
            ' width plus the same centring gap.
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If

        ÜberschriftS(ev, o_Sc, L_Sc, False, Fett, Datum)

        ' Name and handicap use font size 12 for up to two participants and 10 otherwise. The
        ' fields ending in "#" pair in order with the comma-separated column offsets.
        DZeile(ev, IIf(Teilnehmer <= 2, 12, 10), o_Sc - 9, SName & Hcp & "#", "0,", "L", Fett, -1)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)

        If PD_Score.PrinterSettings.SupportsColor And CheckFarbe.CheckState = System.Windows.Forms.CheckState.Checked Then
            If Not ok Then
                ' Rows run from o_Sc + 9.5 and o_Sc + 75, nine rows of 6.5 each (58.5 high),
                ' filling the length column between the vertical lines at 36 and 48.
                ev.Graphics.FillRectangle(ColorBack_B(c(0)), L_Sc + 36, o_Sc + 9.5F, 12, 58.5F)   'Hinterlegung Schläger 1-9 mit Farbe des linken Mannes
                ev.Graphics.FillRectangle(ColorBack_B(c(0)), L_Sc + 36, o_Sc + 75, 12, 58.5F)  'Hinterlegung Schläger 10-18 mit Farbe des linken Mannes
            Else
                ' Each hole's length cell is split diagonally. The upper-left triangle takes
                ' colour c(0) and the lower-right one c(1), matching where the two length values
                ' are printed below.
                L_ML = 3 : Ln = 35.9
                For i = 1 To 18
                    If i = 10 Then L_ML = L_ML + 7
                    L_ML = L_ML + 6.5
                    Dim FPunkte1(2), FPunkte2(2) As System.Drawing.PointF
                    FPunkte1(0) = New System.Drawing.PointF(L_Sc + Ln, o_Sc + L_ML)
                    FPunkte1(1) = New System.Drawing.PointF(L_Sc + Ln + 12, o_Sc + L_ML)
                    FPunkte1(2) = New System.Drawing.PointF(L_Sc + Ln, o_Sc + L_ML + 6.5)
                    ev.Graphics.FillPolygon(ColorBack_B(c(0)), FPunkte1)
                    FPunkte2(0) = New System.Drawing.PointF(L_Sc + Ln, o_Sc + L_ML + 6.5)
                    FPunkte2(1) = New System.Drawing.PointF(L_Sc + Ln + 12, o_Sc + L_ML)
                    FPunkte2(2) = New System.Drawing.PointF(L_Sc + Ln + 12, o_Sc + L_ML + 6.5)
                    ev.Graphics.FillPolygon(ColorBack_B(c(1)), FPunkte2)
                Next i
            End If
        Else
            ' Without colour printing, both length columns use colour index 1.
            c(0) = 1 : c(1) = 1
        End If


        ' L_ML starts at 3 and steps 6.5 per hole, with an extra 7 before hole 10. Hole 1 is at
        ' 9.5, hole 9 at 61.5 and hole 10 at 75, skipping the out row.
        If Not ok Then
            L_ML = 3
            For Gefte = 1 To 18
                If Gefte = 10 Then L_ML = L_ML + 7
                L_ML = L_ML + 6.5
                DZeile(ev, 10, o_Sc + 1.5 + L_ML, m_Laenge(0).Laenge(Gefte - 1).ToString & "#", "42,", "M", False, c(0))
                If Gefte <= 9 Then
                    y1(0) = y1(0) + m_Laenge(0).Laenge(Gefte - 1)
                Else
                    y2(0) = y2(0) + m_Laenge(0).Laenge(Gefte - 1)
                End If

            Next Gefte

            ' The back-nine block repeats the front-nine sum in its own out row below the in row,
            ' then shows the total at 148.5.
            DZeile(ev, 10, o_Sc + 141.5, y1(0).ToString & "#", "42,", "M", False, -1)
            DZeile(ev, 10, o_Sc + 135, y2(0).ToString & "#", "42,", "M", False, -1)

            DZeile(ev, 10, o_Sc + 69.5, y1(0).ToString & "#", "42,", "M", False, -1)
            DZeile(ev, 10, o_Sc + 148.5, (y1(0) + y2(0)).ToString & "#", "42,", "M", False, -1)
        Else
            For ProMann = 0 To 1
                ' Finds the participant whose Farbe - 1 equals this column's tee. If none matches,
                ' the For loop ends with m equal to Teilnehmer.
                For m = 0 To Teilnehmer - 1
                    'Gucken, ob der Spieler die gleiche Farbe hat wie die Gespielte
                    If m_Laenge(m).Farbe - 1 = s(ProMann) Then Exit For
                Next m
                L_ML = 3
                For Gefte = 1 To 18
                    If Gefte = 10 Then L_ML = L_ML + 7
                    L_ML = L_ML + 6.5
                    If ProMann = 0 Then
                        ' The left value is left-aligned at 36 and raised (0.3). The right value
                        ' is right-aligned at 48 and lowered (+3), so each sits in its own
                        ' triangle.
                        DZeile(ev, 10, o_Sc + 0.3 + L_ML, m_Laenge(m).Laenge(Gefte - 1).ToString & "#", "36,", "L", False, c(0))
                    Else
                        DZeile(ev, 10, o_Sc + 3 + L_ML, m_Laenge(m).Laenge(Gefte - 1).ToString & "#", "48,", "R", False, c(1))
                    End If
                    If Gefte <= 9 Then
                        y1(ProMann) = y1(ProMann) + m_Laenge(m).Laenge(Gefte - 1)
                    Else
                        y2(ProMann) = y2(ProMann) + m_Laenge(m).Laenge(Gefte - 1)
                    End If
                Next Gefte

            Next ProMann



            ' Sums use font size 8 and the same left/right offsets, so both columns' totals fit in
            ' one cell.
            DZeile(ev, 8, o_Sc + 140.5, y1(0).ToString & "#", "36,", "L", False, -1)
            DZeile(ev, 8, o_Sc + 134, y2(0).ToString & "#", "36,", "L", False, -1)
            DZeile(ev, 8, o_Sc + 68.5, y1(0).ToString & "#", "36,", "L", False, -1)
            DZeile(ev, 8, o_Sc + 147.5, (y1(0) + y2(0)).ToString & "#", "36,", "L", False, -1)

            DZeile(ev, 8, o_Sc + 71.5, y1(1).ToString & "#", "48,", "R", False, -1)
            DZeile(ev, 8, o_Sc + 143.5, y1(1).ToString & "#", "48,", "R", False, -1)
            DZeile(ev, 8, o_Sc + 137, y2(1).ToString & "#", "48,", "R", False, -1)
            DZeile(ev, 8, o_Sc + 150.5, (y1(1) + y2(1)).ToString & "#", "48,", "R", False, -1)

        End If
        ' The card outline is 130 wide and 154 high; every other position is an offset from o_Sc
        ' and L_Sc.
        ev.Graphics.DrawRectangle(SchwarzStiftD, L_Sc, o_Sc, 130, 154) 'Rechteck
        '''************************ Vertikale Linien

        LinieL_Sc(ev, SchwarzStift, o_Sc, 154 + o_Sc, "12,24,36,48,105,117,")
        LinieL_Sc(ev, SchwarzStiftD, o_Sc, 154 + o_Sc, "60,76,92,")

        '''************************ Horizontale Linien bis zur Mitte
        L_ML = 3
        For Gefte = 1 To 9
            L_ML = L_ML + 6.5
            ' Only the first line, at 9.5, is thick because it closes the header row.
            If Gefte = 1 Then ZeileStift = SchwarzStiftD Else ZeileStift = SchwarzStift

            LinieQ_Sc(ev, ZeileStift, L_Sc, 130 + L_Sc, KiPQ(L_ML) & ",")

        Next Gefte
        ' 68 is the bottom of hole 9 (61.5 + 6.5) and 75 closes the out row, so both are drawn
        ' thick.
        LinieQ_Sc(ev, SchwarzStiftD, L_Sc, 130 + L_Sc, "68,")
        LinieQ_Sc(ev, SchwarzStiftD, L_Sc, 130 + L_Sc, "75,")

        '''************************ Die nächsten 10 Zeilen
        L_ML = 75
        For Gefte = 1 To 8
            L_ML = L_ML + 6.5
            LinieQ_Sc(ev, SchwarzStift, L_Sc, 130 + L_Sc, KiPQ(L_ML) & ",")
        Next Gefte

        ' 133.5 is the bottom of hole 18 (127 + 6.5). The lines at 140 and 146.5 then separate the
        ' in, out and total rows.
        LinieQ_Sc(ev, SchwarzStiftD, L_Sc, 130 + L_Sc, "133.5,")

        LinieQ_Sc(ev, SchwarzStift, L_Sc, 130 + L_Sc, "140,")
        LinieQ_Sc(ev, SchwarzStiftD, L_Sc, 130 + L_Sc, "146.5,")
        DZeile(ev, 12, o_Sc + 2.5, res("247") & "#Par#", "18.5,30,", "M", False, -1)
        DZeile(ev, 9, o_Sc + 1, res("482") & "#", "42,", "M", False, -1)
        DZeile(ev, 8, o_Sc + 5, Vorg44 & "#", "42,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Score#", "6,68,", "M", False, -1)
        ' The marker's short name is added to the header when CheckZähler is checked or when the
        ' card is not a single card.
        If CheckZähler.CheckState = System.Windows.Forms.CheckState.Checked Or Not NurEinzel Then
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#" & res("92") & "#" & Kürzel(Zähler1) & "#", "6,68,111,", "M", False, -1)
        Else
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#" & res("92") & "#", "6,68,", "M", False, -1)
        End If

        DZeile(ev, 8, o_Sc + 2, res("479") & "#", "111,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 69, "out#", "54,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 134.5, "in#", "54,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 141, "out#", "54,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 148, "total#", "54,", "M", False, -1)
        DZeile(ev, 8, o_Sc + 71, MaxT(ev, 8, 35, Name2_9, False) & "#", "6,", "M", False, -1)

        ' Starting at -6.5 makes the first text row o_Sc + 10.5, which places each value in its
        ' hole row under the header.
        L_ML = -6.5
        For Gefte = 1 To 9
            L_ML = L_ML + 6.5

            DZeile(ev, 12, o_Sc + 10.5 + L_ML, NR(Gefte - 1).ToString & "#", "6,", "M", Fett, -1)
            DZeile(ev, 12, o_Sc + 10.5 + L_ML, Vor(Gefte - 1).ToString & "#" & Par(Gefte - 1).ToString & "#", "18,30,42,", "M", False, -1)
            ' Strokes are left out only for game type "Z" with CheckStriche checked. TStrich is
            ' indexed with the stroke count plus one, so 0 strokes reads TStrich(1).
            If Not (SpArt = "Z" And CheckStriche.Checked) Then
                DZeile(ev, 12, o_Sc + 10.5 + L_ML, TStrich(Striche(Gefte - 1) + 1) & "#", "50,", "L", False, -1)
            End If
            Par_9 = Par_9 + Par(Gefte - 1)
        Next Gefte
        DZeile(ev, 12, o_Sc + 69, Par_9.ToString & "#", "30,", "M", False, -1)
        ' Adds the 7 for the out row before the back nine, matching the grid.
        L_ML = L_ML + 7
        For Gefte = 10 To 18
            L_ML = L_ML + 6.5

            DZeile(ev, 12, o_Sc + 10.5 + L_ML, NR(Gefte - 1).ToString & "#", "6,12,", "M", Fett, -1)
            DZeile(ev, 12, o_Sc + 10.5 + L_ML, Vor(Gefte - 1).ToString & "#" & Par(Gefte - 1).ToString & "#", "18,30,", "M", False, -1)
            If Not (SpArt = "Z" And CheckStriche.Checked) Then
                DZeile(ev, 12, o_Sc + 10.5 + L_ML, TStrich(Striche(Gefte - 1) + 1) & "#", "50,", "L", False, -1)
            End If
            z1 = z1 + Par(Gefte - 1)
        Next Gefte
        DZeile(ev, 12, o_Sc + 134.5, z1.ToString & "#", "30,", "M", Fett, -1)
        DZeile(ev, 12, o_Sc + 141, Par_9.ToString & "#", "30,", "M", Fett, -1)
        DZeile(ev, 12, o_Sc + 148, (Par_9 + z1).ToString & "#", "30,", "M", Fett, -1)
        DZeile(ev, 8, o_Sc + 156, RTrim(TextScorekarte.Text) & "#", "0,", "L", False, -1)

        ' Single cards name the player and, if CheckZähler is checked, the marker under the
        ' signature lines. Otherwise two labelled blank lines are printed.
        If NurEinzel Then
            DZeile(ev, 8, o_Sc + 165, res("483") & " " & res("92") & "#" & res("483") & " " & res("479") & "#", "0,67,", "L", False, -1)
            If CheckZähler.CheckState = System.Windows.Forms.CheckState.Checked Then DZeile(ev, 8, o_Sc + 168, "(" & SName & ")#(" & Zähler1 & ")#", "0,67,", "L", False, -1) Else DZeile(ev, 8, o_Sc + 168, "(" & SName & ")#", "0,", "L", False, -1)
        Else
            DZeile(ev, 8, o_Sc + 164, res("483") & "#" & res("483") & "#", "0,67,", "L", False, -1)
            DZeile(ev, 8, o_Sc + 167, res("92") & ":#" & res("479") & ":#", "0,67,", "L", False, -1)
        End If

        ' Without the marker option on a single card, column 105 stays empty. Return still runs
        ' Finally, so the pens are disposed.
        If CheckZähler.CheckState = System.Windows.Forms.CheckState.Unchecked And NurEinzel Then Return

        '''************************ Handicap und Platz ermitteln

        For R = 0 To GridStart.RowCount - 1
            If Zähler1 <> vbNullString Then
                ' Column 3 of GridStart is compared with the marker name. Columns 4 and 10 of the
                ' first matching row supply the marker's handicap and the PlatzZ passed to
                ' HolePlatzDat.
                If GridStart.Item(3, R).Value = Zähler1 Then
                    StartH_9 = GridStart.Item(4, R).Value
                    PlatzZ = GridStart.Item(10, R).Value
                    gefunden = True
                    Exit For
                End If
            End If
        Next R

        ' If no row matches, nothing more is printed; Finally still disposes the pens.
        If Not gefunden Then Exit Sub

        If Not (ZählerSpArt1 = "Z" And CheckStriche.Checked) Then
            HolePlatzDat(PlatzZ, DieTees)
            ' Striche is the caller's array, so anything Handicap stores in it is what column 105
            ' shows, and the caller also sees it after return.
            Handicap(StartH_9, DieTees.Vor, Striche)

            L_ML = -6.5
            For Gefte = 1 To 9
                L_ML = L_ML + 6.5
                DZeile(ev, 12, o_Sc + 10.5 + L_ML, TStrich(Striche(Gefte - 1) + 1) & "#", "105,", "L", False, -1)  'Striche
            Next Gefte
            L_ML = L_ML + 7
            For Gefte = 10 To 18
                L_ML = L_ML + 6.5
                DZeile(ev, 12, o_Sc + 10.5 + L_ML, TStrich(Striche(Gefte - 1) + 1) & "#", "105,", "L", False, -1)  'Striche
                z1 = z1 + Par(Gefte - 1)
            Next Gefte
        End If

        Finally
            ' Disposing only these three pens is enough, because ZeileStift just refers to one of
            ' the first two.
            SchwarzStift.Dispose()
            SchwarzStiftD.Dispose()
            ZStiftD.Dispose()
        End Try
    End Sub
End Class
