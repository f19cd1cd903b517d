' Ranks players by score and settles ties in the score by a countback over hole results. Rangreihe
' and RangreiheEclectic sort the scores together with Laufalt, the list of player numbers. They
' then walk the runs of equal scores and write place numbers into RangPkt, indexed by player
' number. Some ties share one place. Other ties go to StechenE, StechenEZ or StechenEclec, which
' read Datum.dat and Spiel.dat, score hole segments and pick the leaders. G (places issued so far)
' and VGW are passed ByRef, so the tie-breakers advance the caller's count, and the caller then
' continues from the next group.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Stechen
	''' <summary>
	''' Scores and player numbers sit at positions 1 to Anzahl. A non-zero Neun sends ties to
	''' StechenEZ instead of StechenE.
	''' </summary>
	Private Sub Rangreihe(ByRef crAusgleich As Boolean, ByRef TStechen As Short, ByRef SpArt As String, ByRef Anzahl As Short, ByRef Lauf As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef crErgebnisse() As Single, ByRef RangPkt() As Short, ByRef a As String, ByRef Handi() As Single, Optional ByVal Neun As Short = 0)
		'creinsetzen
		Dim SpPkt(Anzahl - 1) As Short
		Dim p As Short
		Dim G As Short
		Dim VGW, j1, p1 As Short
		Dim u() As Single
        If Anzahl <> 0 Then
            If (crAusgleich And a = "Brutto") Then
                ' Assigning an array variable shares the array, so the sort below reorders the
                ' caller's crErgebnisse or Gerangte in place.
                u = crErgebnisse
            Else
                u = Gerangte
            End If
            ' VGW is passed ByRef to the tie-breakers, and they may raise it when a shared place
            ' uses up more numbers.
            VGW = Anzahl
            For j1 = 0 To Anzahl - 1
                SpPkt(j1) = j1 + 1
            Next j1
            ' Laufalt is reordered along with u. The group scan below relies on u being
            ' non-increasing from index 1.
            Call Arraysort(1, Anzahl, u, Laufalt, 1, -1)
            p = 1
Steitanf: 
            ' Finds the run of equal scores starting at p. p1 stops at the first lower score, or
            ' becomes Anzahl+1 when the loop runs out, so the group is always p to p1-1.
            For p1 = p + 1 To Anzahl
                If u(p) > u(p1) Then
                    Exit For
                End If
            Next p1
            ' A group shares one place when all its scores are at or below -1000, or when TStechen
            ' is 2 and more than one player is tied.
            If ((u(p) <= -1000) And (u(p1 - 1) <= -1000)) Or TStechen = 2 And u(p) = u(p1 - 1) And p < p1 - 1 Then
                '''''''''creinsetzen''''''''''
                G = G + 1
                For Q1 As Short = p To p1 - 1
                    RangPkt(Laufalt(Q1)) = SpPkt(G - 1)
                Next Q1
                ' The group reached the last position, so every player has a place.
                If (p1 - 1) = Anzahl Then GoTo Steiend
                p = p1
                ''bewus gestrichen''
                If p1 = Anzahl Then
                    G = G + 1
                    RangPkt(Laufalt(p)) = SpPkt(G - 1)
                    If G = VGW Then GoTo Steiend
                    GoTo Steiend

                End If
            Else
                ' For a real tie the tie-breaker gets the group bounds p and p1. It sets RangPkt
                ' for the group and advances G itself.
                If p < p1 - 1 Then
                    If Neun = 0 Then
                        Call StechenE(TStechen, p, p1, G, VGW, Laufalt, RangPkt, a, SpArt, Handi, SpPkt, Lauf)
                    Else
                        Call StechenEZ(TStechen, p, p1, G, VGW, Laufalt, RangPkt, a, SpArt, Handi, SpPkt, Lauf, Neun)
                    End If
                    p = p1
                    ' All positions are scanned and all places are issued. If p equals Anzahl but
                    ' places remain, the scan repeats for a one-player group.
                    If p >= Anzahl And G >= Anzahl Then GoTo Steiend
                Else
                    ' A single score takes the next place on its own.
                    G = G + 1
                    RangPkt(Laufalt(p)) = SpPkt(G - 1)
                    If G = VGW Then GoTo Steiend
                    p = p1
                    ' Same shortcut for a lone last player as in the shared-place branch.
                    If p1 = Anzahl Then
                        G = G + 1
                        RangPkt(Laufalt(p)) = SpPkt(G - 1)
                        If G = VGW Then GoTo Steiend
                        GoTo Steiend
                    End If
                End If
            End If
            ' Scans the next group starting at p1.
            GoTo Steitanf
