' Draws one pro-am golf scorecard onto a print page for up to four players. It places the card on
' the left or right half of the sheet and can tint the tee-length column and print the lengths. It
' then rules the grid and writes hole numbers, stroke index, par and the par sums for each nine
' and the total, and marks handicap strokes for each player. The arrays PlatzZuordnung,
' PlatzinLine and FarbeLine and the values bolHcp and vorlU are handed to BereinigeTees, and the
' later drawing reads them. The card origin goes into the fields o_Sc and L_Sc before any drawing
' helper runs.
Imports System
Imports System.Math
Imports Word = Microsoft.Office.Interop.Word
Partial Class FLabel
    Inherits System.Windows.Forms.Form

    Public Sub ZeichneScoreProAm(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Int16, ByRef Datum As String, ByRef SName As String,
           ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Int16, ByRef Vor() As Int16, ByRef NR() As Int16, ByRef Namen() As String,
           ByRef TurnHcp() As String, ByRef PNr_ProAM() As Int16, ByRef Name1_9 As String, ByRef Name2_9 As String, ByVal PNr() As Int16, ByVal MitLänge As Boolean,
           ByVal SpArt As String)
        Dim Lh As Object
        Dim HcpIn, HcpOut As Int16()
        Dim Handicap_ As Int16() = New Int16(0) {}
        Dim br As New Pen(Color.Black, 0.1)
        Dim bt As New Pen(Color.Black, 0.4)
        Dim Pr As Int16
        Dim bolHcp As Boolean
        Dim upperrowempty As Boolean = True
        ' Slots 0 and 1 are filled, one per tee line, when lengths are summed.
        ReDim HcpIn(2)
        ReDim HcpOut(2)
        Dim HcpProBahn400(4), SchnPar_Out As Int16
        Dim Counter2 As Int16
        Dim vorlU As String
        Dim SchnPar As Int16
        Dim PlatzZuordnung() As MODULE1.PlatzZuordnungsTyp
        ReDim PlatzZuordnung(4)
        Dim PlatzinLine(4), FarbeLine(4), Counter As Int16
        Dim ProAM As Int16 = 0
        Dim Pos_y As Single
        Dim bsLänge As Pen = New Pen(Color.Black, 0.1)
        bsLänge.DashPattern = New Single() {4, 2, 1, 3}
        ' Only entries 1 to 4 get their 18 per-hole slots here, before the whole array is passed
        ' to BereinigeTees.
        For Counter = 1 To 4
            ReDim PlatzZuordnung(Counter).Par(17)
            ReDim PlatzZuordnung(Counter).Vor(17)
            ReDim PlatzZuordnung(Counter).NR(17)
            ReDim PlatzZuordnung(Counter).Laenge(17)
        Next
        BereinigeTees(PNr, PlatzZuordnung, PlatzinLine, FarbeLine, Teilnehmer, bolHcp, vorlU)

        ' o_Sc is the top edge of the card and L_Sc its left edge. All later y values are offsets
        ' from o_Sc.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM

        If proseite = 1 Then
            If Me.RB_A4.Checked Then
                ' On A4 the 130-wide card is centred in the left half of the sheet: half of the
                ' spare space, less half the printer's left offset. If a half page were 150 wide,
                ' the card would start 10 in, minus that offset.
                L_Sc = (DinA4Höhe / 2 - 130) / 2 - RechteckL.Left / 2 * Zoll100toMM
                ' Draws a dash-dotted line down the middle of the sheet, dividing the two card
                ' positions.
                ev.Graphics.DrawLine(bsLänge, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else
            ' The second card is centred in the right half in the same way, but here half the
            ' printer offset is added.
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If

        ÜberschriftS(ev, o_Sc, L_Sc, Lh, upperrowempty, Datum)
        ' The name gets a larger font when there are at most two participants.
        DZeile(ev, IIf(Teilnehmer <= 2, 12, 10), o_Sc - 9, SName & "#", "0,", "L", upperrowempty)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L")

        ' Tinting needs all three conditions: a colour printer, lengths being printed and the
        ' colour box ticked.
        If PD_Score.PrinterSettings.SupportsColor And MitLänge And Me.CheckFarbe.CheckState = CheckState.Checked Then
            If Not (bolHcp) Then
                ' With a single tee line, two blocks cover the length column (36 to 49.7). One
                ' spans the front-nine rows from 9.5 to 68, the other the back-nine rows from 75
                ' to 133.5.
                ev.Graphics.FillRectangle(ColorBack_B(PlatzinLine(0)), L_Sc + 36, o_Sc + 9.5F, 13.7F, 58.5F)
                ev.Graphics.FillRectangle(ColorBack_B(PlatzinLine(0)), L_Sc + 36, o_Sc + 75, 13.7F, 58.5F)
            Else
                ' With two tee lines, each hole cell is split diagonally. The upper-left triangle
                ' takes the colour of PlatzinLine(0) and the lower-right one that of
                ' PlatzinLine(1).
                Pos_y = 3
                Dim Pos_x As Single = 35.9
                For Counter = 1 To 18
                    ' The extra 7 skips the out-sum row between holes 9 and 10. Hole 1 starts at
                    ' 9.5, hole 9 at 61.5 and hole 10 at 75.
                    If Counter = 10 Then
                        Pos_y += 7
                    End If
                    Pos_y += 6.5
                    Dim P1, P2, P3 As PointF
                    P1 = New System.Drawing.PointF(L_Sc + Pos_x, o_Sc + Pos_y)
                    P2 = New System.Drawing.PointF(L_Sc + Pos_x + 13.7, o_Sc + Pos_y)
                    P3 = New System.Drawing.PointF(L_Sc + Pos_x, o_Sc + Pos_y + 6.5)
                    Dim p(2) As PointF
                    p(0) = P1
                    p(1) = P2
                    p(2) = P3
                    Dim ps() As PointF = p
                    ev.Graphics.FillPolygon(ColorBack_B(PlatzinLine(0)), ps)
                    P1 = New System.Drawing.PointF(L_Sc + Pos_x, o_Sc + Pos_y + 6.5)
                    P2 = New System.Drawing.PointF(L_Sc + Pos_x + 13.7, o_Sc + Pos_y)
                    P3 = New System.Drawing.PointF(L_Sc + Pos_x + 13.7, o_Sc + Pos_y + 6.5)
                    Dim p1p(2) As PointF
                    p1p(0) = P1
                    p1p(1) = P2
                    p1p(2) = P3
                    Dim ps1() As PointF = p1p
                    ev.Graphics.FillPolygon(ColorBack_B(PlatzinLine(1)), ps1)
                Next
            End If
        Else
            ' Without tinting, both tee lines use index 1. That index is later passed to DZeile
            ' for the length text.
            PlatzinLine(0) = 1
            PlatzinLine(1) = 1
        End If

        If MitLänge Then
            If Not (bolHcp) Then
                Pos_y = 3
                For Counter = 1 To 18
                    If Counter = 10 Then
                        Pos_y += 7
                    End If
                    Pos_y += 6.5
                    ' Lengths are read from entry 0, and the same row stepping is used as for the
                    ' tint.
                    DZeile(ev, 10, o_Sc + 1.5 + Pos_y, PlatzZuordnung(0).Laenge(Counter - 1).ToString & "#", "43,", "M", , PlatzinLine(0))
                    If Counter <= 9 Then
                        ' HcpIn collects holes 1 to 9 and HcpOut holes 10 to 18.
                        HcpIn(0) = HcpIn(0) + PlatzZuordnung(0).Laenge(Counter - 1)
                    Else
                        HcpOut(0) = HcpOut(0) + PlatzZuordnung(0).Laenge(Counter - 1)
                    End If
                Next
            Else
                For Pr = 0 To 1
                    ' This finds the first participant whose Farbe minus one equals this tee
                    ' line's colour. If none matches, the loop ends with Counter2 equal to
                    ' Teilnehmer, and that entry is read.
                    For Counter2 = 0 To Teilnehmer - 1
                        If PlatzZuordnung(Counter2).Farbe - 1 = FarbeLine(Pr) Then
                            Exit For
                        End If
                    Next
                    Pos_y = 3
                    For Counter = 1 To 18
                        If Counter = 10 Then
                            Pos_y += 7
                        End If
                        Pos_y += 6.5

                        If Pr = 0 Then
                            ' The first line's length sits high and left-aligned, in the
                            ' upper-left triangle. The second line's sits low and right-aligned,
                            ' in the lower-right one.
                            DZeile(ev, 10, o_Sc + 0.3 + Pos_y, PlatzZuordnung(Counter2).Laenge(Counter - 1).ToString & "#", "36,", "L", , PlatzinLine(0))
                        Else
                            DZeile(ev, 10, o_Sc + 3 + Pos_y, PlatzZuordnung(Counter2).Laenge(Counter - 1).ToString & "#", "50,", "R", , PlatzinLine(1))
                        End If
                        If Counter <= 9 Then
                            HcpIn(Pr) = HcpIn(Pr) + PlatzZuordnung(Counter2).Laenge(Counter - 1)
                        Else
                            HcpOut(Pr) = HcpOut(Pr) + PlatzZuordnung(Counter2).Laenge(Counter - 1)
                        End If
                    Next
                Next
            End If
            DZeile(ev, 9, o_Sc + 1, res("482") & "#", "43,", "M") 'Bahnlänge
            DZeile(ev, 9, o_Sc + 5, vorlU & "#", "43,", "M")
        End If
        ev.Graphics.DrawRectangle(bt, L_Sc, o_Sc, 130, 154)

        ' Thin lines separate hole, stroke index and par. Thick lines at 50, 70, 90 and 110 bound
        ' the four 20-wide player columns.
        LinieL_Sc(ev, br, o_Sc, 154 + o_Sc, "12,24,36,")
        LinieL_Sc(ev, bt, o_Sc, 154 + o_Sc, "50,70,90,110,")
        ' These lines start below the header, splitting each player column into parts 8 and 12
        ' wide.
        LinieL_Sc(ev, br, o_Sc + 9.5, 154 + o_Sc, "58,78,98,118,")
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0)) & "#", "51,", "L", False)
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(1)) & "#", "71,", "L")
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(2)) & "#", "91,", "L")
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(3)) & "#", "111,", "L")
        ' A first player marked "Pro" shows just that label instead of a handicap line.
        Dim übergabe As String = IIf(TurnHcp(0) = "Pro", "Pro", res("445") + " " + TurnHcp(0))
        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, übergabe) & "#", "51,", "L")
        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, res("445") + " " + TurnHcp(1)) & "#", "71,", "L")
        ' The handicap lines for players 3 and 4 print only when those players have names. Player
        ' 2's line always prints.
        If Namen(2) <> vbNullString Then
            DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, res("445") + " " + TurnHcp(2)) & "#", "91,", "L")
        End If
        If Namen(3) <> vbNullString Then
            DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, res("445") + " " + TurnHcp(3)) & "#", "111,", "L")
        End If
        Pos_y = 3
        Dim bs As Pen
        For Counter = 1 To 9
            Pos_y += 6.5
            ' The first line, under the header at 9.5, is thick and the remaining eight are thin.
            If Counter = 1 Then
                bs = bt
            Else
                bs = br
            End If
            LinieQ_Sc(ev, bs, L_Sc, 130 + L_Sc, KiPQ(Pos_y) & ",")
        Next
        ' Thick lines at 68 and 75 frame the out-sum row that follows hole 9.
        LinieQ_Sc(ev, bt, L_Sc, 130 + L_Sc, "68,")
        LinieQ_Sc(ev, bt, L_Sc, 130 + L_Sc, "75,")
        Pos_y = 75
        For Counter = 1 To 8
            Pos_y += 6.5
            LinieQ_Sc(ev, br, L_Sc, 130 + L_Sc, KiPQ(Pos_y) & ",")
        Next

        ' The bottom three rows hold the back-nine sum, the repeated front-nine sum and the total.
        LinieQ_Sc(ev, bt, L_Sc, 130 + L_Sc, "133.5,")
        LinieQ_Sc(ev, br, L_Sc, 130 + L_Sc, "140,")
        LinieQ_Sc(ev, bt, L_Sc, 130 + L_Sc, "146.5,")
        DZeile(ev, 12, o_Sc + 3, res("247") & "#Par#", "18.5,30,", "M")
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#", "6,", "M")
        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9) & "#", "6,", "M")
        DZeile(ev, 8, o_Sc + 71, MaxT(ev, 8, 35, Name2_9) & "#", "6,", "M")
        DZeile(ev, 12, o_Sc + 69, "out#", "42.5,", "M")
        DZeile(ev, 12, o_Sc + 134.5, "in#", "42.5,", "M")
        DZeile(ev, 12, o_Sc + 141, "out#", "42.5,", "M")
        DZeile(ev, 12, o_Sc + 148, "total#", "42.5,", "M")
        ' Starting at -6.5 puts the first text 10.5 below o_Sc, inside the hole 1 row.
        Pos_y = -6.5
        For Counter = 1 To 9
            Pos_y += 6.5
            DZeile(ev, 12, o_Sc + 10.5 + Pos_y, NR(Counter - 1).ToString & "#", "6,", "M", upperrowempty)
            DZeile(ev, 12, o_Sc + 10.5 + Pos_y, Vor(Counter - 1).ToString & "#" & Par(Counter - 1).ToString & "#", "18,30,42,", "M")
            ' SchnPar accumulates the front-nine par and SchnPar_Out the back-nine par. Both are
            ' printed in the summary rows.
            SchnPar = SchnPar + Par(Counter - 1)
        Next
        DZeile(ev, 12, o_Sc + 69, SchnPar.ToString & "#", "30,", "M", upperrowempty)
        Pos_y += 7
        For Counter = 10 To 18
            Pos_y += 6.5
            DZeile(ev, 12, o_Sc + 10.5 + Pos_y, NR(Counter - 1).ToString & "#", "6,12,", "M", upperrowempty)
            DZeile(ev, 12, o_Sc + 10.5 + Pos_y, Vor(Counter - 1).ToString & "#" & Par(Counter - 1).ToString & "#", "18,30,", "M")
            SchnPar_Out = SchnPar_Out + Par(Counter - 1)
        Next
        DZeile(ev, 12, o_Sc + 134.5, SchnPar_Out.ToString & "#", "30,", "M", upperrowempty)
        ' The front-nine par repeats beside the "out" label, so both nines sit together above the
        ' total.
        DZeile(ev, 12, o_Sc + 141, SchnPar.ToString & "#", "30,", "M", upperrowempty)
        DZeile(ev, 12, o_Sc + 148, (SchnPar + SchnPar_Out).ToString & "#", "30,", "M", upperrowempty)

        DZeile(ev, 8, o_Sc + 156, RTrim$(TextScorekarte.Text) & "#", "0,", "L")
        DZeile(ev, 8, o_Sc + 164, res("483") & "#" & res("483") & "#", "0,67,", "L")
        DZeile(ev, 8, o_Sc + 167, res("92") & ":#" & res("479") & ":#", "0,67,", "L")
        ' There is one stroke-mark column per player, offset 1 into that player's column. Only
        ' four columns exist, so at most four participants are covered.
        Dim nr_stroke As Object = New Object() {"51,", "71,", "91,", "111,"}
        ' Stroke marks are left out only for SpArt "Z" when CheckStriche is ticked.
        If Not (SpArt = "Z" And Me.CheckStriche.Checked) Then
            For Teilnehmer_ As Int16 = 0 To Teilnehmer - 1
                ReDim Handicap_(17)
                Dim Hcpin_ As Int16
                If TurnHcp(Teilnehmer_) = "Pro" Then
                    Hcpin_ = 0
                Else
                    ' "Pro" counts as handicap 0. A leading "+" marks a plus handicap and is
                    ' negated: "+2" gives Val 2, then -2, while "12" stays 12.
                    Hcpin_ = Val(TurnHcp(Teilnehmer_))
                End If
                If Strings.Left(TurnHcp(Teilnehmer_), 1) = "+" Then Hcpin_ = Hcpin_ * -1
                ' Handicap gets the player's handicap and the Vor stroke indexes and writes one
                ' value per hole into Handicap_. That value plus one selects the TStrich entry.
                Handicap(Hcpin_, Vor, Handicap_)
                Pos_y = -6.5
                For Counter = 1 To 9
                    Pos_y += 6.5
                    DZeile(ev, 12, o_Sc + 10.5 + Pos_y, TStrich(Handicap_(Counter - 1) + 1) & "#", nr_stroke(Teilnehmer_), "L")
                Next
                Pos_y += 7
                For Counter = 10 To 18
                    Pos_y += 6.5
                    DZeile(ev, 12, o_Sc + 10.5 + Pos_y, TStrich(Handicap_(Counter - 1) + 1) & "#", nr_stroke(Teilnehmer_), "L")
                Next
            Next
        End If
        ' The three pens created at the top are released here. The bs variable only refers to one
        ' of them.
        br.Dispose()
        bt.Dispose()
        bsLänge.Dispose()
    End Sub

End Class
