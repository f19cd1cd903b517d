' Ranks four-player teams from their sorted results and settles ties between them. Rangreihe_V
' walks the sorted results in runs of equal values and either gives a run one shared rank or hands
' it to StechenV, which advances the shared rank counter pR (its G) itself. StechenV reads the
' tournament record and every player's hole scores from random-access files, then compares the
' tied teams over successively shorter hole counts through BesterV and falls back to the stored
' team value. BesterV turns one team's hole scores into a single signed figure according to the
' mode a and the game type SpArt.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Stechen
	
	
	'Ausgabe der Rangreihe bei einer Vierermannschaft
	Private Sub Rangreihe_V(ByVal TStechen As Short, ByRef Anzahl As Short, ByRef Gesamt As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef RangPkt() As Short, ByRef a As String, ByVal _9Lochturnier As Boolean)
		Dim q, q1, q4, pR As Short
		Dim Rangpunkte() As Short
		ReDim Rangpunkte(Anzahl)
		
		If Anzahl = 0 Then
			Exit Sub
		End If
		' Rangpunkte(k) holds k + 1, so a team given Rangpunkte(pR - 1) receives rank pR, and
		' StechenV's Rg(G - 1) likewise yields rank G.
		For q4 = 0 To Anzahl
			Rangpunkte(q4) = q4 + 1
		Next q4
		' The grouping below relies on equal results lying next to each other after this sort.
		Call MODULE1.Arraysort(1, Anzahl, Gerangte, Laufalt, 1, -1)
		q = 1
		Do 
			' Finds the end of the run equal to Gerangte(q): q1 stops at the first smaller value,
			' or is Anzahl + 1 if the run reaches the end. Example: results 10, 8, 8, 8, 5 with q
			' = 2 give q1 = 5, so positions 2 to 4 tie.
			For q1 = q + 1 To Anzahl
				If Gerangte(q) > Gerangte(q1) Then Exit For
			Next q1
			' And binds tighter than Or, so a run shares one rank without any tie-break either
			' when its first and last results are both -1000 or below, or when TStechen is 2 and
			' more than one team ties.
			If Gerangte(q) <= - 1000 And Gerangte(q1 - 1) <= - 1000 Or TStechen = 2 And Gerangte(q) = Gerangte(q1 - 1) And q < q1 - 1 Then
				' The whole run gets the single rank pR and pR grows by one only, so the next run
				' follows without skipping places.
				pR = pR + 1
				For q4 = q To q1 - 1
					RangPkt(Laufalt(q4)) = Rangpunkte(pR - 1)
				Next q4
				If q1 - 1 = Anzahl Then Exit Do
				q = q1
				' A single team left at the end needs no scan of its own; it takes the next rank
				' and the loop ends.
				If q1 = Anzahl Then
					pR = pR + 1
					RangPkt(Laufalt(q)) = Rangpunkte(pR - 1)
					If pR = Anzahl Then Exit Do
					Exit Do
				End If
			ElseIf q < q1 - 1 Then 
				' StechenV ranks positions q to q1 - 1 and advances pR past them, so the next run
				' starts at q1.
				Call StechenV(q, q1, pR, Laufalt, Gerangte, RangPkt, a, Rangpunkte, Anzahl, Gesamt, _9Lochturnier)
				q = q1
				' q above Anzahl means the tie ran to the end; q equal to Anzahl leaves one team,
				' which takes the next rank.
				Select Case q 
					Case Is > Anzahl
						Exit Do
					Case Anzahl
						pR = pR + 1
						RangPkt(Laufalt(q)) = Rangpunkte(pR - 1)
						If pR = Anzahl Then Exit Do
						Exit Do
				End Select
			Else
				' A run of one: the team gets the next rank directly.
				pR = pR + 1
				RangPkt(Laufalt(q)) = Rangpunkte(pR - 1)
				If pR = Anzahl Then Exit Do
				q = q1
				If q1 = Anzahl Then
					pR = pR + 1
					RangPkt(Laufalt(q)) = Rangpunkte(pR - 1)
					If pR = Anzahl Then Exit Do
					Exit Do
				End If
			End If
		Loop 
	End Sub
	
	'Stechen bei einer Vierermannschaft
	Private Sub StechenV(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef Laufneu() As Short, ByRef Gerangte() As Single, ByRef RangPkt() As Short, ByRef a As String, ByRef Rg() As Short, ByRef Lauf As Short, ByRef Gesamt As Short, ByVal _9Lochturnier As Boolean)
		Dim q5, q8, q9, Runden, Q, Start, Spalte, Z1, i As Short
		Dim UC, UsePars As Short
		Dim Flag As Boolean
		Dim p_Einzel As Short
		Dim SpArt As String
		Dim Vierer As Rangtyp
		Dim Datum As DatumTyp
		' Runden is the number of tied teams; the per-team arrays below are indexed by a local
		' position, not by team number.
		Runden = j1 - i1
		Dim Summe(Runden), SummeV(Runden) As Single
		Dim FlagPro(Runden) As Short
		Dim Paar(Runden) As Short
		Dim Laufalt(Runden) As Short
		Dim erneut(Lauf) As Short
		Dim Vierer_ProStamm(Runden) As Single
		Dim PS(Runden, 3) As Short
		Dim Handi(Runden, 3) As Single
		Dim Schlag(Runden, 3, 17) As Short
		Dim Ra(Runden) As Short
		' These are hole counts for the countback, 9, 6, 3, 1 or in a nine-hole event 6, 3, 1,
		' passed to BesterV as Stech and chosen by Spalte.
		Dim Rangpunkte(5) As Short
		If Not _9Lochturnier Then
			Rangpunkte(1) = 9
            Rangpunkte(2) = 6
            Rangpunkte(3) = 3
            Rangpunkte(4) = 1
            UsePars = 4
        Else
			Rangpunkte(1) = 6
			Rangpunkte(2) = 3
			Rangpunkte(3) = 1
			UsePars = 3
		End If
        ' Only the first record of Datum.dat is read; it supplies the short-course holes and the
        ' settings handed to BesterV.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
		FileGet(1, Datum, 1)
		FileClose(1)

        Flag = True
		FileOpen(1, "Vierer.dat", OpenMode.Random, , , Len(Vierer))
		' For each tied team every record of Vierer.dat is scanned, and those whose TeamNr(1)
		' matches become that team's players in file order; Schlag has room for four players per
		' team.
		For q8 = i1 To j1 - 1
			p_Einzel = -1
			For Q = 1 To LOF(1) / Len(Vierer)
				FileGet(1, Vierer, Q)
				If Vierer.TeamNr(1) = Laufneu(q8) Then
					SpArt = Vierer.SpArt
					p_Einzel = p_Einzel + 1
					PS(Start, p_Einzel) = Vierer.PNr
                    Handi(Start, p_Einzel) = MODULE1.Bereinige_ProStamm(Vierer.TeamHandi(0))
                    ' Flag lets only the first matching record set the team value in
                    ' Vierer_ProStamm; it is set again for each team.
                    If Flag Then
                        Vierer_ProStamm(Start) = Vierer.TeamHandi(1)
                    End If
                    Flag = False
					For Z1 = 0 To 17
                        ' A player with nonzero Status gets 1000 on every hole; otherwise holes
                        ' flagged in ShortHoles on a short course count 0 and the rest take the
                        ' gross strokes.
                        If Datum.ShortCourse And Datum.ShortHoles(Z1) = 1 Then
                            Schlag(Start, p_Einzel, Z1) = IIf(Vierer.Status <> 0, 1000, 0)
                        Else
                            Schlag(Start, p_Einzel, Z1) = IIf(Vierer.Status <> 0, 1000, Vierer.Brutto(Z1))
                        End If
                    Next Z1
                End If
			Next Q
			' Ra keeps the highest player index of the team, -1 if no record matched.
			Ra(Start) = p_Einzel
			Start = Start + 1
			Flag = True
		Next q8
		FileClose(1)
        ' UC pairs with BesterV's own sign factor (-1 for Z, 1 otherwise), so SummeV holds the
        ' negated raw sum for every game type.
        UC = IIf(SpArt = "Z", 1, -1)
		Do
			' Each pass rebuilds Paar with all tied teams and ranks either one team or one run
			' tied throughout before jumping to Weiter.
			Start = -1
			i = 0
			For q8 = i1 To j1 - 1
				Start = Start + 1
				Paar(Start) = Start
				Laufalt(Paar(Start)) = Laufneu(q8)
			Next q8
			
			For Spalte = 1 To UsePars
				
				For q9 = 0 To Start
					' Teams already ranked get -2000 and are counted in i; once every team is
					' counted the tie-break is over and the loop ends.
					If erneut(Paar(q9)) = 1 Then
						SummeV(q9) = -2000
						i = i + 1
						If i = Start + 1 Then Exit Do
					Else
						SummeV(q9) = UC * BesterV(a, Datum.Turnierart, Spalte, Paar(q9), Ra(Paar(q9)), Handi, Vierer_ProStamm, Schlag, Rangpunkte, SpArt, Datum.Teilnehmer, Datum.Ergebnis, Datum.Stechen_Renamed, PS, Datum.Pro, Datum._9Lochturnier)
                    End If
                Next q9
				Call ArraysortV(0, Start, SummeV, Paar, 1, -1)
				' q9 ends at the last position of the leading run of equal sums; 0 means the first
				' team stands alone and takes rank G + 1, ending this pass.
				For q9 = 0 To Start - 1
					If SummeV(q9) > SummeV(q9 + 1) Then Exit For
				Next q9
				If q9 = 0 Then G = G + 1 : erneut(Paar(q9)) = 1 : RangPkt(Laufalt(Paar(q9))) = Rg(G - 1) : GoTo Weiter
				' Otherwise only the leading q9 + 1 teams go on to the next, shorter hole count.
				Start = q9
			Next Spalte
				
				
			' When every hole count still ties, the stored team values decide; N and B sort them
			' in opposite directions.
			For q9 = 0 To Start
				Summe(q9) = Vierer_ProStamm(Paar(q9))
			Next q9
				
			Select Case a
				Case "N"
					Call Arraysort(0, Start, Summe, Paar, 1, 1)
						
				Case "B"
					Call Arraysort(0, Start, Summe, Paar, 1, -1)
			End Select
				
			For q9 = 0 To Start - 1
				If Summe(q9) <> Summe(q9 + 1) Then Exit For
			Next q9
				
			If q9 = 0 Then
				G = G + 1 : erneut(Paar(q9)) = 1 : RangPkt(Laufalt(Paar(q9))) = Rg(G - 1)
			Else
				' A run still tied here shares rank q5 while G moves past all of them. Example: G
				' = 3 and three tied teams each get Rg(3), rank 4, and G becomes 6.
				q5 = G + 1
				For q8 = 0 To q9
					G = G + 1 : erneut(Paar(q8)) = 1 : RangPkt(Laufalt(Paar(q8))) = Rg(q5 - 1)
				Next q8
			End If
