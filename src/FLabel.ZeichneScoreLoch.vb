' Draws one printed hole-by-hole scorecard for a group onto the print page. The card is placed in
' the left or right half of the sheet. It then draws optional tee lengths, the grid and header
' texts, hole numbers, values and par with front, back and total sums, team names read from
' Lochmannschaft.dat, and per-player handicap marks. BereinigeTees must run first because it fills
' the tee assignments, colours and the b_9_Loch flag that decide how lengths are drawn. All
' positions are millimetre offsets from the fields o_Sc and L_Sc, which are set here.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form
    Public Sub ZeichneScoreLoch(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Teilnehmer As Short, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Namen() As String, ByRef TurnHcp() As String, ByRef PNr_ProAM() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByVal MitLänge As Boolean)
        Dim Nix As Object
        ' Record buffer for the random-access team file; its Len also fixes the record size used
        ' to open and count that file.
        Dim Loch As MODULE1.LochMannschaftTyp
        Dim MName1, MName2 As String
        Dim b_9_Loch As Boolean
        Dim TName_MM As String
        Dim PS, PS2 As Short
        ' Redimensioned to 18 entries before each player's handicap is computed, so one player's
        ' values never carry over to the next.
        Dim HCP_Platz(0) As Short
        Dim i As Short
        Dim SpNr As Short
        Dim Pen2 As Pen
        Dim AusfLinie As Pen
        Dim Pen3 As Pen
        Dim Pen4 As Pen
        Dim Mitankreuzen As Boolean
        ' Index 0 or 1 matches LAuswahl, the left or right tee column; index 0 is the one used for
        ' a single tee.
        Dim MSumme(2) As Short
        Dim PSumme(2) As Short
        Dim Löcher(4) As Short
        Dim PlatzZuordLoch(4) As MODULE1.PlatzZuordnungsTyp
        Dim Farbe(4) As Short
        Dim FarbeP As Short
        Dim LAuswahl As Short
        Dim TNr(4) As Short
        Dim DatensatzNr As Integer
        Dim PointP1 As PointF
        Dim PointP2 As PointF
        Dim PointP3 As PointF
        Dim Points() As PointF
        Dim toppos As Single
        Dim CY As Single
        Dim ItemTempl As Single
        Dim Z As Short
        Dim Turn_Handicap As Short
        AusfLinie = New Pen(Color.Black, 0.1!)
        Pen3 = New Pen(Color.Black, 0.4!)
        Mitankreuzen = True
        FarbeP = 0
        Pen4 = New Pen(Color.Black, 0.1!)
        With Pen4
            .DashPattern = New Single() {4, 2, 1, 3}
        End With
        ' Each tee slot gets 18 entries (0 to 17), one per hole, before BereinigeTees fills them.
        For i = 1 To 4
            ReDim PlatzZuordLoch(i).Par(17)
            ReDim PlatzZuordLoch(i).Vor(17)
            ReDim PlatzZuordLoch(i).NR(17)
            ReDim PlatzZuordLoch(i).Laenge(17)
        Next i
        ' Prüfen wieviele Abschläge möglich sind
        BereinigeTees(PNr_ProAM, PlatzZuordLoch, Farbe, TNr, Teilnehmer, b_9_Loch, TName_MM)
        ' The top edge sits 27 mm down, shifted back by the printable-area top offset converted
        ' with Zoll100toMM, so the card lands in the same physical place on printers with
        ' different margins.
        o_Sc = 27.0! - RechteckL.Top * Zoll100toMM
        ' Überschrift
        If proseite = 1 Then
            ' On A4 the 130 mm card is centred in the left half: half the sheet minus 130, halved,
            ' gives equal margins. A dashed fold line is then drawn at the middle. Page 2 uses the
            ' same margin offset from the middle.
            If RB_A4.Checked Then
                L_Sc = (DinA4Höhe / 2 - 130.0!) / 2 - RechteckL.Left / 2 * Zoll100toMM
                ev.Graphics.DrawLine(Pen4, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130!) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If
        ÜberschriftS(ev, o_Sc, L_Sc, Nix, Mitankreuzen, Datum)
        ' Larger text for the course name when there are at most two participants, otherwise 10.
        ItemTempl = IIf(Teilnehmer <= 2, 12, 10)
        DZeile(ev, ItemTempl, o_Sc - 9, SName & "#", "0,", "L", Mitankreuzen)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False)
        ' Coloured tee backgrounds are drawn only when the printer supports colour, lengths are
        ' wanted and the checkbox is on. Otherwise both colour indexes are forced to 1 for the
        ' length text.
        If PD_Score.PrinterSettings.SupportsColor And MitLänge And CheckFarbe.CheckState = System.Windows.Forms.CheckState.Checked Then
            If b_9_Loch = False Then
                ' Two 9-row blocks, each 9 × 6.5 = 58.5 mm tall, start at 9.5 and 75 mm, which
                ' leaves the 7 mm sum row between them.
                ev.Graphics.FillRectangle(ColorBack_B(Farbe(0)), L_Sc + 36, o_Sc + 9.5F, 13.7F, 58.5F)
                ev.Graphics.FillRectangle(ColorBack_B(Farbe(0)), L_Sc + 36.0!, o_Sc + 75.0!, 13.7!, 58.5!)
            Else
                CY = 3
                toppos = 35.9
                ' Each row is split diagonally into two triangles, the upper-left one in Farbe(0)
                ' and the lower-right one in Farbe(1), so two tee colours share one cell.
                For i = 1 To 18
                    ' Row positions: CY starts at 3 and each hole adds 6.5, so hole 1 is at 9.5
                    ' and hole 9 at 61.5. Before hole 10 an extra 7 is added, giving 75, and hole
                    ' 18 ends at 127.
                    If i = 10 Then CY = CY + 7
                    CY = CY + 6.5
                    PointP1 = New PointF(L_Sc + toppos, o_Sc + CY)
                    PointP2 = New PointF(L_Sc + toppos + 13.7, o_Sc + CY)
                    PointP3 = New PointF(L_Sc + toppos, o_Sc + CY + 6.5)
                    Points = New PointF() {PointP1, PointP2, PointP3}
                    ev.Graphics.FillPolygon(ColorBack_B(Farbe(0)), Points)
                    PointP1 = New PointF(L_Sc + toppos, o_Sc + CY + 6.5)
                    PointP2 = New PointF(L_Sc + toppos + 13.7, o_Sc + CY)
                    PointP3 = New PointF(L_Sc + toppos + 13.7, o_Sc + CY + 6.5)
                    Points = New PointF() {PointP1, PointP2, PointP3}
                    ev.Graphics.FillPolygon(ColorBack_B(Farbe(1)), Points)
                Next
            End If
        Else
            Farbe(0) = 1
            Farbe(1) = 1
        End If
        If MitLänge Then
            If b_9_Loch = False Then
                CY = 3
                For i = 1 To 18
                    If i = 10 Then CY = CY + 7
                    CY = CY + 6.5
                    DZeile(ev, 10, o_Sc + 1.5 + CY, PlatzZuordLoch(0).Laenge(i - 1).ToString & "#", "43,", "M", False, Farbe(0))
                    If i <= 9 Then
                        MSumme(0) = MSumme(0) + PlatzZuordLoch(0).Laenge(i - 1)
                    Else
                        PSumme(0) = PSumme(0) + PlatzZuordLoch(0).Laenge(i - 1)
                    End If
                Next i
            Else
                ' For each of the two tee columns, finds the first player slot whose Farbe minus 1
                ' equals that tee's TNr, then prints that slot's lengths.
                For LAuswahl = 0 To 1
                    For SpNr = 0 To Teilnehmer - 1
                        ' Leaving the loop early keeps SpNr pointing at the matching slot for the
                        ' length loop below.
                        If PlatzZuordLoch(SpNr).Farbe - 1 = TNr(LAuswahl) Then Exit For
                    Next
                    CY = 3
                    For i = 1 To 18
                        If i = 10 Then CY = CY + 7
                        CY = CY + 6.5
                        If LAuswahl = 0 Then
                            ' links liegende Spielerin
                            DZeile(ev, 10, o_Sc + 0.3 + CY, PlatzZuordLoch(SpNr).Laenge(i - 1).ToString & "#", "36,", "L", False, Farbe(0))
                        Else
                            ' rechts liegende Spielerin
                            DZeile(ev, 10, o_Sc + 3 + CY, PlatzZuordLoch(SpNr).Laenge(i - 1).ToString & "#", "50,", "R", False, Farbe(1))
                        End If
                        ' Holes 1–9 go into MSumme and holes 10–18 into PSumme, each per column.
                        If i <= 9 Then
                            MSumme(LAuswahl) = MSumme(LAuswahl) + PlatzZuordLoch(SpNr).Laenge(i - 1)
                        Else
                            PSumme(LAuswahl) = PSumme(LAuswahl) + PlatzZuordLoch(SpNr).Laenge(i - 1)
                        End If
                    Next i
                Next LAuswahl
            End If
            DZeile(ev, 9, o_Sc + 1, res("482") & "#", "43,", "M", False)
            DZeile(ev, 9, o_Sc + 5, TName_MM & "#", "43,", "M", False)
        End If
        ' Card outline is 130 × 154 mm. The thick verticals at 50, 70, 90 and 110 mark four 20 mm
        ' player columns. The thin verticals at 58, 78, 98 and 118 start below the 9.5 mm header.
        ev.Graphics.DrawRectangle(Pen3, L_Sc, o_Sc, 130.0!, 154.0!)
        LinieL_Sc(ev, AusfLinie, o_Sc, 154.0! + o_Sc, "12,24,36,")
        LinieL_Sc(ev, Pen3, o_Sc, 154.0! + o_Sc, "50,70,90,110,")
        LinieL_Sc(ev, AusfLinie, o_Sc + 9.5, 154.0! + o_Sc, "58,78,98,118,")
        ' For Turnierart 3, 4, 5 and 7, two names stack in each of two columns. For 0, 1 and 2,
        ' each of the four names gets its own column, with its TSpV value on the second line.
        Select Case Tage.Turnierart
            Case 3, 4, 5, 7
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0)) & "#", "51,", "L", False)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(2)) & "#", "71,", "L", False)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Namen(1)) & "#", "51,", "L", False)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Namen(3)) & "#", "71,", "L", False)
            Case 0, 1, 2
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0)) & "#", "51,", "L", False)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(1)) & "#", "71,", "L", False)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(2)) & "#", "91,", "L", False)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(3)) & "#", "111,", "L", False)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp((TurnHcp(0)))) & "#", "51,", "L", False)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp((TurnHcp(1)))) & "#", "71,", "L", False)
                ' The first two TSpV values are always printed; the third and fourth only when
                ' that name is set.
                If Namen(2) <> Nothing Then DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp((TurnHcp(2)))) & "#", "91,", "L", False)
                If Namen(3) <> Nothing Then DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp((TurnHcp(3)))) & "#", "111,", "L", False)
        End Select
        CY = 3
        For i = 1 To 9
            CY = CY + 6.5
            ' Only the line under the header (CY = 9.5) is thick; the other front-nine row lines
            ' are thin.
            If i = 1 Then Pen2 = Pen3 Else Pen2 = AusfLinie
            LinieQ_Sc(ev, Pen2, L_Sc, 130.0! + L_Sc, KiPQ(CY) & ",")
        Next i
        LinieQ_Sc(ev, Pen3, L_Sc, 130.0! + L_Sc, "68,")
        LinieQ_Sc(ev, Pen3, L_Sc, 130.0! + L_Sc, "75,")
        CY = 75
        For i = 1 To 8
            CY = CY + 6.5
            LinieQ_Sc(ev, AusfLinie, L_Sc, 130.0! + L_Sc, KiPQ(CY) & ",")
        Next i
        LinieQ_Sc(ev, Pen3, L_Sc, 130.0! + L_Sc, "133.5,")
        LinieQ_Sc(ev, AusfLinie, L_Sc, 130.0! + L_Sc, "140,")
        LinieQ_Sc(ev, Pen3, L_Sc, 130.0! + L_Sc, "146.5,")
        DZeile(ev, 12, o_Sc + 3, res("247") & "#Par#", "18.5,30,", "M", False)
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#", "6,", "M", False)
        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9) & "#", "6,", "M", False)
        DZeile(ev, 8, o_Sc + 71, MaxT(ev, 8, 35, Name2_9) & "#", "6,", "M", False)
        DZeile(ev, 12, o_Sc + 69, "out#", "42.5,", "M", False)
        DZeile(ev, 12, o_Sc + 134.5, "in#", "42.5,", "M", False)
        DZeile(ev, 12, o_Sc + 141, "out#", "42.5,", "M", False)
        DZeile(ev, 12, o_Sc + 148, "total#", "42.5,", "M", False)
        ' Starting at -6.5 puts hole 1 at o_Sc + 10.5, inside the first row. After hole 9 (CY 52)
        ' the extra 7 moves hole 10 to 65.5.
        CY = -6.5
        For i = 1 To 9
            CY = CY + 6.5
            DZeile(ev, 12, o_Sc + 10.5 + CY, NR(i - 1).ToString & "#", "6,", "M", Mitankreuzen)
            DZeile(ev, 12, o_Sc + 10.5 + CY, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,42,", "M", False)
            PS = PS + Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 69, PS.ToString & "#", "30,", "M", Mitankreuzen)
        CY = CY + 7
        For i = 10 To 18
            CY = CY + 6.5
            DZeile(ev, 12, o_Sc + 10.5 + CY, NR(i - 1).ToString & "#", "6,12,", "M", Mitankreuzen)
            DZeile(ev, 12, o_Sc + 10.5 + CY, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,", "M", False)
            PS2 = PS2 + Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 134.5, PS2.ToString & "#", "30,", "M", Mitankreuzen)
        ' The front-nine sum is repeated in the "out" row after "in", and the total is PS + PS2,
        ' for example 36 + 36 = 72.
        DZeile(ev, 12, o_Sc + 141, PS.ToString & "#", "30,", "M", Mitankreuzen)
        DZeile(ev, 12, o_Sc + 148, (PS + PS2).ToString & "#", "30,", "M", Mitankreuzen)
        DatensatzNr = FreeFile()
        FileOpen(DatensatzNr, "Lochmannschaft.dat", OpenMode.Random, , , Len(Loch))
        ' The record count is the file length divided by the record size. A blank team name falls
        ' back to a default label. If several records have the same side, the last one read wins,
        ' and a side with no record stays Nothing.
        For i = 1 To LOF(DatensatzNr) / Len(Loch)
            FileGet(DatensatzNr, Loch, i)
            If Loch.MannNr > 0 Then
                If Loch.MannschaftAB = "A" Then
                    MName1 = IIf(PrüfString(RTrim(Loch.Mannschaftsname)) = " ", "Mannschaft A", RTrim(Loch.Mannschaftsname))
                Else
                    MName2 = IIf(PrüfString(RTrim(Loch.Mannschaftsname)) = " ", "Mannschaft B", RTrim(Loch.Mannschaftsname))
                End If
            End If
        Next i
        FileClose(DatensatzNr)
        DZeile(ev, 8, o_Sc + 156, RTrim(TextScorekarte.Text) & "#", "0,", "L", False)
        DZeile(ev, 8, o_Sc + 164, res("483") & "#" & res("483") & "#", "0,67,", "L", False)
        DZeile(ev, 8, o_Sc + 167, MName1 & ":#" & MName2 & ":#", "0,67,", "L", False)
        Dim Handy As Object
        ' Same x-offsets as the four name columns, so each player's handicap marks line up under
        ' that player's name.
        Handy = New Object() {"51,", "71,", "91,", "111,"}
        Dim PL As Short
        PL = -1
        Select Case Tage.Turnierart
            Case 3, 4, 5, 7
                ' Team modes: Z steps by 2, so the handicap is taken from every second
                ' participant, and PL advances one column per step.
                For Z = 0 To Teilnehmer - 1 Step 2
                    ReDim HCP_Platz(17)
                    PL = PL + 1
                    Turn_Handicap = ExtrahiereTurnHcp(TurnHcp(Z))
                    Handicap(Turn_Handicap, Vor, HCP_Platz)
                    CY = -6.5
                    For i = 1 To 9
                        CY = CY + 6.5
                        DZeile(ev, 12, o_Sc + 10.5 + CY, TStrich(CShort(HCP_Platz(i - 1) + 1)) & "#", Handy(PL), "L", False)
                    Next i
                    CY = CY + 7
                    For i = 10 To 18
                        CY = CY + 6.5
                        DZeile(ev, 12, o_Sc + 10.5 + CY, TStrich(CShort(HCP_Platz(i - 1) + 1)) & "#", Handy(PL), "L", False)
                    Next i
                Next Z
            Case 0, 1, 2 : 'Einzel
                For Z = 0 To Teilnehmer - 1
                    ReDim HCP_Platz(17)
                    Turn_Handicap = ExtrahiereTurnHcp(TurnHcp(Z))
                    ' A leading "+" on the handicap text makes the value negative before it is
                    ' spread over the holes.
                    If VB.Left(TurnHcp(Z), 1) = "+" Then Turn_Handicap = Turn_Handicap * -1
                    Handicap(Turn_Handicap, Vor, HCP_Platz)
                    CY = -6.5
                    For i = 1 To 9
                        CY = CY + 6.5
                        DZeile(ev, 12, o_Sc + 10.5 + CY, TStrich(CShort(HCP_Platz(i - 1) + 1)) & "#", Handy(Z), "L", False)
                    Next i
                    CY = CY + 7
                    For i = 10 To 18
                        CY = CY + 6.5
                        DZeile(ev, 12, o_Sc + 10.5 + CY, TStrich(CShort(HCP_Platz(i - 1) + 1)) & "#", Handy(Z), "L", False)
                    Next i
                Next Z
        End Select
        ' Only the pens created here are disposed; Pen2 just refers to Pen3 or AusfLinie.
        AusfLinie.Dispose()
        Pen3.Dispose()
        Pen4.Dispose()
    End Sub
End Class
