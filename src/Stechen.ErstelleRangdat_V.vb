' Builds the rankings for a pair competition. Team records from TeamFile.dat are matched against
' the player records in Spiel.dat. One pair record per found player is appended to Vierer.dat, and
' entries for members missing from Spiel.dat are collected in RTyp for Gosub_FülleViererauf.
' FStart.Grid1 is the work list of each team's members and team handicaps. Afterwards net,
' net-per-game-type and gross ranks are computed and copied into Spiel.dat per team, and for team
' events the best member scores are summed into the Mannschaft file.
Imports ValteVio.MODULE1
Partial Friend Class Stechen

    ''' <summary>
    ''' Erfolg is set to True only at the end, so leaving early for a missing TeamFile.dat keeps the
    ''' caller's value. FZahl first counts distinct team numbers, then is overwritten with the
    ''' Spiel.dat record count, which is what the caller receives.
    ''' </summary>
    Sub ErstelleRangdat_V(ByRef Erfolg As Boolean, ByRef FZahl As Short)
        Dim GzHcp0, Anzahl As Short
        Dim Vorhanden, KoppelungViererteilgruppe As Boolean
        Dim Geschlecht, KlHcp, PlatzZ, ca, KlasseNetto As Short
        Dim PlatzTyp As PlatzZuordnungsTyp
        Dim PKlasse As Short
        Dim Pro As Boolean
        Dim SpName As String
        Dim SpielTyp As Rangtyp
        Dim DatTyp As DatumTyp
        Dim TeamTyp As TeamNeutyp
        Dim TmNr, m1 As Short
        Dim SPTyp, ViererTyp As Rangtyp
        Dim NeuerSp As Boolean
        Dim Handimin, KlHcpZahl As Short
        Dim SV As String
        Dim Spanz As Short
        Dim TName() As Integer
        Dim ab As Single
        Dim Mulzahl As Short
        Dim MannTyp As MannschaftTyp
        Dim sp As String
        Dim NrAlt As Short
        Dim Name77 As Boolean
        Dim DatumDatei As Integer
        Dim S() As Single
        Dim ab1, ab2 As Single
        Dim Pos, BSNr, SpZähl As Short
        Dim TeamneuNr As Integer
        Dim m5, Idx As Short
        Dim NMarke() As Short
        Dim Etz, zähl, B As Short
        Dim BruttoSpArtMarke(), NettoMarke(), NettoSpArtMarke() As Short
        Dim m As Short
        Dim RTyp(3) As Rangtyp
        Dim VorgabeNetto(6), KlHcpNetto(6) As Single
        Dim RangDatei As Long = FreeFile() ' Dateinummer
        Dim EtzSp As Short
        Dim RangSpTyp As Rangtyp
        Dim SpNr, TnNr As Short
        Dim SPrNr(), Netto() As Short
        Dim Handi() As Single
        Dim ProT As Boolean
        Dim Brutto() As Short
        Dim PfG As Short
        Dim SpielerName As String
        Dim TeamName() As Short
        Dim HP() As Single
        Dim Nr(), NrNeu() As Short
        Dim Datei1, z2, z1, Datei2, ZählM, Ergebnis As Short
        Dim GesNettostamm As Single
        Dim Satzart As Object = New Object() {"Z", "S", "P"}

        ' The two columns hold each member's player number and team handicap.
        FStart.Grid1.ColumnCount = 2
        Tod("Vierer.dat")
        DatumDatei = FreeFile()
        FileOpen(DatumDatei, "Datum.dat", OpenMode.Random, , , Len(DatTyp))
        FileGet(DatumDatei, DatTyp, 1)
        ' A zero in the first element of either ScrHcpTeiler array becomes 1 and is written back
        ' to record 1 at once, so Datum.dat keeps the corrected value.
        If DatTyp.ScrHcpTeiler1(0) = 0 Then
            DatTyp.ScrHcpTeiler1(0) = 1
            FilePut(DatumDatei, DatTyp, 1)
        End If
        If DatTyp.ScrHcpTeiler2(0) = 0 Then
            DatTyp.ScrHcpTeiler2(0) = 1
            FilePut(DatumDatei, DatTyp, 1)
        End If
        FileClose(DatumDatei)
        FZahl = 0
        NrAlt = 0
        ' NrAlt starts at 0 so the first found team raises FZahl to 1.
        Gosub_BereinigeSpiel(SpielTyp)

        FileOpen(2, "Spiel.dat", OpenMode.Random, , , Len(SpielTyp))

        FileOpen(3, "Vierer.dat", OpenMode.Random, , , Len(SPTyp))
        ' Etz is the record count of Spiel.dat; every linear search below runs from 1 to Etz.
        Etz = LOF(2) / Len(SpielTyp)

        ' Without a team file all open files are closed and the routine returns before Erfolg is
        ' set.
        If Exists("TeamFile.dat") = False Then
            FileClose()
            Exit Sub
        End If
        FileOpen(RangDatei, "TeamFile.dat", OpenMode.Random, , , Len(TeamTyp))
        For TeamneuNr = 1 To LOF(RangDatei) / Len(TeamTyp)
            FileGet(RangDatei, TeamTyp, TeamneuNr)
            ' If the previous team found a player, its pending RTyp entries go to
            ' Gosub_FülleViererauf before ca is reset.
            If NeuerSp = True Then
                Gosub_FülleViererauf(ca, m1, FZahl, RTyp, TmNr)
            End If
            TmNr = TeamTyp.TeamNr
            ca = 0
            NeuerSp = False
            FStart.Grid1.RowCount = 0

            ' At most four members per team; a member number of 0 ends the list.
            For BSNr = 0 To 3
                SpNr = TeamTyp.SpNr(BSNr)
                If SpNr = 0 Then Exit For
                ReDim HP(3), Handi(3), Brutto(3), Netto(3), TeamName(3)

                holeTeampartner(Spanz, SpNr, TName, RangDatei)
                ' When holeTeampartner returns -1 no handicap is computed, and ab keeps its value
                ' from the previous member.
                If Spanz = -1 Then
                Else
                    TeamName(0) = SpNr
                    SpielerName = NameVonNr(SpNr, SV, HP(0), Brutto(0), False, Netto(0), True)
                    For PfG = 0 To Spanz

                        TeamName(PfG + 1) = TName(PfG)
                        SpielerName = NameVonNr(TName(PfG), SV, HP(PfG + 1), Brutto(PfG + 1), False, Netto(PfG + 1), True)

                    Next PfG
                    ProT = False
                    ' After the loop PfG equals Spanz + 1, so PfG + 1 is the count of filled
                    ' TeamName slots. Example: Spanz 1 fills slots 0, 1 and 2, and PfG + 1 is 3.
                    ab = TeamHcp2001(ProT, PfG + 1, TeamName, HP, Handi, 0, Brutto, Netto, SpName, PKlasse, KlasseNetto, GzHcp0, False, False, False)
                    ab = Handi(0)
                End If
                FStart.Grid1.Rows.Add(New Object() {SpNr.ToString, ab})
            Next BSNr
            ' For Turnierart 6 members are ordered by ascending team handicap before matching.
            If DatTyp.Turnierart = 6 Then FStart.Grid1.Sort(FStart.Grid1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            For BSNr = 0 To FStart.Grid1.RowCount - 1
                SpNr = Val(FStart.Grid1.Rows(BSNr).Cells(0).Value)
                SpZähl = 0
                ' A match leaves the loop by GoTo with SpZähl on the record; an unsuccessful
                ' search ends with SpZähl = Etz + 1, which the test below detects.
                For SpZähl = 1 To Etz
                    FileGet(2, SpielTyp, SpZähl)
                    If SpielTyp.NR = SpNr Then GoTo found1
                Next SpZähl
found1:
                ' If any grid member is in Spiel.dat, an entry for the missing member is built
                ' from that record; if none is, the whole team is skipped through Skip3.
                If SpZähl > Etz Then
                    For Pos = 0 To FStart.Grid1.RowCount - 1
                        TnNr = Val(FStart.Grid1.Rows.Item(Pos).Cells(0).Value)
                        For SpZähl = 1 To Etz
                            FileGet(2, SpielTyp, SpZähl)
                            If SpielTyp.NR = TnNr Then GoTo founds
                        Next SpZähl
                    Next Pos
                    GoTo Skip3
founds:
                    ' ca counts pending entries for the current team; RTyp has room for four.
                    ca += 1
                    RTyp(ca - 1) = SpielTyp
                    ' Handicap, sex, class and course data come from the missing member's own
                    ' number, while the other fields start from the partner's record.
                    RTyp(ca - 1).Stamm = HcpVonNr(SpNr, Geschlecht, Pro, 0, Vorhanden)
                    Name77 = IIf(DatTyp.Turnierart = 6, True, False)
                    HoleSpielerdaten(RTyp(ca - 1).Stamm, 0, Geschlecht, PKlasse, KlasseNetto, GzHcp0, SpName, Name77)
                    HolePlatzDat(PKlasse, PlatzTyp)

                    With RTyp(ca - 1)
                        .PNr = SpielTyp.PNr
                        .SpArt = SpielTyp.SpArt
                        .Farbe = SpielTyp.Farbe
                        .AlterKlasse = 0
                        .NettoKlasse = KlasseNetto
                        .Pro = Pro
                        If SpielTyp.AK > 0 Then .AK = SpielTyp.AK
                        .NR = TmNr
                        ' The later assignment wins, so TeamNr(0) ends as the member's number;
                        ' TeamNr(1) ties the entry to the current team counter.
                        .TeamNr(0) = SpielTyp.NR
                        .TeamNr(1) = FZahl
                        .TeamNr(0) = SpNr
                        ' Status 3 and zeroed hole and total scores mean the entry carries no
                        ' result.
                        .Status = 3
                        .TeamHandi(0) = Erstelle_TeamHcp(DatTyp.Turnierart, CSng(RTyp(ca - 1).Stamm), Geschlecht, DatTyp, PlatzTyp)
                        .Geschlecht = Geschlecht
                        .GesBrutto = 0 : .GesNettostamm = 0

                        ' For Turnierart 1, 6 and 8 the game type comes from the tournament
                        ' record, otherwise from the player record; written pair records follow
                        ' the same rule.
                        Select Case DatTyp.Turnierart
                            Case 1, 6, 8
                                RTyp(ca - 1).SpArt = DatTyp.SpArt_0
                            Case Else
                                RTyp(ca - 1).SpArt = SpielTyp.SpArt
                        End Select

                        For Idx = 0 To 17
                            RTyp(ca - 1).Brutto(Idx) = 0 : RTyp(ca - 1).Netto(Idx) = 0
                        Next Idx

                        For Idx = 1 To 3
                            RTyp(ca - 1).TeamNr(Idx) = 0 : RTyp(ca - 1).TeamHandi(Idx) = 0
                        Next Idx

                    End With
                    ' NR was set to TmNr in the With block and is replaced here by the member's
                    ' own number.
                    RTyp(ca - 1).NR = SpNr
                Else
                    NeuerSp = True
                    ' FZahl grows only when a new team number has its first found member. Example:
                    ' team 12 with two found members, then team 15, gives FZahl 1 for both of 12
                    ' and 2 for 15.
                    If TmNr <> NrAlt Then
                        FZahl += 1
                        NrAlt = TmNr
                    End If
                    ' Pending entries are flushed before this member's record is written; m1 is
                    ' passed along as the Vierer.dat record counter.
                    Gosub_FülleViererauf(ca, m1, FZahl, RTyp, TmNr)
                    ' ViererTyp is never assigned here, so SPTyp starts empty and its arrays are
                    ' sized to four team slots and 18 holes.
                    SPTyp = ViererTyp
                    ReDim SPTyp.TeamNr(3), SPTyp.TeamHandi(3), SPTyp.Brutto(17), SPTyp.Netto(17)

                    RangSpTyp = SpielTyp
                    ' The pair result is read from RangSpTyp after ViererViererwertung has worked
                    ' on this copy of the player's record.
                    ViererViererwertung(RangSpTyp, DatTyp, RangDatei)

                    SPTyp.PNr = RangSpTyp.PNr
                    SPTyp.Farbe = RangSpTyp.Farbe
                    SPTyp.AlterKlasse = 0
                    SPTyp.NettoKlasse = KlasseNetto
                    SPTyp.Pro = RangSpTyp.Pro
                    If RangSpTyp.AK > 0 Then SPTyp.AK = RangSpTyp.AK
                    SPTyp.SpArt = RangSpTyp.SpArt
                    ' NR is the team number, which the rank transfer below matches against NR in
                    ' Spiel.dat; TeamNr(1) is the team counter that indexes the rank arrays.
                    SPTyp.NR = TmNr
                    SPTyp.TeamNr(0) = RangSpTyp.NR
                    SPTyp.TeamNr(1) = FZahl
                    SPTyp.TeamHandi(0) = RangSpTyp.TeamHandi(0)
                    SPTyp.Stamm = RangSpTyp.Stamm
                    SPTyp.Status = RangSpTyp.Status
                    SPTyp.GesBrutto = RangSpTyp.GesBrutto
                    SPTyp.GesNettostamm = RangSpTyp.GesNettostamm
                    SPTyp.Geschlecht = RangSpTyp.Geschlecht
                    SPTyp.TurnierNr = RangSpTyp.TurnierNr
                    Select Case DatTyp.Turnierart
                        Case 1, 6, 8
                            SPTyp.SpArt = DatTyp.SpArt_0
                        Case Else
                            SPTyp.SpArt = RangSpTyp.SpArt
                    End Select

                    For Idx = 0 To 17
                        SPTyp.Brutto(Idx) = RangSpTyp.Brutto(Idx)
                        SPTyp.Netto(Idx) = RangSpTyp.Netto(Idx)
                    Next Idx
                    m1 += 1
                    ' m1 is the next record number, so Vierer.dat records follow processing order.
                    FilePut(3, SPTyp, m1)
                End If
            Next BSNr
Skip3:
        Next TeamneuNr
        ' The last team has no following team to trigger its flush.
        If NeuerSp = True Then
            Gosub_FülleViererauf(ca, m1, FZahl, RTyp, TmNr)
        End If
        FileClose(RangDatei) : FileClose(2) : FileClose(3)
        For BSNr = 1 To FZahl
            ' Bester runs once per team counter, first net, then gross.
            ab1 = Bester("N", BSNr, DatTyp.Teilnehmer, DatTyp.Ergebnis, DatTyp.HandiViererMax, DatTyp.Turnierart, DatTyp.Datum, DatTyp.Pro, DatTyp._9Lochturnier, DatTyp.Resultonly)
            ab2 = Bester("B", BSNr, DatTyp.Teilnehmer, DatTyp.Ergebnis, DatTyp.HandiViererMax, DatTyp.Turnierart, DatTyp.Datum, DatTyp.Pro, DatTyp._9Lochturnier, DatTyp.Resultonly)
        Next BSNr

        ' From here FZahl is the Spiel.dat record count, and the mark and score arrays are sized
        ' by it.
        FZahl = FileLen("Spiel.dat") / Len(SpielTyp)
        ReDim NMarke(FZahl), NettoMarke(FZahl), NettoSpArtMarke(FZahl), BruttoSpArtMarke(FZahl), S(FZahl), SPrNr(FZahl)
        ' Only Turnierart 2 sets the coupling flag; NettoKl returns the number of net classes in
        ' KlHcpZahl.
        If DatTyp.Turnierart = 2 Then KoppelungViererteilgruppe = True
        NettoKl(KoppelungViererteilgruppe, KlHcp, KlHcpZahl, VorgabeNetto, KlHcpNetto, DatTyp.KlHandi_m, DatTyp.Datum)


        sp = "Netto"
        ' For each class Gosub_Differenziere1 collects Anzahl entries into NMarke and S, and
        ' Rangreihe_V writes their ranks into NettoMarke; empty classes are skipped.
        For m5 = 1 To KlHcpZahl
            Gosub_Differenziere1(Anzahl, PlatzZ, SpielTyp, m5, SpName, Handimin, NMarke, SPrNr, S, sp)
            If Anzahl > 0 Then Rangreihe_V(DatTyp.Stechen_Renamed, Anzahl, FZahl, NMarke, S, NettoMarke, "N", DatTyp._9Lochturnier)
        Next m5

        ' Game types Z, S and P are ranked separately; sp is still "Netto", so this pass fills
        ' NettoSpArtMarke.
        For m = 1 To 3
            Cursor.Current = Cursors.WaitCursor
            SpName = Satzart(m - 1)

            Gosub_DifferenziereV(Anzahl, PlatzZ, SpielTyp, SpName, Handimin, NMarke, SPrNr, S, sp)
            If Anzahl > 0 Then Rangreihe_V(DatTyp.Stechen_Renamed, Anzahl, FZahl, NMarke, S, NettoSpArtMarke, "N", DatTyp._9Lochturnier)
        Next m

        ' The same three game types again, now gross, into BruttoSpArtMarke.
        sp = "Brutto"
        For m = 1 To 3
            SpName = Satzart(m - 1)
            Cursor.Current = Cursors.WaitCursor

            Gosub_DifferenziereV(Anzahl, PlatzZ, SpielTyp, SpName, Handimin, NMarke, SPrNr, S, sp)
            If Anzahl > 0 Then Rangreihe_V(DatTyp.Stechen_Renamed, Anzahl, FZahl, NMarke, S, BruttoSpArtMarke, "B", DatTyp._9Lochturnier)
        Next m

        FileOpen(1, "Vierer.dat", OpenMode.Random, , , Len(SPTyp))
        FileOpen(2, "Spiel.dat", OpenMode.Random, , , Len(SpielTyp))

        EtzSp = LOF(2) / Len(SpielTyp)

        ' zähl walks team counters 1, 2, 3; only the first Vierer.dat record of each counter
        ' passes, and ranks go to the first Spiel.dat record whose NR equals its team number.
        ' Example: counters 1, 1, 2 use records 1 and 3. Without a matching Spiel.dat record zähl
        ' does not advance.
        zähl = 1
        For BSNr = 1 To LOF(1) / Len(SPTyp)
            FileGet(1, SPTyp, BSNr)
            If SPTyp.TeamNr(1) = zähl Then

                For B = 1 To EtzSp
                    FileGet(2, SpielTyp, B)

                    If SpielTyp.NR = SPTyp.NR Then
                        With SpielTyp
                            .RangBruttoSpArt = BruttoSpArtMarke(zähl)
                            .RangNettoSpArt = NettoSpArtMarke(zähl)
                            .RangNettoKlasse = NettoMarke(zähl)
                            If DatTyp.Mannschaft = True Then .MannNr = MannschaftNr(.NR)
                        End With
                        FilePut(2, SpielTyp, B)
                        zähl += 1 : GoTo SkipTeam
                    End If

                Next B

            End If
SkipTeam:
        Next BSNr
        FileClose()

        If DatTyp.Mannschaft = True Then

            Datei1 = FreeFile()
            ' z1 is how many member scores count. Example: team size 4 with 1 struck score gives
            ' 3.
            z1 = DatTyp.MannGrösse - DatTyp.MannStreich
            FileOpen(Datei1, "Mannschaft." & File, OpenMode.Random, , , Len(MannTyp))

            Datei2 = FreeFile()
            FileOpen(Datei2, "Spiel.dat", OpenMode.Random, , , Len(SpielTyp))
            For BSNr = 1 To LOF(Datei1) / Len(MannTyp)
                FileGet(Datei1, MannTyp, BSNr)

                If MannTyp.TurnierNr = TurnAktuellNr Then
                    ReDim Nr(0), NrNeu(0)
                    ZählM = 0 : Mulzahl = 1

                    For SpZähl = 1 To LOF(Datei2) / Len(SpielTyp)
                        FileGet(Datei2, SpielTyp, SpZähl)
                        ' Only status 0 members count, which leaves out the status 3 entries built
                        ' above.
                        If SpielTyp.MannNr = MannTyp.MannNR And SpielTyp.Status = 0 Then
                            ZählM += 1
                            ReDim Preserve NrNeu(ZählM)
                            ' For game type Z net values are stored times ten as whole numbers and
                            ' gross is GesBrutto; otherwise point totals are used. Mulzahl later
                            ' divides the net sum back.
                            NrNeu(ZählM) = IIf(SpielTyp.SpArt = "Z", CInt(SpielTyp.GesNettostamm * 10), SpielTyp.GesPktNetto)
                            ReDim Preserve Nr(ZählM)
                            Nr(ZählM) = IIf(SpielTyp.SpArt = "Z", SpielTyp.GesBrutto, SpielTyp.GesPktBrutto)
                            Mulzahl = IIf(SpielTyp.SpArt = "Z", 10, 1)
                        End If
                    Next SpZähl
                    ' The lists are sorted separately, so counted gross and net scores may come
                    ' from different members.
                    SortiereShort(1, ZählM, Nr, Multi(SpielTyp.SpArt))
                    SortiereShort(1, ZählM, NrNeu, Multi(SpielTyp.SpArt))
                    Ergebnis = 0 : GesNettostamm = 0
                    ' Example: Z nets 71.5, 72.0 and 74.5 are stored as 715, 720 and 745; with z1
                    ' = 2 and 715 and 720 sorted first, 1435 / 10 gives 143.5.
                    For z2 = 1 To ZählM
                        If z2 > z1 Then Exit For

                        Ergebnis = Ergebnis + Nr(z2)
                        GesNettostamm = GesNettostamm + NrNeu(z2)
                    Next z2
                    GesNettostamm = GesNettostamm / Mulzahl
                    MannTyp.GesBrutto = Ergebnis
                    MannTyp.GesNettostamm = GesNettostamm
                    FilePut(Datei1, MannTyp, BSNr)
                End If
            Next BSNr
            FileClose(Datei1)
            FileClose(Datei2)
        End If
        FStart.Grid1.RowCount = 0
        ' Vierer.dat goes to Tod again at the end, as it did at the start.
        Tod("Vierer.dat")
        Erfolg = True
    End Sub
End Class