Weiter: 
		Loop 
	End Sub
	
	'Ergebnis eines Viererteams
	Public Function BesterV(ByRef a As String, ByRef Turnierart As Short, ByRef o As Short, ByRef NR As Short, ByRef SuSpieler As Short, ByRef Handi(,) As Single, ByRef TeamHandi() As Single, ByRef Schlag(,,) As Short, ByRef Stech() As Short, ByRef SpArt As String, ByRef Teilnehmer As Short, ByRef Ergebnis As Short, ByRef TStechen As Short, ByRef PNr(,) As Short, ByRef Pro As Boolean, ByRef _9Lochturnier As Boolean) As Single
		Dim Start As Short
        Dim Runde As Short
        Dim s_Pkt_Abzug As Short
		Dim Sparren, x, paHandi As Short
        'Start = Zaehler für Spielerzeilen
		Dim Schlaege(3, 8) As Single
        'Schlaege() = evtl StechSchwierigkeiten
		Dim PlatzDa As PlatzZuordnungsTyp
		Dim Pro_Flag As Short
		Dim FehlerH(3), FehlerB(3), TeamBrutto(3) As Single
		Dim BrHandi As Short
		
		Dim Lochpar(17) As Short
        '27.04.1998 Platzdat und Reihenfolge sollen jeden Spieler und nicht nur den ersten zweimal einlesen.
        Dim Stableau(0, 17) As Short
        ' Sparren is -1 for Z so stroke totals turn negative, and 1 for the other types.
        Sparren = IIf(SpArt = "Z", -1, 1)
        For Start = 0 To SuSpieler
            'Einlesen des Platzes für örtliche und geographische Lage der Bahnen, sowie Par-werte, Zuordnung PlatzNr - ZeitNr
            HolePlatzDat(PNr(NR, Start), PlatzDa)
            'Einlesen der richtigen Löcherzuordnung bei etwaiger Abweichung (Zeit->Platz)
            Reihenfolge(TStechen, 0, Stableau, PlatzDa.Vor, _9Lochturnier)
            'Einlesen der Handicap-Werte und Zuordnung der Handikapschläge auf die Löcher
            If a = "N" Then Handicap(Handi(NR, Start), PlatzDa.Vor, Lochpar)
            'Berechnung der Summe der Differenzen Netto-Par oder nur der Schlagdifferenzen - je nach Anw
            For Runde = 1 To Stech(o)
                ' Each hole is addressed as Stableau(0, Runde - 1), so the first Stech(o) entries
                ' Reihenfolge wrote decide which holes count.
                Select Case a
                    Case "N"
                        Select Case SpArt
                            Case "Z"
                                ' When Teilnehmer equals Ergebnis, gross strokes are only summed
                                ' per player into FehlerB, and the handicap is applied once to the
                                ' team total further down.
                                If Teilnehmer = Ergebnis Then
                                    'FehlerBrutto einfach Schlagzahl
                                    BrHandi = Schlag(NR, Start, Stableau(0, Runde - 1))
                                    If BrHandi < 0 Then BrHandi = 0
                                    FehlerB(Start) = FehlerB(Start) + BrHandi
                                Else
                                    ' Net strokes per hole are strokes minus the handicap strokes
                                    ' in Lochpar, floored at 0.
                                    Schlaege(Start, Runde - 1) = Schlag(NR, Start, Stableau(0, Runde - 1)) - Lochpar(Stableau(0, Runde - 1))
                                    If Schlaege(Start, Runde - 1) < 0 Then Schlaege(Start, Runde - 1) = 0
                                End If
                            Case "S"
                                ' Example: par 4, one handicap stroke and 5 strokes give 4 + 2 - 5
                                ' + 1 = 2, stored as -2; a negative result is floored to 0, as is
                                ' a hole with no strokes.
                                If Schlag(NR, Start, Stableau(0, Runde - 1)) > 0 Then
                                    'FehlerNetto = Abstand zu Par
                                    Schlaege(Start, Runde - 1) = (PlatzDa.Par(Stableau(0, Runde - 1)) + 2 - Schlag(NR, Start, Stableau(0, Runde - 1)) + Lochpar(Stableau(0, Runde - 1))) * -1
                                    If Schlaege(Start, Runde - 1) > 0 Then Schlaege(Start, Runde - 1) = 0
                                Else
                                    Schlaege(Start, Runde - 1) = 0
                                End If
                            Case "P"
                                If Schlag(NR, Start, Stableau(0, Runde - 1)) > 0 Then
                                    ' The hole counts -1 when under par after handicap, 0 at par
                                    ' and 1 above; a hole without strokes counts -1. Example: par
                                    ' 3, no handicap stroke and 4 strokes store 1.
                                    s_Pkt_Abzug = PlatzDa.Par(Stableau(0, Runde - 1)) - Schlag(NR, Start, Stableau(0, Runde - 1)) + Lochpar(Stableau(0, Runde - 1))
                                    If s_Pkt_Abzug > 0 Then Schlaege(Start, Runde - 1) = -1 : GoTo next_Runde
                                    If s_Pkt_Abzug = 0 Then Schlaege(Start, Runde - 1) = 0 : GoTo next_Runde
                                    If s_Pkt_Abzug < 0 Then Schlaege(Start, Runde - 1) = 1 : GoTo next_Runde
                                Else
                                    Schlaege(Start, Runde - 1) = -1
                                    GoTo next_Runde
                                End If
                        End Select
                        GoTo next_Runde
                    ' The B branch applies the same rules to gross strokes, without Lochpar.
                    Case "B"
                        Select Case SpArt
                            Case "Z"
                                Schlaege(Start, Runde - 1) = Schlag(NR, Start, Stableau(0, Runde - 1))
                            Case "S"
                                If Schlag(NR, Start, Stableau(0, Runde - 1)) > 0 Then
                                    'FehlerNetto = Abstand zu Par
                                    Schlaege(Start, Runde - 1) = (PlatzDa.Par(Stableau(0, Runde - 1)) + 2 - Schlag(NR, Start, Stableau(0, Runde - 1))) * -1
                                    If Schlaege(Start, Runde - 1) > 0 Then Schlaege(Start, Runde - 1) = 0
                                Else
                                    Schlaege(Start, Runde - 1) = 0
                                End If
                            Case "P"
                                If Schlag(NR, Start, Stableau(0, Runde - 1)) > 0 Then
                                    s_Pkt_Abzug = PlatzDa.Par(Stableau(0, Runde - 1)) - Schlag(NR, Start, Stableau(0, Runde - 1))
                                    If s_Pkt_Abzug > 0 Then Schlaege(Start, Runde - 1) = -1 : GoTo next_Runde
                                    If s_Pkt_Abzug = 0 Then Schlaege(Start, Runde - 1) = 0 : GoTo next_Runde
                                    If s_Pkt_Abzug < 0 Then Schlaege(Start, Runde - 1) = 1 : GoTo next_Runde
                                Else
                                    Schlaege(Start, Runde - 1) = -1
                                    GoTo next_Runde
                                End If
                        End Select
                        GoTo next_Runde
                End Select
