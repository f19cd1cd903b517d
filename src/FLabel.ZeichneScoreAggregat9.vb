' Prints a nine-hole scorecard for up to four players onto one half of a print page, and looks up
' a player's stored handicap from the database. ZeichneScoreAggregat9 lays out the card in
' millimetres from the offsets o_Sc and L_Sc, which it sets first. The two line helpers LinieL_Sc
' and LinieQ_Sc read those offsets, so they must run after them. Both helpers take positions as
' comma-terminated strings. StammVonName uses the shared command and dataReader objects and leaves
' the command's parameter list empty afterwards.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Font
Imports System.Drawing.Pen
Imports System.Drawing.SolidBrush
Imports System.Drawing.Text.TextRenderingHint
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Windows.Forms.Application
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the card as a 130 x 75 box. Hole, Vor and Par columns are on the left, a length column
    ''' sits at x 36 to 49.7, and there are four 20-wide player columns from x 50. It has nine
    ''' 6.5-high hole rows from y 9.5 and a total row at y 68.
    ''' </summary>
    Public Sub ZeichneScoreAggregat9(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Short, ByVal Teilnehmer As Short,
                                ByRef Datum As String, ByRef SName As String, ByRef GPlatz As String, ByRef Start As String,
                                ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Namen() As String, ByRef TurnHcp() As String,
                                ByRef PNr_ProAM() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByVal PNr() As Short, ByVal MitLänge As Boolean, ByVal SpArt As String)

        Dim i, k, j, z As Short
        Dim Pen, br, bs, bt As Pen
        Dim HCP As Short
        Dim Markierung As Object

        Dim Lback As Short
        Dim RückVor(0) As Short
        Dim Grenze As Single
        Dim Spalte As Single

        Dim kStart As Short

        Dim PlSpeicher() As PlatzZuordnungsTyp
        Dim PlatzZuordnung() As Short
        Dim Par9To1(), VorPar18ToQuad() As Short
        Dim LenOut(), LenIn() As Short
        Dim ParOut, ParIn As Short

        Dim MitFarbe, OhneFarbe As Boolean
        Dim sArt As String

        ' br draws thin rules, bt draws thick borders, and bs below draws the dashed fold line.
        br = New Pen(System.Drawing.Color.Black, 0.1)
        bt = New Pen(System.Drawing.Color.Black, 0.4)

        MitFarbe = True

        ReDim LenOut(2), LenIn(2), PlatzZuordnung(4), PlSpeicher(4), Par9To1(1)
        kStart = 0
        ReDim VorPar18ToQuad(4)

        bs = New Pen(System.Drawing.Color.Black, 0.1)

        With bs
            .DashPattern = New Single() {4, 2, 1, 3}
        End With

        ' Only slots 1 to 4 get 18-entry arrays here; slot 0 is not sized in this loop.
        For j = 1 To 4
            ReDim PlSpeicher(j).Par(17), PlSpeicher(j).Vor(17), PlSpeicher(j).NR(17), PlSpeicher(j).Laenge(17)
        Next

        Call BereinigeTees(PNr, PlSpeicher, Par9To1, VorPar18ToQuad, Teilnehmer, OhneFarbe, sArt)

        ' Top of the card is 27 mm down, less the printer's top margin converted from hundredths
        ' of an inch.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM

        Select Case proseite
            Case 1
                If RB_A4.Checked = True Then
                    ' Centres the 130-wide card in the left half of a landscape A4 sheet. If
                    ' DinA4Höhe is 297, the half is 148.5 and the side gap is (148.5 - 130) / 2 =
                    ' 9.25, before half the left margin is taken off.
                    L_Sc = (DinA4Höhe / 2 - 130) / 2 - RechteckL.Left / 2 * Zoll100toMM
                    ev.Graphics.DrawLine(bs, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)

                Else
                    L_Sc = (9.0 - RechteckL.Left * Zoll100toMM)
                End If
            Case Else
                ' Any page other than the first places the card in the right half, mirrored by the
                ' same gap.
                L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End Select

        ÜberschriftS(ev, o_Sc, L_Sc, Markierung, MitFarbe, Datum)

        DZeile(ev, 12, o_Sc - 9, MaxT(ev, 12, 135, SName) & "#", "0,", "L", MitFarbe)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L")

        ' Colour fills are drawn only when the printer supports colour, lengths are shown and the
        ' colour box is ticked. Otherwise both colour indexes are set to 1 before they are passed
        ' to DZeile.
        If PD_Score.PrinterSettings.SupportsColor = True And MitLänge = True And CheckFarbe.CheckState = CheckState.Checked Then
            If OhneFarbe = False Then
                ' A single tee: one filled band covers the whole length column across the nine
                ' hole rows.
                ev.Graphics.FillRectangle(ColorBack_B(Par9To1(0)), L_Sc + 36, o_Sc + 9.5F, 13.7F, 58.5F)
            Else
                Grenze = 3
                Spalte = 35.9
                ' Two tees: each row is split along its diagonal into an upper-left triangle in
                ' the first colour and a lower-right triangle in the second colour.
                For i = 1 To 9
                    If i = 10 Then Grenze += 7
                    Grenze += 6.5
                    Dim Punkt1 As New System.Drawing.PointF(L_Sc + Spalte, o_Sc + Grenze)
                    Dim Punkt2 As New System.Drawing.PointF(L_Sc + Spalte + 13.7, o_Sc + Grenze)
                    Dim Punkt3 As New System.Drawing.PointF(L_Sc + Spalte, o_Sc + Grenze + 6.5)
                    Dim tmpArray() As PointF = New System.Drawing.PointF() {Punkt1, Punkt2, Punkt3}

                    ev.Graphics.FillPolygon(ColorBack_B(Par9To1(0)), tmpArray)

                    Punkt1 = New System.Drawing.PointF(L_Sc + Spalte, o_Sc + Grenze + 6.5)
                    Punkt2 = New System.Drawing.PointF(L_Sc + Spalte + 13.7, o_Sc + Grenze)
                    Punkt3 = New System.Drawing.PointF(L_Sc + Spalte + 13.7, o_Sc + Grenze + 6.5)
                    tmpArray = New System.Drawing.PointF() {Punkt1, Punkt2, Punkt3}

                    ev.Graphics.FillPolygon(ColorBack_B(Par9To1(1)), tmpArray)
                Next
            End If

        Else
            Par9To1(0) = 1
            Par9To1(1) = 1
        End If

        If MitLänge = True Then

            ' A single tee prints slot 0's lengths centred at x 43. LenOut sums the nine holes.
            If OhneFarbe = False Then
                Grenze = 3
                For i = 1 To 9
                    If i = 10 Then Grenze += 7
                    Grenze += 6.5
                    DZeile(ev, 10, o_Sc + 1.5 + Grenze, PlSpeicher(0).Laenge(i - 1).ToString & "#", "43,", "M", False, Par9To1(0))

                    If i <= 9 Then
                        LenOut(0) += PlSpeicher(0).Laenge(i - 1)
                    Else
                        LenIn(0) += PlSpeicher(0).Laenge(i - 1)
                    End If
                Next

            Else
                ' For each of the two tees, the loop looks for the participant whose Farbe minus 1
                ' equals that tee's entry. If none matches, j ends at Teilnehmer after the loop
                ' and that slot is used.
                For k = 0 To 1
                    For j = 0 To Teilnehmer - 1
                        If PlSpeicher(j).Farbe - 1 = VorPar18ToQuad(k) Then Exit For
                    Next
                    Grenze = 3
                    For i = 1 To 9
                        If i = 10 Then Grenze += 7
                        Grenze += 6.5
                        ' The first tee's length is set high and left-aligned at x 36, and the
                        ' second is set low and right-aligned at x 50, so each number sits in its
                        ' own triangle.
                        If k = 0 Then
                            DZeile(ev, 10, o_Sc + 0.3 + Grenze, PlSpeicher(j).Laenge(i - 1).ToString & "#", "36,", "L", False, Par9To1(0))
                        Else
                            Lback = PlSpeicher(j).Laenge(i - 1)
                            DZeile(ev, 10, o_Sc + 3 + Grenze, PlSpeicher(j).Laenge(i - 1).ToString & "#", "50,", "R", False, Par9To1(1))
                        End If

                        If i <= 9 Then
                            LenOut(k) += PlSpeicher(j).Laenge(i - 1)
                        Else
                            LenIn(k) += PlSpeicher(j).Laenge(i - 1)
                        End If
                    Next
                Next
            End If

            DZeile(ev, 9, o_Sc + 1, res("482") & "#", "43,", "M")
            DZeile(ev, 9, o_Sc + 5, sArt & "#", "43,", "M")
        End If

        ev.Graphics.DrawRectangle(bt, L_Sc, o_Sc, 130, 75)

        ' Vertical rules: thin rules split hole, Vor, Par and length columns, and thick rules
        ' start each player column. The thin rules at 58, 78, 98 and 118 start below the header
        ' row.
        LinieL_Sc(ev, br, o_Sc, 75 + o_Sc, "12,24,36,")
        LinieL_Sc(ev, bt, o_Sc, 75 + o_Sc, "50,70,90,110,")

        LinieL_Sc(ev, br, o_Sc + 9.5, 75 + o_Sc, "58,78,98,118,")

        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0)) & "#", "51,", "L")
        DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(1)) & "#", "71,", "L")

        Dim Text1, Text2 As String
        ' A "Pro" entry is printed unchanged. Any other entry gets the res("445") label in front
        ' of it.
        Text1 = IIf(TurnHcp(0) = "Pro", "Pro", res("445") & " " & TurnHcp(0))
        Text2 = IIf(TurnHcp(1) = "Pro", "Pro", res("445") & " " & TurnHcp(1))

        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Text1) & "#", "51,", "L")
        DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Text2) & "#", "71,", "L")

        Grenze = 3
        ' The first horizontal rule, at 9.5, is thick because it closes the header. The next eight
        ' rules, 16 to 61.5, are thin. The thick rule at 68 sets off the total row.
        For i = 1 To 9
            Grenze += 6.5
            If i = 1 Then
                Pen = bt
            Else
                Pen = br
            End If
            LinieQ_Sc(ev, Pen, L_Sc, 130 + L_Sc, KiPQ(Grenze) & ",")
        Next
        LinieQ_Sc(ev, bt, L_Sc, 130 + L_Sc, "68,")

        Grenze = 75
        For j = 1 To 8
            Grenze += 6.5
        Next

        DZeile(ev, 12, o_Sc + 3, res("247") & "#Par#", "18.5,30,", "M")
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#", "6,", "M")

        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9) & "#", "6,", "M")


        DZeile(ev, 12, o_Sc + 69, "total#", "42.5,", "M")
        ' Row i's text is placed at o_Sc + 11 + 6.5·(i-1), so hole 1 is at 11 and hole 9 is at 63.
        ' ParOut adds up the par of the nine holes for the total row.
        Grenze = -6.5
        For i = 1 To 9
            Grenze += 6.5
            DZeile(ev, 12, o_Sc + 11 + Grenze, NR(i - 1).ToString & "#", "6,", "M", MitFarbe)
            DZeile(ev, 12, o_Sc + 10.5 + Grenze, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,42,", "M")
            ParOut += Par(i - 1)
        Next
        DZeile(ev, 12, o_Sc + 69, ParOut.ToString & "#", "30,", "M", MitFarbe)

        Grenze += 7
        For k = 10 To 18
            Grenze += 6.5
            ParIn += Par(k - 1)
        Next

        DZeile(ev, 8, o_Sc + 78, RTrim(TextScorekarte.Text) & "#", "0,", "L")
        DZeile(ev, 8, o_Sc + 100, res("483") & "#" & res("483") & "#", "0,67,", "L")
        DZeile(ev, 8, o_Sc + 103, res("92") & ":#" & res("479") & ":#", "0,67,", "L")

        ' These are the text x positions for each player's stroke marks, one step to the right of
        ' each player column's thick rule.
        Dim BV As Object = New Object() {"51,", "71,", "91,", "111,"}

        ' Stroke marks are skipped only when SpArt is "Z" and the marks checkbox is ticked.
        If Not (SpArt = "Z" And CheckStriche.Checked = True) Then

            For z = 0 To Teilnehmer - 1
                ' RückVor is reallocated for each player, so no strokes from the previous player
                ' are carried over.
                ReDim RückVor(17)
                If Tage.Lochspiel = True Then
                    If TurnHcp(z) = "0" Then
                        HCP = 0
                    Else
                        ' In match play only the part after "/" counts, and only if it holds a
                        ' "+". For "12/+3" that part is "+3", which gives 3. For "12/5" the result
                        ' is 0.
                        Dim PosD As Integer = InStr(TurnHcp(z), "/")
                        Dim P1 As String = VB.Right(TurnHcp(z), Len(TurnHcp(z)) - PosD)
                        HCP = IIf(InStr(P1, "+") <> 0, Val(P1), 0)
                    End If

                Else
                    If TurnHcp(z) = "Pro" Then
                        HCP = 0
                    Else
                        HCP = Val(TurnHcp(z))
                    End If
                    ' In stroke play a leading "+" turns the value negative, so "+3" gives -3.
                    If VB.Left(TurnHcp(z), 1) = "+" Then HCP *= -1
                End If
                If Tage.Lochspiel = True And VB.Left(TurnHcp(z), 1) = "+" Then HCP *= -1
                Handicap(HCP, Vor, RückVor)

                Grenze = -6.5
                For i = 1 To 9
                    Grenze += 6.5
                    ' Index RückVor + 1 is used, so a hole with zero received strokes maps to
                    ' element 1 of TStrich.
                    DZeile(ev, 12, o_Sc + 10.5 + Grenze, TStrich(RückVor(i - 1) + 1) & "#", BV(z), "L")
                Next

                Grenze += 7
                For k = 10 To 18
                    Grenze += 6.5
                Next
            Next

        End If

        ' Only the three created pens are disposed. Pen is only an alias of br or bt.
        br.Dispose()
        bt.Dispose()
        bs.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a vertical line from Y1 to Y2 at each listed x offset from L_Sc. Positions go into a
    ''' Short array, so fractions are rounded, and at most 20 positions fit.
    ''' </summary>
    Public Sub LinieL_Sc(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Pen As Pen,
                         ByRef Y1 As Single, ByRef Y2 As Single, ByRef XPosition As String)

        Dim disp As Short
        Dim Lposx() As Short = New Short(20) {}

        Dim Ln As Short
        Dim i As Short
        Dim X As Short

        i = 1
        ' Only text followed by a comma is read, so "12,24,36," gives three lines. A final entry
        ' with no trailing comma is ignored.
        Ln = InStr(i, XPosition, ",")
        While Ln
            disp += 1
            Lposx(disp) = Val(Mid(XPosition, i, Ln - i))
            i = Ln + 1
            Ln = InStr(i, XPosition, ",")
        End While

        For X = 1 To disp
            ev.Graphics.DrawLine(Pen, Lposx(X) + L_Sc, Y1, Lposx(X) + L_Sc, Y2)
        Next
    End Sub

    ''' <summary>
    ''' Draws a horizontal line from X1 to X2 at each listed y offset from o_Sc. Positions stay
    ''' Single here, so values such as 9.5 keep their fraction.
    ''' </summary>
    Public Sub LinieQ_Sc(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Pen As Pen,
                         ByRef X1 As Single, ByRef X2 As Single, ByRef YPosition As String)

        Dim disp As Short
        Dim Qposy() As Single = New Single(20) {}

        Dim Ln As Short
        Dim i As Short
        Dim Y As Short

        i = 1
        Ln = InStr(i, YPosition, ",")
        While Ln
            disp += 1
            Qposy(disp) = Val(Mid(YPosition, i, Ln - i))
            i = Ln + 1
            Ln = InStr(i, YPosition, ",")
        End While

        For Y = 1 To disp
            ev.Graphics.DrawLine(Pen, X1, Qposy(Y) + o_Sc, X2, Qposy(Y) + o_Sc)
        Next
    End Sub

    ''' <summary>
    ''' Looks up the stored handicap for the trimmed player name in the current file and tournament,
    ''' and returns SHandi's text for it. If nothing matches it returns an empty string. If several
    ''' rows match, the last row read wins.
    ''' </summary>
    Public Function StammVonName(ByVal SpName As String) As String
        Dim Stammhandy As Single
        Dim AendernMoeglich As Boolean
        Dim DruckenMoeglich As Boolean

        StammVonName = ""
        SpName = Trim(SpName)

        ' The name is bound as a positional parameter, while the file and tournament numbers are
        ' written into the SQL text as numbers.
        command.CommandText = "Select Stamm from Namelist where FileNr = " & Val(File) &
                             " and TurnierNr = " & TurnAktuellNr & " and Name = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@Name", SpName)

        dataReader = command.ExecuteReader()

        While dataReader.Read = True
            Stammhandy = dataReader.Item("Stamm")
            AendernMoeglich = True
            DruckenMoeglich = False
            StammVonName = SHandi(Stammhandy, AendernMoeglich, DruckenMoeglich)
        End While

        ' The reader is closed and the parameters cleared so the shared command can be reused by
        ' the next query.
        dataReader.Close()
        command.Parameters.Clear()


    End Function

End Class
