' Evaluates the current tournament day and fills a result grid. Spielauswertung gathers the
' options (from Transfer.dat when FlagP is 3), locks the filter controls, and builds the class and
' game-type selections. It sizes the row bound from Spiel.dat, reads the day settings from the
' first Datum.dat record, and sets the grid heading, labels and status bar before handing off to
' Gosub_Diff2. Gosub_Diff2 picks one of three paths: pairs (HoleRang_Vierer with BildVierer),
' individuals (HoleRang_Einzel with a BildTag or BildVierer_Einzel builder), or teams
' (Mannschaft.<File>). It then decides which filters are enabled again. The routines share FlagP,
' FlagM, ErsterStart, SpArt, Gitter and the command/dataReader pair.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Read but not set here: together with an empty SpArt it preselects the first List3 entry, and
    ''' together with FlagM it selects the FlagM drawing variants.
    ''' </summary>
    Private ErsterStart As Boolean
    Private FlagM As Boolean
    ''' <summary>
    ''' SO is ByRef: when FlagP is 3 the caller's value is overwritten from Transfer.dat, and it is
    ''' then passed on to Gosub_Diff2.
    ''' </summary>
    Public Sub Spielauswertung(Optional ByRef SO As String = "")
        Dim Platz2 As String
        Dim PlatzDatennummer As Short
        Dim sva, spk, k, LaufMax, ausw As Short
        Dim DateiNr, DatumNr As Integer
        ' Indexed by List3 item position, so List3 is assumed to hold at most seven entries in
        ' this order.
        Dim Liste6() As String = New String(6) {"A", "B", "C", "D", "E", "F", "Pro"}
        Dim SpeicherP As PlatzZuordnungsTyp
        Dim Rang As Rangtyp
        Dim TagAktuell As DatumTyp
        Dim SpArtListe, AltListe As String

        'Optionenwerte auslesen
        If FlagP = 3 Then
            ' Values are read back in a fixed sequence (SO, NetKlasse, AltKlasse, SpArt), which
            ' must match the layout of Transfer.dat.
            DateiNr = FreeFile()
            FileOpen(DateiNr, "Transfer.dat", OpenMode.Input)
            Input(DateiNr, SO) 'Scorebreite
            Input(DateiNr, NetKlasse)
            Input(DateiNr, AltKlasse)
            Input(DateiNr, SpArt)
            FileClose(DateiNr)
        End If
        'Option zurücksetzen
        ComboWertung.Enabled = False
        ComboKlasse.Enabled = False
        ComboGeschlecht.Enabled = False
        ComboClub.Enabled = False
        List2.Enabled = False
        List3.Enabled = True

        ' On the first start with no game type chosen, the first List3 entry is checked and
        ' NetKlasse is set to " 1,". SpArt_OK then runs a second time so SpArt reflects that
        ' default.
        Erstelle_Listliste() 'Bildet nur die List2-Liste
        If FlagP = 0 Then
            Call SpArt_OK()
            If ErsterStart = True And SpArt = "" Then
                List3.SetItemChecked(0, True)
                NetKlasse = " 1,"
                Call SpArt_OK()
            End If
        End If
        'Nach Klassen fragen un die entsprechende Spielartfolge bilden
        Call VorgabeklassenAlle()
        ''Berechnen der Schleifenzahl
        LaufMax = FileLen("Spiel.dat") / Len(Rang)
        ' Record count of Spiel.dat with a floor of 4; it becomes the upper array bound in
        ' Gosub_Diff2. For example, 10 records give 10, and 2 records give 4.
        If LaufMax < 4 Then LaufMax = 4
        DatumNr = FreeFile()
        ' Only record 1 of Datum.dat is used; it carries the day settings such as Turnierart, vw,
        ' Mannschaft and Resultonly.
        FileOpen(DatumNr, "Datum.dat", OpenMode.Random, , , Len(TagAktuell))
        FileGet(DatumNr, TagAktuell, 1)
        FileClose(DatumNr)
        If FlagP = 0 Then
            Gitter = Grid1
        Else : Gitter = Grid2
        End If

        ' The chosen heading is later compared with res("187") in HoleRang_Einzel to decide
        ' between brutto and netto rank.
        If ComboKlasse.SelectedIndex = 1 Then
            Platz2 = res("188")
        Else
            Platz2 = res("187")
        End If
        ' FlagP 2 skips labels, column heading and status bar, and simply recomputes and unlocks
        ' every filter.
        If FlagP = 2 Then
            Call Gosub_Diff2(LaufMax, Platz2, SO, TagAktuell, Gitter)
            ComboWertung.Enabled = True
            ComboKlasse.Enabled = True
            ComboGeschlecht.Enabled = True
            ComboClub.Enabled = True
            List2.Enabled = True
            List3.Enabled = True
            Grid3.Enabled = True
        Else
            ' Column for the heading: evaluation 0 gives 5. Turnierart 0 with vw gives 7, and
            ' types 1, 2, 6, 8 (or 0 without vw) give 6. Any other type gives 5.
            If ComboWertung.SelectedIndex = 0 Then
                spk = 5 'Spalte kennzeichen
            Else
                Select Case TagAktuell.Turnierart
                    Case 0, 1, 2, 6, 8
                        If TagAktuell.Turnierart = 0 And TagAktuell.vw Then
                            spk = 7
                        Else : spk = 6
                        End If
                    Case Else : spk = 5
                End Select
            End If
            Gitter.Columns.Item(spk).Name = Platz2
            ' Checked items A and C give "A, C, ", and the last two characters are trimmed to "A,
            ' C". With nothing checked, res("507") is used instead.
            For k = 0 To List3.Items.Count - 1
                If List3.GetItemChecked(k) Then SpArtListe = SpArtListe & Liste6(k) & ", "
            Next k
            If SpArtListe = "" Then SpArtListe = res("507") & ", "
            SpArtListe = Strings.Left(SpArtListe, Len(SpArtListe) - 2) 'Ohne Zusatz, (Komma)

            LabelS(5).Text = Platz2 & " " & SpArtListe
            LabelS(3).Text = res("60") & ": " & Art(SpArt)
            For k = 0 To List2.Items.Count - 1
                If List2.GetItemChecked(k) Then
                    ' FileNr and TurnierNr are concatenated into the SQL, while Langform goes
                    ' through the OleDb "?" placeholder. That placeholder is bound by position,
                    ' not by the "@Langform" name.
                    command.CommandText = "SELECT Klasse FROM StAlter " &
            "WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and " &
            "Langform = ?"
                    ' Parameters are cleared before and after each query, so every checked class
                    ' starts with exactly one bound value.
                    command.Parameters.Clear()
                    command.Parameters.AddWithValue("@Langform", List2.Items(k).ToString)
                    dataReader = command.ExecuteReader
                    'Der Durchlauf durch alle Klassen förderte in den Tn-Daten folgendes Ergebnis zutage
                    Do While dataReader.Read
                        AltListe = AltListe & Kurzform_Alter(dataReader("Klasse")) & ", "
                    Loop
                    dataReader.Close()
                    command.Parameters.Clear()
                End If
            Next
            ' The fallback ends in two spaces so that the trim below removes them instead of real
            ' text.
            If AltListe = "" Then AltListe = res("145") & ": " & res("507") & "  "
            LabelS(4).Text = Strings.Left(AltListe, Len(AltListe) - 2) 'Ohne Zusatz, (Komma)
            ' Counts Grid3 rows tagged "C". Course details are shown only for exactly one such
            ' row, or when Grid3 has a single row. Otherwise the status bar shows res("509") with
            ' items 1 to 4 blank.
            sva = 0
            For k = 0 To Grid3.Rows.Count - 1
                If Grid3.Item(0, k).Tag = "C" Then sva += 1
            Next k

            If sva = 1 Or Grid3.Rows.Count = 1 Then

                ' Course number defaults to 1 unless Golfplatz holds a positive value.
                PlatzDatennummer = 1
                If Val(Golfplatz) > 0 Then PlatzDatennummer = Val(Golfplatz)
                Dim ad As Long = FreeFile()
                FileOpen(ad, "PlatzOrd.dat", OpenMode.Random, , , Len(SpeicherP))
                ' Scans the records until PNr matches. Without a match, SpeicherP keeps the last
                ' record read, or its defaults if the file is empty.
                For k = 1 To LOF(ad) / Len(SpeicherP)
                    FileGet(ad, SpeicherP, k)
                    If SpeicherP.PNr = PlatzDatennummer Then Exit For
                    'Ordnung holen :
                Next k
                FileClose(ad)
                With StatusBar1.Items
                    .Item(0).Text = RTrim(SpeicherP.Name) & " " & wandlePlatzfolge(RTrim(SpeicherP.Platzfolge), True)
                    .Item(1).Text = "Par" & SpeicherP.PPar
                    .Item(2).Text = "CR: " & SpeicherP.CR.ToString
                    .Item(3).Text = "Slope: " & SpeicherP.Slope.ToString
                    ' AbschlagGeschlecht 0 selects res("171"); any other value selects res("170").
                    Dim t2 As String = IIf(SpeicherP.AbschlagGeschlecht = 0, res("171"), res("170"))
                    .Item(4).Text = "Tee: " & t2 & " " & Schreib_Farbe(SpeicherP.Farbe, False) & " "
                End With
            Else
                StatusBar1.Items.Item(0).Text = res("509")
                For ausw = 1 To 4
                    StatusBar1.Items.Item(ausw).Text = ""
                Next
            End If
            ComboWertung.Enabled = True
            ComboKlasse.Enabled = True
            ComboGeschlecht.Enabled = True
            ComboClub.Enabled = True
            Grid3.Enabled = True 'Steht hier zwecks nicht Tägiger Rohdaten ?
            ' Controls are enabled before this call, and Gosub_Diff2 then narrows them again
            ' according to its own path.
            Call Gosub_Diff2(LaufMax, Platz2, SO, TagAktuell, Gitter)
            SpaltenUnsichtbar(Gitter, 1, 0)
            ' On team days with ComboGeschlecht index 0, the lists and toolbar item 0/Mnu_30 are
            ' locked. Other team views lock the toolbar item only for Resultonly days.
            If Not TagAktuell.Mannschaft Then
                List2.Enabled = True
                List3.Enabled = True
            Else
                If ComboGeschlecht.SelectedIndex = 0 Then
                    Toolbar1.Items.Item(0).Enabled = False
                    Mnu_30.Enabled = False
                    List2.Enabled = False
                    List3.Enabled = False
                Else
                    If TagAktuell.Resultonly Then
                        Toolbar1.Items.Item(0).Enabled = False
                        Mnu_30.Enabled = False
                    Else
                        Toolbar1.Items.Item(0).Enabled = True
                        Mnu_30.Enabled = True
                    End If
                    List2.Enabled = True
                    List3.Enabled = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the day flags, then passes every Spiel.dat record through Prüfe and appends matches at
    ''' 1-based positions. The arrays therefore need an upper bound of at least the number of
    ''' matches. Gosub_Diff2 sizes them with the record count, so index 0 stays unused. File number
    ''' 1 is hard-coded, so it must not be open elsewhere.
    ''' </summary>
    Private Sub HoleRang_Einzel(ByRef Anzahl As Short, ByRef Turnierart As Short, ByRef a As String,
                                ByRef Status() As Short, ByRef AK() As Short, ByRef Laufalt() As Short, ByRef Nummer() As Short, ByRef Handi() As Single,
                                ByRef THand() As Short, ByRef Rgpkt() As Short, ByRef GewNPkt() As Short, ByRef ErgebnisNetto() As Single,
                                ByRef Ergebnisbrutto() As Single, ByRef crErgebnis() As Single)
        Dim Datum As DatumTyp
        Dim Radioak As Boolean
        Dim k As Short
        Dim sva As Short
        Dim Rang As Rangtyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        FileClose(1)
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Rang))
        sva = LOF(1) / Len(Rang)
        Anzahl = 0
        For k = 1 To sva
            FileGet(1, Rang, k)
            Radioak = Prüfe(Rang.NR, Rang.SpArt, Turnierart, Rang.Geschlecht, Rang.AlterKlasse, Rang.NettoKlasse,
                            Rang.Pro, Rang.PNr, Datum.Mannschaft, Rang.MannNr)
            If Radioak Then
                Anzahl += 1
                ' Laufalt starts as the identity order 1, 2, 3 and so on, for the builders to work
                ' on.
                Laufalt(Anzahl) = Anzahl
                Nummer(Anzahl) = Rang.NR
                Handi(Anzahl) = Rang.Stamm
                THand(Anzahl) = Rang.TeamHandi(0)
                Status(Anzahl) = Rang.Status
                AK(Anzahl) = Rang.AK
                ' When SpArt is "Z", the stroke totals (GesNettostamm, GesBrutto) are used; all
                ' other game types use the point totals.
                If SpArt = "Z" Then
                    ErgebnisNetto(Anzahl) = Rang.GesNettostamm
                Else
                    ErgebnisNetto(Anzahl) = Rang.GesPktNetto
                End If
                crErgebnis(Anzahl) = Rang.CrErgebnis
                Ergebnisbrutto(Anzahl) = IIf(SpArt = "Z", Rang.GesBrutto, Rang.GesPktBrutto)
                ' The heading passed in as a decides which stored rank is copied: res("187") gives
                ' the brutto rank, anything else gives the netto rank.
                If a = res("187") Then
                    Rgpkt(Anzahl) = Rang.RangBruttoSpArt
                Else
                    Rgpkt(Anzahl) = Rang.RangNettoSpArt
                End If
                GewNPkt(Anzahl) = Rang.GewNettoPkt
            End If
        Next k
        FileClose(1)
    End Sub
    ''' <summary>
    ''' All per-row arrays run from 0 to Lauf, and the Hole routines fill them from index 1. tz
    ''' records whether the filter controls end up enabled.
    ''' </summary>
    Public Sub Gosub_Diff2(ByVal Lauf As Short, ByVal a As String, ByVal SO As String,
                               ByVal Tage As DatumTyp, ByVal Gitter As DataGridView)
        Dim k As Short
        Dim Anzahl, Anzahl2 As Short
        Dim Brutto(Lauf) As Single 'Endergebnisse brutto, Nachkommastellen richtig gerundet
        Dim Nummer1(Lauf), RgS(Lauf), Rg2S(Lauf), Laufalt(Lauf), AK(Lauf) As Short 'Laufrang
        Dim Handi(Lauf), Netto(Lauf), crGes(Lauf) As Single 'Endergenis netto Vorgabe Schlag korrekt gerundet
        Dim thand(Lauf) As Short 'nicht gerundet
        Dim MannschaftsFeld(3, Lauf), Kurzname(Lauf) As Short
        Dim TNr(3, Lauf) As Short
        Dim MannHandi(3, Lauf) As Single
        Dim GNP(Lauf) As Single
        Dim tz As Boolean
        Dim MA As MannschaftTyp
        Dim nwFile As Short
        Dim StAl() As Short
        Dim MannschaftsGrößen(,) As Single
        Dim crLauf(,) As Single
        Dim LaufzeitSpielartlistenMannschaft() As Single
        Dim MannschaftHandicaps() As Short
        Dim crErgebnisse() As Single

        Dim nwAnzahl As Short
        Dim nwOut As String

        Dim LaufzeitSpielartlistenTagesergebnisse() As Short
        Dim MannschaftsNamen() As String
        ' The individual/pair branch runs unless the day is a team day viewed with ComboGeschlecht
        ' index 0. Within it, evaluation index 0 means pairs.
        If Not (Tage.Mannschaft And ComboGeschlecht.SelectedIndex = 0) Then 'Keine Mannschaft
            tz = True
            If ComboWertung.SelectedIndex = 0 Then
                ' With no game type, nothing is fetched and the builders receive Anzahl 0.
                If SpArt <> "" Then
                    Call HoleRang_Vierer(Anzahl, Tage.Turnierart, TNr, a, Kurzname, AK, Laufalt, MannschaftsFeld, MannHandi, GNP, RgS, Nummer1, Netto, Brutto)
                End If

                ' FlagM on the first start uses the variants that take no grid argument.
                If FlagM And ErsterStart = True Then
                    Call BildViererFlagM(a, SO, Lauf, Anzahl, Laufalt, Kurzname, AK, MannschaftsFeld, MannHandi, GNP, Netto, Brutto, RgS, Nummer1, TNr)
                Else
                    Call BildVierer(a, SO, Lauf, Anzahl, Laufalt, Kurzname, AK, MannschaftsFeld, MannHandi, GNP, Netto, Brutto, RgS, Nummer1, TNr, Gitter)
                End If
            Else

                If SpArt <> "" Then
                    Call HoleRang_Einzel(Anzahl, Tage.Turnierart, a, Kurzname, AK, Laufalt, Nummer1, Handi, thand, RgS, Rg2S, Netto, Brutto, crGes)
                End If
                ' Same Turnierart grouping as the column choice in Spielauswertung: 0, 1, 2, 6, 8
                ' use the day builders, and every other type uses the pair-individual builder.
                Select Case Tage.Turnierart
                    Case 0, 1, 2, 6, 8
                        If FlagM And ErsterStart = True Then
                            Call BildTagVWFlagM(a, SO, Lauf, Anzahl, Laufalt, Kurzname, AK, Nummer1, Handi, thand, Netto, Brutto, crGes, RgS, Rg2S, FlagP)
                        Else
                            Call BildTagVW(a, SO, Lauf, Anzahl, Laufalt, Kurzname, AK, Nummer1, Handi, thand, Netto, Brutto, crGes, RgS, Rg2S, FlagP, Gitter)
                        End If
                    Case Else
                        Call BildVierer_Einzel(a, SO, Lauf, Anzahl, Laufalt, Kurzname, Nummer1, Handi, Netto, Brutto, RgS, Rg2S, FlagP, Gitter)
                End Select
            End If
        Else
            ' Without FlagM, team records of the current tournament are counted first, and the
            ' team arrays are dimensioned by that count and MannGrösse. With FlagM,
            ' BildTag_MannschaftNeu draws directly into the grid.
            If Tage.Mannschaft And ComboGeschlecht.SelectedIndex = 0 And Not FlagM Then
                tz = False
                nwFile = FreeFile()
                FileOpen(nwFile, "Mannschaft." & File, OpenMode.Random, , , Len(MA))
                Anzahl2 = 0
                For k = 1 To LOF(nwFile) / Len(MA)
                    FileGet(nwFile, MA, k)
                    If MA.TurnierNr = TurnAktuellNr Then Anzahl2 += 1
                Next k
                FileClose(nwFile)
                ' StAl gets a single element before it is handed to HoleRang_Einzel_Mannschaft.
                ReDim StAl(0)
                ReDim MannschaftsGrößen(Anzahl2, Tage.MannGrösse),
                                   LaufzeitSpielartlistenMannschaft(Anzahl2),
                                  crLauf(Anzahl2, Tage.MannGrösse),
                                  crErgebnisse(Anzahl2),
                                  MannschaftHandicaps(Anzahl2),
                                  LaufzeitSpielartlistenTagesergebnisse(Anzahl2), MannschaftsNamen(Anzahl2)
                If SpArt <> "" Then Call HoleRang_Einzel_Mannschaft(Tage.CrAusgleich, a, nwOut, nwAnzahl, StAl, MannschaftsGrößen, LaufzeitSpielartlistenMannschaft, crLauf, crErgebnisse, MannschaftHandicaps, MannschaftsNamen, LaufzeitSpielartlistenTagesergebnisse)
                Call M_Vorbereitung(Tage.CrAusgleich, a, nwAnzahl, LaufzeitSpielartlistenMannschaft, crErgebnisse, MannschaftHandicaps, MannschaftsNamen, LaufzeitSpielartlistenTagesergebnisse)
            Else
                Call BildTag_MannschaftNeu(Gitter)
            End If
        End If
        ' Team days always leave the club, list and Grid3 filters locked, whatever branch ran.
        If Tage.Mannschaft Then tz = False

        ComboClub.Enabled = tz
        List2.Enabled = tz
        List3.Enabled = tz
        Grid3.Enabled = tz
        ' Grid3 is also locked when Turnierart is not 0 and the evaluation box is hidden, or when
        ' that box is visible with index 0.
        If Tage.Turnierart <> 0 And Not ComboWertung.Visible Then Grid3.Enabled = False
        If ComboWertung.Visible And ComboWertung.SelectedIndex = 0 Then Grid3.Enabled = False

    End Sub

End Class
