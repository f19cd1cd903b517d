' Prints a nine-hole scorecard onto a print page as a 130 by 75 unit grid, placed in the left or
' right half of a landscape A4 sheet or at a fixed left offset. ZeichneScore9_D does all the
' drawing: it sizes the tee tables and has BereinigeTees fill them, picks the marker from the
' start list, and optionally colours the length column by tee colour. It then writes lengths, hole
' numbers, Vor, Par and stroke marks row by row, followed by totals and signature lines. The two
' brush tables share one order and are indexed by tee colour. When a marker is required and is
' found in GridStart, it also prints the marker's strokes in their own column.
Partial Class FLabel
    Inherits System.Windows.Forms.Form

    Friend WithEvents PD_Score As System.Drawing.Printing.PrintDocument
    Public WithEvents CheckFarbe As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Converts hundredths of an inch to millimetres, so 100 units become 25.4.
    ''' </summary>
    Private Const Zoll100toMM As Single = 0.254
#Region " Druck scorekarte 9 Flächig a-d "
    ' Abschlagfarben wie Schreib_Farbe (Farbe - 1): Schwarz, Weiß, Gelb, Blau, Rot, Orange, Grün; Schrift darauf
    Private ColorBack_B() As Brush = {Brushes.Black, Brushes.White, Brushes.Yellow, Brushes.Blue, Brushes.Red, Brushes.Orange, Brushes.Green}
    ''' <summary>
    ''' Text brush for each entry of ColorBack_B at the same index, giving white on dark fields and
    ''' black on light ones.
    ''' </summary>
    Private ColorFore_B() As Brush = {Brushes.White, Brushes.Black, Brushes.Black, Brushes.White, Brushes.Black, Brushes.Black, Brushes.White}
    Private ErstGS As Boolean = True

#End Region


#Region "Scorekarte Drucken Unterprogramm"
    ''' <summary>
    ''' Draws one card per call. Page 1 goes into the left half or the single-card position, and any
    ''' other proseite value goes into the right half. Nine rows are drawn, one per hole, each 6.5
    ''' units high, below a 9.5 unit header row and above a total row from 68 to 75.
    ''' </summary>
    Sub ZeichneScore9_D(ByVal ev As Printing.PrintPageEventArgs, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, _
                    ByRef Hcp As String, ByRef GPlatz As String, _
                    ByRef Start As String, ByRef Par As Short(), ByRef Vor As Short(), _
                    ByRef NR As Short(), ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche() As Short, _
                    ByRef Laufz As Short, ByRef Zähler() As String, ByRef ZählerSpArt() As String, _
                    ByRef NrInStartliste As Short, ByVal NurEinzel As Boolean, ByVal PNr() As Short, ByVal SpArt As String)
        Dim RightMargin As Boolean
        Dim RZähler, RZählerSpArt As String
        Dim DrawPen0 As New Pen(Color.Black, 0.1)
        Dim DrawPen1 As New Pen(Color.Black, 0.4)
        Dim DKor As Boolean
        Dim MultiPl As Boolean
        Dim PlatzName As String
        Dim ZählerPlatz As PlatzZuordnungsTyp
        Dim Score9(4) As PlatzZuordnungsTyp
        Dim SatzNr As Short
        Dim Zweier(4) As Short
        Dim Dreier(4) As Short
        Dim trennlinieL As Boolean = True 'default mit einrückung bei NAME
        Dim BSZ() As Short = New Short(2) {}
        Dim BSN() As Short = New Short(2) {}
        Dim Zeile As Short
        Dim DrawPen2 As New Pen(Color.Black, 0.1)
        Dim DrawpenPl As Pen
        Dim DN As Single
        Try
        DrawPen2.DashPattern = New Single() {4, 2, 1, 3}
        SatzNr = 1
        Do
            ' Entries 1 to 4 get 18 slots each, indexes 0 to 17, before BereinigeTees works on the
            ' table.
            ReDim Score9(SatzNr).Par(17), Score9(SatzNr).Vor(17), Score9(SatzNr).NR(17), Score9(SatzNr).Laenge(17)
            SatzNr += 1
        Loop While SatzNr <= 4
        Dim Platzzähl(4) As Short
        Dim LfdBahn As Short

        BereinigeTees(PNr, Score9, Platzzähl, Zweier, Teilnehmer, MultiPl, PlatzName)
        If NrInStartliste > -1 And Laufz > -1 Then 'Zählerposition bestimmen
            If NrInStartliste < Laufz Then
                ' The marker is the next player in the start list, and the last player wraps round
                ' to entry 0. With Laufz 3, player 1 gets Zähler(2) and player 3 gets Zähler(0).
                RZähler = Zähler(NrInStartliste + 1)
                RZählerSpArt = ZählerSpArt(NrInStartliste + 1)
            Else
                RZähler = Zähler(0)
                RZählerSpArt = ZählerSpArt(0)
            End If
        End If
        ' The top margin is subtracted from a 27 unit offset, so a Top of 50 gives 27 - 12.7 =
        ' 14.3.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM
        If proseite = 1 Then
            If RB_A4.Checked = True Then 'Pos A4HoizontPos Hälfte 1
                ' Centres the 130 unit card in the left half of the landscape sheet and shifts it
                ' by half the left margin. The dashed line marks the cut between the two halves.
                L_Sc = (DinA4Höhe / 2 - 130) / 2 - RechteckL.Left / 2 * Zoll100toMM
                ev.Graphics.DrawLine(DrawPen2, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else 'A4 SeitenPos Hälfte 2
            ' Mirrors the left-half placement by adding the same centring offset past the middle
            ' of the sheet.
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If
        ÜberschriftS(ev, o_Sc, L_Sc, RightMargin, trennlinieL, Datum)
        ' The name uses a larger font when there are two players or fewer.
        DZeile(ev, IIf(Teilnehmer <= 2, 12, 10), o_Sc - 9, SName & Hcp & "#", "0,", "L", trennlinieL)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L")


        If PD_Score.PrinterSettings.SupportsColor And CheckFarbe.CheckState = CheckState.Checked Then 'erst einfärben dann Zahlen setzen
            If MultiPl = False Then
                ' A single course colours the whole length column (x 36 to 48) from the first hole
                ' row down to the total row at 68.
                ev.Graphics.FillRectangle(ColorBack_B(Platzzähl(0)), L_Sc + 36, o_Sc + 9.5F, 12, 58.5F)
            Else 'Mulitplatz
                Dim FeldLinks As Single
                DN = 3
                FeldLinks = 35.9
                LfdBahn = 1
                Dim point1, point2, point3 As PointF
                Dim RectC() As PointF

                ' For several courses, each hole cell is split along its diagonal. The upper-left
                ' triangle takes the first course's colour and the lower-right triangle takes the
                ' second's, each 12 wide and 6.5 high.
                Do 'Mulit/Platz Farbfelder zeichnen
                    If LfdBahn = 10 Then DN += 7
                    DN += 6.5
                    point1 = New PointF(L_Sc + FeldLinks, o_Sc + DN)
                    point2 = New PointF(L_Sc + FeldLinks + 12, o_Sc + DN)
                    point3 = New PointF(L_Sc + FeldLinks, o_Sc + DN + 65 / 10)
                    RectC = New PointF() {point1, point2, point3}
                    ev.Graphics.FillPolygon(ColorBack_B(Platzzähl(0)), RectC)

                    point1 = New PointF(L_Sc + FeldLinks, o_Sc + DN + 65 / 10)
                    point2 = New PointF(L_Sc + FeldLinks + 12, o_Sc + DN)
                    point3 = New PointF(L_Sc + FeldLinks + 12, o_Sc + DN + 65 / 10)
                    RectC = New PointF() {point1, point2, point3}
                    ev.Graphics.FillPolygon(ColorBack_B(Platzzähl(1)), RectC)
                    LfdBahn += 1
                Loop Until LfdBahn = 10
            End If
        Else
            ' Index 1 is the white entry in the brush tables, so without colour both course
            ' positions carry that index into the DZeile calls below.
            Platzzähl(0) = 1
            Platzzähl(1) = 1
        End If
        If MultiPl = False Then
            DN = 3
            LfdBahn = 1
            Do 'Länge Bahn schreiben
                If LfdBahn = 10 Then DN += 7
                DN += 6.5
                ' Lengths are centred at 42, the middle of the 36 to 48 column. BSZ(0) collects
                ' their sum for the total row.
                DZeile(ev, 10, o_Sc + 1.5 + DN, Score9(0).Laenge(LfdBahn - 1).ToString & "#", "42,", "M", , Platzzähl(0))
                If LfdBahn <= 9 Then
                    BSZ(0) = BSZ(0) + Score9(0).Laenge(LfdBahn - 1)
                Else
                    BSN(0) = BSN(0) + Score9(0).Laenge(LfdBahn - 1)
                End If
                LfdBahn += 1
            Loop While LfdBahn <= 9
            DZeile(ev, 10, o_Sc + 69.5, BSZ(0).ToString & "#", "42,", "M")
        Else
            For SatzNr = 0 To 1
                For Zeile = 0 To Teilnehmer - 1 'Farbkombination finden
                    ' Finds the row whose colour minus one matches the chosen tee pair, then uses
                    ' that row's lengths.
                    If Score9(Zeile).Farbe - 1 = Zweier(SatzNr) Then
                        Exit For
                    End If
                Next Zeile
                DN = 3
                LfdBahn = 1
                Do 'Länge Bahn schreiben
                    If LfdBahn = 10 Then DN += 7
                    DN += 6.5
                    If SatzNr = 0 Then
                        ' The first course is written left-aligned near the top of the cell and
                        ' the second right-aligned lower down, matching the two coloured
                        ' triangles.
                        DZeile(ev, 10, o_Sc + 0.3 + DN, Score9(Zeile).Laenge(LfdBahn - 1).ToString & "#", "36,", "L", , Platzzähl(0))
                    Else
                        DZeile(ev, 10, o_Sc + 3 + DN, Score9(Zeile).Laenge(LfdBahn - 1).ToString & "#", "48,", "R", , Platzzähl(1))
                    End If
                    If LfdBahn <= 9 Then
                        BSZ(SatzNr) = BSZ(SatzNr) + Score9(Zeile).Laenge(LfdBahn - 1)
                    Else
                        BSN(SatzNr) = BSN(SatzNr) + Score9(Zeile).Laenge(LfdBahn - 1)
                    End If
                    LfdBahn += 1
                Loop While LfdBahn <= 9
            Next SatzNr
            ' Two totals are stacked in the total row in a smaller font, one for each course.
            DZeile(ev, 8, o_Sc + 68.5, BSZ(0).ToString & "#", "36,", "L")
            DZeile(ev, 8, o_Sc + 71.5, BSZ(1).ToString & "#", "48,", "R")
        End If

        ev.Graphics.DrawRectangle(DrawPen1, L_Sc, o_Sc, 130, 75) 'Rechtecke zeichnen
        ' The thin lines separate the narrow columns, and the thick lines at 60, 76 and 92 frame
        ' the score fields.
        LinieL_Sc(ev, DrawPen0, o_Sc, o_Sc + 75, "12,24,36,48,105,117,")
        LinieL_Sc(ev, DrawPen1, o_Sc, o_Sc + 75, "60,76,92,")

        DZeile(ev, 9, o_Sc + 1, res("482") & "#", "42,", "M")
        DZeile(ev, 8, o_Sc + 5, PlatzName & "#", "42,", "M")
        ' The marker's short name is printed in the header when the marker box is ticked or when
        ' the card is not for single play.
        If CheckZähler.CheckState = CheckState.Checked Or NurEinzel = False Then
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9) & "#" & res("92") & "#" & Kürzel(RZähler) & "#", "6,68,111,", "M")
        Else
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9) & "#" & res("92") & "#", "6,68,", "M")
        End If
        DZeile(ev, 8, o_Sc + 2.0, res("479") & "#", "111,", "M")
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Score#", "6,68,", "M")

        DN = 3
        LfdBahn = 1
        Do
            DN += 6.5
            ' Only the line under the header row is drawn thick, and the other hole separators are
            ' thin.
            If LfdBahn = 1 Then DrawpenPl = DrawPen1 Else DrawpenPl = DrawPen0
            LinieQ_Sc(ev, DrawpenPl, L_Sc, 130 + L_Sc, KiPQ(DN) & ",")
            LfdBahn += 1
        Loop Until LfdBahn = 10
        LinieQ_Sc(ev, DrawPen1, L_Sc, 130 + L_Sc, "68,")

        DZeile(ev, 12, o_Sc + 2.5, res("247") & "#Par#", "18.5,30,", "M")
        DZeile(ev, 12, o_Sc + 69.2, "total#", "54,", "M")

        DN = -6.5
        LfdBahn = 1
        Dim ZweiDreiPlatz As Short
        Dim MAB As Short
        Dim GesamtSchlagzahl As Short
        Do
            DN += 6.5
            ' Text sits 1 unit below each row's top edge: the first hole row starts at 9.5 and its
            ' text at 10.5.
            DZeile(ev, 12, o_Sc + 10.5 + DN, NR(LfdBahn - 1).ToString & "#", "6,", "M", trennlinieL)
            DZeile(ev, 12, o_Sc + 10.5 + DN, Vor(LfdBahn - 1).ToString & "#" & Par(LfdBahn - 1).ToString & "#", "18,30,42,", "M")

            ' Stroke marks are left out for game type "Z" when CheckStriche is ticked.
            If Not (SpArt = "Z" And CheckStriche.Checked) Then
                ' The stroke count is shifted by one before the TStrich lookup, so a value of -1
                ' selects entry 0.
                DZeile(ev, 12, o_Sc + 10.5 + DN, TStrich(Striche(LfdBahn - 1) + 1) & "#", "50,", "L")
            End If
            ' Sums Par over the nine holes for the total row, written under the Par column at 30.
            GesamtSchlagzahl += Par(LfdBahn - 1)
            LfdBahn += 1
        Loop Until LfdBahn = 10

        DZeile(ev, 12, o_Sc + 69.2, GesamtSchlagzahl.ToString & "#", "30,", "M")

        If NrInStartliste > -1 And Laufz > -1 Then 'Zählerposition bestimmen
            If NrInStartliste < Laufz Then
                RZähler = Zähler(NrInStartliste + 1)
            Else
                RZähler = Zähler(0)
            End If
        End If

        DZeile(ev, 8, o_Sc + 78, RTrim(TextScorekarte.Text) & "#", "0,", "L")

        If NurEinzel = True Then
            ' For single play, the signature lines name the player and, when enabled, the marker
            ' in parentheses. Otherwise the labels are printed without names.
            DZeile(ev, 8, o_Sc + 101, res("483") & " " & res("92") & "#" & res("483") & " " & res("479") & "#", "0,67,", "L")
            If CheckZähler.CheckState = CheckState.Checked Then
                DZeile(ev, 8, o_Sc + 104, "(" & SName & ")#(" & RZähler & ")#", "0,67,", "L")
            Else
                DZeile(ev, 8, o_Sc + 104, "(" & SName & ")#", "0,", "L")
            End If
        Else
            DZeile(ev, 8, o_Sc + 100, res("483") & "#" & res("483") & "#", "0,67,", "L")
            DZeile(ev, 8, o_Sc + 103, res("92") & ":#" & res("479") & ":#", "0,67,", "L")
        End If

        ' The marker's stroke column is only needed when the marker box is ticked or the card is
        ' not for single play.
        If CheckZähler.CheckState = CheckState.Unchecked And NurEinzel = True Then Exit Sub

        If Not RZähler = Nothing Then

            For Zeile = 0 To (GridStart.RowCount - 1) 'Start suchen
                ' Matches the marker's name in GridStart column 3. Column 4 supplies the value
                ' passed to Handicap and column 10 the course passed to HolePlatzDat.
                If GridStart.Item(3, Zeile).Value = RZähler Then
                    MAB = GridStart.Item(4, Zeile).Value
                    ZweiDreiPlatz = GridStart.Item(10, Zeile).Value
                    DKor = True
                    Exit For
                End If
            Next Zeile
        End If
        ' If the marker is not in the grid, the card ends without a marker column.
        If DKor = False Then Exit Sub

        If Not (RZählerSpArt = "Z" And CheckStriche.Checked) Then
            HolePlatzDat(ZweiDreiPlatz, ZählerPlatz)
            ' The marker's strokes are worked out from the marker's own course data and then
            ' printed at column 105. That column is separate from the player's strokes at 50.
            Handicap(MAB, ZählerPlatz.Vor, Striche) 'Strichradius
            DN = -6.5
            LfdBahn = 1
            Do 'Strich
                DN += 6.5
                DZeile(ev, 12, o_Sc + 10.5 + DN, TStrich(Striche(LfdBahn - 1) + 1) & "#", "105,", "L")
                LfdBahn += 1
            Loop Until LfdBahn = 10
        End If
        Finally
            ' DrawpenPl only refers to DrawPen0 or DrawPen1, so disposing these three pens
            ' releases every pen created here, even when drawing throws an exception.
            DrawPen0.Dispose()
            DrawPen1.Dispose()
            DrawPen2.Dispose()
        End Try
    End Sub
#End Region
End Class
