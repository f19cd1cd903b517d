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
        Dim P As PlatzZuordnungsTyp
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

        P.Initialize()
        P.TurnierNr = TNr
        P.Name = "Testplatz"
        P.PNr = 1
        P.CR = 72
        P.Slope = 113
        P.Farbe = 3
        P.AbschlagGeschlecht = 0
        P.Geschlecht = 2
        P.Platzfolge = "1. Neun·2. Neun"
        P.Altersklassen = ""
        P.NettoKlassen = ""
        For i = 0 To 17
            P.Par(i) = 4
            P.Vor(i) = i + 1
            P.NR(i) = i + 1
            P.PPar += 4
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FilePut(1, P, 1)
        FileClose(1)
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
    Private Class Karte
        Public Name As String
        Public Schläge As Integer()
        Public Ergebnis As Integer()
        Public Zurück As Boolean
        Public NR As Boolean
    End Class

    ' Beantwortet die Dialoge der Scoreeingabe so, wie ein Benutzer sie bedient: je Karte den
    ' Spieler in FSucheingabe, dann die Karte; zum Schluss Abbrechen. Gestartet wie aus dem Menü.
    Private Sub Eingabe(ByVal Menü As System.Windows.Forms.ToolStripMenuItem, ByVal ParamArray Karten As Karte())
        Dim Nächste As Integer = 0
        Dim Uhr As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim F As FScore = ValteVio.My.MyProject.Forms.FScore
        Dim Such As FSucheingabe = ValteVio.My.MyProject.Forms.FSucheingabe
        Dim Res As FResults = ValteVio.My.MyProject.Forms.FResults
        AddHandler Uhr.Tick, Sub()
                                 If Such.Visible Then
                                     If Nächste >= Karten.Length Then
                                         Such.CommandAbbrechen.PerformClick()
                                         Return
                                     End If
                                     Such.Text1.Text = Karten(Nächste).Name
                                     Such.CommandOK.PerformClick()
                                 ElseIf F.Visible Then
                                     Dim K As Karte = Karten(Nächste)
                                     If K.Schläge IsNot Nothing Then
                                         For i As Integer = 0 To 17
                                             F.Score(i).Focus()
                                             F.Score(i).Text = K.Schläge(i).ToString
                                         Next
                                         F.Command1.Focus()
                                     End If
                                     If K.NR Then F.NR_Value(True)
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
End Class