Steiend: 
        End If
	End Sub
	
	''' <summary>
	''' Performs the same group walk as Rangreihe, but always on Gerangte. Ties go to StechenEclec,
	''' which is not given Lauf.
	''' </summary>
	Public Sub RangreiheEclectic(ByRef TStechen As Short, ByRef SpArt As String, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef RangPkt() As Short, ByRef a As String, ByRef Handi() As Single)
		Dim SpPkt(Anzahl - 1) As Short
		Dim p As Short
		Dim G As Short
		Dim VGW, j1, p1 As Short
        If Anzahl = 0 Then Exit Sub
        VGW = Anzahl
        For j1 = 0 To Anzahl - 1
            SpPkt(j1) = j1 + 1
        Next j1
        ' Gerangte and Laufalt are reordered in place.
        Call Arraysort(1, Anzahl, Gerangte, Laufalt, 1, -1)
        p = 1
Steitanf: 
        For p1 = p + 1 To Anzahl
            If Gerangte(p) > Gerangte(p1) Then Exit For
        Next p1
        ' Uses the same shared-place rule as Rangreihe.
        If ((Gerangte(p) <= -1000) And (Gerangte(p1 - 1) <= -1000)) Or (TStechen = 2 And Gerangte(p) = Gerangte(p1 - 1) And p < p1 - 1) Then

            '''''''''creinsetzen''''''''''
            G = G + 1
            For Q1 As Short = p To p1 - 1
                RangPkt(Laufalt(Q1)) = SpPkt(G - 1)
            Next Q1
            If (p1 - 1) = Anzahl Then GoTo Steiend
            p = p1
            ''bewus gestrichen''
            If p1 = Anzahl Then
                G = G + 1
                RangPkt(Laufalt(p)) = SpPkt(G - 1)
                If G = VGW Then GoTo Steiend
                GoTo Steiend

            End If
        Else
            If p < p1 - 1 Then
                ' StechenEclec gets the group bounds and advances G and VGW through its ByRef
                ' parameters.
                Call StechenEclec(TStechen, p, p1, G, VGW, Laufalt, RangPkt, a, SpArt, Handi, SpPkt)
                p = p1
                If p >= Anzahl And G >= Anzahl Then GoTo Steiend
            Else
                G = G + 1
                RangPkt(Laufalt(p)) = SpPkt(G - 1)
                If G = VGW Then GoTo Steiend
                p = p1
                If p1 = Anzahl Then
                    G = G + 1
                    RangPkt(Laufalt(p)) = SpPkt(G - 1)
                    If G = VGW Then GoTo Steiend
                    GoTo Steiend
                End If
            End If
        End If
        ' Scans the next group starting at p1.
        GoTo Steitanf
