' Draws one scorecard for a two-player format onto a print page, on the left or right half chosen
' by proseite. It first sizes per-tee slots and calls BereinigeTees. It then fixes the card origin
' o_Sc/L_Sc, which every later drawing call builds on. Next come the header, the optional coloured
' tee cells with hole lengths, the grid, and the hole number, Vor and Par columns with
' out/in/total sums. It ends with the footer texts and each participant's stroke marks.
#Region "Imports"
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing
#End Region

Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

#Region "Variablen"
#End Region

    ''' <summary>
    ''' Par, Vor and NR are read at indices 0 to 17, and Namen and TurnHcp at 0 and 1
    ''' unconditionally. Teilnehmer bounds the tee search and the stroke loop. xPosH holds four
    ''' columns, so more than four participants would index past it.
    ''' </summary>
    Sub ZeichneScoreAggregat(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Short, ByVal Teilnehmer As Short, ByRef Datum As String, ByRef SName As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Namen() As String, ByRef TurnHcp() As String, ByRef PNr_ProAM() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByVal PNr() As Short, ByVal MitLänge As Boolean, ByVal SpArt As String)
        Dim Leerkopf As Object = Nothing

#Region "Locale Variablen"
        Dim Per(0) As Short
        Dim i As Short
        Dim j As Short
        Dim tn As Short
        Dim AlleAutosetzenPro As Boolean
        Dim HcpProNamen As String
        Dim PlatzProTN() As Short
        Dim PlatzTrennLinieProTN() As Short
        Dim FarbProTN() As Short
        Dim HcpNoFi As Short
        Dim PlatzZ() As MODULE1.PlatzZuordnungsTyp
        Dim LinientypT As Pen
        Dim LinientypF As Pen
        Dim LinieStrich As Pen
        Dim FarbWahl As Short = 0
        Dim SummeProPlatz() As Short
        Dim SummeProPlatzIn() As Short
        Dim SummeParOut As Short
        Dim SummeParIn As Short
        Dim xproseite As Boolean
        Dim stepp As Single
        Dim xVersatz As Single
        Dim PointO, PointR, PointU As PointF
        Dim Punkte() As PointF
#End Region

        ' The 0.1 pen draws inner grid lines, and the 0.4 pen draws the frame and section borders.
        LinientypT = New Pen(Color.Black, 0.1)
        LinientypF = New Pen(Color.Black, 0.4)
        AlleAutosetzenPro = True
        ' Only indices 0 and 1 of the length sums are used, one for each tee column.
        ReDim SummeProPlatz(2)
        ReDim SummeProPlatzIn(2)
        ReDim PlatzTrennLinieProTN(4)
        ReDim PlatzZ(4)
        ReDim FarbProTN(4)
        ReDim PlatzProTN(4)
        LinieStrich = New Pen(Color.Black, 0.1)
        With LinieStrich
            .DashPattern = New Single() {4, 2, 1, 3}
        End With
        ' Entries 1 to 4 each get 18 hole slots, indexed 0 to 17, matching the hole loops below.
        For i = 1 To 4
            ReDim PlatzZ(i).Par(17)
            ReDim PlatzZ(i).Vor(17)
            ReDim PlatzZ(i).NR(17)
            ReDim PlatzZ(i).Laenge(17)
        Next i
        ' This call must come before any drawing, because everything below reads xproseite,
        ' FarbProTN, PlatzProTN, PlatzZ and HcpProNamen. xproseite chooses between one shared tee
        ' column and two split ones.
        BereinigeTees(PNr, PlatzZ, FarbProTN, PlatzProTN, Teilnehmer, xproseite, HcpProNamen)
        ' The top edge sits 27 below the page origin, less the RechteckL top margin scaled by
        ' Zoll100toMM.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM
        ' On the first A4 card, the 130-wide card is centred in the left half: half the page
        ' height minus 130, halved, less half the left margin. A dashed fold line is drawn at
        ' mid-page. The second card starts at mid-page plus the same gap, with half the margin
        ' added instead.
        If proseite = 1 Then
            If RB_A4.Checked Then
                L_Sc = ((DinA4Höhe / 2 - 130) / 2) - RechteckL.Left / 2 * Zoll100toMM
                ev.Graphics.DrawLine(LinieStrich, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else
            L_Sc = (DinA4Höhe / 2) + (((DinA4Höhe / 2) - 130) / 2) + (RechteckL.Left / 2 * Zoll100toMM)
        End If
        ÜberschriftS(ev, o_Sc, L_Sc, Leerkopf, AlleAutosetzenPro, Datum)
        DZeile(ev, 12, o_Sc - 9, MaxT(ev, 12, 135, SName, False) & "#", "0,", "L", AlleAutosetzenPro, -1)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)
        ' Coloured backgrounds need a colour printer, lengths shown and the colour box ticked.
        ' Otherwise both colour indices are forced to 1 for the DZeile calls below.
        If PD_Score.PrinterSettings.SupportsColor And MitLänge And CheckFarbe.CheckState = CheckState.Checked Then
            If Not xproseite Then
                ' Two bands of 58.5 cover rows 9.5 to 68 and 75 to 133.5, matching the horizontal
                ' grid lines drawn later.
                ev.Graphics.FillRectangle(ColorBack_B(FarbProTN(0)), L_Sc + 36, o_Sc + 9.5F, 13.7F, 58.5F)
                ev.Graphics.FillRectangle(ColorBack_B(FarbProTN(0)), L_Sc + 36, o_Sc + 75, 13.7F, 58.5F)
            Else
                ' Each hole cell is split along its diagonal: the upper-left triangle takes the
                ' first tee colour and the lower-right takes the second. stepp starts at 3 and
                ' adds 6.5 per hole, plus 7 before hole 10 to skip the out row. So hole 1 sits at
                ' 9.5, hole 9 at 61.5 and hole 10 at 75.
                stepp = 3
                xVersatz = 35.9
                For i = 1 To 18
                    If i = 10 Then
                        stepp += 7
                    End If
                    stepp += 6.5
                    PointO = New PointF(L_Sc + xVersatz, o_Sc + stepp)
                    PointR = New PointF(L_Sc + xVersatz + 13.7, o_Sc + stepp)
                    PointU = New PointF(L_Sc + xVersatz, o_Sc + stepp + 6.5)
                    Punkte = New PointF() {PointO, PointR, PointU}
                    ev.Graphics.FillPolygon(ColorBack_B(FarbProTN(0)), Punkte)
                    PointO = New PointF(L_Sc + xVersatz, o_Sc + stepp + 6.5)
                    PointR = New PointF(L_Sc + xVersatz + 13.7, o_Sc + stepp)
                    PointU = New PointF(L_Sc + xVersatz + 13.7, o_Sc + stepp + 6.5)
                    Punkte = New PointF() {PointO, PointR, PointU}
                    ev.Graphics.FillPolygon(ColorBack_B(FarbProTN(1)), Punkte)
                Next i
            End If
        Else
            FarbProTN(0) = 1
            FarbProTN(1) = 1
        End If
        If MitLänge Then
            If Not xproseite Then
                stepp = 3
                ' In the single-tee case, lengths come from PlatzZ(0) and are centred at column
                ' 43.
                For i = 1 To 18
                    If i = 10 Then
                        stepp += 7
                    End If
                    stepp += 6.5
                    Call DZeile(ev, 10, (o_Sc + 1.5) + stepp, PlatzZ(0).Laenge(i - 1).ToString & "#", "43,", "M", False, FarbProTN(0))
                    If i <= 9 Then
                        SummeProPlatz(0) += PlatzZ(0).Laenge(i - 1)
                    Else
                        SummeProPlatzIn(0) += PlatzZ(0).Laenge(i - 1)
                    End If
                Next i
            Else
                ' For each of the two players, this finds the PlatzZ entry whose Farbe minus 1
                ' equals that player's PlatzProTN. If none matches, the For loop leaves j at
                ' Teilnehmer and that entry is used.
                For p As Short = 0 To 1
                    For j = 0 To Teilnehmer - 1
                        If PlatzZ(j).Farbe - 1 = PlatzProTN(p) Then Exit For
                    Next j
                    stepp = 3
                    For i = 1 To 18
                        If i = 10 Then
                            stepp += 7
                        End If
                        stepp += 6.5
                        If p = 0 Then
                            ' The first player's length is left-aligned at 36 and set higher. The
                            ' second is right-aligned at 50 and set lower, so each sits in its own
                            ' triangle.
                            Call DZeile(ev, 10, (o_Sc + 0.3) + stepp, PlatzZ(j).Laenge(i - 1).ToString & "#", "36,", "L", False, FarbProTN(0))
                        Else
                            Call DZeile(ev, 10, (o_Sc + 3) + stepp, PlatzZ(j).Laenge(i - 1).ToString & "#", "50,", "R", False, FarbProTN(1))
                        End If
                        If i <= 9 Then
                            SummeProPlatz(p) += PlatzZ(j).Laenge(i - 1)
                        Else
                            SummeProPlatzIn(p) += PlatzZ(j).Laenge(i - 1)
                        End If
                    Next i
                Next p
            End If
            Call DZeile(ev, 9, o_Sc + 1, res("482") & "#", "43,", "M", False, -1)
            Call DZeile(ev, 9, o_Sc + 5, HcpProNamen & "#", "43,", "M", False, -1)
        End If
        ' The frame is 130 by 154. The thick verticals at 50, 70, 90 and 110 bound four 20-wide
        ' score columns. The thin lines at 58 and beyond start below the 9.5 header row.
        ev.Graphics.DrawRectangle(LinientypF, L_Sc, o_Sc, 130, 154)
        LinieL_Sc(ev, LinientypT, o_Sc, 154 + o_Sc, "12,24,36,")
        LinieL_Sc(ev, LinientypF, o_Sc, 154 + o_Sc, "50,70,90,110,")
        LinieL_Sc(ev, LinientypT, o_Sc + 9.5, 154 + o_Sc, "58,78,98,118,")
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0), False) & "#", "51,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(1), False) & "#", "71,", "L", False, -1)
        Dim HcpPlatz1, HcpPlatz2 As String
        ' A handicap of "Pro" is printed as is; any other value gets a resource text prefix.
        HcpPlatz1 = IIf(TurnHcp(0) = "Pro", "Pro", res("445") & " " & TurnHcp(0))
        HcpPlatz2 = IIf(TurnHcp(1) = "Pro", "Pro", res("445") & " " & TurnHcp(1))
        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, HcpPlatz1, False) & "#", "51,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, HcpPlatz2, False) & "#", "71,", "L", False, -1)
        ' The first row line, under the header at 9.5, is thick and the rest are thin. The same
        ' 6.5 step places each line, and the value is turned into a one-entry position list.
        stepp = 3
        For i = 1 To 9
            stepp += 6.5
            Dim Linie As Pen
            If i = 1 Then
                Linie = LinientypF
            Else
                Linie = LinientypT
            End If
            LinieQ_Sc(ev, Linie, L_Sc, 130 + L_Sc, KiPQ(stepp) & ",")
        Next i
        ' Lines at 68 and 75 bound the out row. Lines at 133.5, 140 and 146.5 separate the in, out
        ' and total rows.
        LinieQ_Sc(ev, LinientypF, L_Sc, 130 + L_Sc, "68,")
        LinieQ_Sc(ev, LinientypF, L_Sc, 130 + L_Sc, "75,")
        stepp = 75
        For i = 1 To 8
            stepp += 6.5
            LinieQ_Sc(ev, LinientypT, L_Sc, 130 + L_Sc, KiPQ(stepp) & ",")
        Next i
        LinieQ_Sc(ev, LinientypF, L_Sc, 130 + L_Sc, "133.5,")
        LinieQ_Sc(ev, LinientypT, L_Sc, 130 + L_Sc, "140,")
        LinieQ_Sc(ev, LinientypF, L_Sc, 130 + L_Sc, "146.5,")
        DZeile(ev, 12, o_Sc + 3, res("247") & "#Par#", "18.5,30,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#", "6,", "M", False, -1)
        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#", "6,", "M", False, -1)
        DZeile(ev, 8, o_Sc + 71, MaxT(ev, 8, 35, Name2_9, False) & "#", "6,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 69, "out#", "42.5,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 134.5, "in#", "42.5,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 141, "out#", "42.5,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 148, "total#", "42.5,", "M", False, -1)
        ' Starting at -6.5 puts hole 1 at offset 10.5, and the extra 7 after hole 9 skips the out
        ' row, as in the tee cells.
        stepp = -6.5
        For i = 1 To 9
            stepp += 6.5
            DZeile(ev, 12, o_Sc + 10.5 + stepp, NR(i - 1).ToString & "#", "6,", "M", AlleAutosetzenPro, -1)
            DZeile(ev, 12, o_Sc + 10.5 + stepp, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,42,", "M", False, -1)
            SummeParOut += Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 69, SummeParOut.ToString & "#", "30,", "M", False, -1)
        stepp += 7
        For i = 10 To 18
            stepp += 6.5
            DZeile(ev, 12, o_Sc + 10.5 + stepp, NR(i - 1).ToString & "#", "6,12,", "M", AlleAutosetzenPro, -1)
            DZeile(ev, 12, o_Sc + 10.5 + stepp, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,", "M", False, -1)
            SummeParIn += Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 134.5, SummeParIn.ToString & "#", "30,", "M", False, -1)
        ' The bottom block repeats the front-nine par under "out", and total is out plus in.
        DZeile(ev, 12, o_Sc + 141, SummeParOut.ToString & "#", "30,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 148, (SummeParOut + SummeParIn).ToString & "#", "30,", "M", False, -1)
        DZeile(ev, 8, o_Sc + 156, RTrim(TextScorekarte.Text) & "#", "0,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 164, res("483") & "#" & res("483") & "#", "0,67,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 167, res("92") & ":#" & res("479") & ":#", "0,67,", "L", False, -1)

        ' The four stroke columns start one unit right of the thick lines at 50, 70, 90 and 110.
        Dim xPosH As Object = New Object() {"51,", "71,", "91,", "111,"}

        ' Stroke marks are left out only when SpArt is "Z" and the stroke box is ticked.
        If Not (SpArt = "Z" And CheckStriche.Checked = True) Then

            For tn = 0 To Teilnehmer - 1
                ' Per is recreated with 18 slots for each participant, so no values carry over
                ' from the previous one.
                ReDim Per(17)

                ' In match play, "0" gives 0. Otherwise the text after the "/" is used, or the
                ' whole text if there is no "/", and its value counts only if it contains "+". For
                ' example, "12/+3" gives "+3", which gives 3.
                If Tage.Lochspiel Then
                    If TurnHcp(tn) = "0" Then
                        HcpNoFi = 0
                    Else
                        Dim k As Integer
                        k = InStr(TurnHcp(tn), "/")
                        Dim Hcptmp As String = Strings.Right(TurnHcp(tn), Len(TurnHcp(tn)) - k)
                        HcpNoFi = IIf(InStr(Hcptmp, "+"), Val(Hcptmp), 0)
                    End If
                Else
                    ' Otherwise, "Pro" gives 0 and any other text goes through Val into a Short.
                    ' For example, "12.6" becomes 13. A leading "+" then negates the value, so
                    ' "+3" gives -3.
                    If TurnHcp(tn) = "Pro" Then
                        HcpNoFi = 0
                    Else
                        HcpNoFi = Val(TurnHcp(tn))
                    End If
                    If Strings.Left(TurnHcp(tn), 1) = "+" Then
                        HcpNoFi = HcpNoFi * -1
                    End If
                End If

                Call MODULE1.Handicap(HcpNoFi, Vor, Per)

                stepp = -6.5
                For i = 1 To 9
                    stepp += 6.5
                    ' Per plus 1 indexes TStrich, and each mark lands on the same row position as
                    ' its hole number.
                    DZeile(ev, 12, o_Sc + 10.5 + stepp, TStrich(Per(i - 1) + 1) & "#", xPosH(tn), "L", False, -1)
                Next i

                stepp += 7
                For i = 10 To 18
                    stepp += 6.5
                    DZeile(ev, 12, o_Sc + 10.5 + stepp, TStrich(Per(i - 1) + 1) & "#", xPosH(tn), "L", False, -1)
                Next i
            Next tn
        End If
        ' All three pens are created on every call, so they are disposed here before returning.
        LinientypT.Dispose()
        LinientypF.Dispose()
        LinieStrich.Dispose()

    End Sub

End Class
