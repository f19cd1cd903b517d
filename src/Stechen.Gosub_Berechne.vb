' Both routines work over the tournament's random-access data files, whose record length is always
' the Len of the structure read. ChangedCourse_selection reads the tournament type from Datum.dat,
' walks Spiel.dat, and gathers into Geszeile the names of entries for which TeamHcp2001 reports
' False. Team tournament types also look up each entry's member list in TeamFile.dat.
' Gosub_Berechne scores one Rangtyp record hole by hole and can write it to an already open file,
' with the caller's Lauf counter giving the record position.
Partial Class Stechen
#Region "20080916 Neu Konkurrenz wählen"
    ''' <summary>
    ''' Geszeile is cleared first and then built up as name plus VBTrenn per accepted entry, so a
    ''' non-empty result always ends with the separator.
    ''' </summary>
    Public Sub ChangedCourse_selection(ByRef Geszeile As String)
        Dim RangOrg, spiel As Rangtyp
        Dim TeamSort(0) As Single
        Dim Adresse(3) As Short
        Dim TeamHcp(0) As Single
        Dim Bahn(0) As Short
        Dim Start(0) As Short
        Dim Datum As DatumTyp
        Dim DateiNr As Integer
        Dim TeamDateiNr As Long
        Dim z As Integer
        Dim Nr, i, TeilnehmerZahl, Teilnehmer, AktuellerTag, OrgRunde, AnzahlRunden, Platz2Gut As Short
        Dim Indize, Abs_Spiel, AGes As Short
        Dim STehlen, TeamHcp2001True, NameGefunden, SpielerGefunden As Boolean
        Dim Name, Vorname, TeamName As String
        Dim Team As Single
        Dim TeamNeu As TeamNeutyp
        Dim Stechen As Stechen = New Stechen
        Geszeile = ""          'Alle TeamNamen zusammengefast
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Indize = 0
        'Datum einlesen
        DateiNr = FreeFile()
        ' Datum.dat holds one DatumTyp record; record 1 supplies Turnierart, Mannschaft and
        ' Teilnehmer for the rest of the routine.
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(DateiNr, Datum, 1) 'gesamtes Datum einlesen
        FileClose(DateiNr)
        Select Case Datum.Turnierart
            Case 0, 1, 2, 6, 8
                'Spiel.dat
                DateiNr = FreeFile()
                FileOpen(DateiNr, "Spiel.dat", OpenMode.Random, , , Len(spiel))
                ' The record count comes from the file length divided by the record length; an
                ' empty Spiel.dat runs the loop zero times.
                For Nr = 1 To LOF(DateiNr) / Len(spiel)
                    FileGet(DateiNr, spiel, Nr) 'Spiel einlesen
                    If Datum.Mannschaft Then spiel.MannNr = MannschaftNr(spiel.NR)
                    ' Only entry numbers 1 to 4999 are considered in the individual tournament
                    ' types.
                    If spiel.NR > 0 And spiel.NR < 5000 Then
                        RangOrg = spiel
                        ReDim TeamSort(0)
                        ReDim TeamHcp(0)
                        ReDim Bahn(0)
                        ReDim Start(0)
                        ' The one-element arrays are reset for each entry and their first slots
                        ' are handed to NameVonNr; the same arrays then go whole to TeamHcp2001
                        ' with a count of 1.
                        TeamName = NameVonNr(spiel.NR, Name, TeamSort(0), Bahn(0), NameGefunden, Start(0), True)
                        'Teaminfo holen
                        Team = TeamHcp2001(TeamHcp2001True, 1, Adresse, TeamSort, TeamHcp, 0, Bahn, Start, Vorname, OrgRunde, AktuellerTag, AnzahlRunden, False, False, True)
                        If Not TeamHcp2001True Then
                            ' In this branch a name is added only when TeamHcp2001True is False
                            ' and the original record's Status is 0.
                            If RangOrg.Status = 0 Then Geszeile = Geszeile & TeamName & VBTrenn
                        End If                   'TeamHcp2001True
                    End If
                Next Nr
                ' FileClose without arguments closes every open file, including Spiel.dat.
                FileClose()
            Case Else              'Teamwettspiele
                'TeamFile.dat
                If Not Exists("TeamFile.dat") Then
                    Exit Sub   'TeamFile.dat sollte immer existieren!
                End If
                TeamDateiNr = FreeFile()
                FileOpen(TeamDateiNr, "TeamFile.dat", OpenMode.Random, , , Len(TeamNeu))
                'Spiel.dat
                DateiNr = FreeFile()
                FileOpen(DateiNr, "Spiel.dat", OpenMode.Random, , , Len(spiel))
                For Nr = 1 To LOF(DateiNr) / Len(spiel)
                    FileGet(DateiNr, spiel, Nr) 'Spiel einlesen
                    If spiel.NR > 0 Then
                        RangOrg = spiel
                        'Teamdaten suchen im TeamFile.dat
                        STehlen = False
                        ' Linear scan of TeamFile.dat for the record whose TeamNr equals the entry
                        ' number; on a match TeamNeu keeps that record, otherwise the entry is
                        ' skipped.
                        For z = 1 To LOF(TeamDateiNr) / Len(TeamNeu)
                            FileGet(TeamDateiNr, TeamNeu, z) 'Team einlesen
                            If RangOrg.NR = TeamNeu.TeamNr Then
                                STehlen = True
                                Exit For
                            End If
                        Next z
                        If STehlen Then
                            Platz2Gut = 0
                            ReDim TeamSort(3)
                            ReDim TeamHcp(3)
                            ReDim Bahn(3)
                            ReDim Start(3)
                            ' Members are taken from SpNr in order, up to Datum.Teilnehmer,
                            ' stopping at the first 0; Platz2Gut counts how many slots were
                            ' filled.
                            For i = 0 To Datum.Teilnehmer - 1
                                Abs_Spiel = TeamNeu.SpNr(i)
                                If Abs_Spiel = 0 Then Exit For
                                Platz2Gut = Platz2Gut + 1
                                TeamName = NameVonNr(Abs_Spiel, Name, TeamSort(Platz2Gut - 1), Bahn(Platz2Gut - 1), SpielerGefunden, Start(Platz2Gut - 1), True)
                                TeilnehmerZahl = Teilnehmer + 1
                            Next i
                            'Teamhcp2001 berechnen'Übergabe des ganzen Feldes
                            Team = TeamHcp2001(TeamHcp2001True, Platz2Gut, Adresse, TeamSort, TeamHcp, AGes, Bahn, Start, Vorname, OrgRunde, AktuellerTag, AnzahlRunden, False, False, False)
                            ' TeamName holds whatever NameVonNr returned for the last member read,
                            ' and unlike the other branch no Status check applies.
                            If Not TeamHcp2001True Then Geszeile = Geszeile & TeamName & VBTrenn   'Alle Teamnamen zusammengefast
                        End If
                    End If
                Next Nr
        End Select
        FileClose()
    End Sub
