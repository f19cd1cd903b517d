Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' FLabel: Labels, Scorekarten und Erfassungsbögen eines Tages mit Startliste, geöffnet über
' FStarts Menü. Gedruckt wird in die PDF-Warteschlange (PrinterTrue, DemoVers False).
Public Class LabelTests
    Inherits ProgrammTest

    ''' <summary>
    ''' Builds a tournament day on disk and in the Namelist, opens the label form through the main
    ''' menu and drives it with simulated clicks, then checks the result in the grid, in the
    ''' Labeldat or Scorekarte tables, or in the text of a newly printed PDF. Each test calls
    ''' MacheTag first and then InFLabel, which returns only after the form has closed, so every
    ''' assertion on captured variables comes after InFLabel. Spieler holds the four names in the
    ''' order of player numbers 1 to 4, and the grid and PDF checks expect exactly this order.
    ''' </summary>
    Private Shared ReadOnly Spieler() As String = {"Adler, Anna", "Berger, Bernd", "Conrad, Clara", "Dietrich, Dora"}

    Private ReadOnly Property Fl As FLabel
        Get
            ' Each access reads the My.Forms default instance, so every InFLabel call works on
            ' whichever FLabel instance the menu has shown.
            Return ValteVio.My.MyProject.Forms.FLabel
        End Get
    End Property

    ' Ein Tag mit Platz (PlatzOrd.dat), vier Spielern in der Namelist und einer Startliste aus zwei
    ' Flights zu zwei Spielern, so wie FStartliste.speicherStartliste sie schreibt.
    Private Sub MacheTag(ByVal Lochspiel As Boolean)
        Programm.NeueSerie("Sommercup")
        ' TNr is reused as TurnierNr in the course, team and flight records, which ties them to
        ' this day.
        Dim TNr As Short = Programm.NeuerTag()
        Dim T As DatumTyp
        Dim i, fl As Short
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(T))
        ' Record 1 is read, changed and written back, so any fields not set here keep their stored
        ' values.
        FileGet(1, T, 1)
        T.Turnier = "Clubpreis" : T.Turnierart = 0 : T.Teilnehmer = 1 : T.Lochspiel = Lochspiel
        T.RG(1) = 1 : T.RG(2) = 1 : T.HandiIndivMax = 54 : T.StammIndivMax = 54
        FilePut(1, T, 1)
        FileClose(1)
        ' Dm is created here but used only after Startlst.dat has been written and closed.
        Dim Dm As New Dateienmanager

        Dim P As PlatzZuordnungsTyp
        P.Initialize()
        P.TurnierNr = TNr : P.Name = "Waldplatz" : P.PPar = 72 : P.PNr = 1 : P.CR = 72 : P.Slope = 113
        P.Farbe = 3 : P.Geschlecht = 2 : P.AbschlagGeschlecht = 0
        ' Eighteen holes at par 4 give 4 × 18 = 72, matching PPar; lengths run from 300 on hole 1
        ' to 317 on hole 18, so this course prints a length column.
        For i = 0 To 17
            P.Par(i) = 4 : P.Vor(i) = i + 1 : P.NR(i) = i + 1 : P.Laenge(i) = 300 + i
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FilePut(1, P, 1)
        FileClose(1)

        For i = 0 To 3
            Dim S As SpielerTyp
            ' Stamm 10 + i gives 10 to 13, which the scorecard test expects as Stammvorgabe 10 to
            ' 13; all four start with Geschlecht 0.
            S.Name = Spieler(i) : S.Club = "GC Testtal" : S.Stamm = 10 + i : S.Alter = 30 : S.Geschlecht = 0
            ' Player numbers 1 to 4 match the SpNr values written into the flights below.
            AktualisiereNamelist(S, TNr, i + 1, True)
        Next

        ' Lochspiel: die Paarungen Adler–Berger und Conrad–Dietrich (Lochmannschaft.dat, wie
        ' FLochMannschaft.speicherTeams sie schreibt), jede ein Flight mit ihrer Startnummer
        If Lochspiel Then
            Dim GL As LochMannschaftTyp
            FileOpen(1, "Lochmannschaft.dat", OpenMode.Random, , , Len(GL))
            For i = 1 To 4
                GL.File = Val(File) : GL.TurnierNr = TNr : GL.LaufNr = i
                ' (i + 1) \ 2 pairs the records: i = 1 and 2 give StartNr 1, i = 3 and 4 give
                ' StartNr 2, and Startreihe is one less.
                GL.StartNr = (i + 1) \ 2 : GL.Startreihe = GL.StartNr - 1 : GL.MannNr = i : GL.MannNR1 = i
                GL.MannschaftAB = If(i Mod 2 = 1, "A", "B") : GL.Mannschaftsname = If(i Mod 2 = 1, "Heim", "Gast")
                ' StV and SpV 9 + i give 10 to 13, the same values as the players' Stamm.
                GL.Mannschaftsname1 = Spieler(i - 1) : GL.StV = 9 + i : GL.SpV = 9 + i : GL.TSpV = "" : GL.Ergebnis1 = ""
                FilePut(1, GL, i)
            Next
            FileClose(1)
        End If

        ' Reset before the loop because its value is stored in each flight's Geschlecht.
        StartlisteTeilnehmer = 0
        Dim F As FlightTyp
        FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(F))
        For fl = 1 To 2
            ' A fresh, initialized record per flight keeps flight 1's arrays from carrying over
            ' into flight 2.
            F = New FlightTyp
            F.Initialize()
            F.Kanone = 0 : F.Abstand = 10 : F.NR = fl : F.TurnierNr = TNr : F.Tee = 1 : F.Tee2 = 10
            F.Startzeit = FStartlisteLoch.speicherStartzeit(If(fl = 1, "09:00", "09:10"))
            For i = 0 To 1
                ' Flight 1 gets players 1 and 2, flight 2 gets players 3 and 4; Startreihe runs
                ' from 0 to 3 across both flights.
                F.SpNr(i + 1) = (fl - 1) * 2 + i + 1
                ' In match play both players of a flight share the flight's number, as in
                ' Lochmannschaft.dat; otherwise StartNr equals SpNr.
                F.StartNr(i + 1) = If(Lochspiel, fl, (fl - 1) * 2 + i + 1)
                F.Startreihe(i + 1) = (fl - 1) * 2 + i
            Next
            F.Zahl = 2 : F.Geschlecht = StartlisteTeilnehmer
            FilePut(1, F, fl)
        Next
        FileClose(1)
        ' Called only after the file is closed, so all records written above are on disk.
        Dm.Speicher_Startlst()
        ' Der Tag ist offen wie nach FTag: FStarts Menü gibt Labels & Scorekarten frei
        Programm.PruefToolbar()
    End Sub

    ' Öffnet FLabel über FStarts Menü und führt Aktion darin aus; Dialoge (Druckdialog, Meldungen,
    ' FTurnier) beantwortet ein Timer: OK/Ja, FTurnier mit Name.
    Private Sub InFLabel(ByVal Aktion As Action, Optional ByVal Name As String = "", Optional ByVal Menü As ToolStripMenuItem = Nothing)
        ' Fehler and Begonnen are captured by the Tick lambdas, which run while the menu handler
        ' at 120 is still active.
        Dim Fehler As Exception = Nothing
        Dim Begonnen As Boolean
        ' Zwei Timer: ein Timer tickt nicht, solange sein eigener Tick läuft (Mono)
        Dim Knecht As New Timer With {.Interval = 300}
        Dim Starter As New Timer With {.Interval = 300}
        ' Starting at 1 makes Starter wait until Knecht has ticked at least once and found no
        ' foreign dialog.
        Dim Andere As Integer = 1
        AddHandler Knecht.Tick,
            Sub()
                ' Recounted on every tick, so one answered dialog keeps Starter waiting for one
                ' more round.
                Andere = 0
                ' The list is a snapshot because answering a dialog can close it and change
                ' OpenForms during the loop.
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If F Is Fl OrElse F Is Programm OrElse Not F.Visible Then Continue For
                    Andere += 1
                    Beantworte(F, Name)
                Next
            End Sub
        ' Erst wenn FLabel geladen ist und kein Dialog mehr offen ist
        AddHandler Starter.Tick,
            Sub()
                ' Begonnen makes Aktion run only once even though Starter keeps ticking;
                ' Fl.Visible waits until the form is shown.
                If Begonnen OrElse Andere > 0 OrElse Not Fl.Visible Then Exit Sub
                Begonnen = True
                ' The exception is caught so Fl.Close still runs and the menu call can return; it
                ' is rethrown at the end, wrapped.
                Try
                    Aktion()
                Catch ex As Exception
                    Fehler = ex
                End Try
                ' The timers can only tick while the menu handler pumps messages, so this Close is
                ' what lets PerformClick below return.
                Fl.Close()
            End Sub
        Knecht.Start()
        Starter.Start()
        ' MnuLabel is the default menu; the survey-sheet test passes MnuErfassung instead.
        Call If(Menü, Programm.MnuLabel).PerformClick()
        ' Both timers are stopped so they cannot answer forms in a later test.
        Knecht.Stop()
        Starter.Stop()
        If Fehler IsNot Nothing Then Throw New Exception("in FLabel", Fehler)
    End Sub

    Private Shared Sub Beantworte(ByVal F As Form, ByVal Name As String)
        ' FTurnier is checked first because it needs the name typed in before OK; message boxes
        ' are recognised by type name and answered with Yes.
        If TypeOf F Is FTurnier Then
            CType(F, FTurnier).Text1.Text = Name
            CType(F, FTurnier).CommandOK.PerformClick()
        ElseIf F.GetType().Name = "MessageBoxForm" Then
            F.DialogResult = DialogResult.Yes
        ElseIf F.AcceptButton IsNot Nothing Then
            F.AcceptButton.PerformClick()
        Else
            F.DialogResult = DialogResult.OK
        End If
    End Sub


    ' Ein Mausklick auf das Etikettenbild (Startlabel) bzw. auf eine Zeile der Startliste.
    Private Sub KlickeLabel(ByVal Zeile As Integer, ByVal Spalte As Integer)
        Dim B As Integer = Fl.Picture1.ClientSize.Width, H As Integer = Fl.Picture1.ClientSize.Height
        ' Aims at the centre of the cell: with 3 columns and Spalte 2, X = B × 1.5 / 3, which is
        ' half the width.
        Dim X As Integer = CInt(B * (Spalte - 0.5) / Fl.SpinnSpalte.Value)
        Dim Y As Integer = CInt(H * (Zeile - 0.5) / Fl.SpinnZeile.Value)
        ' OnMouseDown is protected, so reflection raises the event as a real left click on the
        ' picture would.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fl.Picture1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)})
    End Sub

    Private Sub KlickeZeile(ByVal Zeile As Integer)
        ' Column 3 is the name column read by Gewählt; Zeile is a zero-based row index, so 1 is
        ' the second player.
        Dim E As New DataGridViewCellMouseEventArgs(3, Zeile, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fl.GridStart, New Object() {E})
    End Sub

    Private Function Gewählt() As List(Of String)
        ' Trim removes padding so the names compare equal to the entries in Spieler.
        Return Fl.GridStart.Rows.Cast(Of DataGridViewRow).Where(Function(R) R.Selected).Select(Function(R) CStr(R.Cells(3).Value).Trim()).ToList()
    End Function

    <Fact>
    Public Sub FLabel_zeigt_die_Spieler_der_Startliste()
        MacheTag(False)
        ' Set after MacheTag, so the form opens as a demo version.
        DemoVers = True
        Dim Namen As New List(Of String)
        InFLabel(Sub()
                     For Each R As DataGridViewRow In Fl.GridStart.Rows
                         Namen.Add(CStr(R.Cells(3).Value).Trim())
                     Next
                     ' Demoversion: nichts zu drucken
                     Assert.False(Fl.Command5.Enabled)
                 End Sub)
        Assert.Equal(Spieler, Namen.ToArray())
    End Sub

    <Fact>
    Public Sub Alle_Labels_werden_gedruckt()
        MacheTag(False)
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        InFLabel(Sub()
                     ' The start label is row 2, column 2, and all four labels are still expected
                     ' in the PDF.
                     KlickeLabel(2, 2)
                     Fl.Command5.PerformClick()
                 End Sub)
        Dim Text As String = NeuesPdf(Beginn, "Zähler Berger, Bernd")
        For Each N In Spieler.Concat({"Waldplatz"})
            Assert.Contains(N, Text)
        Next
    End Sub

    <Fact>
    Public Sub Ausgewählte_Labels_werden_gedruckt()
        MacheTag(False)
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        InFLabel(Sub()
                     KlickeLabel(1, 1)
                     ' Only row 2, the third player, is selected, so the PDF must contain that
                     ' player and not the second.
                     KlickeZeile(2)
                     Fl.Command9.PerformClick()
                 End Sub)
        Dim Text As String = NeuesPdf(Beginn, "Zähler Dietrich, Dora")
        Assert.Contains("Conrad, Clara", Text)
        Assert.DoesNotContain("Berger, Bernd", Text)
    End Sub

    <Fact>
    Public Sub Vorlage_speichern_unter_ändern_und_löschen()
        MacheTag(False)
        InFLabel(Sub()
                     ' Eight rows by two columns; the FTurnier dialog opened by Button2 is
                     ' answered with the name passed to InFLabel.
                     Fl.SpinnZeile.Value = 8 : Fl.SpinnSpalte.Value = 2
                     Fl.Button2.PerformClick()
                 End Sub, "Zweckform 3475")
        Assert.Equal({"Standard", "Zweckform 3475"}, Werte("SELECT LabelName FROM Labeldat ORDER BY LabelName", "LabelName").Select(Function(W) CStr(W).Trim()).ToArray())
        Assert.Equal(2, CInt(Werte("SELECT Spalten FROM Labeldat WHERE LabelName = 'Zweckform 3475'", "Spalten")(0)))
        InFLabel(Sub()
                     Assert.Equal("Zweckform 3475", Fl.ComboBox1.Text)
                     Fl.SpinnOben.Value = 4.5D
                     Fl.Button3.PerformClick()
                 End Sub)
        ' The value 4.5 is stored as 450, that is, a hundredfold.
        Assert.Equal(450, CInt(Werte("SELECT Oben FROM Labeldat WHERE LabelName = 'Zweckform 3475'", "Oben")(0)))
        InFLabel(Sub()
                     ' Deleting the selected template leaves only Standard.
                     Fl.Button1.PerformClick()
                 End Sub)
        Assert.Equal({"Standard"}, Werte("SELECT LabelName FROM Labeldat", "LabelName").Select(Function(W) CStr(W).Trim()).ToArray())
    End Sub

    <Fact>
    Public Sub Zusatztext_der_Scorekarte_wird_gespeichert()
        MacheTag(False)
        InFLabel(Sub()
                     Fl.TextScorekarte.Text = "Bitte Handys ausschalten"
                     Fl.Command2.PerformClick()
                 End Sub)
        Assert.Equal("Bitte Handys ausschalten", CStr(Werte("SELECT Zusatz FROM Scorekarte", "Zusatz")(0)).Trim())
    End Sub

    <Fact>
    Public Sub Labels_pro_Seite_ab_dem_Startlabel_und_letzte_Reihe()
        MacheTag(False)
        Dim Frei As New List(Of Integer)
        InFLabel(Sub()
                     Fl.SpinnZeile.Value = 8 : Fl.SpinnSpalte.Value = 3
                     KlickeLabel(1, 1)
                     ' With 8 × 3 labels, starting at row 1, column 1 leaves all 24 free.
                     Frei.Add(Fl.MaxLabels())
                     KlickeLabel(3, 2)
                     ' Starting at row 3, column 2 skips 2 × 3 + 1 = 7 labels, so 17 remain.
                     Frei.Add(Fl.MaxLabels())
                     Fl.Check1.Checked = True
                     ' Check1 subtracts one full row of three: 17 − 3 = 14.
                     Frei.Add(Fl.MaxLabels())
                 End Sub)
        Assert.Equal({24, 17, 14}, Frei.ToArray())
    End Sub

    <Fact>
    Public Sub Auswahl_per_Klick_und_rückgängig()
        MacheTag(False)
        DemoVers = False
        Dim Nach1, Nach2, Nach3 As List(Of String)
        Dim Druckbar As Boolean
        InFLabel(Sub()
                     KlickeZeile(1)
                     KlickeZeile(3)
                     Nach1 = Gewählt()
                     Druckbar = Fl.Command9.Enabled
                     ' Clicking row 1 again removes it from the selection, so only the fourth
                     ' player remains.
                     KlickeZeile(1)
                     Nach2 = Gewählt()
                     ' Command1 clears the whole selection.
                     Fl.Command1.PerformClick()
                     Nach3 = Gewählt()
                 End Sub)
        Assert.Equal({"Berger, Bernd", "Dietrich, Dora"}, Nach1.ToArray())
        Assert.True(Druckbar)
        Assert.Equal({"Dietrich, Dora"}, Nach2.ToArray())
        Assert.Empty(Nach3)
    End Sub

    ' Eine Zeile gewählt (rechte Maustaste), dann Zurück: FStart gibt FLabel frei, ohne dass das
    ' Programm stirbt.
    <Fact>
    Public Sub Zurück_mit_gewählter_Zeile()
        MacheTag(False)
        InFLabel(Sub()
                     KlickeZeile(1)
                     Fl.Command2.PerformClick()
                 End Sub)
        ' After Zurück, the main form must be enabled again.
        Assert.True(Programm.Enabled)
    End Sub

    <Fact>
    Public Sub Scorekarten_Zählspiel_werden_gedruckt()
        MacheTag(False)
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        InFLabel(Sub()
                     Fl.Tabstrip1.SelectedTab = Fl.TabPage2
                     Fl.Command6.PerformClick()
                 End Sub)
        ' zwei Karten je A4-Seite quer, auch auf Seite 2 beide ganz (Kopf bis Slope)
        Dim Seiten() As String = NeuesPdf(Beginn, "Anna Adler ·").Split(ChrW(12)).Where(Function(S) S.Trim() <> "").ToArray()
        Assert.Equal(2, Seiten.Length)
        For Each N In {"Anna Adler · Stammvorgabe 10 · SpV 10", "Bernd Berger · Stammvorgabe 11 · SpV 11"}
            Assert.Contains(N, Seiten(0))
        Next
        For Each N In {"Clara Conrad · Stammvorgabe 12 · SpV 12", "Dora Dietrich · Stammvorgabe 13 · SpV 13"}
            Assert.Contains(N, Seiten(1))
        Next
        ' Splitting on the course header and subtracting one counts its occurrences: each page
        ' must hold it exactly twice.
        Assert.All(Seiten, Sub(S) Assert.Equal(2, S.Split({"Waldplatz · Tee: Gelb · CR 72.0 · Slope 113"}, StringSplitOptions.None).Length - 1))
    End Sub

    ' Herren spielen den Waldplatz mit Bahnlängen, Damen den Seeplatz ohne; Bernd spielt als Dame.
    ' Seine Karte, die zweite auf Seite 1, hat dann keine Spalte Länge.
    <Fact>
    Public Sub Zweite_Scorekarte_ohne_Längen()
        MacheTag(False)
        Dim P As PlatzZuordnungsTyp
        P.Initialize()
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FileGet(1, P, 1)
        ' The course in record 1 becomes the men's course, and record 2 becomes the women's
        ' course.
        P.Geschlecht = 0
        FilePut(1, P, 1)
        ' New Short(17) gives 18 zero lengths, so the women's course has no lengths to print.
        P.Name = "Seeplatz" : P.PNr = 2 : P.Geschlecht = 1 : P.Laenge = New Short(17) {}
        FilePut(1, P, 2)
        FileClose(1)
        ' Only the second player becomes a woman, so only his card uses the second course.
        command.CommandText = "UPDATE Namelist SET Geschlecht = 1 WHERE Name = 'Berger, Bernd'"
        command.ExecuteNonQuery()
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        InFLabel(Sub()
                     Fl.Tabstrip1.SelectedTab = Fl.TabPage2
                     Fl.Command6.PerformClick()
                 End Sub)
        Dim Seite1 As String = NeuesPdf(Beginn, "Seeplatz").Split(ChrW(12))(0)
        Assert.Contains("Seeplatz", Seite1)
        ' Exactly one "Länge" on page 1 means that only the first card there has a length column.
        Assert.Equal(1, Seite1.Split({"Länge"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub Scorekarten_Lochspiel_werden_gedruckt()
        MacheTag(True)
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        ' Unlike the stroke-play test, no tab is selected before Command6 is clicked.
        InFLabel(Sub() Fl.Command6.PerformClick())
        Dim Text As String = NeuesPdf(Beginn, "Anna Adler (")
        For Each N In {"Anna Adler", "Bernd Berger", "Clara Conrad", "Dora Dietrich", "Waldplatz"}
            Assert.Contains(N, Text)
        Next
    End Sub

    <Fact>
    Public Sub Erfassungsbögen_werden_gedruckt()
        MacheTag(False)
        DemoVers = False : PrinterTrue = True
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        InFLabel(Sub()
                     ' Four sheets at two per page should give two pages.
                     Fl.ZahlBögen.Value = 4
                     Fl.Button5.PerformClick()
                 End Sub, Menü:=Programm.MnuErfassung)
        ' vier Bögen, zwei je A4-Seite quer: auch auf Seite 2 beide ganz (bis zur Spalte Putts rechts,
        ' zweimal je Bogen)
        Dim Seiten() As String = NeuesPdf(Beginn, "Putts").Split(ChrW(12)).Where(Function(S) S.Trim() <> "").ToArray()
        ' Each page must show the course name twice and Putts four times, which is twice per
        ' sheet.
        Assert.Equal({2, 2}, Seiten.Select(Function(S) S.Split({"Waldplatz"}, StringSplitOptions.None).Length - 1).ToArray())
        Assert.Equal({4, 4}, Seiten.Select(Function(S) S.Split({"Putts"}, StringSplitOptions.None).Length - 1).ToArray())
    End Sub
End Class
