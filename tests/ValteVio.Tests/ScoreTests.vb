Imports Xunit
Imports ValteVio

' Scoreeingabe (FStart → ErzeugeFScore → FSucheingabe → FScore / FResults) und die Rangliste
' danach (Stechen.ErstelleRangdat mit Stechen und Vorgabenänderung, Speicher_Spiel → Jahr).
' Der Platz: 18 Löcher Par 4, Loch n hat Vorgabe (Schwierigkeit) n, CR 72 und Slope 113, so dass
' die Spielvorgabe die Stammvorgabe ist.
Public Class ScoreTests
    Inherits ProgrammTest

    ' Die Karten der Tests (brutto je Loch). Anton (Hcp 18) und Bernd (Hcp 10) spielen beide
    ' netto 72; Anton hat 38 Stablefordpunkte (eine 9 an Loch 5), Bernd 36.
    Private Shared ReadOnly Anton As Integer() = {4, 4, 4, 4, 9, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5}
    Private Shared ReadOnly Bernd As Integer() = {4, 4, 4, 4, 4, 5, 5, 5, 5, 5, 5, 5, 5, 4, 4, 5, 5, 4}
    Private Shared ReadOnly Claus80 As Integer() = {4, 4, 4, 4, 4, 4, 4, 4, 5, 4, 5, 5, 5, 5, 4, 5, 5, 5}
    Private Shared ReadOnly Claus78 As Integer() = {4, 4, 4, 4, 4, 4, 4, 4, 5, 4, 4, 5, 4, 5, 4, 5, 5, 5}
    Private Shared ReadOnly Dieter As Integer() = {6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6}

    ' Legt Serie, Tag (Datum.dat, wie FTag speichert), Platzzuordnung (PlatzOrd.dat, wie das OK von
    ' FPLatzzuordnung schreibt) und Teilnehmer (wie FNaListe sie anlegt) an.
    Private Sub LegeTagAn(ByVal Turnierart As Short, ByVal vw As Boolean, ByVal Stechen As Short, ByVal Resultonly As Boolean, ByVal ParamArray Spieler As Object())
        Dim D As DatumTyp
        Dim i As Short
        Programm.NeueSerie("Testserie")
        Dim TNr As Short = Programm.NeuerTag()
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(1, D, 1)
        D.Turnier = "Monatspreis"
        D.Turnierart = Turnierart
        D.Teilnehmer = IIf(Turnierart = 0, 1, 2)
        D.vw = vw
        D.Stechen_Renamed = Stechen
        D.Resultonly = Resultonly
        D.CSA = -1000
        D.SpArt_0 = "Z" : D.SpArt_1 = "Z" : D.SpArt_2 = "Z" : D.SpArt_3 = "Z" : D.SpArt_4 = "Z" : D.SpArt_5 = "Z"
        D.SpArtE_0 = "Z" : D.SpArtE_1 = "Z" : D.SpArtE_2 = "Z" : D.SpArtE_3 = "Z" : D.SpArtE_4 = "Z" : D.SpArtE_5 = "Z"
        D.Klasse = 3
        D.KlasseE = 3
        FilePut(1, D, 1)
        FileClose(1)

        SchreibeTestplatz(TNr)
        ' Wie FTag speichert und FStart den Tag danach öffnet
        Call New Dateienmanager().Speicher_Datum()
        Call New Dateienmanager().Speicher_PlatzOrd()
        Programm.ÖffneTurnier(CShort(Val(MODULE1.File)), TNr)

        For i = 0 To UBound(Spieler) Step 2
            Dim S As New SpielerTyp With {.Name = Spieler(i), .Club = "GC Test", .Geschlecht = 0, .Stamm = Spieler(i + 1), .Alter = 40, .Jahrgang = 1986}
            Dim Nr As Short = 0
            AktualisierePoolfile(S, Now, Nr)
            AktualisiereNamelist(S, TurnAktuellNr, Nr, True)
            AktualisierePool(S, Now, "")
        Next
    End Sub

    ' Eine Karte der Eingabe: wer (Name in FSucheingabe), die Schläge (FScore) oder das Ergebnis
    ' (FResults: brutto, netto), Zurück statt Speichern, NR.
    Friend Class Karte
        Public Name As String
        Public Schläge As Integer()
        Public Ergebnis As Integer()
        Public Zurück As Boolean
        Public Status As Short
    End Class

    ' Beantwortet die Dialoge der Scoreeingabe so, wie ein Benutzer sie bedient: je Karte den
    ' Spieler in FSucheingabe, dann die Karte; zum Schluss Abbrechen. Gestartet wie aus dem Menü.
    Friend Shared Sub Eingabe(ByVal Menü As System.Windows.Forms.ToolStripMenuItem, ByVal ParamArray Karten As Karte())
        Dim Nächste As Integer = 0
        Dim Uhr As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim F As FScore = ValteVio.My.MyProject.Forms.FScore
        Dim Such As FSucheingabe = ValteVio.My.MyProject.Forms.FSucheingabe
        Dim Res As FResults = ValteVio.My.MyProject.Forms.FResults
        AddHandler Uhr.Tick, Sub()
                                 If Such.Visible Then
                                     If Nächste < Karten.Length Then Such.Text1.Text = Karten(Nächste).Name
                                     If Nächste >= Karten.Length OrElse Such.GridAuswahl.RowCount = 0 Then
                                         Such.CommandAbbrechen.PerformClick()
                                         Return
                                     End If
                                     Such.CommandOK.PerformClick()
                                 ElseIf F.Visible Then
                                     Dim K As Karte = Karten(Nächste)
                                     If K.Schläge IsNot Nothing Then
                                         For i As Integer = 0 To K.Schläge.Length - 1
                                             F.Score(i).Focus()
                                             F.Score(i).Text = IIf(K.Schläge(i) = 0, "", K.Schläge(i).ToString)
                                         Next
                                         F.Command1.Focus()
                                     End If
                                     If K.Status = 1 Then F.NR_Value(True)
                                     If K.Status = 2 Then F.DQ_Value(True)
                                     If K.Status = 3 Then F.NA_Value(True)
                                     Nächste += 1
                                     If K.Zurück Then F.Command4.PerformClick() Else F.Command1.PerformClick()
                                 ElseIf Res.Visible Then
                                     Dim K As Karte = Karten(Nächste)
                                     If K.Ergebnis IsNot Nothing Then
                                         Res.TBrutto.Text = K.Ergebnis(0).ToString
                                         Res.TNetto.Text = K.Ergebnis(1).ToString
                                         Res.TPktNetto.Text = K.Ergebnis(2).ToString
                                     End If
                                     Nächste += 1
                                     If K.Zurück Then Res.Command4.PerformClick() Else Res.Command1.PerformClick()
                                 End If
                             End Sub
        Uhr.Start()
        Menü.PerformClick()
        Uhr.Stop()
        Uhr.Dispose()
        Assert.Equal(Karten.Length, Nächste)
    End Sub

    Private Shared Function Karten() As List(Of Rangtyp)
        Dim R As Rangtyp
        Dim L As New List(Of Rangtyp)
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(R))
        For i As Integer = 1 To LOF(1) / Len(R)
            FileGet(1, R, i)
            L.Add(R)
        Next
        FileClose(1)
        Return L
    End Function

    Private Shared Function KarteVon(ByVal Name As String) As Rangtyp
        Dim Nr As Short = Werte("SELECT NR FROM Namelist WHERE Name = '" & Name & "'", "NR").Single()
        Return Karten().Single(Function(R) R.NR = Nr)
    End Function

    Private Shared Function Stamm(ByVal Name As String) As Single
        Return CSng(Werte("SELECT Stamm FROM Poolfile WHERE Name = '" & Name & "'", "Stamm").Single())
    End Function

    <Fact>
    Public Sub Zählspiel_vier_Karten_eine_korrigiert_eine_gelöscht_Rangliste_Stechen_Vorgaben()
        LegeTagAn(0, True, 1, False, "Anton", 18.0!, "Bernd", 10.0!, "Claus", 4.0!, "Dieter", 36.0!)
        Eingabe(Programm.MnuScoreNeu,
                New Karte With {.Name = "Anton", .Schläge = Anton},
                New Karte With {.Name = "Bernd", .Schläge = Bernd},
                New Karte With {.Name = "Claus", .Schläge = Claus80},
                New Karte With {.Name = "Dieter", .Schläge = Dieter, .Zurück = True},
                New Karte With {.Name = "Dieter", .Schläge = Dieter})
        Assert.Equal(4, Karten().Count)
        Eingabe(Programm.MnuScoreKorr, New Karte With {.Name = "Claus", .Schläge = Claus78})
        Eingabe(Programm.MnuScoreLösch, New Karte With {.Name = "Dieter"})

        Dim A = KarteVon("Anton"), B = KarteVon("Bernd"), C = KarteVon("Claus")
        Assert.Equal(3, Karten().Where(Function(R) R.NR > 0).Count)
        Assert.Equal({90S, 82S, 78S}, {A.GesBrutto, B.GesBrutto, C.GesBrutto})
        Assert.Equal({72.0!, 72.0!, 74.0!}, {A.GesNettostamm, B.GesNettostamm, C.GesNettostamm})
        Assert.Equal({38S, 36S, 34S}, {A.GewNettoPkt, B.GewNettoPkt, C.GewNettoPkt})
        ' Brutto: Claus 78, Bernd 82, Anton 90
        Assert.Equal({3S, 2S, 1S}, {A.RangBruttoSpArt, B.RangBruttoSpArt, C.RangBruttoSpArt})
        ' Netto: Anton und Bernd 72; Stechen über die letzten neun Löcher: Anton 45 - 9 = 36,
        ' Bernd 42 - 5 = 37
        Assert.Equal({1S, 2S, 3S}, {A.RangNettoSpArt, B.RangNettoSpArt, C.RangNettoSpArt})
        ' Gespeichert in Jahr
        Assert.Equal(3, Werte("SELECT NR FROM Jahr WHERE FileNr = 1 AND NR > 0", "NR").Count)
        ' Vorgabenwirksam: Anton 38 Punkte, zwei Schläge unterspielt: 18.0 - 0.3 - 0.3; Bernd 36
        ' Punkte bleibt; Claus 34 Punkte liegt über der Pufferzone (35-36): + 0.1
        Assert.Equal(17.4!, Stamm("Anton"), 1)
        Assert.Equal(10.0!, Stamm("Bernd"), 1)
        Assert.Equal(4.1!, Stamm("Claus"), 1)
    End Sub

    ' Klassen "für alle Teilnehmer" (FTag → Einzelwertung → FKlasse, alle Spieler zusammen, zwei
    ' Klassen berechnet: Grenze 10, B Stableford): Berta, eine Dame mit 24, spielt in Klasse B, auch
    ' mit ihrer vorher gespeicherten Karte, die FTags Speichern neu berechnet.
    <Fact>
    Public Sub Klassen_für_alle_Teilnehmer_gelten_auch_für_Damen()
        LegeTagAn(0, False, 1, False, "Anton", 10.0!, "Berta", 24.0!)
        command.CommandText = "UPDATE Namelist SET Geschlecht = 1 WHERE Name = 'Berta'"
        command.ExecuteNonQuery()
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "Berta", .Schläge = Bernd})
        Assert.Equal({1S, "Z"}, {KarteVon("Berta").NettoKlasse, KarteVon("Berta").SpArt})
        Dim F = ValteVio.My.MyProject.Forms.FTag, K = ValteVio.My.MyProject.Forms.FKlasse
        ErgebnisTests.Antworte(Function() F.Visible, Sub()
                                                         ErgebnisTests.Antworte(Function() K.Visible, Sub()
                                                                                                          K.Check1.Checked = True
                                                                                                          K._Klasse_1.Checked = True
                                                                                                          K.Command3.PerformClick()
                                                                                                          K._SpArt_1.SelectedIndex = 1
                                                                                                          K.Command1.PerformClick()
                                                                                                      End Sub)
                                                         F.Command6.PerformClick()
                                                         F.Command1.PerformClick()
                                                     End Sub)
        Programm.MnuTag.PerformClick()
        Assert.Equal({2S, "S"}, {KarteVon("Berta").NettoKlasse, KarteVon("Berta").SpArt})
    End Sub

    ' Nach der vorgabenwirksamen Runde (Anton 18.0 → 17.4) wird Anton in Teilnehmer (FNaListe)
    ' gespeichert: mit unveränderter Vorgabe bleibt 17.4 im Pool und der Tag behält 18; eine
    ' geänderte Vorgabe wird geschrieben.
    <Fact>
    Public Sub Teilnehmer_speichern_behält_die_neue_Vorgabe()
        LegeTagAn(0, True, 1, False, "Adler, Anton", 18.0!)
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "Adler", .Schläge = Anton})
        Assert.Equal(17.4!, Stamm("Adler, Anton"), 1)
        Dim Speichere = Sub(Club As String, Vorgabe As String)
                            Dim Liste As FNaListe = ValteVio.My.MyProject.Forms.FNaListe
                            TeilnehmerTests.Bediene(AddressOf Programm.RufNamen, Function() Liste,
                                Sub()
                                    Liste.Grid1.Rows(0).Selected = True
                                    Liste.TextClub.Text = Club
                                    If Vorgabe <> "" Then Liste.TextStamm.Text = Vorgabe
                                    Liste.CmdSpeichern.PerformClick()
                                End Sub)
                        End Sub
        Dim Vorgaben = Function() {"Poolfile", "Pooldat", "Namelist"}.Select(Function(T) CSng(Werte("SELECT Stamm FROM " & T, "Stamm").Single()).ToString(Globalization.CultureInfo.InvariantCulture)).ToArray()
        Speichere("GC Berg", "")
        Assert.Equal("GC Berg", RTrim(Werte("SELECT Club FROM Poolfile", "Club").Single()))
        Assert.Equal({"17.4", "17.4", "18"}, Vorgaben())
        Speichere("GC Berg", "16,9")
        Assert.Equal({"16.9", "16.9", "16.9"}, Vorgaben())
    End Sub

    <Fact>
    Public Sub Nur_Ergebnisse_über_FResults()
        LegeTagAn(0, False, 1, True, "Anton", 18.0!, "Bernd", 10.0!)
        Eingabe(Programm.MnuScoreNeu,
                New Karte With {.Name = "Anton", .Ergebnis = {90, 72, 36}},
                New Karte With {.Name = "Bernd", .Ergebnis = {80, 70, 38}})
        Dim A = KarteVon("Anton"), B = KarteVon("Bernd")
        Assert.Equal({90S, 80S}, {A.GesBrutto, B.GesBrutto})
        Assert.Equal({72.0!, 70.0!}, {A.GesNettostamm, B.GesNettostamm})
        Assert.Equal({2S, 1S}, {A.RangNettoSpArt, B.RangNettoSpArt})
        Assert.Equal({2S, 1S}, {A.RangBruttoSpArt, B.RangBruttoSpArt})
    End Sub

    <Fact>
    Public Sub Vierer_Karte_eines_Paares()
        LegeTagAn(3, False, 1, False, "Anton", 18.0!, "Bernd", 11.0!)
        ' Das Paar, wie FTeam es in TeamFile.dat anlegt
        Dim T As TeamNeutyp
        T.Initialize()
        T.FileNr = Val(MODULE1.File)
        T.TurnierNr = TurnAktuellNr
        T.TeamNr = 5001
        T.SpNr(0) = Werte("SELECT NR FROM Namelist WHERE Name = 'Anton'", "NR").Single()
        T.SpNr(1) = Werte("SELECT NR FROM Namelist WHERE Name = 'Bernd'", "NR").Single()
        T.LaufId = 1
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        FilePut(1, T, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Team()

        ' Gesucht nach der Nummer des Paares
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "5001", .Schläge = Bernd})
        Dim R = Karten().Single()
        Assert.Equal(5001S, R.NR)
        Assert.Equal({T.SpNr(0), T.SpNr(1)}, {R.TeamNr(0), R.TeamNr(1)})
        Assert.Equal(82S, R.GesBrutto)
        Assert.Equal(1S, R.RangBruttoSpArt)
        Assert.Equal(1, Werte("SELECT NR FROM Jahr WHERE NR = 5001", "NR").Count)

        ' Die Karte aus der Ergebnisliste (rechte Maustaste): das Paar mit Namen, ohne Netto je Loch, Netto gesamt wie die Liste
        Dim Karte As New List(Of String)
        ErgebnisTests.ÖffneListe(Sub(F)
                                     Dim K As FScore18_9 = ValteVio.My.MyProject.Forms.FScore18_9
                                     ErgebnisTests.Antworte(Function() K.Visible, Sub()
                                                                                     Karte.Add(K.Label1.Text)
                                                                                     Karte.Add(String.Join(" ", K.Grid1.Rows(1).Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                                                                                     K.Command2.PerformClick()
                                                                                 End Sub)
                                     Karte.Add(F.Grid1.Rows(0).Cells(6).Value)
                                     Rechtsklick(F, F.Grid1, 0)
                                 End Sub)
        Assert.Equal("67.5", Karte(0))                  ' 82 brutto, Spielvorgabe 14.5
        Assert.StartsWith("Anton / Bernd   Monatspreis", Karte(1))
        Assert.Equal("Netto" & New String(" "c, 18) & " " & Karte(0) & " 0", Karte(2))
    End Sub

    ' Zweier-Aggregat (Turnierart 2): die Vorgaben eines Paares, wie die Rangliste sie holt
    ' (STECHEN.6: der Spieler und sein Partner), auch wenn der erste die höhere hat.
    <Fact>
    Public Sub Zweier_Aggregat_Vorgaben_des_Paares()
        LegeTagAn(2, False, 1, False, "Anton", 20.0!, "Bernd", 5.0!)
        Dim A As Short = Werte("SELECT NR FROM Namelist WHERE Name = 'Anton'", "NR").Single()
        Dim B As Short = Werte("SELECT NR FROM Namelist WHERE Name = 'Bernd'", "NR").Single()
        Dim Erfolg As Boolean, PNr, NK, AK As Short
        Dim THcp(3) As Single
        Dim V As Single = TeamHcp2001(Erfolg, 2, {A, B, 0S, 0S}, {20.0!, 5.0!, 0!, 0!}, THcp, 0, {0S, 0S, 0S, 0S}, {40S, 40S, 0S, 0S}, "", PNr, NK, AK, False, False, False)
        Assert.True(Erfolg)
        Assert.Equal({20.0!, 5.0!}, {THcp(0), THcp(1)})
        Assert.Equal(25.0!, V)
    End Sub

    ' Eine Vierer-Karte korrigiert: die Karte des Paares bleibt gemischt (Geschlecht 2).
    <Fact>
    Public Sub Vierer_Karte_korrigiert_bleibt_gemischt()
        LegeTagAn(3, False, 1, False, "Anton", 18.0!, "Bernd", 11.0!)
        Dim T As TeamNeutyp
        T.Initialize()
        T.FileNr = Val(MODULE1.File) : T.TurnierNr = TurnAktuellNr : T.TeamNr = 5001 : T.LaufId = 1
        T.SpNr(0) = Werte("SELECT NR FROM Namelist WHERE Name = 'Anton'", "NR").Single()
        T.SpNr(1) = Werte("SELECT NR FROM Namelist WHERE Name = 'Bernd'", "NR").Single()
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        FilePut(1, T, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Team()
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "5001", .Schläge = Bernd})
        Eingabe(Programm.MnuScoreKorr, New Karte With {.Name = "5001", .Schläge = Anton})
        Dim R = Karten().Single()
        Assert.Equal(90S, R.GesBrutto)
        Assert.Equal(2S, R.Geschlecht)
    End Sub

    ' Aggregat, nur Ergebnisse: das Team zählt die Ergebnisse beider Spieler, jedes einmal.
    <Fact>
    Public Sub Aggregat_nur_Ergebnisse_zählt_beide_Spieler()
        LegeTagAn(2, False, 1, True, "Anton", 18.0!, "Bernd", 11.0!)
        Dim T As TeamNeutyp
        T.Initialize()
        T.FileNr = Val(MODULE1.File)
        T.TurnierNr = TurnAktuellNr
        T.TeamNr = 5001
        T.SpNr(0) = Werte("SELECT NR FROM Namelist WHERE Name = 'Anton'", "NR").Single()
        T.SpNr(1) = Werte("SELECT NR FROM Namelist WHERE Name = 'Bernd'", "NR").Single()
        T.LaufId = 1
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        FilePut(1, T, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Team()
        Eingabe(Programm.MnuScoreNeu,
                New Karte With {.Name = "Anton", .Ergebnis = {90, 72, 36}},
                New Karte With {.Name = "Bernd", .Ergebnis = {80, 69, 38}})
        Dim R = Karten().Single(Function(K) K.NR = 5001)
        Assert.Equal(170S, R.GesBrutto)
        Assert.Equal(141.0!, R.GesNettostamm)
    End Sub

    ' Ein 9-Loch-Tag: die Karte hat neun Löcher.
    <Fact>
    Public Sub Neun_Loch_Karte()
        LegeTagAn(0, False, 1, False, "Anton", 18.0!)
        Dim D As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(1, D, 1)
        D._9Lochturnier = True
        FilePut(1, D, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Datum()
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "Anton", .Schläge = Anton.Take(9).ToArray()})
        Dim A = KarteVon("Anton")
        Assert.Equal(45S, A.GesBrutto)
        Assert.Equal({4S, 9S, 5S}, {A.Brutto(0), A.Brutto(4), A.Brutto(8)})
    End Sub

    ' Netto und Stablefordpunkte je Loch, wie FScore sie beim Verlassen des Lochs zeigt.
    <Fact>
    Public Sub Netto_und_Punkte_je_Loch()
        LegeTagAn(0, False, 1, False)
        Dim F As FScore = ValteVio.My.MyProject.Forms.FScore
        F.Lade18()
        F.label5(6).Tag = "S"
        ' Par 4, ein Schlag vor: 5 ist netto 4, 2 Punkte netto, 1 brutto
        F.Score(0).Text = "5"
        F.Rechne(0, 4, 1)
        Assert.Equal({"4", "2", "1"}, {F.netto(0).Text, F.PN(0).Text, F.PB(0).Text})
        ' 7 ist netto 6 (Doppelbogey netto): keine Punkte
        F.Score(1).Text = "7"
        F.Rechne(1, 4, 1)
        Assert.Equal({"6", "", ""}, {F.netto(1).Text, F.PN(1).Text, F.PB(1).Text})
        ' Zwei Schläge vor, 3 auf Par 4: netto 1, 5 Punkte netto, 3 brutto
        F.Score(2).Text = "3"
        F.Rechne(2, 4, 2)
        Assert.Equal({"1", "5", "3"}, {F.netto(2).Text, F.PN(2).Text, F.PB(2).Text})
        ' Gegen Par: netto besser als Par "+", brutto schlechter "-"
        F.label5(6).Tag = "P"
        F.Score(3).Text = "5"
        F.Rechne(3, 4, 2)
        Assert.Equal({"+", "-"}, {F.PN(3).Text, F.PB(3).Text})
    End Sub

    ' NR, DQ und NA stehen hinter allen Ergebnissen: erst NR, dann NA, dann DQ.
    <Fact>
    Public Sub Status_NR_DQ_NA()
        LegeTagAn(0, False, 1, False, "Anton", 18.0!, "Bernd", 10.0!, "Claus", 4.0!, "Dieter", 36.0!)
        Dim Halb As Integer() = CType(Bernd.Clone(), Integer())
        Halb(17) = 0
        Eingabe(Programm.MnuScoreNeu,
                New Karte With {.Name = "Dieter", .Schläge = Dieter, .Status = 2},
                New Karte With {.Name = "Claus", .Status = 3},
                New Karte With {.Name = "Bernd", .Schläge = Halb, .Status = 1},
                New Karte With {.Name = "Anton", .Schläge = Anton})
        Dim A = KarteVon("Anton"), B = KarteVon("Bernd"), C = KarteVon("Claus"), D = KarteVon("Dieter")
        Assert.Equal({0S, 1S, 3S, 2S}, {A.Status, B.Status, C.Status, D.Status})
        Assert.Equal({1S, 2S, 3S, 4S}, {A.RangBruttoSpArt, B.RangBruttoSpArt, C.RangBruttoSpArt, D.RangBruttoSpArt})
        Assert.Equal({1S, 2S, 3S, 4S}, {A.RangNettoSpArt, B.RangNettoSpArt, C.RangNettoSpArt, D.RangNettoSpArt})
    End Sub

    ' Die vier Stechregeln des Tages für Anton und Bernd (beide netto 72).
    <Fact>
    Public Sub Stechregeln()
        LegeTagAn(0, False, 0, False, "Anton", 18.0!, "Bernd", 10.0!)
        Eingabe(Programm.MnuScoreNeu,
                New Karte With {.Name = "Anton", .Schläge = Anton},
                New Karte With {.Name = "Bernd", .Schläge = Bernd})
        ' 0: Löcher nach Vorgabe 1, 18, 3, 16, 5, 14, 7, 12, 9: Anton 47 - 9, Bernd 39 - 5
        ' 1: letzte neun Löcher: Anton 45 - 9, Bernd 42 - 5
        ' 2: kein Stechen, beide Erster
        ' 3: schwerste neun Löcher (Vorgabe 1 bis 9): Anton 45 - 9, Bernd 40 - 5
        Dim Erwartet As Short(,) = {{2, 1}, {1, 2}, {1, 1}, {2, 1}}
        For Regel As Short = 0 To 3
            Dim D As DatumTyp
            FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
            FileGet(1, D, 1)
            D.Stechen_Renamed = Regel
            FilePut(1, D, 1)
            FileClose(1)
            Call New Stechen().ErstelleRangdat(MODULE1.File)
            Assert.Equal({Erwartet(Regel, 0), Erwartet(Regel, 1)}, {KarteVon("Anton").RangNettoSpArt, KarteVon("Bernd").RangNettoSpArt})
        Next
    End Sub

    ' Stableford, Berta auf dem Damenplatz (Par 3 an der 1, Par 5 an der 18), Anton auf dem
    ' Herrenplatz, beide überall 5: je 36 Punkte. Das Stechen über die letzten neun Löcher rechnet
    ' jeden mit dem Par seines Platzes: Berta 19, Anton 18 Punkte.
    <Fact>
    Public Sub Stechen_mit_dem_Par_des_eigenen_Platzes()
        LegeTagAn(0, False, 1, False, "Anton", 18.0!, "Berta", 18.0!)
        command.CommandText = "UPDATE Namelist SET Geschlecht = 1 WHERE Name = 'Berta'"
        command.ExecuteNonQuery()
        Dim P As PlatzZuordnungsTyp
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FileGet(1, P, 1)
        P.Geschlecht = 0
        FilePut(1, P, 1)
        P.PNr = 2 : P.Geschlecht = 1 : P.Par(0) = 3 : P.Par(17) = 5
        FilePut(1, P, 2)
        FileClose(1)
        Dim D As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(1, D, 1)
        D.SpArtE_0 = "S" : D.SpArtE_1 = "S" : D.SpArtE_2 = "S"
        FilePut(1, D, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Datum()
        Dim Fünf As Integer() = Enumerable.Repeat(5, 18).ToArray()
        Eingabe(Programm.MnuScoreNeu, New Karte With {.Name = "Anton", .Schläge = Fünf}, New Karte With {.Name = "Berta", .Schläge = Fünf})
        Dim A = KarteVon("Anton"), B = KarteVon("Berta")
        Assert.Equal({36S, 36S, 1S, 2S}, {A.GesPktNetto, B.GesPktNetto, A.PNr, B.PNr})
        Assert.Equal({2S, 1S}, {A.RangNettoSpArt, B.RangNettoSpArt})
    End Sub

    ' Pufferzone (Vorgabenklasse bis 4.4: 35 bis 36 Punkte): darin bleibt die Vorgabe, darunter
    ' steigt sie um 0.1, je Punkt darüber sinkt sie um 0.1; NR zählt wie unter der Zone.
    <Fact>
    Public Sub Pufferzone()
        Dim Tag As String = Format(Now, DatumRück)
        Assert.Equal(4.0!, Stammneu(0, Tag, 4.0!, 0, 36, False, False), 1)
        Assert.Equal(4.0!, Stammneu(0, Tag, 4.0!, 0, 35, False, False), 1)
        Assert.Equal(4.1!, Stammneu(0, Tag, 4.0!, 0, 34, False, False), 1)
        Assert.Equal(3.8!, Stammneu(0, Tag, 4.0!, 0, 38, False, False), 1)
        Assert.Equal(4.1!, Stammneu(0, Tag, 4.0!, 1, 0, False, False), 1)
    End Sub
End Class
