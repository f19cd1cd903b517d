Imports Xunit
Imports ValteVio

' Ergebnisliste des offenen Tages (FStart → FVierer) und was sie öffnet: Scorekarte (FScore18_9),
' Siegerehrung (FSiegNeu), CSA/CBA (FCSA), Sonderpreise (FSonder), Skins (FSkin, FZockTurnier).
' Der Platz: 18 Löcher Par 4, Loch n hat Vorgabe n, CR 72 und Slope 113, so dass die Spielvorgabe
' die Stammvorgabe ist. Die Karten stehen in Spiel.dat, wie FScore.Command1 sie schreibt; die
' Rangliste macht Stechen.ErstelleRangdat.
Public Class ErgebnisTests
    Inherits ProgrammTest

    ' Name, Geschlecht (0 Herr, 1 Dame), Club, Stammvorgabe, Schläge je Loch
    Private Shared ReadOnly Spieler As Object(,) = {
        {"Dorn, Dora", 1, "GC Süd", 30.0!, New Short() {6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6, 6}},
        {"Christ, Clara", 1, "GC Nord", 4.0!, New Short() {4, 4, 4, 4, 4, 4, 4, 4, 5, 4, 4, 5, 4, 5, 4, 5, 5, 5}},
        {"Berg, Bernd", 0, "GC Süd", 10.0!, New Short() {4, 4, 4, 4, 4, 5, 5, 5, 5, 5, 5, 5, 5, 4, 4, 5, 5, 4}},
        {"Adler, Anton", 0, "GC Nord", 18.0!, New Short() {4, 4, 4, 4, 9, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5, 5}}}

    ' Weitere: mehr Spieler wie in Spieler; Tag: ein Datum (yyyyMMdd) statt heute, mit CSA/CBA
    ' (für das Feld ab zehn Spielern, das CBA vor 2016 braucht)
    Private Sub LegeTagAn(Optional ByVal Weitere As Object(,) = Nothing, Optional ByVal Tag As String = "")
        Dim D As DatumTyp
        Dim i As Short
        Programm.NeueSerie("Testserie")
        Dim TNr As Short = Programm.NeuerTag()
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(1, D, 1)
        D.Turnier = "Monatspreis"
        D.Turnierart = 0
        D.Teilnehmer = 1
        D.Stechen_Renamed = 1
        D.CSA = -1000
        If Tag <> "" Then D.Datum = Tag : D.CSA = 0
        D.SpArt_0 = "Z" : D.SpArt_1 = "Z" : D.SpArt_2 = "Z" : D.SpArt_3 = "Z" : D.SpArt_4 = "Z" : D.SpArt_5 = "Z"
        D.SpArtE_0 = "Z" : D.SpArtE_1 = "Z" : D.SpArtE_2 = "Z" : D.SpArtE_3 = "Z" : D.SpArtE_4 = "Z" : D.SpArtE_5 = "Z"
        D.Klasse = 3
        D.KlasseE = 3
        FilePut(1, D, 1)
        FileClose(1)

        SchreibeTestplatz(TNr)
        Call New Dateienmanager().Speicher_Datum()
        Call New Dateienmanager().Speicher_PlatzOrd()
        Programm.ÖffneTurnier(CShort(Val(MODULE1.File)), TNr)

        For Each Feld As Object(,) In {Spieler, If(Weitere, New Object(-1, 4) {})}
            For i = 0 To Feld.GetUpperBound(0)
                Dim S As New SpielerTyp With {.Name = Feld(i, 0), .Geschlecht = Feld(i, 1), .Club = Feld(i, 2), .Stamm = Feld(i, 3), .Alter = 40, .Jahrgang = 1986}
                Dim Nr As Short = 0
                AktualisierePoolfile(S, Now, Nr)
                AktualisiereNamelist(S, TurnAktuellNr, Nr, True)
                AktualisierePool(S, Now, "")
                SchreibeKarte(Nr, S, Feld(i, 4))
            Next
        Next
        ' Wie nach dem Verlassen der Scoreeingabe: Rangliste neu, die Runde gespeichert (Jahr)
        Call New Stechen().ErstelleRangdat(MODULE1.File)
        Call New Dateienmanager().Speicher_Spiel()
    End Sub

    ' Wie FScore.Command1 (MFlag 1, Einzel): Brutto und Netto je Loch, Summen, Punkte, Status 0.
    Private Shared Sub SchreibeKarte(ByVal Nr As Short, ByVal S As SpielerTyp, ByVal Schläge As Short())
        Dim D As DatumTyp
        Dim R As Rangtyp
        Dim cr As Single
        R.Initialize()
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(1, D, 1)
        FileClose(1)
        ' Spielvorgabe, Platz, Netto- und Altersklasse, wie FSucheingabe sie für die Karte holt
        Dim Erfolg As Boolean, PNr, NK, AK As Short
        Dim THcp(3) As Single
        Dim SV As Short = TeamHcp2001(Erfolg, 1, {Nr, 0S, 0S, 0S}, {S.Stamm, 0!, 0!, 0!}, THcp, 0, {S.Geschlecht, 0S, 0S, 0S}, {S.Alter, 0S, 0S, 0S}, "", PNr, NK, AK, False, False, False)
        Assert.True(Erfolg)
        R.NettoKlasse = NK
        R.AlterKlasse = AK
        For Loch As Short = 0 To 17
            R.Brutto(Loch) = Schläge(Loch)
            R.Netto(Loch) = Schläge(Loch) - (SV \ 18) - IIf(Loch + 1 <= SV Mod 18, 1, 0)
            R.GesBrutto += R.Brutto(Loch)
            R.GesPktBrutto += Math.Max(0, 6 - R.Brutto(Loch))
            R.GesPktNetto += Math.Max(0, 6 - R.Netto(Loch))
            If Loch < 9 Then R.Neun_1 += R.Netto(Loch) Else R.Neun_2 += R.Netto(Loch)
        Next
        R.GesNettostamm = R.Neun_1 + R.Neun_2
        R.Status = 0
        R.NR = Nr
        R.TeamNr(0) = Nr
        R.TeamHandi(0) = SV
        R.Stamm = S.Stamm
        R.Geschlecht = S.Geschlecht
        R.TurnierNr = D.TurnierNr
        R.SpArt = "Z"
        R.PNr = PNr
        R.Farbe = 3
        R.GewNettoPkt = Stabelford_Pkt(R, D)
        Berechne_crErgebnis(D._9Lochturnier, D.CrAusgleich, R, cr)
        R.CrErgebnis = cr
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(R))
        FilePut(1, R, CInt(LOF(1) / Len(R)) + 1)
        FileClose(1)
    End Sub

    ' Öffnet FVierer aus dem Menü von FStart (modal); Prüfe läuft, sobald die Liste steht, dann
    ' schließt der Test das Fenster. Ein Fehler in einem Ereignis lässt den Test scheitern.
    Private Shared ReadOnly Meldungen As New List(Of String)

    Friend Shared Sub ÖffneListe(ByVal Prüfe As Action(Of FVierer))
        Dim Fehler As Exception = Nothing
        Dim Fertig As Boolean = False
        Dim H As System.Threading.ThreadExceptionEventHandler = Sub(o, e) Fehler = e.Exception
        Dim Uhr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Uhr.Tick, Sub()
                                 Dim F As FVierer = ValteVio.My.MyProject.Forms.FVierer
                                 If Fertig Or Not F.Visible Then Return
                                 Fertig = True
                                 Uhr.Stop()
                                 Try
                                     ' Unter xvfb ohne Fenstermanager meldet niemand die Aktivierung: der Test löst sie aus
                                     GetType(System.Windows.Forms.Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {EventArgs.Empty})
                                     Prüfe(F)
                                 Catch ex As Exception
                                     Fehler = ex
                                 End Try
                                 F.Close()
                             End Sub
        ' Meldungen (MsgBox) schließt der Test und merkt sich ihren Text
        Meldungen.Clear()
        Dim Melder As New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler Melder.Tick, Sub()
                                    For Each M As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
                                        If M.GetType().Name = "MessageBoxForm" Then
                                            Meldungen.Add(M.Controls.Cast(Of System.Windows.Forms.Control).Select(Function(c) c.Text).FirstOrDefault(Function(t) t.Length > 10) & "")
                                            M.Close()
                                        End If
                                    Next
                                End Sub
        AddHandler System.Windows.Forms.Application.ThreadException, H
        Uhr.Start()
        Melder.Start()
        ' Die Karten schrieb der Test selbst: das Menü prüft sie, wie beim Aktivieren des Hauptfensters
        Programm.PruefToolbar()
        Programm.MnuVierer.PerformClick()
        Uhr.Stop()
        Melder.Stop()
        RemoveHandler System.Windows.Forms.Application.ThreadException, H
        If Fehler IsNot Nothing Then Throw New Exception("Fehler", Fehler)
        Assert.True(Fertig)
    End Sub

    Public Overrides Sub Dispose()
        FileClose()
        If ValteVio.My.MyProject.Forms.FVierer IsNot Nothing AndAlso ValteVio.My.MyProject.Forms.FVierer.Visible Then ValteVio.My.MyProject.Forms.FVierer.Close()
        FileClose()
        MyBase.Dispose()
    End Sub

    ' Rang und Name je Zeile der Liste
    Private Shared Function Liste(ByVal F As FVierer) As String()
        Return F.Grid1.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Select(Function(z) Convert.ToString(z.Cells(0).Value).Trim() & " " & Convert.ToString(z.Cells(1).Value).Trim()).ToArray()
    End Function

    ' Ein Klick in eine der Klassenlisten: Haken setzen, dann MouseUp wie vom Benutzer.
    Private Shared Sub Hake(ByVal L As System.Windows.Forms.CheckedListBox, ByVal i As Integer, ByVal An As Boolean)
        L.SetItemChecked(i, An)
        GetType(System.Windows.Forms.Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(L, {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    <Fact>
    Public Sub Ergebnisliste_mit_jedem_Filter()
        LegeTagAn()
        Dim Ergebnis As New List(Of String)
        ÖffneListe(Sub(F)
                       ' Brutto (Clara 78, Bernd 82, Anton 90, Dora 108)
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       ' Netto: Anton und Bernd 72, gestochen über die letzten neun Löcher; Clara 74, Dora 78
                       F.ComboKlasse.SelectedIndex = 1
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       F.ComboKlasse.SelectedIndex = 0
                       ' Herren, Damen
                       F.ComboGeschlecht.SelectedIndex = F.ComboGeschlecht.Items.IndexOf("Herren")
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       F.ComboGeschlecht.SelectedIndex = F.ComboGeschlecht.Items.IndexOf("Damen")
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       F.ComboGeschlecht.SelectedIndex = 0
                       ' Club, Altersklasse Damen, Nettoklasse B (leer), Nettoklasse A (alle)
                       F.ComboClub.SelectedIndex = F.ComboClub.Items.IndexOf("GC Nord")
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       F.ComboClub.SelectedIndex = 0
                       Hake(F.List2, F.List2.Items.IndexOf("Damen"), True)
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       Hake(F.List2, F.List2.Items.IndexOf("Damen"), False)
                       Hake(F.List3, 1, True)
                       Ergebnis.Add(String.Join(";", Liste(F)))
                       Hake(F.List3, 1, False)
                       Hake(F.List3, 0, True)
                       Ergebnis.Add(String.Join(";", Liste(F)))
                   End Sub)
        Assert.Equal({"1 Clara Christ;2 Bernd Berg;3 Anton Adler;4 Dora Dorn",
                      "1 Anton Adler;2 Bernd Berg;3 Clara Christ;4 Dora Dorn",
                      "1 Bernd Berg;2 Anton Adler",
                      "1 Clara Christ;2 Dora Dorn",
                      "1 Clara Christ;2 Anton Adler",
                      "1 Clara Christ;2 Dora Dorn",
                      " " & res("511"),
                      "1 Clara Christ;2 Bernd Berg;3 Anton Adler;4 Dora Dorn"}, Ergebnis.ToArray())
    End Sub

    ' Beantwortet einen modalen Dialog: Tu läuft, sobald Sichtbar gilt, genau einmal.
    Friend Shared Function Antworte(ByVal Sichtbar As Func(Of Boolean), ByVal Tu As Action) As System.Windows.Forms.Timer
        Dim Uhr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Uhr.Tick, Sub()
                                 If Not Sichtbar() Then Return
                                 Uhr.Stop()
                                 Tu()
                             End Sub
        Uhr.Start()
        Return Uhr
    End Function

    ' Die Karte eines Spielers: rechte Maustaste auf seine Zeile, "Scorekarte anzeigen" (wie Doppelklick und Toolbar)
    <Fact>
    Public Sub Scorekarte_eines_Spielers()
        LegeTagAn()
        Dim Karte As New List(Of String)
        ÖffneListe(Sub(F)
                       Dim K As FScore18_9 = ValteVio.My.MyProject.Forms.FScore18_9
                       Antworte(Function() K.Visible, Sub()
                                                          Karte.Add(K.Label1.Text)
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In K.Grid1.Rows
                                                              Karte.Add(String.Join(" ", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                                                          Next
                                                          K.Command2.PerformClick()
                                                      End Sub)
                       ' Anton (Zeile 3, brutto)
                       Rechtsklick(F, F.Grid1, 2)
                   End Sub)
        Assert.Equal({"Adler, Anton   Monatspreis   " & Format(Now, "dd.MM.yyyy") & "   Hcp 18",
                      "Brutto 4 4 4 4 9 5 5 5 5 5 5 5 5 5 5 5 5 5 90 21",
                      "Netto 3 3 3 3 8 4 4 4 4 4 4 4 4 4 4 4 4 4 72 38"}, Karte.Select(Function(z) System.Text.RegularExpressions.Regex.Replace(z, "Monatspreis +", "Monatspreis   ")).ToArray())
    End Sub
    ' Die Preise über FPreise, wie FTag es öffnet (Einzelwertung, alle): je Zeile ab der zweiten
    ' Spalte (Einzel); OK schreibt Preise.dat.
    Private Shared Sub SchreibePreise(ByVal ParamArray Zeilen As Object()())
        Dim P As FPreise = ValteVio.My.MyProject.Forms.FPreise
        Antworte(Function() P.Visible, Sub()
                                           Dim Einzel = CType(P.Grid1.Columns(0), System.Windows.Forms.DataGridViewComboBoxColumn).Items(1)
                                           For Each Zeile As Object() In Zeilen
                                               P.Grid1.Rows.Add(New Object() {Einzel}.Concat(Zeile).ToArray())
                                           Next
                                           P.Command1.PerformClick()
                                       End Sub)
        P.ShowDialog()
    End Sub

    ' Siegerehrung: zwei Bruttopreise, zwei Nettopreise, brutto vor netto (die Nettozeile zuerst
    ' getippt und nur sie mit Brutto vor Netto). Clara und Bernd gewinnen
    ' brutto; netto sind Anton und Bernd vorn, Bernd und Clara haben schon gewonnen: Anton, Dora.
    ' Gedruckt (Vollversion): eine Seite; dann als HTML (FWeb): Siegerehrung.htm nennt die Sieger.
    <Fact>
    Public Sub Siegerehrung_Sieger_je_Preis_drucken_und_HTML()
        LegeTagAn()
        SchreibePreise({res("188"), "Alle", "", "", 2, 0, True, False}, {res("187"), "Alle", "", "", 2, 0, False, False})
        DemoVers = False
        Dim Liste As New List(Of String)
        Dim Seiten As Integer = 0
        Dim Html As String = ""
        ÖffneListe(Sub(F)
                       Dim S As FSiegNeu = ValteVio.My.MyProject.Forms.FSiegNeu
                       Dim W As FWeb = ValteVio.My.MyProject.Forms.FWeb
                       AddHandler S.PD_Sieger.PrintPage, Sub(o, e) Seiten += 1
                       Antworte(Function() S.Visible, Sub()
                                                          Liste.Add(S.Label1.Text.Replace(vbCrLf, " / "))
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In S.Grid1.Rows
                                                              Liste.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value).Trim())))
                                                          Next
                                                          Liste.Add("Drucken " & S.Command1.Enabled)
                                                          S.Command1.PerformClick()
                                                          ' HTML: FSiegNeu schließt, FVierer gibt die Siegerehrung an FWeb
                                                          Antworte(Function() W.Visible, Sub()
                                                                                             Html = System.IO.File.ReadAllText(TempO.Replace("\", "/") & "/HTML/Siegerehrung.htm")
                                                                                             W.Command1.PerformClick()
                                                                                         End Sub)
                                                          S.Command3.PerformClick()
                                                      End Sub)
                       F.Mnu_Sieger.PerformClick()
                       ' Nach FWeb (mit seinem Knopf geschlossen) ist die Liste wieder da und bedienbar
                       Liste.Add("Liste " & F.Visible & " " & F.Enabled)
                   End Sub)
        Assert.Equal({"Brutto", "1|1|Clara Christ", "2|2|Bernd Berg", "Netto", "1|1|Anton Adler", "|2|Bernd Berg", "|3|Clara Christ", "2|4|Dora Dorn", "Drucken True"},
                     Liste.Where(Function(z) z.StartsWith("Brutto") Or z.StartsWith("Netto") Or z.Contains("|GC ") Or z.StartsWith("Drucken")).Select(Function(z) If(z.Contains("|GC "), String.Join("|", z.Split("|"c).Take(3)), z.Split("|"c)(0).Trim())).ToArray())
        Assert.Equal(1, Seiten)
        Assert.Contains("Liste True True", Liste)
        For Each Sieger As String In {"Clara Christ", "Bernd Berg", "Anton Adler", "Dora Dorn"}
            Assert.Contains(Sieger, Html)
        Next
        Assert.Empty(Meldungen)
    End Sub

    ' Ein Nettopreis nur für die Nettoklasse 1 (Zeile "1"): die Siegerehrung findet ihren Sieger.
    <Fact>
    Public Sub Siegerehrung_für_eine_Nettoklasse()
        LegeTagAn()
        SchreibePreise({res("188"), "Alle", "1", "", 1, 0, False, False})
        Dim Sieger As New List(Of String)
        ÖffneListe(Sub(F)
                       Dim S As FSiegNeu = ValteVio.My.MyProject.Forms.FSiegNeu
                       Antworte(Function() S.Visible, Sub()
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In S.Grid1.Rows
                                                              Sieger.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Take(3).Select(Function(c) Convert.ToString(c.Value).Trim())))
                                                          Next
                                                          S.Command2.PerformClick()
                                                      End Sub)
                       F.Mnu_Sieger.PerformClick()
                   End Sub)
        Assert.Equal({"1|1|Anton Adler"}, Sieger.Where(Function(z) z Like "#|#|*").ToArray())
    End Sub

    ' Fünf Bruttopreise für vier Spieler, brutto vor netto: alle vier gewinnen brutto.
    <Fact>
    Public Sub Siegerehrung_mit_mehr_Preisen_als_Spielern()
        LegeTagAn()
        SchreibePreise({res("188"), "Alle", "", "", 2, 0, True, False}, {res("187"), "Alle", "", "", 5, 0, False, False})
        Dim Sieger As New List(Of String)
        ÖffneListe(Sub(F)
                       Dim S As FSiegNeu = ValteVio.My.MyProject.Forms.FSiegNeu
                       Antworte(Function() S.Visible, Sub()
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In S.Grid1.Rows
                                                              Sieger.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Take(3).Select(Function(c) Convert.ToString(c.Value).Trim())))
                                                          Next
                                                          S.Command2.PerformClick()
                                                      End Sub)
                       F.Mnu_Sieger.PerformClick()
                   End Sub)
        Assert.Equal({"1|1|Clara Christ", "2|2|Bernd Berg", "3|3|Anton Adler", "4|4|Dora Dorn"}, Sieger.Where(Function(z) z Like "#|#|*").ToArray())
    End Sub

    ' Die Liste als HTML (FHTMFrage "HTML") in FWeb und dort gedruckt (Drucken, Druckdialog OK): Word
    ' druckt das gespeicherte Dokument in den Spaltenbreiten, die FWeb setzt. Mit sechzig weiteren
    ' Spielern geht die Liste auf eine zweite Seite; Namen und Clubs stehen ganz da.
    <Fact>
    Public Sub Ergebnisliste_aus_FWeb_gedruckt()
        Dim Weitere(59, 4) As Object
        For i As Integer = 0 To 59
            Weitere(i, 0) = "Brandenburg" & (i + 10) & ", Maximilian" : Weitere(i, 1) = 0 : Weitere(i, 2) = "GC Schlossberg" : Weitere(i, 3) = 36.0! : Weitere(i, 4) = Runde(7)
        Next
        LegeTagAn(Weitere)
        DemoVers = False
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        ÖffneListe(Sub(F)
                       Dim H As FHTMFrage = ValteVio.My.MyProject.Forms.FHTMFrage
                       Dim W As FWeb = ValteVio.My.MyProject.Forms.FWeb
                       Antworte(Function() H.Visible, Sub()
                                                          H.Option2.Checked = True
                                                          H.CommandOK.PerformClick()
                                                      End Sub)
                       Antworte(Function() W.Visible, Sub()
                                                          Dim Druckdialog As Func(Of System.Windows.Forms.Form) = Function() System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).FirstOrDefault(Function(D) D.Visible AndAlso D.GetType().Name = "DialogForm")
                                                          Antworte(Function() Druckdialog() IsNot Nothing, Sub() Druckdialog().AcceptButton.PerformClick())
                                                          W.Command2.PerformClick()
                                                          W.Command1.PerformClick()
                                                      End Sub)
                       F.Mnu_20.PerformClick()
                   End Sub)
        Dim Seiten() As String = NeuesPdf(Beginn, "Clara Christ").Split(ChrW(12)).Where(Function(S) S.Trim() <> "").ToArray()
        Assert.Equal(2, Seiten.Length)
        For Each Zeile As String In {"Clara Christ +GC Nord", "Bernd Berg +GC Süd", "Dora Dorn +GC Süd"}
            Assert.Matches(Zeile, Seiten(0))
        Next
        Assert.Equal(60, Seiten.Sum(Function(S) System.Text.RegularExpressions.Regex.Matches(S, "Maximilian Brandenburg\d\d +GC Schlossberg +36\.0").Count))
        Assert.Matches("Maximilian Brandenburg\d\d +GC Schlossberg", Seiten(1))
        Assert.Empty(Meldungen)
    End Sub

    ' Schläge je Loch: alle gleich
    Private Shared Function Runde(ByVal Schlag As Short) As Short()
        Return Enumerable.Repeat(Schlag, 18).ToArray()
    End Function

    ' CBA (Regel ab 2014 bis 2015, der Tag ist der 15.6.2015) über das Menü von FVierer, angezeigt in FCSA, als HTML
    ' geschrieben. Von Hand nach CBA_Berechnung2014: gezählt werden Stammvorgaben bis 26,4 (Dora
    ' nicht); Klasse 1 (bis 4,4, Pufferzone ab 35 Punkten): Clara 34, Kurt 21; Klasse 2 (bis 11,4,
    ' ab 34): Bernd 36, Ida 26, Jan 26; Klasse 3 (bis 18,4, ab 33): Anton 38; Klasse 4 (bis 26,4,
    ' ab 32): Emil 38, Fritz, Gerd, Hans je 20. 10 Spieler, 3 in der Pufferzone.
    ' KF = (2 * 0,43 + 3 * 0,35 + 1 * 0,35 + 4 * 0,41) / 10 = 0,39; M = 3,9; Sigma = Wurzel(10 * 0,39
    ' * 0,61) = 1,5424. CSA1 = M - 0,53 Sigma - 0,73 M = 0,24 → 0; CSA2 = M - 0,88 Sigma - 0,55 M =
    ' 0,40 → 0; CSA3 = M - 1,37 Sigma - 0,3 M = 0,62 → 1; CSA4 = M - 1,96 Sigma + 1 = 1,88 → 2;
    ' CSA5 = M + 3,5 Sigma = 9,30 → 9. Grenzen steigen um mindestens 1: 0, 1, 2, 3, 9. 3 Spieler
    ' in der Pufferzone: CBA -1.
    <Fact>
    Public Sub CBA_auf_bekanntem_Feld_anzeigen_und_HTML()
        LegeTagAn(New Object(,) {
            {"Eck, Emil", 0, "GC Süd", 20.0!, Runde(5)},
            {"Fink, Fritz", 0, "GC Süd", 20.0!, Runde(6)},
            {"Gans, Gerd", 0, "GC Süd", 20.0!, Runde(6)},
            {"Hahn, Hans", 0, "GC Süd", 20.0!, Runde(6)},
            {"Igel, Ida", 1, "GC Nord", 8.0!, Runde(5)},
            {"Jung, Jan", 0, "GC Nord", 8.0!, Runde(5)},
            {"Kauz, Kurt", 0, "GC Nord", 3.0!, Runde(5)}}, "20150615")
        Dim Zeilen As New List(Of String)
        Dim Html As String = ""
        ÖffneListe(Sub(F)
                       Dim C As FCSA = ValteVio.My.MyProject.Forms.FCSA
                       Dim W As FWeb = ValteVio.My.MyProject.Forms.FWeb
                       Antworte(Function() C.Visible, Sub()
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In C.Grid1.Rows
                                                              Zeilen.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Take(8).Select(Function(c2) Convert.ToString(c2.Value))).TrimEnd("|"c))
                                                          Next
                                                          ' FWeb zeigt die Datei, solange es offen ist (beim Schließen löscht es TempO\HTML); der Benutzer schließt es mit seinem Knopf
                                                          Antworte(Function() W.Visible, Sub()
                                                                                             Html = System.IO.File.ReadAllText(TempO.Replace("\", "/") & "/HTML/Pufferzonenanpassung (CBA).htm")
                                                                                             W.Command1.PerformClick()
                                                                                         End Sub)
                                                          C.Command1.PerformClick()
                                                          C.Command2.PerformClick()
                                                      End Sub)
                       F.Mnu_CSA.PerformClick()
                   End Sub)
        Assert.Contains("Spieler Klasse 1 bis 4||||||10", Zeilen)
        Assert.Contains("Pufferzone erreicht gesamt||||||3", Zeilen)
        Assert.Contains("Spieler in der Pufferzone||0 - 0|1 - 1|2 - 2|3 - 3|4 - 8|9 - 10", Zeilen)
        Assert.Contains("CBA: -1", Zeilen)
        Assert.Empty(Meldungen)
        Assert.Contains("CBA: -1", Html)
        Assert.Contains("4 - 8", Html)
    End Sub

    ' Sonderpreise: in FSonder eingetragen (Sieger mit Nummer, wie der Benutzer sie tippt) und
    ' gespeichert; beim nächsten Öffnen steht der Preis mit dem Namen des Siegers da.
    <Fact>
    Public Sub Sonderpreise_speichern_und_anzeigen()
        LegeTagAn()
        Dim Nr As Short = CShort(Werte("Select Nr From Poolfile where Name like 'Christ%'", "Nr")(0))
        Dim Zeilen As New List(Of String)
        ÖffneListe(Sub(F)
                       Dim S As FSonder = ValteVio.My.MyProject.Forms.FSonder
                       Antworte(Function() S.Visible, Sub()
                                                          Dim Z As Integer = S.Grid1.Rows.Add()
                                                          S.Grid1.Rows(Z).Cells(0).Value = "Nearest to the Pin"
                                                          S.Grid1.Rows(Z).Cells(1).Value = "7"
                                                          S.Grid1.Rows(Z).Cells(2).Value = DirectCast(S.Grid1.Columns(2), System.Windows.Forms.DataGridViewComboBoxColumn).Items(1)
                                                          S.Grid1.Rows(Z).Cells(3).Value = CStr(Nr)
                                                          S.Grid1.Rows(Z).Cells(5).Value = "2,10 m"
                                                          S.Command1.PerformClick()
                                                      End Sub)
                       F.Mnu_Sonder.PerformClick()
                       Antworte(Function() S.Visible, Sub()
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In S.Grid1.Rows
                                                              If Not Z.IsNewRow Then Zeilen.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                                                          Next
                                                          S.Close()
                                                      End Sub)
                       F.Mnu_Sonder.PerformClick()
                   End Sub)
        Assert.Equal({"Nearest to the Pin|7|" & res(144) & "|" & Nr & "|Christ, Clara|2,10 m"}, Zeilen.ToArray())
        Assert.Empty(Meldungen)
    End Sub

    ' Skins (Zocker gesetzt, wie FStart es für den Zocker-Eigner tut): die Skintabelle zeigt die
    ' Zeilen der Tabelle SkinTabelle; die Bilanz des Tages (ErstelleRangdatZ) zeigt die vier
    ' Spieler nach dem Rang über 18 Löcher, angehakte Zocker bleiben nach OK gespeichert.
    <Fact>
    Public Sub Skins_Tabelle_und_Bilanz()
        LegeTagAn()
        Zocker = True
        Dim Tabelle As New List(Of String)
        Dim Bilanz As New List(Of String)
        ÖffneListe(Sub(F)
                       Assert.True(F.ZockerToolStripMenuItem.Visible)
                       Dim K As FSkin = ValteVio.My.MyProject.Forms.FSkin
                       Antworte(Function() K.Visible, Sub()
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In K.Grid1.Rows
                                                              If Not Z.IsNewRow Then Tabelle.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                                                          Next
                                                          K.Close()
                                                      End Sub)
                       F.SkinstabelleToolStripMenuItem.PerformClick()
                       Dim B As FZockTurnier = ValteVio.My.MyProject.Forms.FZockTurnier
                       Antworte(Function() B.Visible, Sub()
                                                          B.Grid1.Rows(0).Cells(0).Value = True
                                                          B.Command1.PerformClick()
                                                      End Sub)
                       F.SkinsDiesesTurniersToolStripMenuItem.PerformClick()
                       Antworte(Function() B.Visible, Sub()
                                                          Bilanz.Add(B.Label1.Text)
                                                          For Each Z As System.Windows.Forms.DataGridViewRow In B.Grid1.Rows
                                                              Bilanz.Add(String.Join("|", Z.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)).Where(Function(t, i) i <> 1)))
                                                          Next
                                                          B.Close()
                                                      End Sub)
                       F.SkinsDiesesTurniersToolStripMenuItem.PerformClick()
                   End Sub)
        Zocker = False
        Assert.Equal(Werte("Select Anzahl From SkinTabelle order by Anzahl", "Anzahl").Count, Tabelle.Count)
        Assert.Equal("4|3|1|0|0|0|0|300|300|300|1000", Tabelle(3))
        ' Netto der ersten und zweiten Neun mit Rang, 18 Löcher mit Rang (Anton vor Bernd über die letzten neun)
        Assert.Equal({"Zocker: 1 / 4",
                      "True|Adler, Anton|36|4|36|1|72|1",
                      "False|Berg, Bernd|31|1|41|2|72|2",
                      "False|Christ, Clara|33|2|41|3|74|3",
                      "False|Dorn, Dora|36|3|42|4|78|4"}, Bilanz.ToArray())
        Assert.Empty(Meldungen)
    End Sub
End Class
