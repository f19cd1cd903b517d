Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

' Jahreswertung einer Serie mit drei Tagen: Serie und Tage wie über FStarts Menü (NeueSerie,
' NeuerTag, Speicher_Datum), Teilnehmer wie FNaListe sie einträgt, die Karten in Spiel.dat, wie
' FScore.Command1 sie schreibt, und nach Tabelle Jahr durch Speicher_Spiel. Dann FStarts Menü
' Jahreswertung: FRunden wird bedient, FJahreswertung rechnet, der Test liest das Gitter.
Public Class JahreswertungTests
    Inherits ProgrammTest

    ' Vorgabe 18 (ein Schlag je Loch), Par 4 je Loch. Je Spieler und Tag die Schläge der 18 Löcher;
    ' "" = keine Karte.
    Private Shared ReadOnly Spieler As String() = {"Anton", "Berta", "Carl"}
    Private Shared ReadOnly Karten As String(,) = {
        {"454545454545454545", "555555555555555555", "444444444444444453"},
        {"445445445445445445", "444444444544444445", "554554554554554554"},
        {"344444444444444444", "", "445544554455445544"}}

    Private Shared Function Brutto(ByVal Sp As Integer, ByVal Tag As Integer, ByVal Loch As Integer) As Short
        Return CShort(Karten(Sp, Tag).Substring(Loch, 1))
    End Function

    Private FileNr As Short

    Public Sub New()
        FileNr = Programm.NeueSerie("Saison")
        Dim Platz As PlatzTyp
        Platz.Initialize()
        Platz.Name = "Am See" : Platz.Bahnen = 1 : Platz.BahnenName = 1 : Platz.PPar = 72
        For L As Integer = 0 To 17
            Platz.Par(L) = 4 : Platz.Vor1(L) = L + 1 : Platz.NR(L) = L + 1
        Next
        Speicher_Platz(Platz, "")
        For Tag As Integer = 0 To 2
            LegeTagAn(Tag)
        Next
        Programm.ÖffneSerie(FileNr)
    End Sub

    ' Ein Mannschaftstag (Mannschaft): je Mannschaft zwei Flights, das schlechtere Ergebnis
    ' gestrichen; die Karten kommen dann über die Scoreeingabe.
    Private Sub LegeTagAn(ByVal Tag As Integer, Optional ByVal Mannschaft As Boolean = False)
        Dim TNr As Short = Programm.NeuerTag()
        Dim Tage As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        Tage.Turnier = "Tag " & (Tag + 1)
        Tage.Datum = Format(New Date(2024, 5, 1 + 7 * Tag), DatumRück)
        Tage.Turnierart = 0
        ' Die Spielart der Einzelwertung (SpArtE_); die der Mannschaftswertung (SpArt_) bleibt an
        ' Einzeltagen leer, wie FKlasse ("Einzelwertung") den Tag speichert.
        If Mannschaft Then Tage.SpArt_0 = "Z" : Tage.SpArt_1 = "Z" : Tage.SpArt_2 = "Z" : Tage.SpArt_3 = "Z" : Tage.SpArt_4 = "Z" : Tage.SpArt_5 = "Z"
        Tage.SpArtE_0 = "Z" : Tage.SpArtE_1 = "Z" : Tage.SpArtE_2 = "Z" : Tage.SpArtE_3 = "Z" : Tage.SpArtE_4 = "Z" : Tage.SpArtE_5 = "Z"
        Tage.RG(1) = 1 : Tage.RG(2) = 1
        Tage.Gespielt = True
        If Mannschaft Then Tage.Mannschaft = True : Tage.MannGrösse = 2 : Tage.MannStreich = 1 : Tage.Teilnehmer = 1
        FilePut(1, Tage, 1)
        FileClose(1)

        ' Platzzuordnung des Tages, wie FPLatzzuordnung sie in PlatzOrd.dat schreibt
        Dim PO As PlatzZuordnungsTyp
        PO.Initialize()
        PO.Name = "Am See" : PO.Platzfolge = "1" : PO.Altersklassen = "" : PO.NettoKlassen = "" : PO.PNr = 1 : PO.TurnierNr = TNr : PO.PPar = 72 : PO.CR = 72 : PO.Slope = 113 : PO.Farbe = 3
        For L As Integer = 0 To 17
            PO.Par(L) = 4 : PO.Vor(L) = L + 1 : PO.NR(L) = L + 1
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(PO))
        FilePut(1, PO, 1)
        FileClose(1)

        Dim DtMng As New Dateienmanager()
        DtMng.Speicher_Datum()
        DtMng.Speicher_PlatzOrd()

        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)
        For Sp As Integer = 0 To 2
            Spielt(Spieler(Sp), If(Mannschaft, "", Karten(Sp, Tag)), TNr, Tage)
        Next
        DtMng.Speicher_Spiel()
    End Sub

    ' Ein Spieler des Tages TNr, wie FNaListe ihn einträgt, und seine Karte (Schläge der 18 Löcher,
    ' "" = keine), wie FScore.Command1 sie schreibt (MFlag 1, Einzel).
    Private Shared Sub Spielt(ByVal Name As String, ByVal Karte As String, ByVal TNr As Short, ByVal Tage As DatumTyp)
        Dim S As SpielerTyp
        S.Name = Name : S.Club = "GC" : S.Stamm = 18 : S.Geschlecht = 0 : S.Alter = 40 : S.Jahrgang = 1984
        Dim Nr As Short = 0
        Spielernummern()
        AktualisierePoolfile(S, Now, Nr)
        AktualisiereNamelist(S, TNr, Nr, True)
        If Karte = "" Then Exit Sub
        Dim R As Rangtyp
        R.Initialize()
        For L As Integer = 0 To 17
            R.Brutto(L) = CShort(Karte.Substring(L, 1))
            R.Netto(L) = R.Brutto(L) - 1
            R.GesBrutto += R.Brutto(L)
        Next
        R.Status = 0
        R.GesNettostamm = R.GesBrutto - 18
        R.GesPktBrutto = 0 : R.GesPktNetto = 0
        For L As Integer = 0 To 17
            R.GesPktBrutto += Math.Max(0, 6 - R.Brutto(L))
            R.GesPktNetto += Math.Max(0, 6 - R.Netto(L))
        Next
        R.Geschlecht = 0 : R.TurnierNr = TNr : R.SpArt = "Z" : R.PNr = 1 : R.Farbe = 3
        R.NR = Nr : R.TeamNr(0) = Nr : R.TeamHandi(0) = 18 : R.Stamm = 18
        R.GewNettoPkt = Stabelford_Pkt(R, Tage)
        Dim Cr As Single
        Berechne_crErgebnis(Tage._9Lochturnier, Tage.CrAusgleich, R, Cr)
        R.CrErgebnis = Cr
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(R))
        FilePut(1, R, CInt(LOF(1) / Len(R) + 1))
        FileClose(1)
    End Sub

    ' Öffnet über FStarts Menü FRunden, stellt es mit Stellen ein, bestätigt, und prüft mit Prüfen das
    ' geöffnete FJahreswertung; schließt es danach.
    Private Sub Jahreswertung(ByVal Stellen As Action(Of FRunden), ByVal Prüfen As Action(Of FJahreswertung))
        Dim Fehler As Exception = Nothing
        Dim T As New Timer With {.Interval = 50}
        Dim Gestellt, Aktiviert As Boolean
        AddHandler T.Tick, Sub()
                               Try
                                   Dim R = ValteVio.My.MyProject.Forms.FRunden
                                   If Not Gestellt AndAlso R.Visible Then
                                       Gestellt = True
                                       Stellen(R)
                                       R.Command1.PerformClick()
                                       Exit Sub
                                   End If
                                   If Not Gestellt Then Exit Sub
                                   Dim J = ValteVio.My.MyProject.Forms.FJahreswertung
                                   If Not J.Visible Then Exit Sub
                                   ' Ohne Fenstermanager (xvfb) kommt kein Activated: der Test löst es aus,
                                   ' FJahreswertung startet Timer1, dessen Tick die Wertung rechnet.
                                   If Not Aktiviert Then
                                       Aktiviert = True
                                       GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(J, {EventArgs.Empty})
                                       Exit Sub
                                   End If
                                   If J.Timer1.Enabled Then Exit Sub
                                   T.Stop()
                                   Prüfen(J)
                                   J.Close()
                               Catch ex As Exception
                                   Fehler = ex
                                   T.Stop()
                                   For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If F IsNot Programm Then F.Close()
                                   Next
                               End Try
                           End Sub
        T.Start()
        Programm.MnuJahr.PerformClick()
        T.Dispose()
        If Fehler IsNot Nothing Then Throw New Exception("Jahreswertung", Fehler)
    End Sub

    ' Rang, Name, Runden, Ergebnisse und Gesamt je Zeile des Gitters
    Private Shared Function Zeilen(ByVal J As FJahreswertung) As String()
        Return J.Grid1.Rows.Cast(Of DataGridViewRow).Select(Function(z) String.Join(" ", {0, 1, 3, 4, 5}.Select(Function(c) Convert.ToString(z.Cells(c).Value).Trim()))).ToArray()
    End Function

    ' Beantwortet einen modalen Dialog: Tu läuft einmal, sobald Sichtbar gilt.
    Private Shared Sub Antworte(ByVal Sichtbar As Func(Of Boolean), ByVal Tu As Action)
        Dim Uhr As New Timer With {.Interval = 100}
        AddHandler Uhr.Tick, Sub()
                                 If Not Sichtbar() Then Return
                                 Uhr.Stop()
                                 Tu()
                             End Sub
        Uhr.Start()
    End Sub

    ' Alle Tage zählen, alle Runden (Brutto, Zählspiel): Berta 78+74+84 = 236, Anton 81+90+72 = 243;
    ' Carl fehlte am zweiten Tag und steht ohne Gesamt am Ende.
    <Fact>
    Public Sub Einzelwertung_über_alle_Tage()
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R)
                      End Sub,
                      Sub(J) Liste = Zeilen(J))
        Assert.Equal({"1 Berta 3 78+74+84 236/78.7", "2 Anton 3 81+90+72 243/81.0", "3 Carl 2 71+Ø+80 " & res("616")}, Liste)
    End Sub

    ' Die besten zwei Runden zählen (die Zahl getippt), im Zählspiel die mit den wenigsten Schlägen,
    ' die dritte wird gestrichen: Carl 71+80 = 151, Berta 74+78 = 152 (84 fällt weg), Anton
    ' 72+81 = 153 (90 fällt weg); Carl zählt auch ohne den zweiten Tag.
    <Fact>
    Public Sub Beste_Runden_streichen_die_schlechteren()
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R) R.SpinRunden.Text = "2",
                      Sub(J) Liste = Zeilen(J))
        Assert.Equal({"1 Carl 2 71+80 151/75.5", "2 Berta 2 74+78 152/76.0", "3 Anton 2 72+81 153/76.5"}, Liste)
    End Sub

    ' Beste fünf Runden bei drei Tagen (alle Turniere): es zählen alle drei Runden, nach Güte
    ' geordnet; Carl mit zwei Runden steht ohne Gesamt am Ende.
    <Fact>
    Public Sub Beste_Runden_über_der_Zahl_der_Tage()
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R) R.SpinRunden.Text = "5",
                      Sub(J) Liste = Zeilen(J))
        Assert.Equal({"1 Berta 3 74+78+84 236/78.7", "2 Anton 3 72+81+90 243/81.0", "3 Carl 2 71+80 " & res("616")}, Liste)
    End Sub

    ' Eclectic nach Schlägen: je Loch der beste Schlag der Saison. Anton 4 auf 17 Löchern, 3 auf der 18
    ' (Tag 3) = 71; Carl 3 auf der 1 (Tag 1) = 71; Berta überall 4 = 72. Ohne Stechen teilen Anton
    ' und Carl den ersten Platz (*).
    <Fact>
    Public Sub Eclectic_bester_Schlag_je_Loch_und_Gleichstand()
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R)
                          R.CheckEclectic.Checked = True
                          R.Option3.Checked = True
                      End Sub,
                      Sub(J) Liste = Zeilen(J))
        Assert.Equal({"1 Anton 14.4 4 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 3 71",
                      "* Carl 14.4 3 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 4 71",
                      "3 Berta 14.4 4 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 4 72"}, Liste)
    End Sub

    ' Stechen "letzte Löcher": Anton und Carl (71) vergleichen die letzten neun Löcher, Anton
    ' 8 × 4 + 3 = 35 gegen Carl 9 × 4 = 36: Anton vor Carl.
    <Fact>
    Public Sub Eclectic_Stechen_über_die_letzten_Löcher()
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R)
                          R.CheckEclectic.Checked = True
                          R.Option3.Checked = True
                          R.RB_StechLetzte.Checked = True
                      End Sub,
                      Sub(J) Liste = Zeilen(J))
        Assert.Equal({"1 Anton 14.4 4 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 3 71",
                      "2 Carl 14.4 3 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 4 71",
                      "3 Berta 14.4 4 4 4 4 4 4 4 4 4 - 4 4 4 4 4 4 4 4 4 72"}, Liste)
    End Sub

    ' Mannschaftswertung über drei Mannschaftstage einer neuen Serie: Nord (Anton, Berta) und Süd
    ' (Carl), in FMannschaft je Tag aufgestellt, die Karten über die Scoreeingabe. Je Tag zählt die
    ' bessere Karte: Nord 78 + 74 + 72 = 224; Süd 71 und 80, am zweiten Tag ohne Karte.
    <Fact>
    Public Sub Mannschaftswertung_über_die_Saison()
        Programm.NeueSerie("Liga")
        Dim Liga As Short = CShort(Val(File))
        For Tag As Integer = 0 To 2
            LegeTagAn(Tag, True)
        Next
        MannschaftTests.NenneMannschaften("Nord", "Süd")
        For Tag As Integer = 0 To 2
            Programm.ÖffneTurnier(Liga, CShort(Tag + 1))
            TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() MannschaftTests.Mann,
                    Sub()
                        If Tag = 0 Then
                            If MannschaftTests.Mann.ComboBox1.Items.Count = 0 Then MannschaftTests.NeueMannschaft()
                            MannschaftTests.NeueMannschaft()
                        End If
                        MannschaftTests.WähleMannschaft("Nord")
                        MannschaftTests.Teile("Anton", 0) : MannschaftTests.Teile("Berta", 1)
                        MannschaftTests.WähleMannschaft("Süd")
                        MannschaftTests.Teile("Carl", 0)
                        MannschaftTests.Mann.Command10.PerformClick()
                    End Sub)
            Dim T As Integer = Tag
            ScoreTests.Eingabe(Programm.MnuScoreNeu, Enumerable.Range(0, 3).Where(Function(Sp) Karten(Sp, T) <> "").Select(Function(Sp) New ScoreTests.Karte With {.Name = Spieler(Sp), .Schläge = Enumerable.Range(0, 18).Select(Function(L) CInt(Brutto(Sp, T, L))).ToArray()}).ToArray())
        Next
        Programm.ÖffneSerie(Liga)
        Dim Liste As String() = Nothing
        Jahreswertung(Sub(R)
                      End Sub,
                      Sub(J)
                          Assert.True(TageMannschaft)
                          Liste = J.Grid1.Rows.Cast(Of DataGridViewRow).Select(Function(z) String.Join(" ", z.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value).Trim()))).ToArray()
                      End Sub)
        ' Je Mannschaft die Summe, darunter je Tag die gewertete Karte, die gestrichene in Klammern;
        ' Süd ohne Ergebnis am zweiten Tag steht mit DQ am Ende.
        Assert.Equal({"1 Nord    224   114 0 0",
                      " Tag 1 - 01.05.2024   Einzel   78   1 113 1 0",
                      "  Berta 18 78   1 0 1 1 0",
                      "  Anton 18 (81)   1 0 1 2 0",
                      " Tag 2 - 08.05.2024   Einzel   74   1 113 1 0",
                      "  Berta 18 74   1 0 1 1 0",
                      "  Anton 18 (90)   1 0 1 2 0",
                      " Tag 3 - 15.05.2024   Einzel   72   1 113 1 0",
                      "  Anton 18 72   1 0 1 1 0",
                      "  Berta 18 (84)   1 0 2 2 0",
                      "2 Süd    DQ   114 0 0",
                      " Tag 1 - 01.05.2024   Einzel   71   1 113 1 0",
                      "  Carl 18 71   1 0 1 2 0",
                      " Tag 2 - 08.05.2024   Einzel   -   1 113 1 0",
                      " Tag 3 - 15.05.2024   Einzel   80   1 113 1 0",
                      "  Carl 18 80   1 0 2 2 0"}, Liste.Select(Function(z) z.TrimEnd()).ToArray())
    End Sub

    ' Scorekarten der Saison: rechte Maustaste auf die Zeile Berta, "Scorekarten" (wie Menü
    ' Scorekarten → Einzelwertung und Toolbar): FScore18_9 zeigt ihre drei Runden, die erste Karte
    ' mit 78 Schlägen (30 Punkte brutto, 48 netto).
    <Fact>
    Public Sub Scorekarten_eines_Spielers_über_die_Saison()
        Dim Runden As Integer
        Dim Karte As New List(Of String)
        Jahreswertung(Sub(R)
                      End Sub,
                      Sub(J)
                          Dim K As FScore18_9 = ValteVio.My.MyProject.Forms.FScore18_9
                          Antworte(Function() K.Visible, Sub()
                                                             Runden = K.Combo2.Items.Count
                                                             Karte.Add(K.Label1.Text)
                                                             For Each Z As DataGridViewRow In K.Grid1.Rows
                                                                 Karte.Add(String.Join(" ", Z.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                                                             Next
                                                             K.Command2.PerformClick()
                                                         End Sub)
                          J.Grid1.CurrentCell = J.Grid1(1, 2)
                          Rechtsklick(J, J.Grid1, 0)
                      End Sub)
        Assert.Equal(3, Runden)
        Assert.Equal({"Tag 1   01.05.2024   Hcp 18",
                      "Brutto 4 4 5 4 4 5 4 4 5 4 4 5 4 4 5 4 4 5 78 30",
                      "Netto 3 3 4 3 3 4 3 3 4 3 3 4 3 3 4 3 3 4 60 48"}, Karte)
    End Sub

    ' Drucken (Vollversion; der Drucker statt der Vorschau): FHTMFrage "Drucken", die Jahreswertung
    ' geht an PD_Woche. Vierzig Gäste spielen nur den ersten Tag (ohne Gesamt am Ende der Liste): die
    ' Liste braucht zwei Seiten, die zweite mit Kopf und Seitenzahl, zusammen jeder Gast einmal.
    <Fact>
    Public Sub Jahreswertung_drucken()
        Programm.ÖffneTurnier(FileNr, CShort(Werte("SELECT TurnierNr FROM Datum WHERE FileNr = " & FileNr & " ORDER BY Datum", "TurnierNr")(0)))
        Dim Tage As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)
        For G As Integer = 1 To 40
            Spielt("Gast " & G.ToString("00"), "666666666666666666", TurnAktuellNr, Tage)
        Next
        Call New Dateienmanager().Speicher_Spiel()
        Programm.ÖffneSerie(FileNr)
        DemoVers = False
        PrinterTrue = True
        Dim Seiten As Integer
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        Jahreswertung(Sub(R)
                      End Sub,
                      Sub(J)
                          AddHandler J.PD_Woche.PrintPage, Sub(o, e) Seiten += 1
                          Dim H As FHTMFrage = ValteVio.My.MyProject.Forms.FHTMFrage
                          Antworte(Function() H.Visible, Sub()
                                                             H.Option1.Checked = True
                                                             H.CommandOK.PerformClick()
                                                         End Sub)
                          Assert.True(J.Mnu_30.Enabled)
                          J.Mnu_30.PerformClick()
                      End Sub)
        PrinterTrue = False
        Assert.Equal(2, Seiten)
        Dim Pdf() As String = NeuesPdf(Beginn, "Saison - Gewinner").Split(ChrW(12)).Where(Function(S) S.Trim() <> "").ToArray()
        Assert.Equal(2, Pdf.Length)
        Assert.Matches("1 +Berta +18 +3 +78\+74\+84 +236/78\.7", Pdf(0))
        Assert.Matches("2 +Anton +18 +3 +81\+90\+72 +243/81\.0", Pdf(0))
        Assert.Matches(Regex.Escape(res("331")) & " 2", Pdf(1))
        Assert.Matches("Gast \d\d +18 +1 +108\+Ø\+Ø", Pdf(1))
        Assert.Equal(40, Pdf.Sum(Function(S) Regex.Matches(S, "Gast \d\d").Count))
    End Sub

    ' Als HTML (FHTMFrage "HTML"), nur die Serie geöffnet: FWeb.Vierer_HTML schreibt die Rangliste,
    ' FWeb zeigt sie; keine Meldung.
    <Fact>
    Public Sub Jahreswertung_als_HTML()
        DemoVers = False
        Dim Seite As String = ""
        Dim Meldungen As New List(Of String)
        Jahreswertung(Sub(R)
                      End Sub,
                      Sub(J)
                          Dim H As FHTMFrage = ValteVio.My.MyProject.Forms.FHTMFrage
                          Antworte(Function() H.Visible, Sub()
                                                             H.Option2.Checked = True
                                                             H.CommandOK.PerformClick()
                                                         End Sub)
                          Dim Uhr As New Timer With {.Interval = 100}
                          AddHandler Uhr.Tick, Sub()
                                                   For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                       If F.Visible AndAlso F.GetType().Name = "MessageBoxForm" Then
                                                           Meldungen.Add(CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                                           F.Close()
                                                       ElseIf F.Visible AndAlso TypeOf F Is FWeb Then
                                                           Uhr.Stop()
                                                           Seite = MannschaftTests.NeuesHTML(Now.AddMinutes(-1))
                                                           F.Close()
                                                       End If
                                                   Next
                                               End Sub
                          Uhr.Start()
                          J.Mnu_30.PerformClick()
                          Uhr.Stop()
                      End Sub)
        Assert.Empty(Meldungen)
        Assert.Contains("Berta", Seite)
        Assert.Contains("236/78.7", Seite)
        Assert.True(Seite.IndexOf("Berta") < Seite.IndexOf("Anton") AndAlso Seite.IndexOf("Anton") < Seite.IndexOf("Carl"))
    End Sub

    ' Zwei von drei Tagen gewählt, die besten zwei Runden: FRunden setzt die Globalen und schreibt
    ' die gewählten Tage nach KopyDat, FJahreswertung rechnet nur über sie; beim Schließen ist KopyDat fort.
    <Fact>
    Public Sub Runden_gewählte_Tage_öffnen_die_Jahreswertung()
        Dim Kopie As String = "KopyDat." & MODULE1.File
        Dim Tage As DatumTyp
        Jahreswertung(Sub(R)
                          Assert.Equal("01.05.2024", R.GridTurnier.Rows(0).Cells(0).Value)
                          R.Option2.Checked = True
                          R.GridTurnier.ClearSelection()
                          R.GridTurnier.Rows(0).Selected = True
                          R.GridTurnier.Rows(2).Selected = True
                          R.SpinRunden.Value = 2
                          R.SpinRundenMin.Value = 2
                      End Sub,
                      Sub(J)
                          Assert.Equal(2, AuswahlTurniere)
                          Assert.Equal(2, MFlag)
                          Assert.Equal(2, CInt(ValteVio.My.MyProject.Forms.FRunden.SpinRundenMin.Tag))
                          Assert.False(TageMannschaft)
                          Assert.Equal(0, TurnierartM)
                          Assert.Equal("Z", TournamentWertArt)
                          Assert.False(Eclectic9Loch)
                          Assert.False(ValteVio.My.MyProject.Forms.FRunden.Visible)
                          FileOpen(1, Kopie, OpenMode.Random, , , Len(Tage))
                          Dim Nrn As New List(Of Short)
                          For i As Integer = 1 To CInt(LOF(1) / Len(Tage))
                              FileGet(1, Tage, i)
                              Nrn.Add(Tage.TurnierNr)
                          Next
                          FileClose(1)
                          Assert.Equal({1S, 3S}, Nrn.ToArray())
                          Assert.Contains("Saison", J.Text)
                          ' Nur die Tage 1 und 3 zählen, die Runden nach Güte: Carl 71+80, Anton 72+81, Berta 78+84
                          Assert.Equal({"1 Carl 2 71+80 151/75.5", "2 Anton 2 72+81 153/76.5", "3 Berta 2 78+84 162/81.0"}, Zeilen(J))
                      End Sub)
        Assert.False(System.IO.File.Exists(Kopie))
    End Sub
End Class
