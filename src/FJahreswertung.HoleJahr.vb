' Builds one season's standings from a series of tournaments. Each tournament is taken in the
' order Turnierreihenfolge gives; its saved result rows are read, and rows that Prüfe accepts for
' players listed in Nummer are kept. From these rows HoleJahr fills a per-tournament score matrix
' (Einz), per-tournament ranks (PRang), tournament counts (Sp) and season totals (SuP) for the
' caller. FlagA selects gross scoring, net scoring, or copying hole-by-hole records into
' Dream.dat. Check1_CheckState switches between summing raw results and awarding rank points after
' each tournament. A final pass overwrites the totals of players with too few rounds.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Inside HoleJahr the ByRef parameter of the same name shadows this field, so the Select Case
    ''' there reads the caller's argument.
    ''' </summary>
    Dim FlagA As Short
    ''' <summary>
    ''' Name of the results table; it is concatenated straight into the per-tournament SELECT.
    ''' </summary>
    Dim JahrFile As String
    ''' <summary>
    ''' Season total given to players below the minimum round count when rank points are off, scaled
    ''' by Multi(SpArt) like the status codes.
    ''' </summary>
    Const Wert_ohneWertung As Integer = 1000000

    ''' <summary>
    ''' Player index ix is the position of the player's number in Nummer, and the tournament column
    ''' is b - 1. Sp, SuP and Anzahl are only incremented, so the caller must pass them zeroed.
    ''' Laufalt(1..Anzahl) receives each player once, in order of first appearance.
    ''' </summary>
    Private Function HoleJahr(ByRef NurSpieler As Boolean, ByRef Einz(,) As Single, ByRef SuP() As Single, ByRef Sp() As Short _
    , ByRef Laufalt() As Short, ByRef Anzahl As Short, ByRef SpNa As String, ByRef GefNr As Short, ByRef FlagA As Short, ByRef Teilnehmerzahl As Short _
    , ByRef Nummer() As Short, ByRef PRang(,) As Short) As Boolean

        Dim Datei, Datei1 As Integer
        Dim z, V, b As Short
        Dim q As Integer
        Dim NDatei() As Short
        Dim TDat As DatumTyp
        Dim TJahr As Eclectic
        Dim ZVgl As Short
        Dim TPlatz As PlatzZuordnungsTyp
        Dim ix, Good, Lauf As Short
        Dim ErsterRang As Short
        Dim Flag As Boolean
        Dim Bestenliste() As Boolean
        Dim Rang() As Short
        Dim ReiheFolge() As Short

        ' Counts appearances per player index; a zero means the player has not been seen yet and
        ' must still be appended to Laufalt.
        Dim Rangfol(Teilnehmerzahl) As Short
        Dim RangPkt(18) As Short

        ' One slot per DatumFile record, because FileLen divided by the record length gives the
        ' record count.
        ReDim NDatei(FileLen(DatumFile) / Len(TDat))

        Dim Runde(17) As Short
        Dim Platz(5) As Short

        ' Only the last row read leaves its Sp_ values in Platz; with no row, Platz stays all
        ' zeros when passed to the point functions.
        command.CommandText = "Select * from TurnierDat WHERE FileNr = " & Val(File)
        dataReader = command.ExecuteReader

        Do While dataReader.Read
            For V = 0 To 5
                Platz(V) = dataReader("Sp_" & V.ToString)
            Next
            For V = 0 To 17
                Runde(V) = dataReader("RG_" & V.ToString)
            Next
        Loop
        dataReader.Close()

        Call Tod("Dream.dat")

        ' NDatei receives DatumFile record numbers in processing order; a zero entry ends the
        ' list.
        Call Turnierreihenfolge(DatumFile, NDatei, Nothing)

        ' Rangfolge aufbauen 
        Call ErzeugeRangPkt(RangPkt)

        Datei = FreeFile()
        ' Opening with the DatumTyp record length makes FileGet by record number return exactly
        ' one tournament.
        FileOpen(Datei, DatumFile, OpenMode.Random, , , Len(TDat))

        Datei1 = FreeFile()
        FileOpen(Datei1, "Dream.dat", OpenMode.Random, , , Len(TJahr)) ' Einträge im Dreamteam

        Anzahl = 0 : ix = 0
        For z = 1 To LOF(Datei) / Len(TDat)
            If NDatei(z) = 0 Then Exit For
            FileGet(Datei, TDat, NDatei(z))
            ' Reset per tournament, so Bestenliste and Rang describe only the current tournament.
            ' b is never reset, so the first processed tournament fills column 0.
            ReDim Bestenliste(Teilnehmerzahl), Rang(Teilnehmerzahl)
            ' Flag becomes True once any listed player appears in this tournament. It separates a
            ' tournament nobody from the list played from one a single player skipped.
            b += 1 : Flag = False
            command.CommandText = "Select * FROM " & JahrFile & " Where FileNr = " & Val(File) & " AND TurnierNr = " & TDat.TurnierNr & ""

            dataReader = command.ExecuteReader
            Do While dataReader.Read

                If Prüfe(dataReader("NR"), dataReader("TurnierNr"), TDat.TurnierNr, TDat.Turnierart, dataReader("Geschlecht"), dataReader("AlterKlasse"), dataReader("NettoKlasse"), NurSpieler, dataReader("SpArt"), dataReader("Pro"), dataReader("MannNr")) Then

                    HolePlatzFile(TDat.TurnierNr, dataReader("PNr"), TPlatz) ' Platz oder Vorgabezuordnung laden 
                    ' For nine-hole tournaments the course par is halved.
                    If TDat._9Lochturnier = True Then TPlatz.PPar = TPlatz.PPar / 2
                    For ix = 1 To Teilnehmerzahl
                        ' Abs finds players whose stored NR is negative, but their scores never
                        ' enter SuP because every sum checks NR > 0.
                        If Nummer(ix) = Math.Abs(dataReader("NR")) Then Exit For
                    Next
                    If ix > Teilnehmerzahl Then Continue Do
                    Flag = True '  Spieler kommt hoch

                    Select Case FlagA

                        Case 0 : Bestenliste(ix) = True
                            ' Status 3 rows still get a score code but do not count as a played
                            ' tournament.
                            If Not dataReader("Status") = 3 Then Sp(ix) += 1 ' Turnieranzahl
                            If Rangfol(ix) = 0 Then
                                Anzahl += 1
                                Laufalt(Anzahl) = ix
                            End If
                            Rangfol(ix) = Rangfol(ix) + 1

                            ' In rank-points mode Einz holds PktBruttospiel's points and Rang
                            ' keeps the gross rank. SuP is added later in the ranking pass. Rows
                            ' that cannot score get the 1020 code, which that pass skips.
                            If Check1_CheckState = 1 Then
                                If dataReader("Status") <> 3 And dataReader("NR") > 0 Then
                                    Einz(ix, b - 1) = PktBruttospiel(dataReader("SpArt"), TPlatz.PPar, Platz, dataReader("Status"), dataReader("GesBrutto"), dataReader("GesPktBrutto"), TDat._9Lochturnier)
                                    Rang(ix) = dataReader("RangBruttoSpArt")
                                Else : Einz(ix, b - 1) = 1020 * Multi(SpArt)
                                End If
                            Else
                                ' Status 1, 2 and 3 store fixed codes 1000, 1010 and 1020 times
                                ' Multi. Multi uses the SpArt field, not the row's SpArt column.
                                Select Case dataReader("Status")
                                    Case 1 : Einz(ix, b - 1) = 1000 * Multi(SpArt)
                                    Case 2 : Einz(ix, b - 1) = 1010 * Multi(SpArt)
                                    Case 3 : Einz(ix, b - 1) = 1020 * Multi(SpArt)
                                    Case Else
                                        ' With CrAusgleich, points play ("P") uses GesPktBrutto
                                        ' and every other kind uses crErgebnis. Without it, "Z"
                                        ' uses GesBrutto and the rest use GesPktBrutto.
                                        If TDat.CrAusgleich Then
                                            If dataReader("SpArt") = "P" Then
                                                Einz(ix, b - 1) = dataReader("GesPktBrutto")
                                            Else
                                                Einz(ix, b - 1) = dataReader("crErgebnis")
                                            End If
                                        Else
                                            If dataReader("SpArt") = "Z" Then Einz(ix, b - 1) = dataReader("GesBrutto") Else Einz(ix, b - 1) = dataReader("GesPktBrutto")
                                        End If
                                End Select
                                PRang(ix, b - 1) = dataReader("RangBruttoSpArt")

                                ' Status 0 adds the actual score; any other status adds
                                ' 1000*Multi, except when SpArt is "S".
                                If dataReader("Status") = 0 Then
                                    If dataReader("NR") > 0 Then SuP(ix) = SuP(ix) + Einz(ix, b - 1)
                                ElseIf dataReader("NR") > 0 And SpArt <> "S" Then
                                    SuP(ix) = SuP(ix) + 1000 * Multi(SpArt)
                                End If
                            End If
                        ' Mirrors case 0 using the net columns GesNettostamm, GesPktNetto and
                        ' RangNettoSpArt, and has no CrAusgleich branch.
                        Case 1 ' Stableford gesamt
                            Bestenliste(ix) = True
                            If Not dataReader("Status") = 3 Then Sp(ix) += 1 ' Turnieranzahl
                            If Rangfol(ix) = 0 Then
                                Anzahl += 1
                                Laufalt(Anzahl) = ix
                            End If
                            Rangfol(ix) = Rangfol(ix) + 1

                            If Check1_CheckState = 1 Then
                                If dataReader("Status") <> 3 And dataReader("NR") > 0 Then
                                    Einz(ix, b - 1) = PktNettospiel(dataReader("SpArt"), TPlatz.PPar, Platz, dataReader("Status"), dataReader("GesNettostamm"), dataReader("GesPktNetto"), TDat._9Lochturnier)
                                    Rang(ix) = dataReader("RangNettoSpArt")
                                Else : Einz(ix, b - 1) = 1020 * Multi(SpArt)
                                End If
                            Else
                                Select Case dataReader("Status")
                                    Case 1 : Einz(ix, b - 1) = 1000 * Multi(SpArt)
                                    Case 2 : Einz(ix, b - 1) = 1010 * Multi(SpArt)
                                    Case 3 : Einz(ix, b - 1) = 1020 * Multi(SpArt)
                                    Case Else
                                        If dataReader("SpArt") = "Z" Then Einz(ix, b - 1) = dataReader("GesNettostamm") Else Einz(ix, b - 1) = dataReader("GesPktNetto")
                                End Select
                                PRang(ix, b - 1) = dataReader("RangNettoSpArt")

                                If dataReader("Status") = 0 Then
                                    If dataReader("NR") > 0 Then SuP(ix) = SuP(ix) + Einz(ix, b - 1)
                                ElseIf dataReader("NR") > 0 Then
                                    If SpArt <> "S" Then SuP(ix) = SuP(ix) + 1000 * Multi(SpArt)
                                End If
                            End If

                        Case 6 ' 6-Lochrunden

                            ' q is the last hole index copied: 8 for nine holes, otherwise 17.
                            q = IIf(Eclectic9Loch, 8, 17)
                            ' Good runs across all tournaments, so Dream.dat records are numbered
                            ' 1, 2, 3… in processing order.
                            Good += 1
                            ' The arrays are always 18 long, so every record has the same layout;
                            ' holes after q stay 0.
                            ReDim TJahr.Par(17), TJahr.Vor(17), TJahr.Brutto(17)
                            TJahr.SpNr = dataReader("NR")
                            TJahr.Turnier = TDat.Turnier
                            TJahr.PNr = dataReader("PNr")
                            TJahr.PPar = TPlatz.PPar
                            TJahr.Datum = TDat.Datum
                            TJahr.SpArt = dataReader("SpArt")
                            TJahr.Stamm = dataReader("Stamm")
                            TJahr.Handi = dataReader("TeamHandi_0")

                            TJahr.GesBrutto = dataReader("GesBrutto")
                            TJahr.GesNettostamm = dataReader("GesNettostamm")
                            TJahr.GesPktBrutto = dataReader("GesPktBrutto")
                            TJahr.GesPktNetto = dataReader("GesPktNetto")
                            TJahr.Status = dataReader("Status")
                            TJahr.Turnierart = TDat.Turnierart

                            ' ix is reused as the hole counter; the next row sets it again through
                            ' the Nummer search.
                            For ix = 0 To q 'bis 17
                                TJahr.Par(ix) = TPlatz.Par(ix)
                                TJahr.Vor(ix) = TPlatz.Vor(ix)
                                TJahr.Brutto(ix) = dataReader("Brutto_" & ix.ToString)
                            Next
                            FilePut(Datei1, TJahr, Good)
                    End Select

                End If

            Loop
            dataReader.Close()

            ' Ranking pass: rank points are added to each ranked player's Einz, and the combined
            ' value goes into SuP.
            If Check1_CheckState = 1 Then
                ReDim ReiheFolge(Teilnehmerzahl)
                ErsterRang = 0 : ZVgl = 0 : V = 0
                For Lauf = 1 To Teilnehmerzahl ' alle notwendigen Spieler für teilnehmerzahl
                    ReiheFolge(Lauf) = Lauf ' Spieler kommt hoch IX
                Next
                ' The next loop pairs Rang(Lauf) with ReiheFolge(Lauf) as that rank's player
                ' index, so both arrays must be reordered together.
                Call Sortiere_Integer(Teilnehmerzahl, Rang, ReiheFolge)

                ' Tied ranks share one point slot. For sorted ranks 0, 1, 2, 2, 4, the 0 is
                ' skipped, V runs 1 to 4 and ZVgl becomes 1, 2, 2, 4. ErsterRang starts at 0, so
                ' the first ranked player always gets slot 1.
                For Lauf = 1 To Teilnehmerzahl
                    If Rang(Lauf) > 0 And Einz(ReiheFolge(Lauf), b - 1) <> 1020 * Multi(SpArt) Then
                        V += 1
                        If Rang(Lauf) > ErsterRang Then ZVgl = V
                        Einz(ReiheFolge(Lauf), b - 1) = Einz(ReiheFolge(Lauf), b - 1) + RangPunkte(ZVgl, RangPkt)
                        SuP(ReiheFolge(Lauf)) += Einz(ReiheFolge(Lauf), b - 1)
                        ErsterRang = Rang(Lauf)
                    End If
                Next
            End If

            ' Not done for FlagA 6, which only writes Dream.dat records.
            If FlagA <> 6 Then 'nicht gespielt
                For Lauf = 1 To Teilnehmerzahl
                    If Not Bestenliste(Lauf) Then
                        ' If nobody from the list played, absent players get code 999. Otherwise
                        ' they get code 1020, and in gross-sum "Z" mode 1000*Multi is also added
                        ' to their total.
                        If Flag = False Then
                            Einz(Lauf, b - 1) = 999 * Multi(SpArt)
                        Else
                            Einz(Lauf, b - 1) = 1020 * Multi(SpArt)

                            If Check1_CheckState = 0 And SpArt = "Z" Then
                                SuP(Lauf) += 1000 * Multi(SpArt)
                            End If
                        End If
                    End If
                Next
            End If
        Next '-----------> alle Datei Durchschnitt 

        FileClose((Datei))
        FileClose((Datei1))

        ' Applies only when the minimum round count kept in SpinRundenMin.Tag is above 1.
        If FlagA <> 6 And FRunden.SpinRundenMin.Tag > 1 Then
            For z = 1 To Teilnehmerzahl
                If Sp(z) < FRunden.SpinRundenMin.Tag Then
                    ' The total is overwritten, not adjusted: -1000000 in rank-points mode,
                    ' otherwise Wert_ohneWertung*Multi(SpArt).
                    If Check1_CheckState = 1 Then
                        SuP(z) = -1000000
                    Else
                        SuP(z) = Wert_ohneWertung * Multi(SpArt)
                    End If
                End If

            Next
        End If

        ' No path returns False; completion always reports True.
        HoleJahr = True

    End Function

End Class
