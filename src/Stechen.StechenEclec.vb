' Breaks ties in rankings by comparing players over chosen hole sequences, and loads the
' per-player totals that such comparisons start from. StechenEclec drives the eclectic case:
' Reihenfolge (or ReihenfolgeZ) writes each player's hole order into a row of a hole-index table,
' a HoleLöcher variant turns that order into a row of per-hole scores with short-course holes set
' to -1, and ArraysortV orders the totals together with the player numbers. Gosub_Differenziere
' and Gosub_DifferenziereZ1 read Spiel.dat to list the competitors of one play type, with
' sign-adjusted totals and sentinel values for other statuses. Stroke play ("Z") values are
' negated in both routines so that a larger number ranks higher.
Partial Class Stechen


    ''' <summary>
    ''' Places the tied players Laufneu(i1..j1-1) one by one into winner slots, advancing G and
    ''' setting RangPkt from Rg. A player leaves the tie as soon as one stage gives them the sole
    ''' highest total. Players still level after the last stage share one rank.
    ''' </summary>
    Private Sub StechenEclec(ByRef TStechen As Short, ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufneu() As Short, ByRef RangPkt() As Short, ByRef a As String, ByRef SpArt As String, ByRef Handi() As Single, ByRef Rg() As Short)
        Dim Eclec As EclecticStech
        Dim k As Short
        Dim Anz As Short
        Dim i As Short
        Dim j As Short
        Dim z As Short
        Dim zz As Short
        Dim zaehl As Short
        Dim l As Long
        Dim x As Short
        Dim h As Short
        Dim StechHcp() As Single
        Dim StechLauf() As Short
        Dim Sum As Short, _Sum As Integer
        Dim Wert1, Wert As Short
        Dim Weiter As Boolean
        Dim Scores(,) As Short
        Dim StechLoch(4) As Short
        Dim LochReihe(,) As Short
        Dim StechPos() As Short
        ' Anz is the number of tied players; StechLauf(1..Anz) receives their record numbers.
        Anz = j1 - i1
        ReDim LochReihe(AnzahlGewinner, 8)
        ReDim StechHcp(Anz)
        ReDim StechLauf(0 To AnzahlGewinner)

        ReDim Scores(0 To AnzahlGewinner, 0 To 8)
        ReDim StechPos(AnzahlGewinner)

        Weiter = False
        l = FreeFile()
        Dim Tage As DatumTyp
        ' Record 1 of the series' Datum file (its first day) supplies the short-course flag and the
        ' short-hole table used when reading scores; the Eclectic spans the series, no day need be open.
        FileOpen(l, "Datum." & File, OpenMode.Random, , , Len(Tage))
        FileGet(l, Tage, 1)
        FileClose(l)
        ' The stages compare the first 9, 6, 3 and then 1 hole of each player's order (last
        ' indices 8, 5, 2, 0), or 6, 3 and 1 for nine holes. _Sum is the hole count that the
        ' handicap share is prorated against.
        If (Eclectic9Loch = False) Then
            StechLoch(0) = 8
            StechLoch(1) = 5
            StechLoch(2) = 2
            StechLoch(3) = 0
            x = 3
            _Sum = 6 * 3
        Else
            StechLoch(0) = 5
            StechLoch(1) = 2
            StechLoch(2) = 0
            x = 2
            _Sum = 9
        End If
        k = 0
        zaehl = 0
        l = FreeFile()
        FileOpen(l, "Eclec.dat", OpenMode.Random, , , Len(Eclec))
        For i = i1 To j1 - 1
            k = k + 1
            StechLauf(k) = Laufneu(i)
            ' The player's number from Laufneu is the Eclec.dat record number and also the row
            ' used in LochReihe and Scores.
            FileGet(l, Eclec, Laufneu(i))
            ' Builds the hole order from Eclec.Vor, then fills the player's Scores row with
            ' Eclec.Brutto values in that order.
            Reihenfolge(TStechen, StechLauf(k), LochReihe, Eclec.Vor, Eclectic9Loch)
            HoleLöcherEclectic(Tage.ShortCourse, Tage.ShortHoles, StechLauf(k), Scores, Eclec.Brutto, LochReihe, Eclectic9Loch)
        Next i
        FileClose(l)
Mark1:
        ' Each pass through Mark1 restarts with the whole tie. Players already placed are flagged
        ' in StechPos and forced to the bottom with -2000.
        k = Anz
        zaehl = 0

        For h = 0 To x
            For j = 1 To k
                If (StechPos(StechLauf(j)) = 1) Then
                    StechHcp(j) = -2000
                    zaehl = zaehl + 1
                    ' The routine ends once every entry of the current range is already placed.
                    If (zaehl = k) Then GoTo Mark2
                Else
                    StechHcp(j) = 0
                    For zz = 0 To StechLoch(h)
                        ' Negative values, including the -1 given to short-course holes, add
                        ' nothing to the total.
                        If (Scores(StechLauf(j), zz) < 0) Then
                            Sum = 0
                        Else
                            ' Stroke counts are negated so that fewer strokes give the larger
                            ' total; points ("S") are summed as they are.
                            If (SpArt = "Z") Then
                                Sum = Scores(StechLauf(j), zz) * -1
                            ElseIf (SpArt = "S") Then
                                Sum = Scores(StechLauf(j), zz)
                                If (Sum < 0) Or Scores(StechLauf(j), zz) = 0 Then Sum = 0
                            End If
                        End If

                        StechHcp(j) = StechHcp(j) + Sum

                    Next zz
                End If
            Next j
            If (SpArt = "Z") And (a = "Netto") Then
                For z = 1 To k
                    ' Net stroke play adds the handicap share for the holes compared, rounded by
                    ' cintKor. Example: stage h=0 of 18 holes with Handi 12 gives 9*12/18 = 6,
                    ' which is six strokes off the negated gross.
                    StechHcp(z) = StechHcp(z) + cintKor((StechLoch(h) + 1) * Handi(StechLauf(z)) / _Sum)
                Next z
            End If
            ' Kor = -1 sorts in descending order, and StechLauf moves with the totals.
            ArraysortV(1, k, StechHcp, StechLauf, 1, -1)
            ' Leaves j at the last position still equal to the leader, or at k if all are equal.
            ' Example: totals -40, -40, -42 stop at j = 2, so two players stay tied.
            For j = 1 To k - 1
                If (StechHcp(j) > StechHcp(j + 1)) Then Exit For
            Next j

            ' With a sole leader, that player takes the next slot and the rank Rg(G-1). Control
            ' then returns to Mark1 to separate the rest of the tie from scratch.
            If (j = 1) Then
                G = G + 1
                StechPos(StechLauf(j)) = 1

                RangPkt(StechLauf(j)) = Rg(G - 1)

                If (G = AnzahlGewinner) Then GoTo Mark2
                GoTo Mark1

            Else
                ' Only the j leaders go on to the next, shorter stage.
                k = j
            End If
        Next h
        ' Players still level after the last stage all take rank Rg(old G), while G advances by
        ' their count.
        Wert1 = G + 1
        For i = 1 To k
            G = G + 1
            StechPos(StechLauf(i)) = 1
            RangPkt(StechLauf(i)) = Rg(Wert1 - 1)
        Next i
        Wert = k + 1
        ' AnzahlGewinner grows when a shared rank runs past it.
        If G > AnzahlGewinner Then AnzahlGewinner = G
        ' Wert = k+1 is always greater than k. So unless all winner slots are filled or the whole
        ' tie has been placed, control goes back to Mark1.
        If G = AnzahlGewinner Or Wert > Anz Then
        ElseIf Wert > k Then
            GoTo Mark1
        End If
Mark2:
    End Sub
    ''' <summary>
    ''' Selection sort of Array1(von..bis). Multiplying by Kor makes 1 ascending and -1 descending;
    ''' for example [3,5,4] with -1 becomes [5,4,3]. With Ja = 1, Tagarray1 gets the same swaps, so
    ''' each tag stays with its value.
    ''' </summary>
    Public Sub ArraysortV(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Single, ByRef Tagarray1() As Short, ByRef Ja As Short, ByRef Kor As Short)
        Dim i As Single
        Dim j As Short
        Dim x As Short
        Dim y, ty As Short

        For x = von To bis - 1
            j = x
            ' i tracks the best value seen and j its position; if nothing beats Array1(x), j stays
            ' x and the swap changes nothing.
            i = Array1(x)
            For y = x + 1 To bis
                If Array1(y) * Kor < i * Kor Then
                    j = y
                    i = Array1(y)
                End If
            Next
            ' Tauschen
            i = Array1(x)
            Array1(x) = Array1(j)
            Array1(j) = i
            If Ja = 1 Then
                ty = Tagarray1(x)
                Tagarray1(x) = Tagarray1(j)
                Tagarray1(j) = ty
            End If
        Next x
    End Sub
    ''' <summary>
    ''' Fills row i of Loch with the scores for the first 6 holes (nine-hole play or Neun &gt; 0) or
    ''' 9 holes of that row's order in StechLoch. Gross values have the per-hole CR_AusgleichsLöcher
    ''' subtracted. Net stroke play takes unadjusted gross, and net points take Spiel.Netto.
    ''' </summary>
    Public Sub HoleLöcher(ByRef ShortCourse As Boolean, ByRef ShortHole() As Short, ByRef Art As String, ByRef TStechen As Short, ByRef SpArt As String, ByRef i As Short, ByRef Loch(,) As Short, ByRef Spiel As Rangtyp, ByRef StechLoch(,) As Short, ByRef _9Lochturnier As Boolean, ByVal CR_AusgleichsLöcher As Short(), Optional ByVal Neun As Short = 0)
        Dim i1 As Short
        Dim j As Short
        Dim kk As Short

        If (_9Lochturnier = True) Or (Neun > 0) Then
            kk = 8
            j = 5
        Else
            kk = 17
            j = 8
        End If
        If (Art = "Brutto") Or (SpArt = "Z" And Art = "Netto") Then
            For i1 = 0 To j
                If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                    Loch(i, i1) = -1
                ElseIf (Art = "Brutto") Then
                    Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1)) - CR_AusgleichsLöcher(StechLoch(i, i1))
                Else
                    Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1))
                End If
            Next i1
        Else
            For i1 = 0 To j
                If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                    Loch(i, i1) = -1
                Else
                    Loch(i, i1) = Spiel.Netto(StechLoch(i, i1))
                End If
            Next i1
        End If
    End Sub
    ''' <summary>
    ''' Same rules as HoleLöcher, but always fills exactly six entries whatever _9Lochturnier and
    ''' Neun say.
    ''' </summary>
    Public Sub HoleLöcherZ(ByRef ShortCourse As Boolean, ByRef ShortHole() As Short, ByRef Art As String, ByRef TStechen As Short, ByRef SpArt As String, ByRef i As Short, ByRef Loch(,) As Short, ByRef Spiel As Rangtyp, ByRef StechLoch(,) As Short, ByRef _9Lochturnier As Boolean, ByVal CR_AusgleichsLöcher As Short(), ByVal Neun As Short)
        Dim i1 As Short
        Dim j As Short
        Dim kk As Short

        kk = 8
        j = 5
        If (Art = "Brutto") Or (SpArt = "Z" And Art = "Netto") Then
            For i1 = 0 To j
                If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                    Loch(i, i1) = -1
                ElseIf (Art = "Brutto") Then
                    Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1)) - CR_AusgleichsLöcher(StechLoch(i, i1))
                Else
                    Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1))
                End If
            Next i1
        Else
            For i1 = 0 To j
                If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                    Loch(i, i1) = -1
                Else
                    Loch(i, i1) = Spiel.Netto(StechLoch(i, i1))
                End If
            Next i1
        End If
    End Sub
    ''' <summary>
    ''' Takes hole values straight from Scores, with no gross/net distinction, filling 6 or 9
    ''' entries.
    ''' </summary>
    Public Sub HoleLöcherEclectic(ByRef ShortCourse As Boolean, ByRef ShortHole() As Short, ByRef i As Short, ByRef Loch(,) As Short, ByRef Scores() As Short, ByRef StechLoch(,) As Short, ByRef _9Lochturnier As Boolean)
        Dim i1 As Short
        Dim j As Short
        Dim kk As Short

        If (_9Lochturnier = True) Then
            kk = 8
            j = 5
        Else
            kk = 17
            j = 8
        End If
        For i1 = 0 To j
            If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                Loch(i, i1) = -1
            Else
                Loch(i, i1) = Scores(StechLoch(i, i1))
            End If
        Next i1
    End Sub
    Public Sub HoleLöcher1(ByRef ShortCourse As Boolean, ByRef ShortHole() As Short, ByRef Art As String, ByRef TStechen As Short, ByRef SpArt As String, ByRef i As Short, ByRef Loch(,) As Short, ByRef Spiel As Rangtyp, ByRef StechLoch(,) As Short, ByRef _9Lochturnier As Boolean, ByVal CR_AusgleichsLöcher As Short())
        Dim i1 As Short
        Dim j As Short
        Dim kk As Short

        If (_9Lochturnier = True) Then
            kk = 8
            j = 5
        Else
            kk = 17
            j = 8
        End If
        ' With TStechen = 1, holes are read backwards from the last one (17 down to 9, or 8 down
        ' to 3), and StechLoch is ignored.
        If (TStechen = 1) Then
            If (Art = "Brutto") Or (SpArt = "Z" And Art = "Netto") Then
                For i1 = 0 To j
                    If (ShortCourse And ShortHole(kk - i1) = 1) Then
                        Loch(i, i1) = -1
                    ElseIf (Art = "Netto") Then
                        Loch(i, i1) = Spiel.Brutto(kk - i1)
                    Else
                        Loch(i, i1) = Spiel.Brutto(kk - i1) - CR_AusgleichsLöcher(kk - i1)
                    End If
                Next i1
            Else
                For i1 = 0 To j
                    If (ShortCourse And ShortHole(kk - i1) = 1) Then
                        Loch(i, i1) = -1
                    Else
                        Loch(i, i1) = Spiel.Netto(kk - i1)
                    End If
                Next i1
            End If
        Else
            ' Otherwise, stroke play takes gross values for any Art, adjusted only when Art is
            ' Brutto.
            If (Art = "Brutto") Or (SpArt = "Z") Then
                For i1 = 0 To j
                    If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                        Loch(i, i1) = -1
                    ElseIf (Art = "Brutto") Then
                        Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1)) - CR_AusgleichsLöcher(StechLoch(i, i1))
                    Else
                        Loch(i, i1) = Spiel.Brutto(StechLoch(i, i1))
                    End If
                Next i1
            Else
                For i1 = 0 To j
                    If (ShortCourse And ShortHole(StechLoch(i, i1)) = 1) Then
                        Loch(i, i1) = -1
                    Else
                        Loch(i, i1) = Spiel.Netto(StechLoch(i, i1))
                    End If
                Next i1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes 0-based hole numbers into row SpNr of StechLoch in comparison order: 6 entries for
    ''' nine holes, 9 for eighteen. TStechen 0 or 3 looks up, for each listed value, the first hole
    ''' whose Schwierig entry equals it. TStechen 1 counts back from the last hole, and other values
    ''' leave the row unchanged.
    ''' </summary>
    Public Sub Reihenfolge(ByRef TStechen As Short, ByRef SpNr As Short, ByRef StechLoch(,) As Short, ByRef Schwierig() As Short, ByVal _9Lochturnier As Boolean)
        Dim i As Short
        Dim Mode9() As Short

        Dim Mode18() As Short
        Dim Mode_9() As Short
        Dim Mode_18() As Short
        Dim k As Short

        ' Mode9 and Mode18 alternate low and high values (1, 17 or 18, 3, 15 or 16, ...); Mode_9
        ' and Mode_18 rise steadily. Example: if Schwierig(4) = 1, entry 0 becomes hole index 4.
        Mode9 = New Short() {1, 17, 3, 15, 5, 13}
        Mode18 = New Short() {1, 18, 3, 16, 5, 14, 7, 12, 9}
        Mode_9 = New Short() {1, 3, 5, 7, 9, 11}
        Mode_18 = New Short() {1, 2, 3, 4, 5, 6, 7, 8, 9}
        If (_9Lochturnier = True) Then
            If (TStechen = 0) Or (TStechen = 3) Then
                Dim Mode() As Short
                Select Case TStechen
                    Case 0
                        Mode = Mode9
                    Case 3
                        Mode = Mode_9
                End Select
                For k = 0 To 5
                    For i = 0 To 17
                        ' A value that matches no hole leaves that entry as it was.
                        If Schwierig(i) = Mode(k) Then
                            StechLoch(SpNr, k) = i
                            Exit For
                        End If
                    Next i
                Next k
            ElseIf (TStechen = 1) Then
                For k = 0 To 5
                    StechLoch(SpNr, k) = 8 - k
                Next k
            End If
        Else
            If (TStechen = 0) Or (TStechen = 3) Then
                Dim Mode() As Short
                Select Case TStechen
                    Case 0
                        Mode = Mode18
                    Case 3
                        Mode = Mode_18
                End Select
                For k = 0 To 8
                    For i = 0 To 17
                        If Schwierig(i) = Mode(k) Then
                            StechLoch(SpNr, k) = i
                            Exit For
                        End If
                    Next i
                Next k
            ElseIf (TStechen = 1) Then
                For k = 0 To 8
                    StechLoch(SpNr, k) = 17 - k
                Next k
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fixed order that depends only on Neun: holes 8 down to 3 when Neun = 1, otherwise 17 down to
    ''' 12.
    ''' </summary>
    Public Sub ReihenfolgeZ(ByRef TStechen As Short, ByRef SpNr As Short, ByRef StechLoch(,) As Short, ByRef Schwierig() As Short, ByVal _9Lochturnier As Boolean, ByVal Neun As Short)
        Dim k As Short

        If (Neun = 1) Then
            For k = 0 To 5
                StechLoch(SpNr, k) = 8 - k
            Next k
        Else
            For k = 0 To 5
                StechLoch(SpNr, k) = 17 - k
            Next k
        End If
    End Sub

    ''' <summary>
    ''' Scans records 1..Lauf of Spiel.dat and keeps those whose NR passes Grenzbereich and whose
    ''' SpArt equals SpA. Their record numbers go into Laufalt(1..Anzahl). Ges and crErgebnis are
    ''' indexed by position in that list, but Handi is indexed by record number.
    ''' </summary>
    Sub Gosub_Differenziere(ByVal crAusgleich As Short, ByVal a As String, ByRef Anzahl As Short, ByRef Lauf As Long, ByVal SpA As String, ByRef Laufalt() As Short, ByRef Handi() As Single, ByRef Ges() As Single, ByRef crErgebnis() As Single, ByVal Tage As DatumTyp)
        Dim Spiel As Rangtyp
        Dim j As Short
        Dim k As Short
        Dim ok(0 To Lauf + 1) As Boolean
        Dim vg As Single
        Dim vNetto As Single

        Anzahl = 0
        ' Uses the fixed file number 1, so no other file may hold that number during the call.
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
        For j = 1 To Lauf
            FileGet(1, Spiel, j)
            If (Grenzbereich(Tage.Turnierart, Spiel.NR) = True) And (Spiel.SpArt = SpA) Then
                Anzahl = Anzahl + 1
                Laufalt(Anzahl) = j
                ' Individual or team-as-single formats take TeamHandi(0), others take Stamm; both
                ' pass through Bereinige_ProStamm.
                If (Tage.Turnierart = 0) Or (Team_Einzel(Tage.Turnierart)) Then
                    Handi(Laufalt(Anzahl)) = Bereinige_ProStamm(Spiel.TeamHandi(0))
                Else
                    Handi(Laufalt(Anzahl)) = Bereinige_ProStamm(Spiel.Stamm)
                End If
                ' k = -1 for stroke play makes larger values rank higher, matching StechenEclec.
                k = IIf(Spiel.SpArt = "Z", -1, 1)
                ok(Anzahl) = Spiel.Status <> StatusTyp.X
                vg = Spiel.GesBrutto
                vNetto = Spiel.GesPktBrutto
                ' Status X uses real totals. The sentinels keep AG above NT above DQ, all far
                ' below any real total. A status not listed here leaves the earlier contents of
                ' the entry.
                Select Case Spiel.Status
                    Case StatusTyp.X
                        If (Spiel.SpArt = "Z") Then
                            Ges(Anzahl) = IIf(a = "Brutto", vg * k, Spiel.GesNettostamm * k)
                        Else
                            Ges(Anzahl) = IIf(a = "Brutto", vNetto * k, Spiel.GesPktNetto * k)
                        End If
                        crErgebnis(Anzahl) = Spiel.CrErgebnis * k
                    Case StatusTyp.AG
                        Ges(Anzahl) = -1000
                        crErgebnis(Anzahl) = -1000
                    Case StatusTyp.NT
                        Ges(Anzahl) = -1500
                        crErgebnis(Anzahl) = -1500
                    Case StatusTyp.DQ
                        Ges(Anzahl) = -2000
                        crErgebnis(Anzahl) = -2000
                End Select
                ' AK > 0 overrides any status with -1600.
                If (Spiel.AK > 0) Then
                    Ges(Anzahl) = -1600
                    crErgebnis(Anzahl) = -1600
                End If
            End If
        Next j
        FileClose(1)
    End Sub


    ''' <summary>
    ''' Same scan as Gosub_Differenziere but with no Grenzbereich filter and the handicap always
    ''' taken from TeamHandi(0). The total comes from Neun_1 when Neun = 1, else from Neun_2.
    ''' </summary>
    Sub Gosub_DifferenziereZ1(ByVal crAusgleich As Short, ByVal a As String, ByRef Anzahl As Short, ByRef Lauf As Long, ByVal SpA As String, ByRef Laufalt() As Short, ByRef Handi() As Single, ByRef Ges() As Single, ByVal Tage As DatumTyp, ByVal Neun As Short)
        Dim Spiel As Rangtyp
        Dim j As Short
        Dim i As Short

        Dim ok(0 To Lauf + 1) As Boolean

        Anzahl = 0
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
        For j = 1 To Lauf
            FileGet(1, Spiel, j)
            If (Spiel.SpArt = SpA) Then
                Anzahl = Anzahl + 1
                Laufalt(Anzahl) = j
                Handi(Laufalt(Anzahl)) = Bereinige_ProStamm(Spiel.TeamHandi(0))
                i = IIf(Spiel.SpArt = "Z", -1, 1)

                ok(Anzahl) = Spiel.Status <> StatusTyp.X

                Select Case Spiel.Status
                    Case StatusTyp.X
                        Ges(Anzahl) = IIf(Neun = 1, Spiel.Neun_1 * i, Spiel.Neun_2 * i)
                    Case StatusTyp.AG
                        Ges(Anzahl) = -1000
                    Case StatusTyp.NT
                        Ges(Anzahl) = -1500
                    Case StatusTyp.DQ
                        Ges(Anzahl) = -2000
                End Select
                If (Spiel.AK > 0) Then
                    Ges(Anzahl) = -1600
                End If
            End If
        Next j
        FileClose(1)
    End Sub

End Class
