Partial Friend Class Stechen

    ''' <summary>
    ''' Turnier.Normal is compared with Tage.Turnierart in Grenzbereich, Gosub_Differenziere2 and
    ''' Neuberechnung to tell a normal tournament from the other kinds.
    ''' </summary>
    Private Enum Turnier As Short
        Normal = T_Einzel
    End Enum

    ' Rangtyp.Status, as the Status_* codes
    Private Enum Spielstatus As Short
        ''' <summary>
        ''' These names are used only in the Select Case of Gosub_Differenziere2, where a status of
        ''' 0 is handled on its own and takes the real totals.
        ''' </summary>
        Verworfen = Status_NR
        DSQ = Status_DQ
        DNS = Status_NA
    End Enum

    ''' <summary>
    ''' Reads Spiel.dat records 1 to Lauf and keeps those inside Grenzbereich whose gender passes
    ''' PrüfGeschlecht and whose net class equals Klasse. Record numbers go to Laufalt(1..Anzahl) in
    ''' file order. Ges and crErgebnis use that same selection index, while Handi is indexed by the
    ''' record number itself, so it must reach index Lauf.
    ''' </summary>
    Friend Sub Gosub_Differenziere2(ByVal a As String, ByRef Anzahl As Short, ByRef Lauf As Long, ByVal SpA As String, ByRef Laufalt() As Short, ByRef Handi() As Single, ByRef Ges() As Single, ByRef crErgebnis() As Single, ByVal Tage As DatumTyp, ByVal Klasse As Short, ByVal PGeschlecht As Short)

        ' GOSUB Differenziere2

        Dim Person As New Rangtyp, Spiel As Short, SpielZahl As Short, Bekannt(Lauf) As Boolean

        ' Anzahl restarts at zero, so entries of Laufalt, Ges and crErgebnis past the new count
        ' keep whatever they held before.
        Anzahl = 0

        ' File number 1 is used directly, so it must not already be open when this runs.
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Person))
        For Spiel = 1 To Lauf

            FileGet(1, Person, Spiel)
            'Stamm wird als Einzelhcp bearbeitet
            If Grenzbereich(Tage.Turnierart, Person.NR) And PrüfGeschlecht(Person.Geschlecht, PGeschlecht) And Person.NettoKlasse = Klasse Then
                ' SpA is passed ByVal, so this assignment changes only the local copy. Unlike
                ' Gosub_Differenziere, play type is not a filter here, and each record keeps its
                ' own.
                SpA = Person.SpArt
                Anzahl = Anzahl + 1

                Laufalt(Anzahl) = Spiel

                ' Normal and team-single tournaments take the handicap from TeamHandi(0); every
                ' other kind takes Stamm. Both pass through Bereinige_ProStamm.
                If Tage.Turnierart = Turnier.Normal Or Team_Einzel(Tage.Turnierart) Then
                    Handi(Laufalt(Anzahl)) = Bereinige_ProStamm(Person.TeamHandi(0))
                Else
                    Handi(Laufalt(Anzahl)) = Bereinige_ProStamm(Person.Stamm)
                End If

                ' SpielZahl is -1 for stroke play, so negated stroke totals and positive point
                ' totals both rank higher when larger. For example, 72 strokes becomes -72, which
                ' beats 75 strokes at -75.
                SpielZahl = IIf(Person.SpArt = "Z", -1, 1)

                Bekannt(Anzahl) = (Person.Status <> 0)

                Select Case Person.Status
                    Case 0
                        If Person.SpArt = "Z" Then
                            ' IIf evaluates both branches before choosing, so the gross and the
                            ' net expressions are both computed for every record, and only the one
                            ' matching a is stored.
                            Ges(Anzahl) = IIf(a = "Brutto", CShort(Person.GesBrutto * SpielZahl), Person.GesNettostamm * SpielZahl)
                        Else
                            Ges(Anzahl) = IIf(a = "Brutto", CShort(Person.GesPktBrutto * SpielZahl), CShort(Person.GesPktNetto * SpielZahl))
                        End If
                        crErgebnis(Anzahl) = Person.CrErgebnis * SpielZahl
                    ' Non-finishers get fixed values: DNS -1000, DSQ -1500 and Verworfen -2000.
                    ' With AK at -1600 below, a larger-is-better order ranks them DNS, DSQ, AK,
                    ' Verworfen.
                    Case Is = Spielstatus.DNS
                        Ges(Anzahl) = -1000
                        crErgebnis(Anzahl) = -1000
                    Case Is = Spielstatus.DSQ
                        Ges(Anzahl) = -1500
                        crErgebnis(Anzahl) = -1500
                    Case Is = Spielstatus.Verworfen
                        Ges(Anzahl) = -2000
                        crErgebnis(Anzahl) = -2000
                End Select

                ' The AK check runs after the Select Case, so it overrides whatever value the
                ' status gave, a real result included.
                If Person.AK > 0 Then
                    Ges(Anzahl) = -1600
                    crErgebnis(Anzahl) = -1600
                End If
            End If
        Next Spiel
        FileClose(1)

    End Sub


    ''' <summary>
    ''' Splits record numbers at 5000. Normal and team-single tournaments accept 1 to 4999, and all
    ''' other kinds accept 5000 and up. Zero or negative numbers are rejected, and the result stays
    ''' False when no branch sets it. For example, number 5000 is rejected in a normal tournament
    ''' and accepted in a team one.
    ''' </summary>
    Private Function Grenzbereich(ByRef Turnierart As Short, ByRef SpielNr As Short) As Boolean
        If SpielNr > 0 Then
            If Turnierart = Turnier.Normal Or Team_Einzel(Turnierart) Then
                If SpielNr < 5000 Then Grenzbereich = True
            Else
                If SpielNr >= 5000 Then Grenzbereich = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Queries TeamFile for the current File number and scans every row. It returns True if any
    ''' row's TurnierNr equals TuNr. LetztesTurnier ends as the largest TurnierNr seen, or 0 when
    ''' there are no rows.
    ''' </summary>
    Public Function Teamexists(ByRef TuNr As Short, ByRef LetztesTurnier As Short) As Boolean

        'Im Zweifel lieber einmal zu oft als öfters falsch
        LetztesTurnier = 0
        commandC.CommandText = "SELECT TurnierNr From TeamFile where FileNr = " & Val(File) & ""
        Dim oleReadC As OleDb.OleDbDataReader = commandC.ExecuteReader
        While oleReadC.Read()
            If oleReadC.Item("TurnierNr") = TuNr Then Teamexists = True

            If oleReadC.Item("TurnierNr") > LetztesTurnier Then LetztesTurnier = oleReadC.Item("TurnierNr")
        End While
        ' The reader is closed before returning so that the shared commandC can be used again.
        oleReadC.Close()
    End Function
    ''' <summary>
    ''' Rebuilds one player's record. NameVonNr and TeamHcp2001, with a participant count of 1, fill
    ''' the locals and one-slot arrays that Rang is then filled from. HolePlatzDat gives the course
    ''' data, and Gosub_Berechne runs last on the filled record.
    ''' </summary>
    Public Sub ViererEinzelwertung(ByRef Rang As Rangtyp, ByVal Tage As DatumTyp)

        Dim Name As String, SpArt As String
        Dim VGH(0) As Single, Handi As Single
        Dim Aker As Short

        Dim TStamm(3) As Short, TeamHcp(0) As Single
        Dim Geschlecht(0) As Short, TeamNrVglr(0) As Short

        Dim Pro As Boolean, PersonPro As Boolean
        Dim ToHdcp As String, vNettoK As Short
        Dim Platz As PlatzZuordnungsTyp, npnr As Short, vPNr As Short


        ReDim VGH(0)
        ReDim TeamHcp(0)

        ReDim Geschlecht(0)
        ReDim TeamNrVglr(0)


        Name = NameVonNr(Rang.NR, SpArt, VGH(0), Geschlecht(0), PersonPro, TeamNrVglr(0), True)

        Handi = TeamHcp2001(Pro, 1, TStamm, VGH, TeamHcp, 0, Geschlecht, TeamNrVglr, ToHdcp, vPNr, vNettoK, Aker, False, False, True)

        HolePlatzDat(vPNr, Platz)

        Rang.AlterKlasse = Aker
        Rang.Farbe = Platz.Farbe
        Rang.Geschlecht = Geschlecht(0)
        Rang.NettoKlasse = vNettoK
        Rang.PNr = vPNr
        Rang.Pro = PersonPro
        Rang.SpArt = ToHdcp
        Rang.Stamm = VGH(0)
        ' TeamHandi(0) holds the value TeamHcp2001 returned, and TeamNr(0) points back to the
        ' record's own number.
        Rang.TeamHandi(0) = Handi
        Rang.TeamNr(0) = Rang.NR

        Gosub_Berechne(Tage, Platz, Rang, npnr, 0, Handi)
    End Sub

    ''' <summary>
    ''' Does the same rebuild for a team record. Slot 0 of the arrays holds the record's own number,
    ''' and the partners TStamm(0..TeamPart) from holeTeampartner go to slots 1 onward. With four
    ''' slots, TeamPart may be at most 2.
    ''' </summary>
    Public Sub ViererViererwertung(ByRef Rang As Rangtyp, ByVal Tage As DatumTyp, ByVal FileNr As Long)


        Dim Name As String, SpArt As String
        Dim VGH(3) As Single, Handi As Single
        Dim Aker As Short, Lauf As Short

        Dim TeamNrVglr(3) As Short, TeamHcp(3) As Single
        Dim Geschlecht(3) As Short, TeamNr0(3) As Short


        Dim Pro As Boolean, PersonPro As Boolean
        Dim TStamm() As Integer, ToHdcp As String, vNettoK As Short
        Dim Platz As PlatzZuordnungsTyp, npnr As Short, vPNr As Short, TeamPart As Short

        holeTeampartner(TeamPart, Rang.NR, TStamm, FileNr)
        TeamNrVglr(0) = Rang.NR
        Name = NameVonNr(Rang.NR, SpArt, VGH(0), Geschlecht(0), PersonPro, TeamNr0(0), True)

        For Lauf = 0 To TeamPart
            TeamNrVglr(Lauf + 1) = TStamm(Lauf)
            Name = NameVonNr(TStamm(Lauf), SpArt, VGH(Lauf + 1), Geschlecht(Lauf + 1), PersonPro, TeamNr0(Lauf + 1), True)
        Next Lauf

        'Rangation mit HCP zur Vergabe des Platzes
        Handi = TeamHcp2001(Pro, Tage.Teilnehmer, TeamNrVglr, VGH, TeamHcp, 0, Geschlecht, TeamNr0, ToHdcp, vPNr, vNettoK, Aker, False, False, False)
        ' The return value of TeamHcp2001 is replaced by TeamHcp(0), which becomes the handicap
        ' stored in TeamHandi(0) and passed to Gosub_Berechne.
        Handi = TeamHcp(0)

        HolePlatzDat(vPNr, Platz)

        Rang.AlterKlasse = Aker
        Rang.Farbe = Platz.Farbe
        Rang.Geschlecht = Geschlecht(0)
        Rang.NettoKlasse = vNettoK
        Rang.PNr = vPNr
        Rang.Pro = PersonPro
        Rang.AK = Rang.AK
        Rang.SpArt = ToHdcp
        Rang.Stamm = VGH(0)
        Rang.TeamHandi(0) = Handi
        Rang.TeamNr(0) = Rang.NR

        ' With Tage.Resultonly set, only the record fields are refreshed and no calculation runs.
        If Not Tage.Resultonly Then Gosub_Berechne(Tage, Platz, Rang, npnr, 0, Handi)

    End Sub

    ''' <summary>
    ''' Recalculates the results in Spiel.dat into a fresh SpielKopie.dat, swaps the copy in for
    ''' Spiel.dat, and then rebuilds the ranking files. It returns True only when that whole path
    ''' completes. A missing TeamFile.dat or an empty copy ends it with False.
    ''' </summary>
    Public Function Neuberechnung(ByVal Vorgabenwechsel As Boolean) As Boolean
        Dim stechen1 As New Stechen
        Dim Spieler As New Rangtyp, PlatzDat As PlatzZuordnungsTyp


        Dim Platz As Short, Lauf As Short, Name As String
        Dim VGH(0) As Single, Veränderung As Single

        Dim Aker As Short, NettoK As Short, PNr As Short
        Dim Geschlecht(0) As Short, TeamNr0(0) As Short


        Dim Pro As Boolean, PersonPro As Boolean, TeamPro As Boolean, ToHdcp As String, Handi As Single, SpArt As String
        Dim TeamHcp(0) As Single, TStamm(3) As Short
        Dim Spielkopie As Integer, npnr As Short

        Dim Schuss As Long
        Dim VorgabenzahlMax As Short, vNettoK As Short


        Dim datum As New DatumTyp

        Dim spName As String = "", Spnr As Short

        Dim I As Integer
        Dim Klasse As Short
        Dim Team As New TeamNeutyp
        Dim hIndex As Short
        Dim Lauf2 As Short
        Cursor.Current = Cursors.WaitCursor
        Lauf = 0

        I = FreeFile()
        ' Only record 1 of Datum.dat is read. Its Turnierart picks the branch, and its flags steer
        ' the Mannschaft, participant and nine-hole handling below.
        FileOpen(I, "Datum.dat", OpenMode.Random, , , Len(datum))
        FileGet(I, datum, 1)
        FileClose(I)

        ' The copy is deleted first so that records are written from number 1 into an empty file.
        Tod("SpielKopie.dat")
        Spielkopie = FreeFile()
        FileOpen(Spielkopie, "SpielKopie.dat", OpenMode.Random, , , Len(Spieler))
        Select Case datum.Turnierart
            Case 0, 1, 2, 6, 8 'Neuberechnung von Friendly oder Challenge, gemischtes Turnier
                I = FreeFile()
                FileOpen(I, "Spiel.dat", OpenMode.Random, , , Len(Spieler))
                ' LOF divided by the record length gives the record count; for example, 4000 bytes
                ' at 200 bytes per record gives 20 records.
                For Platz = 1 To LOF(I) / Len(Spieler)
                    FileGet(I, Spieler, Platz)
                    'wenn vorher Synchro betätigt
                    If datum.Mannschaft Then Spieler.MannNr = MannschaftNr(Spieler.NR)
                    ' This is the same 1 to 4999 bound that Grenzbereich uses for normal
                    ' tournaments. Records outside it are not carried into the copy in this
                    ' branch.
                    If Spieler.NR > 0 And Spieler.NR < 5000 Then 'Hier nur Einzel
                        Dim SpielerSave As Rangtyp = Spieler
                        ReDim VGH(0)
                        ReDim TeamHcp(0)
                        ReDim Geschlecht(0)
                        ReDim TeamNr0(0)
                        Name = NameVonNr(Spieler.NR, SpArt, VGH(0), Geschlecht(0), PersonPro, TeamNr0(0), True)
                        Handi = TeamHcp2001(Pro, 1, TStamm, VGH, TeamHcp, 0, Geschlecht, TeamNr0, ToHdcp, PNr, NettoK, Aker, False, False, True)

                        ' Only records for which Pro is True after TeamHcp2001 are recalculated
                        ' and written; the rest are left out of the new Spiel.dat.
                        If Pro Then
                            HolePlatzDat(PNr, PlatzDat)
                            SpielerSave.AlterKlasse = Aker
                            SpielerSave.Farbe = PlatzDat.Farbe
                            SpielerSave.Geschlecht = Geschlecht(0)
                            SpielerSave.NettoKlasse = NettoK
                            SpielerSave.PNr = PNr
                            SpielerSave.Pro = PersonPro
                            SpielerSave.SpArt = ToHdcp
                            SpielerSave.Stamm = VGH(0)
                            SpielerSave.TeamHandi(0) = Handi
                            SpielerSave.TeamNr(0) = Spieler.NR
                            If datum.Turnierart = 0 And datum.Mannschaft Then
                                SpielerSave.MannNr = MannschaftNr(Spieler.NR)
                            End If
                            Gosub_Berechne(datum, PlatzDat, SpielerSave, Lauf, 0, Handi)
                            Berechne_crErgebnis(datum._9Lochturnier, datum.CrAusgleich, SpielerSave, Veränderung)
                            SpielerSave.CrErgebnis = Veränderung
                            ' Lauf counts the written records and gives the next record number, so
                            ' the copy is dense: 1, 2, 3 in the order the records were read.
                            Lauf = Lauf + 1
                            FilePut(Spielkopie, SpielerSave, Lauf) 'kommt sogar für Regionalliga aufs Gleiche hinaus

                        End If

                    End If
                Next
                ' FileClose without arguments closes every open file, the copy included.
                FileClose()


            Case Else
                Dim TeamSpesave As Long
                ' Team tournaments need TeamFile.dat. Without it the Fehler path runs and
                ' Spiel.dat is left as it was.
                If Exists("TeamFile.dat") Then

                    TeamSpesave = FreeFile()
                    FileOpen(TeamSpesave, "TeamFile.dat", OpenMode.Random, , , Len(Team))  'bei Normal sind alle einzeln und bei Rest als Team

                    I = FreeFile()
                    FileOpen(I, "Spiel.dat", OpenMode.Random, , , Len(Spieler))
                    For Platz = 1 To LOF(I) / Len(Spieler)
                        FileGet(I, Spieler, Platz)
                        If Spieler.NR > 0 Then 'beim Einzel Turnier kommt Team.nr = 0

                            Dim SpielerSave As Rangtyp = Spieler

                            Dim gefunden As Boolean = False
                            ' Searches TeamFile.dat linearly for the record whose TeamNr equals
                            ' the Spiel record's number.
                            For LaufTeamNr As Integer = 1 To LOF(TeamSpesave) / Len(Team)
                                FileGet(TeamSpesave, Team, LaufTeamNr)

                                If SpielerSave.NR = Team.TeamNr Then
                                    gefunden = True
                                    Exit For
                                End If
                            Next LaufTeamNr
                            Klasse = 0
                            ReDim VGH(3)
                            ReDim TeamHcp(3)
                            ReDim Geschlecht(3)
                            ReDim TeamNr0(3)
                            ' Members are read from Team.SpNr until all Teilnehmer slots are done
                            ' or a 0 slot ends the team. Klasse counts them and is passed to
                            ' TeamHcp2001 as the member count; for example, slots 12, 34, 0 give
                            ' Klasse = 2.
                            For Lauf2 = 0 To datum.Teilnehmer - 1
                                Spnr = Team.SpNr(Lauf2)
                                If Spnr = 0 Then Exit For
                                Klasse += 1
                                Name = NameVonNr(Spnr, SpArt, VGH(Klasse - 1), Geschlecht(Klasse - 1), TeamPro, TeamNr0(Klasse - 1), True)
                                VorgabenzahlMax = vNettoK + 1
                            Next Lauf2

                            Handi = TeamHcp2001(Pro, Klasse, TStamm, VGH, TeamHcp, hIndex, Geschlecht, TeamNr0, ToHdcp, PNr, NettoK, Aker, False, False, False)

                            If Pro Then
                                HolePlatzDat(PNr, PlatzDat)
                                SpielerSave.AlterKlasse = 0
                                SpielerSave.Geschlecht = 2
                                SpielerSave.Farbe = PlatzDat.Farbe
                                SpielerSave.NettoKlasse = NettoK
                                SpielerSave.PNr = PNr
                                SpielerSave.SpArt = ToHdcp
                                SpielerSave.Stamm = Handi
                                If datum.Mannschaft Then
                                    SpielerSave.MannNr = MannschaftNr(Spieler.NR)
                                End If
                                ' Each slot's handicap from TeamHcp is stored per member in
                                ' TeamHandi, while Stamm takes the team value Handi.
                                For Lauf2 = 0 To datum.Teilnehmer - 1
                                    SpielerSave.TeamHandi(Lauf2) = TeamHcp(Lauf2)
                                Next Lauf2
                                ' Here the copy's file number and Lauf are passed to
                                ' Gosub_Berechne. The single-player branch writes to the copy
                                ' itself instead.
                                Gosub_Berechne(datum, PlatzDat, SpielerSave, Lauf, Spielkopie, Handi)
                            End If

                        End If
                    Next
                Else
                    GoTo Fehler
                End If
        End Select
        ' Every file must be closed before Spiel.dat can be deleted and the copy renamed.
        FileClose()
        Kill("Spiel.dat")
        ' The copy replaces Spiel.dat only when Lauf is above zero. Otherwise the copy is removed
        ' and the function ends with False.
        If Lauf > 0 Then
            Rename("SpielKopie.dat", "Spiel.dat")
        Else
            Kill("SpielKopie.dat")
            GoTo ende
        End If
        ' For team-single tournaments, ErstelleRangdat_V runs before ErstelleRangdat builds the
        ' main rank file.
        If Team_Einzel(datum.Turnierart) Then
            stechen1.ErstelleRangdat_V(Pro, npnr)
        End If
        stechen1.ErstelleRangdat(File, False, Vorgabenwechsel)
        'alle Zocker einzeln speichern
        If Zocker And datum.Turnierart = Turnier.Normal And Not datum._9Lochturnier Then stechen1.ErstelleRangdatZ(File, Vorgabenwechsel, False)
        stechen1 = Nothing

        Neuberechnung = True
        Exit Function

' This is reached only when TeamFile.dat is missing. The cursor is reset, a message built from res
' texts is shown, every file is closed and the partial copy is deleted, leaving the result False.
Fehler:
        Cursor.Current = Cursors.Default
        Schuss = MsgBox(res("914") + " " + res("913"), MsgBoxStyle.Information, res("115"))

        FileClose()
        Kill("SpielKopie.dat")
ende:

    End Function


End Class
