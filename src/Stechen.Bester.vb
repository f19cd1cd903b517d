' Computes one team's result from its members' hole-by-hole scores and writes it to the team's
' record in Spiel.dat and to its first member record in Vierer.dat. Bester reads every member
' record of the team and turns each hole into a rankable number according to the scoring letter
' chosen by Vierer_SpArt. It then either sums whole rounds or adds the best members per hole,
' found with Sortiere. Lower values always rank better: points are kept negative, and the sign
' factor 1 or -1 turns them back into positive totals. The value 1000 marks an invalid team result
' and 9999 a hole without a valid score, and Vierer_SpArt reads file number 1, so it works only
' while Bester has Vierer.dat open under that number.
Partial Friend Class Stechen

    ''' <summary>
    ''' Returns the team total K, signed by Laenge, or 1000 times Laenge when the result is invalid.
    ''' a = "N" selects net scoring and any other value gross. Ergebnis is how many of the best
    ''' member values count on each hole. With Resultonly the totals already stored per member are
    ''' added instead of recomputing the holes.
    ''' </summary>
    Function Bester(ByRef a As String, ByVal NR As Short, ByRef Teilnehmer As Short, ByRef Ergebnis As Short, ByRef TeamAddMax As Single, ByRef Turnierart As Short, ByRef Datum As String, ByRef ProZählt As Boolean, ByVal _9Lochturnier As Boolean, ByVal Resultonly As Boolean) As Single

        Dim SOR As Short, i As Short, j As Short, RG As Short
        Dim K As Single, GR As Short, Laenge As Short
        Dim Par9 As Single, EP As Short, z As Short
        Dim TeamHandi As Single
        Dim Erster As Boolean
        Dim HandyKlasse As Short, KKat As Short, AC As Short
        Dim Vereinsname As String
        Dim Proflag As Boolean
        Dim ParStr As MODULE1.PlatzZuordnungsTyp
        Dim VierR As MODULE1.Rangtyp
        Dim Spielr As MODULE1.Rangtyp
        Dim Sort() As Single
        Dim Summe() As VariantType
        Dim SpArt As String
        Dim Gerangte(,) As Single
        Dim Schlaege(,) As Single
        Dim X, Y As Single
        Dim Wert As Single
        Dim o As Long
        Dim n As Short
        Dim WolfN, n9 As Short
        Dim TP() As Short   'Teilnehmerpunkte
        Dim WolfReihenfolge As Short
        Dim SpielerNr() As Short
        Dim PktTeilnehmer As Short, TNr As Short, H As Short
        Dim PktPasse As Short, AddMax As Short
        Dim Vierer_Spielndx As Short
        Dim TeamHandy() As Single
        Dim TeamReihenfolge() As Single, MaxRang As Short
        Dim TeamHandyMax As Single
        Dim Reihenfolge() As Short
        Dim Gespielt() As Boolean
        Dim SpielerStatus As Short

        ' The first index is the member slot, 0 to 3, so a team can have at most four members; the
        ' second index is the hole, 0 to 17.
        ReDim Gerangte(3, 17)
        ReDim Sort(3)
        ReDim SpielerNr(3)
        ReDim Gespielt(3)
        ReDim TP(17)
        ReDim TeamHandy(3)
        ReDim TeamReihenfolge(3)
        ReDim Summe(3)
        ReDim Reihenfolge(17)
        ReDim Schlaege(3, 17)

        ' n9 is the last hole index used by every hole loop.
        If _9Lochturnier = True Then
            n9 = 8
        Else
            n9 = 17
        End If

        ' Vierer.dat stays open as file 1 until the end, because Vierer_SpArt and the final
        ' write-back both use it.
        FileOpen(1, "Vierer.dat", OpenMode.Random, , , Len(VierR))
        Erster = True
        PktTeilnehmer = 0

        o = LOF(1) / Len(VierR)
        ' Each record with TeamNr(1) = NR is one member; TNr and PktTeilnehmer number the members
        ' in file order, so member 0 is the first matching record.
        For j = 1 To LOF(1) / Len(VierR)
            FileGet(1, VierR, j)
            If VierR.TeamNr(1) = NR Then
                ' The last nonzero member status is kept so that an invalid team result can
                ' inherit it.
                If VierR.Status > 0 Then
                    SpielerStatus = VierR.Status
                End If
                PktPasse = 0
                Gespielt(TNr) = VierR.Pro
                SpielerNr(TNr) = VierR.TeamNr(0)
                TeamHandy(TNr) = VierR.TeamHandi(0)
                TeamReihenfolge(TNr) = VierR.Stamm
                TNr += 1
                Vierer_Spielndx = VierR.NR
                ' Only for the first member: its record number goes to WolfN for the final
                ' write-back, and the team's record is located in Spiel.dat by VierR.NR.
                If Erster = True Then
                    FileOpen(2, "Spiel.dat", OpenMode.Random, , , Len(Spielr))
                    EP = LOF(2) / Len(Spielr)
                    For z = 1 To EP
                        FileGet(2, Spielr, z)
                        If Spielr.NR = Vierer_Spielndx Then
                            WolfReihenfolge = z
                            GoTo Gefunden1
                        End If
                    Next z
