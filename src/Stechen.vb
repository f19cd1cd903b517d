' Builds the tournament ranks. ErstelleRangdat reads the settings record from Datum.dat, ranks the
' player records of Spiel.dat by net score per handicap class, then by net and gross score within
' the groups Z, S and P, and writes each record's three ranks back into Spiel.dat. Ranking goes
' through shared index and score buffers sized to the record count: Gosub_Differenziere2 or
' Gosub_Differenziere fills them, and Rangreihe turns them into a rank for each record. Team
' records are then recalculated and the CSA value and played flag are stored in Datum.dat.
' ErneuereStammvorgaben runs last.
Partial Friend Class Stechen

    ''' <summary>
    ''' Exclusive upper bound: only records with NR from 1 to 4999 can get a team number filled in
    ''' during the write-back.
    ''' </summary>
    Const Grenze As Short = 5000
    Const Wert_NA As Short = 1020

    ''' <summary>
    ''' File is the suffix of the team file name. vw receives the stored vw flag even when no
    ''' Spiel.dat exists. Vorgabenwechsel is only passed on to ErneuereStammvorgaben.
    ''' </summary>
    Sub ErstelleRangdat(ByRef File As String, Optional ByRef vw As Boolean = False, Optional ByVal Vorgabenwechsel As Boolean = False)

        Dim SPdat As New ValteVio.Rangtyp
        Dim Desti As String
        Dim Art As String
        Dim SpSatz As Short
        Dim SplatzE0 As Short
        Dim DatDat As New ValteVio.DatumTyp
        Dim NettoB(6) As Single
        Dim NettoM(6) As Single

        Dim MDat As New ValteVio.MannschaftTyp

        Dim SpArtX(5) As String
        Dim SpArtEX(5) As String

        Dim BSal() As Short
        Dim BSA() As Short
        Dim NSA() As Short
        Dim allNSA() As Short

        Dim SArt As Object
        Dim i As Short
        Dim s As Long

        Dim CrO() As Single
        Dim CrU() As Single
        Dim crNN As Single

        Dim NSp() As Single

        Dim DtM As Dateienmanager

        Dim NPlaetze As Short
        Dim Geschlecht As Short

        ' hole TurnierArt
        SArt = New Object() {"Z", "S", "P"}

        ' Datum.dat holds a single settings record, always read and written at record 1 with file
        ' number 1.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatDat))
        FileGet(1, DatDat, 1)
        vw = DatDat.vw

        ' With no player data there is nothing to rank, so the tournament is marked unplayed and
        ' CSA is cleared; a stored -1000 is kept as is.
        If Not Exists("Spiel.dat") Then

            If DatDat.CSA <> -1000 Then DatDat.CSA = 0
            DatDat.Gespielt = False
            FilePut(1, DatDat, 1)
            FileClose(1)
            GoTo Raus
        End If

        FileClose(1)

        ' Berechnung Scratchrangliste und Nettosieger
        Dim MerkeN As Short

        SpArtX(0) = DatDat.SpArt_0
        SpArtX(1) = DatDat.SpArt_1
        SpArtX(2) = DatDat.SpArt_2
        SpArtX(3) = DatDat.SpArt_3
        SpArtX(4) = DatDat.SpArt_4
        SpArtX(5) = DatDat.SpArt_5

        SpArtEX(0) = DatDat.SpArtE_0
        SpArtEX(1) = DatDat.SpArtE_1
        SpArtEX(2) = DatDat.SpArtE_2
        SpArtEX(3) = DatDat.SpArtE_3
        SpArtEX(4) = DatDat.SpArtE_4
        SpArtEX(5) = DatDat.SpArtE_5

        ' This change lives only in the in-memory copy passed to the ranking helpers; Datum.dat is
        ' re-read before saving, so Gew = 5 is never written back.
        If FlagP = 2 Then DatDat.Gew = 5

        ' Berechnung Netto und Brutto
        s = FileLen("Spiel.dat") / Len(SPdat)


        ' s is the number of fixed-length records in Spiel.dat, for example 12000 bytes over a
        ' 200-byte record gives 60. The rank arrays are read at indexes 1 to s, matching record
        ' numbers.
        ReDim BSA(s)
        ReDim allNSA(s)
        ReDim NSA(s)
        ReDim BSal(s)

        ReDim NSp(s)
        ReDim CrO(s)
        ReDim CrU(s)


        Dim SpA(5) As String
        Dim SpArtXS(5) As String
        Dim SEi(3) As Short
        Dim SEf(3) As Short

        Select Case DatDat.Turnierart
            Case 0, 1, 2, 6, 8
                SpArtXS(0) = DatDat.SpArtE_0
                SpArtXS(1) = DatDat.SpArtE_1
                SpArtXS(2) = DatDat.SpArtE_2
                SpArtXS(3) = DatDat.SpArtE_3
                SpArtXS(4) = DatDat.SpArtE_4
                SpArtXS(5) = DatDat.SpArtE_5
            Case Else
                SpArtXS(0) = DatDat.SpArt_0
                SpArtXS(1) = DatDat.SpArt_1
                SpArtXS(2) = DatDat.SpArt_2
                SpArtXS(3) = DatDat.SpArt_3
                SpArtXS(4) = DatDat.SpArt_4
                SpArtXS(5) = DatDat.SpArt_5
        End Select
        ' Correction results are computed and stored in every record before any ranking pass runs.
        If DatDat.CrAusgleich > 0 Then
            FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(SPdat))
            For i = 1 To s

                FileGet(1, SPdat, i)
                Berechne_crErgebnis(DatDat._9Lochturnier, DatDat.CrAusgleich, SPdat, crNN)
                SPdat.CrErgebnis = crNN
                FilePut(1, SPdat, i)
            Next
            FileClose(1)
        End If

        Art = "Netto"

        ' Team-single types and type 0 use the E variants of the class mode, class limits and
        ' class names; all other types use the plain ones.
        If Team_Einzel(DatDat.Turnierart) Or DatDat.Turnierart = 0 Then
            ' Class mode 3 ranks men and women together in one pass (Geschlecht 10) using the male
            ' class limits. Any other mode ranks men (0) and women (1) separately, each with its
            ' own limits, and both write into the same allNSA array.
            If DatDat.KlasseE = 3 Then
                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandiE_m, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    ' Class names come from a six-entry array, so NettoKl must report at most six
                    ' places; for example, NPlaetze 3 ranks classes SpArtEX(0) to SpArtEX(2).
                    Desti = SpArtEX(MerkeN - 1)
                    Geschlecht = 10
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)

                    ' SpSatz is the number of players selected for this class; an empty class is
                    ' skipped and no ranks are written for it.
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next

            Else
                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandiE_m, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    Desti = SpArtEX(MerkeN - 1)
                    Geschlecht = 0
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next

                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandiE_f, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    Desti = SpArtEX(MerkeN - 1)
                    Geschlecht = 1
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next
            End If
        Else
            ' Same split as above, but with the plain class mode, limits and names.
            If DatDat.Klasse = 3 Then
                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandi_m, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    Desti = SpArtX(MerkeN - 1)
                    Geschlecht = 10
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next

            Else
                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandi_m, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    Desti = SpArtX(MerkeN - 1)
                    Geschlecht = 0
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next

                NettoKl(False, SplatzE0, NPlaetze, NettoB, NettoM, DatDat.KlHandi_f, DatDat.Datum)
                For MerkeN = 1 To NPlaetze
                    Desti = SpArtX(MerkeN - 1)
                    Geschlecht = 1
                    Call Gosub_Differenziere2(Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat, MerkeN, Geschlecht)
                    If SpSatz > 0 Then
                        Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, allNSA, Art, NSp, 0)
                    End If
                Next
            End If

        End If

        ' Overall net ranks for the groups Z, S and P go into NSA, separate from the class ranks
        ' in allNSA; the same selection buffers are refilled for each group.
        For i = 1 To 3
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Desti = SArt(i - 1)
            Call Gosub_Differenziere(DatDat.CrAusgleich, Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat)
            If SpSatz > 0 Then
                Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, NSA, Art, NSp, 0)
            End If
        Next

        'Berechnung Brutto
        Art = "Brutto"

        ' Gross ranks use the same three groups and buffers and end up in BSal.
        For i = 1 To 3
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Desti = SArt(i - 1)
            Call Gosub_Differenziere(DatDat.CrAusgleich, Art, SpSatz, s, Desti, BSA, NSp, CrO, CrU, DatDat)
            If SpSatz > 0 Then
                Rangreihe(DatDat.CrAusgleich, DatDat.Stechen_Renamed, Desti, SpSatz, s, BSA, CrO, CrU, BSal, Art, NSp, 0)
            End If
        Next

        ' Only records that Grenzbereich accepts for this tournament type get their ranks written;
        ' all other records keep what Spiel.dat already had.
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(SPdat))

        For i = 1 To s
            FileGet(1, SPdat, i)
            If Grenzbereich(DatDat.Turnierart, SPdat.NR) Then
                SPdat.RangBruttoSpArt = BSal(i)
                SPdat.RangNettoSpArt = NSA(i)
                SPdat.RangNettoKlasse = allNSA(i)
                If SPdat.NR < Grenze And SPdat.NR > 0 Then
                    ' A team number is looked up only for team tournaments and only when the
                    ' record has none yet, so existing assignments are kept.
                    If DatDat.Mannschaft And SPdat.MannNr = 0 Then SPdat.MannNr = MannschaftNr(SPdat.NR)
                End If
                FilePut(1, SPdat, i)
            End If
        Next
        FileClose(1)

        ' Mannschaft aktualisieren

        If DatDat.Mannschaft Then
            Dim DatFile As Short
            DatFile = FreeFile()
            ' Team records for all tournaments share this file; only those matching TurnAktuellNr
            ' are recalculated and rewritten in place.
            FileOpen(DatFile, "Mannschaft." & File, OpenMode.Random, , , Len(MDat))
            Dim nMax As Short
            ' The record count is the file length divided by the record length, rounded to the
            ' nearest whole number.
            nMax = System.Math.Round(LOF(DatFile) / Len(MDat), 0)

            For i = 1 To nMax
                FileGet(DatFile, MDat, i)
                If MDat.TurnierNr = TurnAktuellNr Then
                    BerechneMannschaft(MDat)
                    FilePut(DatFile, MDat, i)
                End If
            Next
            FileClose(DatFile)

        End If


        Dim vCSAPt As Short
        Dim vCBAPt As Short
        Dim vDat As String
        Dim bDat As String

        ' The -1000 marker is carried over unchanged. Nine-hole tournaments and those dated before
        ' 20070101 get 0.
        If DatDat.CSA = -1000 Then
            vCSAPt = -1000

        ElseIf DatDat._9Lochturnier Then
            vCSAPt = 0

        Else

            vDat = DatDat.Datum
            ' Dates are compared as text against yyyymmdd literals; for example, 20130515 sorts
            ' below 20140101 and uses CBA_Berechnung2012. From 20160101 on no branch matches, so
            ' the value stays 0.
            If vDat < "20070101" Then
                vCSAPt = 0

            Else
                bDat = DatDat.Datum

                If bDat < "20120101" Then
                    CSA_Berechnung(vCSAPt, vCBAPt, False)

                ElseIf bDat < "20140101" Then
                    CBA_Berechnung2012(vCSAPt, vCBAPt, False)

                ElseIf bDat < "20160101" Then
                    CBA_Berechnung2014(vCSAPt, vCBAPt, False)
                End If

            End If

        End If

        ' Datum.dat is re-read rather than written from the in-memory copy, so only CSA and
        ' Gespielt change and the Gew override above is dropped.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatDat))
        FileGet(1, DatDat, 1)
        DatDat.CSA = vCSAPt
        DatDat.Gespielt = True
        FilePut(1, DatDat, 1)
        FileClose(1)


        ' Runs only after Datum.dat holds the new CSA value and the played flag.
        DtM = New Dateienmanager
        DtM.Speicher_Datum()

        DtM = Nothing


        ' Receives the settings as re-read from Datum.dat, not the copy used for ranking.
        ErneuereStammvorgaben(DatDat, Vorgabenwechsel)

' Reached directly when Spiel.dat is missing, which skips ranking, the team update and
' ErneuereStammvorgaben.
Raus:


    End Sub

End Class