Steiend: 
	End Sub
	
	
	''' <summary>
	''' Breaks a tie among Laufneu(i1) to Laufneu(j1-1). Player numbers index the local arrays,
	''' which are sized by Lauf, so every number must lie between 0 and Lauf.
	''' </summary>
	Private Sub StechenE(ByRef TStechen As Short, ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufneu() As Short, ByRef RangPkt() As Short, ByRef a As String, ByRef SpArt As String, ByRef Handi() As Single, ByRef Rg() As Short, ByRef Lauf As Short)
		
		Dim i, j, q, k As Short
		Dim Si As Short
		Dim p As Short
		Dim Sp(,) As Short
		Dim Spo(,) As Short
		Dim Par() As Short
        Dim gespiel() As Short
		Dim spunkt() As Single
		Dim Laufalt() As Short
		Dim crErg() As Single
		Dim vor() As Short
		Dim Nr As Long
		Dim Platz1 As Integer
		Dim Platz As PlatzZuordnungsTyp
        Dim Spiel As Rangtyp
        Dim Datum As DatumTyp
		Dim w As String
        ' AnzGespiel is the group size. The local Laufalt holds the group at positions 1 to
        ' AnzGespiel.
        Dim AnzGespiel As Short = j1 - i1
        Dim ParSp(Lauf, 8) As Short
        Dim si1, j2 As Short
        Dim crGespiel As Boolean
        ReDim Sp(Lauf, 8)
        ReDim Par(4)
        ReDim spunkt(AnzGespiel)
        ReDim Laufalt(Lauf)
        ReDim crErg(Lauf)
        ReDim Spo(Lauf, 8)
        ReDim gespiel(Lauf)
        ReDim vor(17)
        crGespiel = False
        Nr = FreeFile()
        ' Record 1 of Datum.dat is read again on every call.
        FileOpen(Nr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(Nr, Datum, 1)
        FileClose(Nr)
        ' Course-rating adjustment values are fetched only for gross scoring with
        ' Datum.CrAusgleich above zero.
        If (a = "Brutto" And Datum.CrAusgleich > 0) Then crGespiel = True
        ' Par(j2) is the last index of countback segment j2. k runs from 0 to Par(j2), so the
        ' segments count 9, 6, 3 and 1 entries, or 6, 3 and 1 for a nine-hole event, and p is the
        ' last segment index.
        If Datum._9Lochturnier = False Then
            Par(0) = 8
            Par(1) = 5
            Par(2) = 2
            Par(3) = 0
            p = 3
        Else
            Par(0) = 5
            Par(1) = 2
            Par(2) = 0
            p = 2
        End If
        j = 0
        Si = 0
        Nr = FreeFile()
        ' Spiel.dat is read by record, and the record number is the player number.
        FileOpen(Nr, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
        For i = i1 To j1 - 1
            j = j + 1
            Laufalt(j) = Laufneu(i)
            FileGet(Nr, Spiel, Laufneu(i))
            Platz1 = Spiel.NR
            HolePlatzDat(Spiel.PNr, Platz)
            ' Reihenfolge fills this player's row of Sp with hole indices. ParSp then takes the
            ' par of each of the first Par(0)+1 of them.
            Reihenfolge(TStechen, Laufalt(j), Sp, Platz.Vor, Datum._9Lochturnier)
            'Laufalt enthält die Reihenfolge in der die Spieler bearbeitet werden
            If SpArt = "Z" And a = "Netto" Then
                ' For net Z scoring the strokes are read as gross, and the handicap share is added
                ' later, per segment.
                w = "Brutto"
            Else
                w = a
            End If
            ' vor is a fresh zeroed array for each player, so no adjustment carries over. It is
            ' filled only when crGespiel is set.
            vor = New Short(17) {}
            If crGespiel = True Then
                Hole_crAusgleich(Datum._9Lochturnier, Platz.CrDelta, Platz.Vor, vor)
            End If
            ' HoleLöcher fills this player's row of Spo, which is scored below.
            HoleLöcher(Datum.ShortCourse, Datum.ShortHoles, w, TStechen, SpArt, Laufalt(j), Spo, Spiel, Sp, Datum._9Lochturnier, vor, 0)
            For k = 0 To Par(0)
                ParSp(Laufalt(j), k) = Platz.Par(Sp(Laufalt(j), k))
            Next k
        Next i
        FileClose(Nr)
        Do
Neustart: 
            ' Each restart compares the whole group again. Players already placed score -2000 and
            ' sink to the end.
            j = AnzGespiel

            'Laufalt enthält die Reihenfolge in der die Spieler bearbeitet werden

            ' ausspiel von den SpielerNr p in Spo(p, i1)
            Si = 0
            ' Walks the segments from longest to shortest. j shrinks to the players still tied at
            ' the top.
            For j2 = 0 To p
                For i = 1 To j
                    If (gespiel(Laufalt(i)) = 1) Then
                        spunkt(i) = -2000
                        Si = Si + 1
                        ' Si counts placed players. Once all j are placed the routine leaves.
                        If Si = j Then GoTo Ausspielende
                    Else
                        spunkt(i) = 0
                        For k = 0 To Par(j2)
                            ' A negative entry scores -1 under P and 0 otherwise.
                            If Spo(Laufalt(i), k) < 0 Then
                                If SpArt = "P" Then
                                    q = -1
                                Else
                                    q = 0

                                End If

                            Else
                                Select Case SpArt
                                    Case "Z"
                                        ' Strokes are negated so that fewer strokes give the
                                        ' higher point total.
                                        q = Spo(Laufalt(i), k) * -1
                                    Case "S"
                                        ' For example, par 4 with 5 strokes gives 1, 7 strokes
                                        ' gives 0 after the floor, and 0 strokes gives 0.
                                        q = ParSp(Laufalt(i), k) + 2 - Spo(Laufalt(i), k)
                                        If q < 0 Or Spo(Laufalt(i), k) = 0 Then q = 0
                                    Case "P"
                                        ' No strokes counts -1. Under par counts +1, par counts 0,
                                        ' and over par counts -1.
                                        If Spo(Laufalt(i), k) = 0 Then
                                            q = -1
                                        Else
                                            Si1 = ParSp(Laufalt(i), k) - Spo(Laufalt(i), k)
                                            If Si1 > 0 Then
                                                q = 1
                                            ElseIf Si1 = 0 Then
                                                q = 0
                                            ElseIf Si1 < 0 Then
                                                q = -1
                                            End If

                                        End If
                                End Select
                            End If
                            spunkt(i) = spunkt(i) + q
                        Next k

                    End If
                Next i
                If SpArt = "Z" And a = "Netto" Then
                    For i = 1 To j
                        ' Adds the handicap in proportion to the entries counted. For example, 6
                        ' entries and a handicap of 18 add cintKor(6).
                        spunkt(i) = spunkt(i) + cintKor((Par(j2) + 1) * Handi(Laufalt(i)) / 18)
                    Next i
                End If
                ' The players are reordered with their points. The check below assumes the highest
                ' points come first.
                ArraysortV(1, j, spunkt, Laufalt, 1, -1)
                ' i stops at the first drop in points, or at j if all are tied.
                For i = 1 To j - 1
                    If spunkt(i) > spunkt(i + 1) Then
                        Exit For
                    End If
                Next i
                ' A sole leader takes the next place. The search then restarts from the longest
                ' segment over the whole group.
                If i = 1 Then
                    G = G + 1
                    gespiel(Laufalt(i)) = 1
                    RangPkt(Laufalt(i)) = Rg(G - 1)

                    If G = AnzahlGewinner Then
                        Exit Do
                    End If
                    GoTo Neustart
                Else
                    ' Only the first i players are still tied, so the next segment compares only
                    ' them.
                    j = i
                End If

            Next j2

            ' Players still tied after the last segment all get place G+1, but G advances by j.
            ' For example, G at 2 with two tied gives both Rg(2)=3, and the next player gets 5.
            si1 = G + 1
            For i = 1 To j
                G = G + 1
                gespiel(Laufalt(i)) = 1
                RangPkt(Laufalt(i)) = Rg(si1 - 1)
            Next i

            i = j + 1


            ' Raises the caller's VGW when shared places used up more numbers than planned.
            If G > AnzahlGewinner Then AnzahlGewinner = G
            If G = AnzahlGewinner Or i > AnzGespiel Then
                Exit Do
            Else
                ' i is always j+1 here, so the restart is taken whenever the exit test fails.
                If i > j Then GoTo Neustart
            End If
            Exit Do
        Loop 
' Reached when every member of the group has a place.
Ausspielende: 
	End Sub
	
	''' <summary>
	''' Works like StechenE, except that the segments are fixed at 6, 3 and 1 entries, ReihenfolgeZ
	''' gets Neun, and a tie that survives every segment is broken by each player's Stamm value.
	''' </summary>
	Private Sub StechenEZ(ByRef TStechen As Short, ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufneu() As Short, ByRef RangPkt() As Short, ByRef a As String, ByRef SpArt As String, ByRef Handi() As Single, ByRef Rg() As Short, ByRef Lauf As Short, ByVal Neun As Short)
        'Law-Wettspiel
        Dim i, j, q, k As Short
        Dim Si As Short
        Dim p As Short
        Dim Sp(,) As Short
        Dim Spo(,) As Short
        Dim Par() As Short
        Dim gespiel() As Short
        Dim spunkt() As Single
        Dim Laufalt() As Short
        Dim crErg() As Single
        Dim vor() As Short
        Dim Nr As Long
        Dim Platz1 As Integer
        Dim Platz As PlatzZuordnungsTyp
        Dim Spiel As Rangtyp
        Dim Datum As DatumTyp
        Dim w As String
        Dim crStamm() As Single
        Dim crz() As Single
        Dim AnzGespiel As Short = j1 - i1
        Dim ParSp(Lauf, 8) As Short
        Dim si1, j2 As Short
        Dim crGespiel As Boolean
        ReDim Sp(Lauf, 8)
        ReDim Par(4)
        ReDim spunkt(AnzGespiel)
        ReDim Laufalt(Lauf)
        ReDim crErg(Lauf)
        ReDim crStamm(Lauf)
        ReDim Spo(Lauf, 8)
        ReDim gespiel(Lauf)
        ReDim vor(17)
        crGespiel = False
        Nr = FreeFile()
        FileOpen(Nr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(Nr, Datum, 1)
        FileClose(Nr)
        ' These segments do not depend on Datum._9Lochturnier.
        Par(0) = 5
        Par(1) = 2
        Par(2) = 0
        p = 2
        j = 0
        Si = 0
        Nr = FreeFile()
        FileOpen(Nr, "Spiel.dat", OpenMode.Random, , , Len(Spiel))

        For i = i1 To j1 - 1
            j = j + 1
            Laufalt(j) = Laufneu(i)
            FileGet(Nr, Spiel, Laufneu(i))
            ' crStamm keeps Spiel.Stamm per player number for the final tie-break.
            crStamm(Laufalt(j)) = Spiel.Stamm
            Platz1 = Spiel.NR
            HolePlatzDat(Spiel.PNr, Platz)
            ReihenfolgeZ(TStechen, Laufalt(j), Sp, Platz.Vor, Datum._9Lochturnier, Neun)
            'Laufalt enthält die Reihenfolge in der die Spieler bearbeitet werden
            If SpArt = "Z" And a = "Netto" Then
                w = "Brutto"
            Else
                w = a
            End If
            ' vor is passed zeroed, because no course-rating adjustment is fetched here.
            Call HoleLöcher(Datum.ShortCourse, Datum.ShortHoles, w, TStechen, SpArt, Laufalt(j), Spo, Spiel, Sp, Datum._9Lochturnier, vor, Neun)
            For k = 0 To Par(0)
                ParSp(Laufalt(j), k) = Platz.Par(Sp(Laufalt(j), k))
            Next k
        Next i
        FileClose(Nr)
        Do
Neustart: 
            j = AnzGespiel

            'Laufalt enthält die Reihenfolge in der die Spieler bearbeitet werden

            ' ausspiel von den SpielerNr p in Spo(p, i1)
            Si = 0
            For j2 = 0 To p
                For i = 1 To j
                    If (gespiel(Laufalt(i)) = 1) Then
                        spunkt(i) = -2000
                        Si = Si + 1
                        If Si = j Then GoTo Ausspielende
                    Else
                        spunkt(i) = 0
                        For k = 0 To Par(j2)
                            If Spo(Laufalt(i), k) < 0 Then
                                If SpArt = "P" Then
                                    q = -1
                                Else
                                    q = 0
                                End If
                            Else
                                Select Case SpArt
                                    Case "Z"
                                        q = Spo(Laufalt(i), k) * -1
                                    Case "S"
                                        q = ParSp(Laufalt(i), k) + 2 - Spo(Laufalt(i), k)
                                        If q < 0 Or Spo(Laufalt(i), k) = 0 Then q = 0
                                    Case "P"
                                        If Spo(Laufalt(i), k) = 0 Then
                                            q = -1
                                        Else
                                            Si1 = ParSp(Laufalt(i), k) - Spo(Laufalt(i), k)
                                            If Si1 > 0 Then
                                                q = 1
                                            ElseIf Si1 = 0 Then
                                                q = 0
                                            ElseIf Si1 < 0 Then
                                                q = -1
                                            End If
                                        End If
                                End Select
                            End If
                            spunkt(i) = spunkt(i) + q
                        Next k
                    End If
                Next i
                If SpArt = "Z" And a = "Netto" Then
                    For i = 1 To j
                        spunkt(i) = spunkt(i) + cintKor((Par(j2) + 1) * Handi(Laufalt(i)) / 18)
                    Next i
                End If
                ArraysortV(1, j, spunkt, Laufalt, 1, -1)
                For i = 1 To j - 1
                    If spunkt(i) > spunkt(i + 1) Then
                        Exit For
                    End If
                Next i
                If i = 1 Then
                    G = G + 1
                    gespiel(Laufalt(i)) = 1
                    RangPkt(Laufalt(i)) = Rg(G - 1)
                    If G = AnzahlGewinner Then
                        Exit Do
                    End If
                    GoTo Neustart
                Else
                    j = i
                End If
            Next j2
            ' Copies the Stamm values of the remaining tied players into positions 1 to j.
            ReDim crz(j)
            For i = 1 To j
                crz(i) = crStamm(Laufalt(i))
            Next i

            ' Sorts by Stamm with flag 1, where the point sort uses -1. Each player then gets a
            ' separate consecutive place instead of a shared one.
            ArraysortV(1, j, crz, Laufalt, 1, 1)
            For i = 1 To j
                G = G + 1
                gespiel(Laufalt(i)) = 1
                RangPkt(Laufalt(i)) = Rg(G - 1)
            Next i

            i = j + 1

            ' Same ByRef update of the caller's VGW as in StechenE.
            If G > AnzahlGewinner Then AnzahlGewinner = G
            If G = AnzahlGewinner Or i > AnzGespiel Then
                Exit Do
            Else
                If i > j Then GoTo Neustart

            End If
            Exit Do
        Loop 
Ausspielende: 
    End Sub
End Class