Gefunden1:
                    ' The GoTo leaves z at the matching record; when the loop runs out, z is EP +
                    ' 1, so the position becomes a new record after the last one.
                    If z > EP Then WolfReihenfolge = EP + 1
                    ' In net mode the first member's record is copied into Spiel.dat as the team
                    ' record, creating it if needed; the second pass below overwrites the team
                    ' fields.
                    If a = "N" Then
                        Spielr = VierR
                        FilePut(2, Spielr, WolfReihenfolge)
                    End If
                    FileClose(2)

                    WolfN = j
                    Erster = False
                End If

                SpArt = Vierer_SpArt(1, NR)
                ' Laenge is 1 for stroke scoring "Z" and -1 for the other letters, whose per-hole
                ' values are stored negated so that lower is better.
                Laenge = IIf(SpArt = "Z", 1, -1)
                Par9 = VierR.TeamHandi(0)
                ' Adds each member's saved total. The field depends on Spielr.SpArt of the record
                ' loaded above and on net or gross.
                If Resultonly = True Then
                    If VierR.Status <> 0 Then
                        K = 1000 * Laenge
                    Else
                        If Spielr.SpArt = "Z" Then
                            If a = "N" Then
                                K += VierR.GesNettostamm
                            Else
                                K += VierR.GesBrutto
                            End If
                        Else
                            If a = "N" Then
                                K += VierR.GesPktNetto
                            Else
                                K += VierR.GesPktBrutto
                            End If
                        End If
                    End If
                Else
                    ' A member with a nonzero status gets 1000 and 9999 on every hole, which later
                    ' make the team result invalid.
                    If VierR.Status <> 0 Then
                        Summe(PktTeilnehmer) = 1000
                        For i = 0 To n9
                            Gerangte(PktTeilnehmer, i) = 1000
                            Schlaege(PktTeilnehmer, i) = 9999
                        Next i
                    Else
                        Call HolePlatzDat(VierR.PNr, ParStr)
                        ' TP receives the handicap strokes per hole from the member's handicap and
                        ' the course data; gross mode leaves TP at zero.
                        If a = "N" Then Call Handicap(Par9, ParStr.Vor, TP)
                        For i = 0 To n9
                            ' A zero or negative gross entry has no stroke value and ranks as
                            ' neutral 0, except in "P" mode, where a zero entry counts 1, like a
                            ' hole over par.
                            If VierR.Brutto(i) <= 0 Then
                                Schlaege(PktTeilnehmer, i) = 9999
                                If SpArt = "P" Then
                                    If VierR.Brutto(i) = 0 Then
                                        Gerangte(PktTeilnehmer, i) = 1
                                    Else
                                        Gerangte(PktTeilnehmer, i) = 0
                                    End If
                                Else
                                    Gerangte(PktTeilnehmer, i) = 0
                                End If

                            Else
                                Select Case a

                                    Case "N"
                                        Schlaege(PktTeilnehmer, i) = VierR.Brutto(i) - TP(i)
                                        If Schlaege(PktTeilnehmer, i) < 0 Then Schlaege(PktTeilnehmer, i) = 0

                                        Select Case SpArt
                                            Case "Z"

                                                ' For nine-hole events with Turnierart 2, net
                                                ' strokes go both into the per-hole value and into
                                                ' Summe.
                                                If _9Lochturnier = True And Turnierart = 2 Then
                                                    Gerangte(PktTeilnehmer, i) = VierR.Brutto(i) - TP(i)
                                                    If Gerangte(PktTeilnehmer, i) < 0 Then Gerangte(PktTeilnehmer, i) = 0
                                                    Summe(PktTeilnehmer) = Summe(PktTeilnehmer) + Gerangte(PktTeilnehmer, i)
                                                Else
                                                    ' When every member counts, only the gross sum is
                                                    ' kept and Gerangte stays 0; the handicap is
                                                    ' subtracted from the whole round later.
                                                    If Teilnehmer = Ergebnis Then
                                                        AddMax = IIf(VierR.Brutto(i) < 0, 0, VierR.Brutto(i))
                                                        Summe(PktTeilnehmer) = Summe(PktTeilnehmer) + AddMax
                                                    Else
                                                        Gerangte(PktTeilnehmer, i) = VierR.Brutto(i) - TP(i)
                                                        If Gerangte(PktTeilnehmer, i) < 0 Then Gerangte(PktTeilnehmer, i) = 0
                                                    End If
                                                End If

                                            Case "S"
                                                ' The value is Brutto - TP - Par - 2, capped at 0.
                                                ' Example: par 4, gross 5 and 1 stroke give -(4 + 2
                                                ' - 5 + 1) = -2; gross 7 gives 0.
                                                Gerangte(PktTeilnehmer, i) = (ParStr.Par(i) + 2 - VierR.Brutto(i) + TP(i)) * -1
                                                If Gerangte(PktTeilnehmer, i) > 0 Then Gerangte(PktTeilnehmer, i) = 0

                                            Case "P"
                                                ' The net result against par gives -1 when better, 0
                                                ' when equal and 1 when worse. Par 4, gross 5 and 1
                                                ' stroke give 0.
                                                Select Case ParStr.Par(i) - VierR.Brutto(i) + TP(i)
                                                    Case Is > 0
                                                        Gerangte(PktTeilnehmer, i) = -1
                                                    Case 0
                                                        Gerangte(PktTeilnehmer, i) = 0
                                                    Case Is < 0
                                                        Gerangte(PktTeilnehmer, i) = 1
                                                End Select

                                        End Select

                                    Case "B"
                                        Schlaege(PktTeilnehmer, i) = VierR.Brutto(i)
                                        Select Case SpArt
                                            Case "Z"
                                                Gerangte(PktTeilnehmer, i) = VierR.Brutto(i)
                                            Case "S"
                                                ' This is the same formula as in net mode, without
                                                ' handicap strokes.
                                                Gerangte(PktTeilnehmer, i) = (ParStr.Par(i) + 2 - VierR.Brutto(i)) * -1
                                                If Gerangte(PktTeilnehmer, i) > 0 Then Gerangte(PktTeilnehmer, i) = 0
                                            Case "P"
                                                Select Case ParStr.Par(i) - VierR.Brutto(i)
                                                    Case Is > 0
                                                        Gerangte(PktTeilnehmer, i) = -1
                                                    Case 0
                                                        Gerangte(PktTeilnehmer, i) = 0
                                                    Case Is < 0
                                                        Gerangte(PktTeilnehmer, i) = 1
                                                End Select
                                        End Select
                                End Select
                            End If

                            ' PktPasse is the member's round sum of the per-hole values.
                            PktPasse = PktPasse + Gerangte(PktTeilnehmer, i)
                        Next i
                        ' For points modes the member's own total is saved, sign-corrected, into
                        ' record j; per-hole values summing to -30 are stored as 30.
                        If SpArt <> "Z" Then
                            If a = "N" Then
                                VierR.GesNettostamm = PktPasse * Laenge
                            Else
                                VierR.GesBrutto = PktPasse * Laenge
                            End If
                            FilePut(1, VierR, j)
                        End If
                    End If
                End If
                PktTeilnehmer = PktTeilnehmer + 1

            End If
        Next j
        If Resultonly = False Then
            ' Turnierart 8 adds, per hole, the product of the first two members' values; a 1000 on
            ' either side stops with K = 1000.
            If Turnierart = 8 Then
                For i = 0 To n9
                    If Gerangte(0, i) = 1000 Or Gerangte(1, i) = 1000 Then
                        K = 1000
                        Exit For
                    Else
                        K = K + (Gerangte(0, i) * Gerangte(1, i))
                    End If
                Next i
            Else

                ' RG is the first member index given to the sorts; with ProZählt, member 0 is left
                ' out because that member's value is added on every hole anyway.
                RG = IIf(ProZählt = True, 1, 0)
                ' Net strokes with all members counting: the team total is each member's gross sum
                ' minus that member's handicap, or Summe alone for nine-hole Turnierart 2. Gross
                ' 80 and 85 with handicaps 10 and 15 give 140.
                If Teilnehmer = Ergebnis And SpArt = "Z" And a = "N" Then
                    If PktTeilnehmer < Ergebnis Then
                        K = 1000
                    Else
                        For j = 0 To PktTeilnehmer - 1
                            If Summe(j) = 1000 Then
                                K = 1000
                                Exit For
                            End If
                            If _9Lochturnier = True And Turnierart = 2 Then
                                K = K + Summe(j)
                            Else
                                TeamHandi = TeamHandy(j)
                                K = K + Summe(j) - TeamHandi
                            End If
                        Next j
                    End If
                    K = K * Laenge
                Else

                    For i = 0 To n9
                        X = Gerangte(0, i)
                        Y = Gerangte(1, i)

                        ' Sort receives the hole-i values of members RG to PktTeilnehmer - 1 in
                        ' ascending order, and SOR receives their count.
                        Call Sortiere(RG, PktTeilnehmer - 1, i, Gerangte, Sort, SOR)

                        If ProZählt = True Then
                            K = K + (Gerangte(0, i) * Laenge)
                            If Gerangte(0, i) >= Math.Abs(1000) Then
                                K = 1000 * Laenge
                                Exit For
                            Else
                                ' Member 0 takes one of the Ergebnis counting places, so only
                                ' Ergebnis - 1 more come from Sort.
                                GR = Ergebnis - 1
                            End If
                        Else
                            GR = Ergebnis
                        End If
                        ' This adds the best GR values, capped at MaxRang. With net scores 4, 5, 3
                        ' and 6, Ergebnis 2 and no ProZählt, Sort is 3, 4, 5, 6 and K grows by 7.
                        If (ProZählt = False) Or (ProZählt = True And Ergebnis > 1) Then
                            MaxRang = IIf(GR > SOR + 1, SOR + 1, GR)
                            For j = 1 To MaxRang
                                K = K + (Sort(j - 1) * Laenge)
                            Next j
                        End If
                        ' A 1000 among the counted places means fewer valid members than needed.
                        For j = 0 To GR - 1
                            If Sort(j) = 1000 Then
                                K = 1000 * Laenge
                                Exit For
                            End If
                            If Ergebnis = 1 Then
                                Reihenfolge(i) = Sort(j) * Laenge
                            End If
                        Next j
                        ' An invalid total, too few members or too few sorted values stops at that
                        ' hole with 1000 times Laenge.
                        If (K >= Math.Abs(1000)) Or (PktTeilnehmer < Teilnehmer And PktTeilnehmer < Ergebnis) Or (Teilnehmer = Ergebnis And (SOR + 1) < GR) Then
                            K = 1000 * Laenge
                            Exit For
                        End If
                    Next i
                End If
            End If

        End If

        ' 2. Spiel
        FileOpen(2, "Spiel.dat", OpenMode.Random, , , Len(Spielr))
        ' The second pass updates the team record whose NR matches the last member read.
        EP = LOF(2) / Len(Spielr)
        For z = 1 To EP
            FileGet(2, Spielr, z)
            If Spielr.NR = Vierer_Spielndx Then
                Spielr.Geschlecht = 2
                Spielr.AlterKlasse = 0
                Spielr.SpArt = SpArt
                ' Pro stays True only when every member's Pro flag is True.
                Spielr.Pro = True
                For H = 0 To TNr - 1
                    If Gespielt(H) <> Spielr.Pro Then
                        Spielr.Pro = False
                        Exit For
                    End If
                Next H

                ' All four slots are copied. Stamm becomes the sum of the four handicaps after
                ' ProAufNull, because TeamHandyMax starts at 0.
                For j = 0 To 3
                    Spielr.TeamNr(j) = SpielerNr(j)
                    Spielr.TeamHandi(j) = TeamHandy(j)
                    TeamHandi = TeamHandy(j)
                    TeamHandyMax = TeamHandyMax + ProAufNull(TeamHandi)
                Next j
                Spielr.Stamm = TeamHandyMax

                ' When only the best value counts, each hole is sorted from row RG, so with RG 0
                ' row 0 holds the team's lowest strokes. A 9999 is stored as 0.
                If Ergebnis = 1 And Resultonly = False Then
                    For n = 0 To n9
                        Call Sortiere_einfach(RG, PktTeilnehmer - 1, n, Schlaege)
                        Wert = IIf(Schlaege(0, n) = 9999, 0, Schlaege(0, n))
                        If a = "N" Then
                            Spielr.Netto(n) = Wert
                        Else
                            Spielr.Brutto(n) = Wert
                        End If
                    Next n
                End If

                If Spielr.SpArt = "Z" Then
                    If a = "N" Then
                        Spielr.GesNettostamm = K
                    Else
                        Spielr.GesBrutto = K
                    End If
                Else
                    If a = "N" Then
                        Spielr.GesPktNetto = K
                    Else
                        Spielr.GesPktBrutto = K
                    End If
                End If

                ' An invalid result takes the member status kept above, or 3 if no member had one.
                If Math.Abs(K) < 1000 Then
                    Spielr.Status = 0
                Else
                    Spielr.Status = IIf(SpielerStatus = 0, 3, SpielerStatus)
                End If
                'Handienklasse(n) herausfinden
                If a = "N" Then
                    ' The net class is 1 for Turnierart 6; otherwise HoleSpielerdaten derives it
                    ' from the summed Stamm.
                    If Turnierart = 6 Then
                        HandyKlasse = 1
                    Else
                        Call MODULE1.HoleSpielerdaten(CSng(Spielr.Stamm), 0, Spielr.Geschlecht, KKat, HandyKlasse, AC, Vereinsname, Proflag)
                    End If
                    Spielr.NettoKlasse = HandyKlasse
                End If

                FilePut(2, Spielr, z)
                Exit For
            End If
        Next z

        FileClose(2)
        ' The first member's record keeps K in TeamNr(2) for net or TeamNr(3) for gross, and the
        ' team's Stamm in TeamHandi(1).
        FileGet(1, VierR, WolfN)
        If a = "N" Then
            VierR.TeamNr(2) = K
        Else
            VierR.TeamNr(3) = K
        End If
        VierR.TeamHandi(1) = Spielr.Stamm


        FilePut(1, VierR, WolfN)
        FileClose(1)

        Bester = K
    End Function
    ''' <summary>
    ''' Sorts column e of SArray in place, rows Anfang to Ende, ascending by selection sort; row
    ''' Anfang ends with the smallest value.
    ''' </summary>
    Public Sub Sortiere_einfach(ByRef Anfang As Short, ByRef Ende As Short, ByRef e As Short, ByRef SArray(,) As Single)

        Dim i As Short, j As Short, min As Single, minindex As Short
        Dim x As Single
        For j = Anfang To Ende - 1
            minindex = j
            min = SArray(j, e)
            For i = j To Ende
                If SArray(i, e) < min Then
                    min = SArray(i, e)
                    minindex = i
                End If
            Next
            x = SArray(j, e)
            SArray(j, e) = SArray(minindex, e)
            SArray(minindex, e) = x
        Next
    End Sub

    ''' <summary>
    ''' Copies column e, rows Anfang to Ende, then repeatedly moves the smallest remaining value
    ''' into Sort from index 0 and marks it with 9999. Gerangte is unchanged, and s ends as Ende -
    ''' Anfang + 1. Values 0, -2, -1 give -2, -1, 0 and s = 3.
    ''' </summary>
    Public Sub Sortiere(ByRef Anfang As Short, ByRef Ende As Short, ByRef e As Short, ByRef Gerangte(,) As Single, ByRef Sort() As Single, ByRef s As Short)

        Dim i As Short, j As Short, min As Single, minindex As Short
        Dim ArraySort(Ende) As Single

        s = 0
        For i = Anfang To Ende
            ArraySort(i) = Gerangte(i, e)
        Next

        For j = Anfang To Ende
            minindex = j
            min = ArraySort(j)
            ' Starting from ArraySort(j) and scanning every other index finds the minimum of the
            ' whole remaining array; ties keep the earlier index.
            For i = Anfang To Ende
                If j <> i Then
                    If ArraySort(i) < min Then
                        min = ArraySort(i)
                        minindex = i
                    End If
                End If
            Next

            Sort(s) = ArraySort(minindex)
            s = s + 1
            ArraySort(minindex) = 9999
        Next
    End Sub

    ''' <summary>
    ''' Gives the same sign factor as Laenge in Bester.
    ''' </summary>
    Public Function Multi(ByRef SpArt As String) As Short
        Multi = IIf(SpArt = "Z", 1, -1)
    End Function

    ''' <summary>
    ''' Selection sort of Array1 from von to bis. Kor = 1 sorts ascending; Kor = -1 reverses every
    ''' comparison, so 3, 1, 2 becomes 3, 2, 1.
    ''' </summary>
    Public Sub SortiereShort(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Short, ByRef Kor As Short)
        Dim j As Short, min As Short, minindex As Short
        Dim tau As Short
        For j = von To bis - 1
            minindex = j
            min = Array1(j)
            For i As Short = j + 1 To bis
                If Array1(i) * Kor < min * Kor Then
                    minindex = i
                    min = Array1(i)
                End If
            Next i
            tau = Array1(j) : Array1(j) = Array1(minindex) : Array1(minindex) = tau
        Next
    End Sub

    ''' <summary>
    ''' Picks the scoring letter for team NR from its summed handicap. It reads the already open
    ''' file 1 into a local record, so the caller's record variable is unchanged.
    ''' </summary>
    Function Vierer_SpArt(ByRef DNr As Integer, ByRef NR As Short) As String
        Dim i As Short, Datum As DatumTyp
        Dim Hk1, Hk2 As Short, DP As Single
        Dim DP1(), DP2() As Single
        Dim Dnri As Integer
        Dim SpArt() As String
        Dim VierR As MODULE1.Rangtyp
        Dim Kennung As String, Zaehler As Short

        ReDim SpArt(5)
        ReDim DP1(6)
        ReDim DP2(6)

        Vierer_SpArt = ""
        ' DP becomes the sum of TeamHandi(0) over the team's member records.
        For i = 1 To LOF(1) / Len(VierR)
            FileGet(1, VierR, i)
            With VierR
                If .TeamNr(1) = NR Then DP = DP + .TeamHandi(0)
            End With
        Next

        ' FreeFile supplies an unused file number so that files 1 and 2 stay open; only the first
        ' record of Datum.dat is read.
        Dnri = FreeFile()
        FileOpen(Dnri, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(Dnri, Datum, 1)
        FileClose(Dnri)

        With Datum
            ' NettoKl fills Hk2 and the arrays DP1 and DP2, used below as lower and upper bounds
            ' of bands 1 to Hk2.
            Call NettoKl(True, Hk1, Hk2, DP1, DP2, .KlHandi_m, .Datum)

            Kennung = ""
            Zaehler = 0
            SpArt(0) = .SpArt_0
            SpArt(1) = .SpArt_1
            SpArt(2) = .SpArt_2
            SpArt(3) = .SpArt_3
            SpArt(4) = .SpArt_4
            SpArt(5) = .SpArt_5

            If .Turnierart = 6 Then
                Vierer_SpArt = SpArt(0)
            Else
                For i = 1 To Hk2
                    ' The last band's upper bound becomes 150 so that high totals still fit. Band
                    ' i maps to SpArt(i - 1), and "" is returned when no band matches.
                    If i = Hk2 Then DP2(i) = 150
                    If DP >= DP1(i) And DP <= DP2(i) Then
                        Vierer_SpArt = SpArt(i - 1)
                        Exit For
                    End If
                Next i
            End If
        End With ' Datum

    End Function
End Class