next_Runde:
            Next Runde
        Next Start
        ' Turnierart 8 sums, hole by hole, the product of the first two players' figures.
        If Turnierart = 8 Then
            For Runde = 1 To Stech(o)
                BesterV = BesterV + Schlaege(0, Runde - 1) * Schlaege(1, Runde - 1)
            Next Runde
            BesterV = BesterV * Sparren
        Else
            Pro_Flag = IIf(Pro, 1, 0)
            If Teilnehmer = Ergebnis And SpArt = "Z" And a = "N" Then
                For Start = 0 To SuSpieler
                    BesterV = BesterV + FehlerB(Start)
                Next Start
                ' The team handicap is scaled to the holes played and subtracted. Example: 9 holes
                ' and team value 12 subtract cintKor of 9 * 12 / 18 = 6.
                BesterV = BesterV - cintKor(Stech(o) * TeamHandi(NR) / 18)
                BesterV = BesterV * Sparren
            Else
                For Runde = 0 To Stech(o) - 1
                    ' TeamBrutto and paHandi are read after Sortiere for this hole; the first x
                    ' TeamBrutto entries are added, x being Ergebnis capped at paHandi.
                    Sortiere(Pro_Flag, SuSpieler, Runde, Schlaege, TeamBrutto, paHandi)
                    'Beginnt die BM mit dem letzten Spieler, dann reicht dieses Ergebnis zur Endwertung
                    If Not Pro Then
                        x = IIf(Ergebnis > paHandi, paHandi, Ergebnis)
                    Else
                        'Beginnt die BM mit dem voletzten Spieler, dann reicht dieses Ergebnis auch zur EndwertunG
                        BesterV = BesterV + Schlaege(0, Runde) * Sparren
                        ' With Pro the first player's figure is added on every hole and one fewer
                        ' TeamBrutto entry counts.
                        x = IIf(Ergebnis - 1 > paHandi, paHandi, Ergebnis - 1)
                    End If
                    'Es muss nur das (Endergebnis-1) beste Ergebnis + 1 addiert werden
                    For Start = 1 To x
                        BesterV = BesterV + TeamBrutto(Start - 1) * Sparren
                    Next Start
                    ' A running total beyond 1000 in either direction, as produced by 1000-stroke
                    ' holes, ends the evaluation with -1000.
                    If Math.Abs(BesterV) > 1000 Then BesterV = -1000 : Exit Function
                Next Runde
            End If
        End If
    End Function
	
End Class
