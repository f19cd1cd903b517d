Imports System.Windows.Forms
Imports System.Drawing
Imports Xunit

' Club-Mannschaften (FMannschaft) und Lochspiel-Paarungen (FLochMannschaft), beide über FStarts Menü.
Public Class MannschaftTests
    Inherits ProgrammTest

    ' Ein Tag mit Spielern; Mannschaftswertung mit Flights je Mannschaft und Streichergebnissen.
    Private Shared Sub TagMitSpielern(ByVal Spieler As Integer, ByVal Flights As Short, ByVal Streich As Short, Optional ByVal Lochspiel As Boolean = False, Optional ByVal Art As Short = T_Einzel, Optional ByVal Teilnehmer As Short = 1)
        ' Starts from the day that NeuerTurniertag has just created and patches record 1 of
        ' Datum.dat in place, so that record must already exist. Every test calls this first, and
        ' a second call in the same test moves on to a fresh day.
        TeilnehmerTests.NeuerTurniertag(Art, Teilnehmer)
        Dim Tage As DatumTyp = Nothing
        ' The record length is taken from the structure itself, so FileGet and FilePut read and
        ' write record 1 with the same layout as DatumTyp.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        Tage.Mannschaft = True
        ' Flights becomes the team size and Streich the number of dropped results, which are the
        ' two values the tests below vary. A value of 0 is passed for the match-play days.
        Tage.MannGrösse = Flights
        Tage.MannStreich = Streich
        Tage.Lochspiel = Lochspiel
        ' These are fixed values, the same for every call whatever the parameters.
        Tage.LochDiff1 = 3 : Tage.LochDiff2 = 4
        Tage.SpArt_0 = "Z" : Tage.SpArt_1 = "Z" : Tage.SpArt_2 = "Z" : Tage.SpArt_3 = "Z" : Tage.SpArt_4 = "Z" : Tage.SpArt_5 = "Z"
        Tage.SpArtE_0 = "Z" : Tage.SpArtE_1 = "Z" : Tage.SpArtE_2 = "Z" : Tage.SpArtE_3 = "Z" : Tage.SpArtE_4 = "Z" : Tage.SpArtE_5 = "Z"
        Tage.Klasse = 3
        ' The record is written back and the file is closed before Dateienmanager reads it further
        ' down.
        FilePut(1, Tage, 1)
        FileClose(1)
        ' Der Platz, wie FPLatzzuordnung ihn zuordnet: 18 Löcher Par 4, CR 72, Slope 113
        Dim P As PlatzZuordnungsTyp = Nothing
        ' Initialize allocates the fixed arrays of the structure, which must happen before Par,
        ' Vor and NR are indexed in the loop.
        P.Initialize()
        P.TurnierNr = TurnAktuellNr : P.Name = "Testplatz" : P.PNr = 1 : P.CR = 72 : P.Slope = 113
        P.Farbe = 3 : P.Geschlecht = 2 : P.Platzfolge = "1. Neun·2. Neun" : P.Altersklassen = "" : P.NettoKlassen = ""
        ' PPar adds up to 18 × 4 = 72, the same as CR, so the Karte helper measures strokes
        ' against 72.
        For i As Short = 0 To 17
            P.Par(i) = 4 : P.Vor(i) = i + 1 : P.NR(i) = i + 1 : P.PPar += 4
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FilePut(1, P, 1)
        FileClose(1)
        ' Both files are closed at this point, so the Speicher calls see the patched day record
        ' and the course record.
        Dim Dm As New Dateienmanager
        Dm.Speicher_Datum()
        Dm.Speicher_PlatzOrd()
        For i As Integer = 1 To Spieler
            Dim S As SpielerTyp
            ' Chr(64 + i) names the players in order: i = 1 gives "Spieler A" and i = 4 gives
            ' "Spieler D". Stamm is 11, 12 and so on, and every player starts in club "GC".
            S.Name = "Spieler " & Chr(64 + i) : S.Club = "GC" : S.Stamm = 10 + i
            Dim Nr As Short = 0
            ' The same Nr variable goes first to the pool entry and then to the name list of the
            ' current tournament.
            AktualisierePoolfile(S, Now, Nr)
            AktualisiereNamelist(S, TurnAktuellNr, Nr, True)
        Next
        Programm.PruefToolbar()     ' wie nach FTags Speichern: der Tag hat nun seine Mannschaftswertung
    End Sub

    ' Beantwortet den Namensdialog FTurnier mit den Namen der Reihe nach, solange der Test läuft.
    Private Shared ReadOnly Namen As New Queue(Of String)
    Private Shared Antworter As Timer
    ''' <summary>
    ''' Names are only appended to the shared queue. The answering timer is built on the first call
    ''' and then serves every later FTurnier dialog until Dispose, so the names are used strictly in
    ''' the order they were queued, across all dialogs of a test.
    ''' </summary>
    Friend Shared Sub NenneMannschaften(ByVal ParamArray N As String())
        For Each x In N : Namen.Enqueue(x) : Next
        ' A second call must not start a second timer, or two timers could consume two names for
        ' one dialog.
        If Antworter IsNot Nothing Then Exit Sub
        ' This is a Windows Forms timer, so each Tick runs on the UI thread. That thread keeps
        ' pumping while the modal FTurnier dialog is open, which is what lets the tick fill in and
        ' close the dialog.
        Antworter = New Timer With {.Interval = 50}
        AddHandler Antworter.Tick, Sub()
                                       Dim F = Application.OpenForms("FTurnier")
                                       ' The tick does nothing while no FTurnier is visible or the
                                       ' queue is empty, so the timer can keep running between
                                       ' dialogs.
                                       If F Is Nothing OrElse Not F.Visible OrElse Namen.Count = 0 Then Exit Sub
                                       Dim D As FTurnier = F
                                       D.Text1.Text = Namen.Dequeue()
                                       ' Each tick dequeues exactly one name and confirms it, so
                                       ' one dialog uses one name.
                                       D.CommandOK.PerformClick()
                                   End Sub
        Antworter.Start()
    End Sub

    ''' <summary>
    ''' The shared timers would otherwise keep firing into the next test, and leftover names would
    ''' answer that test's dialogs. Meldungen is not cleared here, so a test that counts messages
    ''' clears it itself first.
    ''' </summary>
    Public Overrides Sub Dispose()
        If Antworter IsNot Nothing Then Antworter.Dispose() : Antworter = Nothing
        If Ausgabe IsNot Nothing Then Ausgabe.Dispose() : Ausgabe = Nothing
        Namen.Clear()
        MyBase.Dispose()
    End Sub

    ' Beantwortet das nächste Meldungsfenster mit der Taste, deren Text mit Taste beginnt.
    Friend Shared Meldungen As New List(Of String)
    ''' <summary>
    ''' Every call starts its own timer, so a call must be made before the click that opens the
    ''' modal box, because PerformClick does not return until the box is answered.
    ''' </summary>
    Friend Shared Sub Antworte(ByVal Taste As String)
        Dim M As New Timer With {.Interval = 50}
        AddHandler M.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.GetType().Name.Contains("MessageBox") Then
                                       ' The timer is stopped on the first message box found, so
                                       ' one call answers exactly one box, even when the click
                                       ' opens another one.
                                       M.Stop()
                                       Dim Text As String = ""
                                       ' Mono zeichnet den Meldungstext selbst; er steht in einem Feld des Fensters
                                       For Each Feld In F.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           ' The string fields of the form's own type are joined
                                           ' with "|". The tests only use Assert.Contains on the
                                           ' result, so other field values mixed in do no harm.
                                           If Feld.FieldType Is GetType(String) Then Text &= CStr(Feld.GetValue(F)) & "|"
                                       Next
                                       Meldungen.Add(Text)
                                       For Each C As Control In F.Controls
                                           ' Mnemonic ampersands are removed before comparing, so
                                           ' "&Yes" matches a Taste of "Y". When no button
                                           ' matches, the box is closed instead.
                                           If TypeOf C Is Button AndAlso C.Text.Replace("&", "").StartsWith(Taste) Then CType(C, Button).PerformClick() : Exit Sub
                                       Next
                                       F.Close()
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        M.Start()
    End Sub

    ''' <summary>
    ''' Returns the default FMannschaft instance from My.Forms. The tests hand it to Bediene and
    ''' read its controls through it.
    ''' </summary>
    Friend Shared ReadOnly Property Mann As FMannschaft
        Get
            Return ValteVio.My.MyProject.Forms.FMannschaft
        End Get
    End Property

    ' Die Maus auf einem Steuerelement (die Aktion vor dem Klick, die den Stand sichert)
    Private Shared Sub Maus(ByVal C As Control, ByVal Ereignis As String)
        ' OnMouseDown and the other On… methods are protected, so reflection is needed to raise
        ' the real MouseDown handlers, here with the left button, one click, at client point (2,
        ' 2).
        GetType(Control).GetMethod(Ereignis, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
    End Sub

    Friend Shared Sub NeueMannschaft()
        ' PerformClick raises only Click, so MouseDown is raised first to keep the order of a real
        ' click.
        Maus(Mann.B_NeueMannschaft, "OnMouseDown")
        Mann.B_NeueMannschaft.PerformClick()
    End Sub

    ' Eine Mannschaft aus der Liste gewählt: Mono meldet dabei kein MouseClick, nur die neue Auswahl.
    Friend Shared Sub WähleMannschaft(ByVal Name As String)
        ' The items are padded, so they are right-trimmed before the comparison. A name not in the
        ' list gives IndexOf -1, which clears the selection.
        Mann.ComboBox1.SelectedIndex = Mann.ComboBox1.Items.Cast(Of Object).Select(Function(x) RTrim(x)).ToList().IndexOf(Name)
    End Sub

    ' Spieler aus der Namensliste auf den nächsten freien Platz (Knopf "<")
    Friend Shared Sub Teile(ByVal Spieler As String, ByVal Platz As Integer)
        For Each R As DataGridViewRow In Mann.GridNamen.Rows
            ' Exactly one name row ends up selected, the one whose first cell equals Spieler
            ' without trimming; every other row is deselected.
            R.Selected = (CStr(R.Cells(0).Value) = Spieler)
        Next
        For Each R As DataGridViewRow In Mann.GridStart.Rows
            ' Platz is the zero-based row of the lineup, so 0 is the first flight.
            R.Selected = (R.Index = Platz)
        Next
        Mann.Command1.PerformClick()
    End Sub

    Private Shared Function Aufstellung() As String
        ' Reads column 1 of every lineup row, trimmed, and joins them with commas; the & "" turns
        ' an empty cell into "". Two rows with only the first one filled give "Spieler A,".
        Return String.Join(",", Mann.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(R) Trim(CStr(R.Cells(1).Value & ""))))
    End Function

    <Fact>
    Public Sub Zwei_Mannschaften_Spieler_zugeteilt_eine_umbenannt_eine_gelöscht_und_wieder_geöffnet()
        ' Four players, two flights per team and no dropped results.
        TagMitSpielern(4, 2, 0)
        ' Blanks the club of every name-list entry of the current file. This is the state the <<
        ' assertions further down are written for.
        command.CommandText = "UPDATE Namelist SET Club = '' WHERE FileNr = " & Val(File)
        command.ExecuteNonQuery()
        ' Three names for three FTurnier dialogs: two new teams (Alpha, Beta) and the renaming of
        ' Beta, which then gets Gamma.
        NenneMannschaften("Alpha", "Beta", "Gamma")
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    ' A team is added only when the combo box is empty.
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Teile("Spieler A", 0)
                    Teile("Spieler B", 1)
                    Assert.Equal("Spieler A,Spieler B", Aufstellung())
                    NeueMannschaft()
                    Teile("Spieler C", 0)
                    Mann.Command3.PerformClick()    ' "<<" füllt die freien Plätze: C (ohne Club) bleibt auf Platz 1
                    WähleMannschaft("Alpha")
                    Assert.False(Mann.Command9.Enabled)    ' Demoversion: Drucken bleibt aus
                    Assert.Equal("Spieler A,Spieler B", Aufstellung())
                    WähleMannschaft("Beta")
                    Assert.Equal("Spieler C,Spieler D", Aufstellung())
                    ' The new name for the selected team, Beta, comes from the queued "Gamma"
                    ' through the Antworter timer.
                    Mann.B_Ändern.PerformClick()
                    WähleMannschaft("Alpha")
                    ' The confirmation box of the delete is answered with the button whose text
                    ' starts with "Y".
                    Antworte("Y")
                    Mann.B_lösch.PerformClick()
                    ' Alpha was deleted and Beta renamed, so Gamma is the only entry left.
                    Assert.Equal(New Object() {"Gamma"}, Mann.ComboBox1.Items.Cast(Of Object).Select(Function(x) CObj(RTrim(x))).ToArray())
                    Mann.TStreichergebnis.Text = "1"
                    ' Command10 closes the form. The assertions below check what it stored: the
                    ' team, its flights and the drop score 1 in Datum.
                    Mann.Command10.PerformClick()
                End Sub)
        ' An empty queue shows that all three names were taken by dialogs.
        Assert.Equal(0, Namen.Count)

        Dim Sql As String = "Select MannNr, MannName from Mannschaft where FileNr = " & Val(File)
        Assert.Equal(New Object() {"Gamma"}, Werte(Sql, "MannName").Select(Function(x) CObj(RTrim(x))).ToArray())
        Dim Nr As Integer = CInt(Werte(Sql, "MannNr")(0))
        ' Both flight rows carry team number 2, the second team created, which kept its number
        ' when it was renamed to Gamma and held C and D.
        Assert.Equal(New Object() {2, 2}, Werte("Select MannNr from Mannflights where FileNr = " & Val(File), "MannNr").Select(Function(x) CObj(CInt(x))).ToArray())
        Assert.Equal(1, CInt(Werte("Select MannStreich from Datum where FileNr = " & Val(File), "MannStreich")(0)))

        ' Tag schließen und wieder öffnen: die Arbeitsdateien kommen aus den Tabellen
        Dim TNr As Short = TurnAktuellNr
        Programm.MnuKille.PerformClick()
        ' After reopening, the form must rebuild the same state from the tables: Gamma with C and
        ' D, drop score 1, and A and B back in the name list.
        Programm.ÖffneTurnier(1, TNr)
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    Assert.Equal("Gamma", RTrim(Mann.ComboBox1.Text))
                    Assert.Equal("Spieler C,Spieler D", Aufstellung())
                    Assert.Equal("1", Mann.TStreichergebnis.Text)
                    ' Blank rows and "---" rows of the name list are filtered out before
                    ' comparing.
                    Assert.Equal(New Object() {"Spieler A", "Spieler B"}, Mann.GridNamen.Rows.Cast(Of DataGridViewRow).Select(Function(R) CObj(Trim(CStr(R.Cells(0).Value & "")))).Where(Function(x) x <> "" And x <> "---").ToArray())
                    Mann.Command10.PerformClick()
                End Sub)
    End Sub

    <Fact>
    Public Sub Eine_Mannschaft_mit_Ergebnis_bleibt_und_Streichergebnisse_bleiben_unter_der_Mannschaftsgröße()
        ' Two players and a team size of 2. One team is created with Spieler A and then saved.
        TagMitSpielern(2, 2, 0)
        NenneMannschaften("Alpha")
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Teile("Spieler A", 0)
                    Mann.Command10.PerformClick()
                End Sub)
        ' Die Rangliste hat der Mannschaft ein Ergebnis geschrieben
        Dim M As MannschaftTyp = Nothing
        FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(M))
        FileGet(1, M, 1)
        ' Writing a gross result into the team's working record sets up the delete refusal checked
        ' below.
        M.GesBrutto = 85
        FilePut(1, M, 1)
        FileClose(1)

        Meldungen.Clear()
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    ' Answers the expected message with its "O" button; the assertion below checks
                    ' that Alpha is still there.
                    Antworte("O")
                    Mann.B_lösch.PerformClick()
                    Assert.Equal("Alpha", RTrim(Mann.ComboBox1.Text))
                    ' With a team size of 2, a drop count of 2 is not below the team size, so
                    ' after the message the field is reset to "0".
                    Mann.TStreichergebnis.Text = "2"
                    Antworte("O")
                    ' Raising LostFocus through reflection runs the field's check, which otherwise
                    ' only a real focus change would trigger.
                    GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Mann.TStreichergebnis, {EventArgs.Empty})
                    Assert.Equal("0", Mann.TStreichergebnis.Text)
                    Mann.Command10.PerformClick()
                End Sub)
        ' Exactly two boxes: the first is the refused delete and the second the rejected drop
        ' count, in the order they appeared.
        Assert.Equal(2, Meldungen.Count)
        Assert.Contains(res("636"), Meldungen(0))
        Assert.Contains(res("129"), Meldungen(1))
        Assert.Equal(New Object() {"Alpha"}, Werte("Select MannName from Mannschaft where FileNr = " & Val(File), "MannName").Select(Function(x) CObj(RTrim(x))).ToArray())
    End Sub

    ' "Neu berechnen" mit einer größeren Mannschaftsgröße (Flights je Mannschaft): die Aufstellung bekommt eine Reihe
    ' mehr, der mit der Maus gezogene Spieler bleibt, und Zurück speichert Größe und Aufstellung.
    <Fact>
    Public Sub Mannschaftsgröße_neu_berechnet_mit_gezogenem_Spieler()
        ' Three players with a team size of 2; Spieler B is dragged onto row 0 before the size is
        ' raised to 3.
        TagMitSpielern(3, 2, 0)
        NenneMannschaften("Alpha")
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Ziehe(Mann.GridNamen, "Spieler B", Mann.GridStart, 0)
                    Mann.TFlightzahl.Text = "3"
                    Mann.Button1.PerformClick()
                    ' Button1 rebuilt the lineup with three rows and kept B in the first one.
                    Assert.Equal("Spieler B,,", Aufstellung())
                    Teile("Spieler C", 2)
                    Mann.Command10.PerformClick()
                End Sub)
        Assert.Equal(3, CInt(Werte("Select Manngroesse from Datum where FileNr = " & Val(File), "Manngroesse")(0)))
        ' Lineup rows 0 and 2 are stored as Lauf 1 and 3, which is one-based with the empty middle
        ' row left out.
        Assert.Equal(New Object() {1, 3}, Werte("Select Lauf from Mannflights where FileNr = " & Val(File) & " order by Lauf", "Lauf").Select(Function(x) CObj(CInt(x))).ToArray())
    End Sub

    ' ">" ohne gewählte Reihe der Aufstellung tut nichts.
    <Fact>
    Public Sub Zurück_in_die_Namensliste_ohne_gewählte_Reihe()
        TagMitSpielern(2, 2, 0)
        NenneMannschaften("Alpha")
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Teile("Spieler A", 0)
                    Mann.GridStart.ClearSelection()
                    ' Command2 runs with no lineup row selected.
                    Mann.Command2.PerformClick()
                    ' A is still in the first row and the second row is empty.
                    Assert.Equal("Spieler A,", Aufstellung())
                    Mann.Command10.PerformClick()
                End Sub)
    End Sub

    ' Eine Karte über 18 Löcher Par 4 mit Brutto Schlägen.
    Private Shared Function Karte(ByVal Spieler As String, ByVal Brutto As Integer) As ScoreTests.Karte
        ' Über is the number of strokes over par 72 and is spread over the holes: each hole gets
        ' Über \ 18 extra strokes, and the first Über Mod 18 holes get one more. For 80, Über is
        ' 8, so holes 1 to 8 take 5 and the rest take 4, which makes 80. For 100, Über is 28, so
        ' 10 holes take 6 and 8 take 5. Below 72 the sum stays 72, so Brutto must be 72 or more.
        Dim Über As Integer = Brutto - 72
        Return New ScoreTests.Karte With {.Name = Spieler, .Schläge = Enumerable.Range(0, 18).Select(Function(i) 4 + Über \ 18 + If(i < Über Mod 18, 1, 0)).ToArray()}
    End Function

    ' Drei Flights je Mannschaft, ein Streichergebnis: die zwei besten Karten zählen.
    <Fact>
    Public Sub Mannschaftsergebnis_ohne_das_schlechteste_Ergebnis_jeder_Mannschaft()
        ' Six players, three flights per team and one dropped result.
        TagMitSpielern(6, 3, 1)
        NenneMannschaften("Alpha", "Beta")
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Teile("Spieler A", 0) : Teile("Spieler B", 1) : Teile("Spieler C", 2)
                    NeueMannschaft()
                    Teile("Spieler D", 0) : Teile("Spieler E", 1) : Teile("Spieler F", 2)
                    Mann.Command10.PerformClick()
                End Sub)
        ' Alpha gets 80, 85 and 90 and Beta gets 100, 78 and 82, entered as score cards through
        ' the new-score menu.
        ScoreTests.Eingabe(Programm.MnuScoreNeu, Karte("Spieler A", 80), Karte("Spieler B", 85), Karte("Spieler C", 90),
                           Karte("Spieler D", 100), Karte("Spieler E", 78), Karte("Spieler F", 82))
        Dim M As MannschaftTyp = Nothing
        Dim Ergebnis As New Dictionary(Of String, Short)
        FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(M))
        ' The number of records is the file length divided by the record size. Each team's gross
        ' total is keyed by its trimmed name.
        For i As Integer = 1 To LOF(1) / Len(M)
            FileGet(1, M, i)
            Ergebnis(RTrim(M.Mannschaftsname)) = M.GesBrutto
        Next
        FileClose(1)
        ' Alpha: 80 + 85 ohne 90; Beta: 78 + 82 ohne 100
        Assert.Equal(165S, Ergebnis("Alpha"))
        Assert.Equal(160S, Ergebnis("Beta"))
    End Sub

    Private Shared ReadOnly Property Loch As FLochMannschaft
        Get
            Return ValteVio.My.MyProject.Forms.FLochMannschaft
        End Get
    End Property

    ' Zieht einen Spieler aus der Namensliste N mit der Maus auf Reihe Reihe des Gitters Ziel: MouseDown, MouseMove und
    ' das MouseUp, das Mono nach einem echten Ziehen meldet: der Mauszeiger steht auf dem Ziel, und liegt es links
    ' von N (X negativ), ist Y -1.
    Friend Shared Sub Ziehe(ByVal N As DataGridView, ByVal Spieler As String, ByVal Ziel As DataGridView, ByVal Reihe As Integer)
        ' First throws when no row matches, so the player must be in the list. The row is found by
        ' comparing the right-trimmed first cell.
        Dim Zeile As Integer = N.Rows.Cast(Of DataGridViewRow).First(Function(R) RTrim(CStr(R.Cells(0).Value & "")) = Spieler).Index
        N.ClearSelection()
        N.Rows(Zeile).Selected = True
        Dim Von As Rectangle = N.GetCellDisplayRectangle(0, Zeile, False)
        ' The target is the centre of column 1 in row Reihe. It is converted through screen
        ' coordinates into the client coordinates of the source grid, so P.X turns negative when
        ' the target lies to the left of it.
        Dim Nach As Rectangle = Ziel.GetCellDisplayRectangle(1, Reihe, False)
        Dim P As Point = N.PointToClient(Ziel.PointToScreen(New Point(Nach.X + Nach.Width \ 2, Nach.Y + Nach.Height \ 2)))
        Dim M = Function(Name As String) GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The press lands 5 pixels inside the player's cell of the source grid.
        M("OnMouseDown").Invoke(N, {New MouseEventArgs(MouseButtons.Left, 1, Von.X + 5, Von.Y + 5, 0)})
        ' The move is reported with zero clicks and the left button held, ending over the target.
        M("OnMouseMove").Invoke(N, {New MouseEventArgs(MouseButtons.Left, 0, P.X, P.Y, 0)})
        Cursor.Position = N.PointToScreen(P)
        M("OnMouseUp").Invoke(N, {New MouseEventArgs(MouseButtons.Left, 1, P.X, If(P.X < 0, -1, P.Y), 0)})
    End Sub

    Private Shared Function Paarungen() As String
        ' Pairs row i of team A with row i of team B, both from column 1, for example "Spieler
        ' A-Spieler E". GridStartB needs at least as many rows as GridStart.
        Return String.Join(",", Enumerable.Range(0, Loch.GridStart.RowCount).Select(Function(i) Trim(CStr(Loch.GridStart.Rows(i).Cells(1).Value & "")) & "-" & Trim(CStr(Loch.GridStartB.Rows(i).Cells(1).Value & ""))))
    End Function

    <Fact>
    Public Sub Vier_Lochspiel_Paarungen_Team_A_gegen_Team_B_gespeichert_und_wieder_gelesen()
        ' Eight players on a match-play day; the team size and drop count are 0.
        TagMitSpielern(8, 0, 0, True)
        TeilnehmerTests.Bediene(Sub() Programm.MnuLochMannschaft.PerformClick(), Function() Loch,
                Sub()
                    Assert.Equal(4, Loch.GridStart.RowCount)
                    ' For k = 0 Spieler A goes to row 0 of team A and Spieler E to row 0 of team
                    ' B, and so on up to D against H for k = 3.
                    For k As Integer = 0 To 3
                        Ziehe(Loch.GridNamen, "Spieler " & Chr(65 + k), Loch.GridStart, k)
                        Ziehe(Loch.GridNamen, "Spieler " & Chr(69 + k), Loch.GridStartB, k)
                    Next
                    Loch.T_MannschaftA.Text = "Nord"
                    Loch.T_MannschaftB.Text = "Süd"
                    Assert.Equal("Spieler A-Spieler E,Spieler B-Spieler F,Spieler C-Spieler G,Spieler D-Spieler H", Paarungen())
                    Loch.Command10.PerformClick()
                End Sub)
        Dim Sql As String = "Select MannschaftAB, Mannschaftsname, Mannschaftsname1, StartNr from Lochmannschaft where FileNr = " & Val(File) & " order by StartNr, MannschaftAB"
        ' Werte runs the same ordered query once per column, so element i of each list belongs to
        ' the same row. Mannschaftsname holds the team name and Mannschaftsname1 the player.
        Assert.Equal("1 A Nord Spieler A,1 B Süd Spieler E,2 A Nord Spieler B,2 B Süd Spieler F,3 A Nord Spieler C,3 B Süd Spieler G,4 A Nord Spieler D,4 B Süd Spieler H",
                     String.Join(",", Werte(Sql, "StartNr").Select(Function(x, i) x.ToString & " " & RTrim(Werte(Sql, "MannschaftAB")(i)) & " " & RTrim(Werte(Sql, "Mannschaftsname")(i)) & " " & RTrim(Werte(Sql, "Mannschaftsname1")(i)))))

        ' Tag schließen und wieder öffnen: Lochmannschaft.dat kommt aus der Tabelle
        Dim TNr As Short = TurnAktuellNr
        Programm.MnuKille.PerformClick()
        Programm.ÖffneTurnier(1, TNr)
        TeilnehmerTests.Bediene(Sub() Programm.MnuLochMannschaft.PerformClick(), Function() Loch,
                Sub()
                    ' The pairings and both team names must come back from the table after
                    ' reopening.
                    Assert.Equal("Spieler A-Spieler E,Spieler B-Spieler F,Spieler C-Spieler G,Spieler D-Spieler H", Paarungen())
                    Assert.Equal("Nord", Loch.T_MannschaftA.Text)
                    Assert.Equal("Süd", Loch.T_MannschaftB.Text)
                    Loch.Command10.PerformClick()
                End Sub)
    End Sub

    ' Beantwortet FHTMFrage (Drucken oder HTML) und schließt die HTML-Ansicht FWeb, solange der Test
    ' läuft; die gezeigte HTML-Datei (FWeb löscht sie beim Schließen) steht dann in Gezeigt.
    Private Shared Ausgabe As Timer
    Private Shared Gezeigt As String
    ''' <summary>
    ''' Any earlier answering timer is disposed first, so only one is running. The new one keeps
    ''' answering every FHTMFrage and FWeb until it is replaced or disposed.
    ''' </summary>
    Private Shared Sub AntworteAusgabe(ByVal AlsHTML As Boolean)
        If Ausgabe IsNot Nothing Then Ausgabe.Dispose()
        Ausgabe = New Timer With {.Interval = 50}
        AddHandler Ausgabe.Tick, Sub()
                                     Dim F = ValteVio.My.MyProject.Forms
                                     ' Reading My.Forms.FHTMFrage creates the default instance
                                     ' when none exists, so Visible is what shows that the dialog
                                     ' is actually open.
                                     If F.FHTMFrage.Visible Then
                                         ' Option2 chooses HTML and Option1 printing, and exactly
                                         ' one of them is checked.
                                         F.FHTMFrage.Option2.Checked = AlsHTML
                                         F.FHTMFrage.Option1.Checked = Not AlsHTML
                                         F.FHTMFrage.CommandOK.PerformClick()
                                     ElseIf Application.OpenForms("FWeb") IsNot Nothing AndAlso Application.OpenForms("FWeb").Visible Then
                                         ' The file is read before Close, since FWeb deletes it on
                                         ' closing. Only files written in the last minute count.
                                         Gezeigt = NeuesHTML(Now.AddMinutes(-1))
                                         Application.OpenForms("FWeb").Close()
                                     End If
                                 End Sub
        Ausgabe.Start()
    End Sub


    ' Text der neuesten HTML-Datei in TempO\HTML, die nach Beginn geschrieben wurde.
    Friend Shared Function NeuesHTML(ByVal Beginn As DateTime) As String
        ' The backslashes in TempO become slashes so the path also works under Mono. Among the
        ' files written at or after Beginn the newest is read, and "" is returned when there is
        ' none.
        Dim Neu = IO.Directory.GetFiles(TempO.Replace("\", "/") & "/HTML").Where(Function(D) IO.File.GetLastWriteTime(D) >= Beginn).OrderBy(Function(D) IO.File.GetLastWriteTime(D)).LastOrDefault()
        Return If(Neu Is Nothing, "", IO.File.ReadAllText(Neu))
    End Function

    <Fact>
    Public Sub Aufstellung_und_Paarungen_gedruckt_und_als_HTML()
        TagMitSpielern(2, 2, 0)
        command.CommandText = "UPDATE Namelist SET Club = '' WHERE FileNr = " & Val(File)
        command.ExecuteNonQuery()
        ' Turns off demo mode and turns on the printer, which enables Command9; in demo mode the
        ' first test finds it disabled.
        DemoVers = False : PrinterTrue = True : PrinterName = ""
        NenneMannschaften("Alpha")
        Dim Html As String = ""
        ' Beginn is set one second back so that files written in the same second still count as
        ' new.
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Teile("Spieler A", 0)
                    Teile("Spieler B", 1)
                    Assert.True(Mann.Command9.Enabled)
                    AntworteAusgabe(False)
                    ' The first run answers with printing, the second with HTML. Gezeigt holds the
                    ' HTML once the second click returns.
                    Mann.Command9.PerformClick()
                    AntworteAusgabe(True)
                    Mann.Command9.PerformClick()
                    Html = Gezeigt
                    Mann.Command10.PerformClick()
                End Sub)
        Assert.Contains("Spieler A", Html)
        Dim Seite As String = NeuesPdf(Beginn, "Mannschaftsaufstellung")
        Assert.Contains("Alpha", Seite)
        Assert.Contains("Spieler A", Seite)
        Assert.Contains("Spieler B", Seite)

        ' A second day, this time for match play with two players, opened by a fresh
        ' TagMitSpielern call.
        TagMitSpielern(2, 0, 0, True)
        Beginn = Now.AddSeconds(-1)
        TeilnehmerTests.Bediene(Sub() Programm.MnuLochMannschaft.PerformClick(), Function() Loch,
                Sub()
                    Ziehe(Loch.GridNamen, "Spieler A", Loch.GridStart, 0)
                    Ziehe(Loch.GridNamen, "Spieler B", Loch.GridStartB, 0)
                    Assert.True(Loch.Command9.Enabled)
                    AntworteAusgabe(False)
                    Loch.Command9.PerformClick()
                    ' Gezeigt is reset so the assertions cannot pass on the HTML from the first
                    ' half of the test.
                    Gezeigt = ""
                    AntworteAusgabe(True)
                    Loch.Command9.PerformClick()
                    Html = Gezeigt
                    Loch.Command10.PerformClick()
                End Sub)
        Assert.Contains("Spieler A", Html)
        Assert.Contains("Spieler B", Html)
        Dim Pdf As String = NeuesPdf(Beginn, "Paarungen")
        Assert.Contains("Einzel", Pdf)
        Assert.Contains("11.0", Pdf)
        Assert.Contains("12.0", Pdf)
    End Sub

    ' Ein Scramble zu viert: in der HTML-Aufstellung steht die Flightnummer einmal über alle vier
    ' Reihen; mit dem Team in der Aufstellung öffnet das Fenster wieder.
    <Fact>
    Public Sub Team_Aufstellung_als_HTML_und_wieder_geöffnet()
        ' A scramble for four, with one flight per team.
        TagMitSpielern(4, 1, 0, Art:=T_Scramble, Teilnehmer:=4)
        ' Das Team, wie FTeam es in TeamFile.dat anlegt
        Dim T As TeamNeutyp
        T.Initialize()
        ' TeamNr 5001 and LaufId 1 describe a single team on the first round of this file.
        T.FileNr = Val(File) : T.TurnierNr = TurnAktuellNr : T.TeamNr = 5001 : T.LaufId = 1
        For i As Integer = 0 To 3
            ' Single requires exactly one name-list row with that name, because the query does not
            ' filter by file.
            T.SpNr(i) = Werte("SELECT NR FROM Namelist WHERE Name = 'Spieler " & Chr(65 + i) & "'", "NR").Single()
        Next
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        FilePut(1, T, 1)
        FileClose(1)
        ' Stores TeamFile.dat through Dateienmanager, as the Speicher calls do for the day and the
        ' course.
        Call New Dateienmanager().Speicher_Team()
        DemoVers = False
        NenneMannschaften("Alpha")
        Dim Html As String = ""
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    If Mann.ComboBox1.Items.Count = 0 Then NeueMannschaft()
                    Mann.GridNamen.Rows(0).Selected = True
                    Mann.GridStart.Rows(0).Selected = True
                    ' The first name-list row, which holds the team, goes onto the first lineup
                    ' slot.
                    Mann.Command1.PerformClick()
                    AntworteAusgabe(True)
                    Mann.Command9.PerformClick()
                    Html = Gezeigt
                    Mann.Command10.PerformClick()
                End Sub)
        Assert.Contains("rowspan=""4""", Html)
        ' Das Team steht in der Aufstellung, die Namensliste ist leer: das Fenster öffnet wieder.
        Dim Gezeigt4 As String = ""
        TeilnehmerTests.Bediene(Sub() Programm.MnuMannschaft.PerformClick(), Function() Mann,
                Sub()
                    ' The lineup is read while the form is open and checked after it has closed:
                    ' all four team members show in order.
                    Gezeigt4 = Aufstellung()
                    Mann.Command10.PerformClick()
                End Sub)
        Assert.Equal("Spieler A,Spieler B,Spieler C,Spieler D", Gezeigt4)
    End Sub
End Class