#End Region
#Region "20070811 Gosub_Berechne, zum Einsetzen des Sr-Scores"
    '27.10.2005, Gosub_Berechne entflochten!
    Public Sub Gosub_Berechne(ByVal Tage As DatumTyp, ByVal Platz As PlatzZuordnungsTyp, ByRef RangNeu As Rangtyp, ByRef Lauf As Short, ByVal KNr As Integer, ByVal THcp As Single)
        ' Example hole: Par 4, Brutto 5, Vorgabe 1 gives Netto 4, net Stableford 2, gross
        ' Stableford 1; in "P" play gross -1 and net 0.
        Dim k, GesBruttoZw, GesbruttoZPGew, GesbruttoZPVer, Pkt9Loch, ZwPktBrutto, ZwPktNetto, GesNettoStamm, ZwNettoPkt As Short
        Dim Neun_1, Neun_2 As Short
        Dim Vorgabe(17) As Short
        Dim Bahnen As Short
        Dim FunctionUnauswertBahn As Boolean
        Dim Rest, Rest1 As Short
        ' With Resultonly set no scoring happens, but the record is still written below when KNr >
        ' 0.
        If Not Tage.Resultonly Then
            ' Bahnen is the last hole index, 8 for nine holes and 17 for eighteen.
            Bahnen = IIf(Tage._9Lochturnier, 8, 17)          '17=18 Bahnen (0ten)
            GesBruttoZw = 0
            GesNettoStamm = 0
            GesbruttoZPVer = 0
            GesbruttoZPGew = 0
            Pkt9Loch = 0
            ' Vorgabe(k) is passed to Handicap together with THcp and the course's Platz.Vor, and
            ' below it is used as the strokes taken off hole k.
            Handicap(THcp, Platz.Vor, Vorgabe)
            For k = 0 To Bahnen
                ZwPktBrutto = 0
                ZwPktNetto = 0
                ZwNettoPkt = 0
                FunctionUnauswertBahn = False
                ' Short holes are marked -1 in Brutto and Netto and add nothing to any total.
                If Tage.ShortCourse And Tage.ShortHoles(k) = 1 Then
                    'ShortHole
                    FunctionUnauswertBahn = True
                    RangNeu.Brutto(k) = -1
                    RangNeu.Netto(k) = -1
                ElseIf RangNeu.Brutto(k) = 0 Then
                    'AuswertBahn
                    If RangNeu.SpArt = "Z" Then
                        ' For stroke play an unplayed hole raises Status from 0 to 1; other status
                        ' values are left alone.
                        If RangNeu.Status = 0 Then RangNeu.Status = 1
                    ElseIf RangNeu.SpArt = "P" Then
                        ' In match-play style "P" an unplayed hole counts as lost, -1, in both
                        ' point totals.
                        ZwPktBrutto = -1
                        ZwPktNetto = -1
                        GesbruttoZPVer = GesbruttoZPVer + ZwPktBrutto
                        GesbruttoZPGew = GesbruttoZPGew + ZwPktNetto
                        GesBruttoZw = GesBruttoZw + RangNeu.Brutto(k)
                        GesNettoStamm = GesNettoStamm + RangNeu.Netto(k)
                        Pkt9Loch = Pkt9Loch + ZwNettoPkt
                    End If
                    ' Netto of an unplayed hole is reset to 0 after the "P" sums have used it.
                    RangNeu.Netto(k) = 0
                Else                               'Normale Auswertung
                    RangNeu.Netto(k) = RangNeu.Brutto(k) - Vorgabe(k)
                    ' Net Stableford points are par plus 2 minus net strokes, floored at 0, and
                    ' they are worked out for every play type.
                    ZwNettoPkt = Platz.Par(k) + 2 - RangNeu.Brutto(k) + Vorgabe(k)  'ZwNettoPkt ist immer!
                    If ZwNettoPkt < 0 Then ZwNettoPkt = 0
                    Select Case RangNeu.SpArt 'BruttoPunkte auswerten
                        Case "Z", "S"     'Zähl- und StbZ Wettspiel
                            ZwPktBrutto = Platz.Par(k) + 2 - RangNeu.Brutto(k)
                            If ZwPktBrutto < 0 Then ZwPktBrutto = 0
                            ZwPktNetto = ZwNettoPkt
                        Case "P"
                            ' Rest and Rest1 are reduced to +1, 0 or -1 as hole won, halved or
                            ' lost, gross and net.
                            Rest = Platz.Par(k) - RangNeu.Brutto(k)
                            If Rest > 0 Then
                                ZwPktBrutto = 1
                            ElseIf Rest = 0 Then
                                ZwPktBrutto = 0
                            ElseIf Rest < 0 Then
                                ZwPktBrutto = -1
                            End If
                            Rest1 = Platz.Par(k) - RangNeu.Brutto(k) + Vorgabe(k)
                            If Rest1 > 0 Then
                                ZwPktNetto = 1
                            ElseIf Rest1 = 0 Then
                                ZwPktNetto = 0
                            ElseIf Rest1 < 0 Then
                                ZwPktNetto = -1
                            End If
                    End Select
                    GesbruttoZPVer = GesbruttoZPVer + ZwPktBrutto
                    GesbruttoZPGew = GesbruttoZPGew + ZwPktNetto
                    GesBruttoZw = GesBruttoZw + RangNeu.Brutto(k)
                    GesNettoStamm = GesNettoStamm + RangNeu.Netto(k)
                    Pkt9Loch = Pkt9Loch + ZwNettoPkt
                    ' After hole index 8 the front-nine value is stored: net strokes for "Z", net
                    ' points for "S".
                    If k = 8 Then
                        Select Case RangNeu.SpArt
                            Case "Z"
                                Neun_1 = GesNettoStamm 'Schläge
                            Case "S"
                                Neun_1 = GesbruttoZPGew
                        End Select
                    End If                           'k = 8
                End If
            Next k
            Select Case RangNeu.SpArt
                Case "Z"
                    ' The back nine is total minus front nine; in a nine-hole event this gives 0,
                    ' and for "P" both stay 0.
                    Neun_2 = GesNettoStamm - Neun_1
                Case "S"
                    Neun_2 = GesbruttoZPGew - Neun_1
            End Select
            ' Status 3 leaves GesBrutto and GesNettostamm unchanged.
            If Not RangNeu.Status = 3 Then
                RangNeu.GesBrutto = GesBruttoZw
                ' And binds tighter than Or, so this holds for types 3 or 5, or for type 7 with
                ' ScrTeamHcpKomma, and only in "Z"; then net is gross minus the whole THcp, e.g.
                ' 80 - 12.4.
                If (Tage.Turnierart = 3 Or Tage.Turnierart = 5 Or Tage.Turnierart = 7 And Tage.ScrTeamHcpKomma) And RangNeu.SpArt = "Z" Then
                    RangNeu.GesNettostamm = GesBruttoZw - THcp
                Else
                    RangNeu.GesNettostamm = GesNettoStamm
                End If
            End If
            RangNeu.GesPktBrutto = GesbruttoZPVer
            ' Stabelford_Pkt is called before GesPktNetto, Neun_1 and Neun_2 are written, so any
            ' of those it reads still hold their previous values.
            RangNeu.GewNettoPkt = Stabelford_Pkt(RangNeu, Tage)
            RangNeu.GesPktNetto = GesbruttoZPGew
            RangNeu.Neun_1 = Neun_1
            RangNeu.Neun_2 = Neun_2
        End If
        If KNr > 0 Then
            ' Lauf is incremented before the write, so a caller starting at 0 fills records 1, 2,
            ' 3 in order.
            Lauf = Lauf + 1
            FilePut(KNr, RangNeu, Lauf)
        End If
    End Sub
#End Region

End Class
