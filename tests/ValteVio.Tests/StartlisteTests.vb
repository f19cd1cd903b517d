Imports System.Windows.Forms
Imports Xunit

' Startlisten (FVorStartliste, FStartliste, FStartlisteLoch), wie FStart sie über sein Menü öffnet.
' Die Dialoge sind modal: ein Nutzer (Timer) bedient sie Schritt für Schritt und beantwortet die
' Rückfragen (MsgBox) der Reihe nach.
Public Class StartlisteTests
    Inherits ProgrammTest

    ''' <summary>
    ''' A simulated user for the modal start-list dialogs, driven by two WinForms timers. Wenn
    ''' queues steps that run strictly in order, each once its form is visible and ready. Antworter
    ''' answers message boxes and the dialogs registered in Dialoge. The order of calls is Wenn for
    ''' every step, then Starte, then the menu click (which blocks until the dialogs close), then
    ''' Fertig. Timer ticks keep arriving inside the modal message loop, and that is what lets the
    ''' steps run while the test thread waits in PerformClick.
    ''' </summary>
    Private Class Nutzer
        ''' <summary>
        ''' Every 50 ms this timer tries the step at the head of the queue.
        ''' </summary>
        Private WithEvents Uhr As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Each step returns True once it has acted and False to be tried again on the next tick.
        ''' Only the head is ever tried, so a later step cannot run before an earlier one.
        ''' </summary>
        Private ReadOnly Schritte As New Queue(Of Func(Of Boolean))
        ''' <summary>
        ''' Answers to message boxes, used in order. When the queue is empty, every message box is
        ''' answered with Yes.
        ''' </summary>
        Public ReadOnly Antworten As New Queue(Of DialogResult)
        ''' <summary>
        ''' The text of each message box that was answered. Tests count these entries to check how
        ''' many questions were asked.
        ''' </summary>
        Public ReadOnly Fragen As New List(Of String)
        ''' <summary>
        ''' Set while a step is running. A step that clicks a button opening a modal dialog stays
        ''' inside that click while more ticks arrive, and this flag stops a second step from
        ''' starting in the meantime.
        ''' </summary>
        Private Beschäftigt As Boolean
        ''' <summary>
        ''' Start time for the 90-second limit checked in Uhr_Tick.
        ''' </summary>
        Private Beginn As Date
        ''' <summary>
        ''' The first failure from a step, from a dialog handler, or from the timeout. Fertig throws
        ''' it on the test thread.
        ''' </summary>
        Public Fehler As Exception

        ' Ein Schritt läuft, sobald sein Formular sichtbar und geladen ist (Bereit).
        Public Sub Wenn(ByVal Frm As Func(Of Form), ByVal Tun As Action, Optional ByVal Bereit As Func(Of Boolean) = Nothing)
            ' The form is fetched again on every attempt, because a form from My.Forms can be a
            ' new instance by the time the step runs.
            Schritte.Enqueue(Function()
                                 Dim F = Frm()
                                 ' If the form is missing (Offen returns Nothing when none is
                                 ' open) or not yet shown, the step waits for a later tick.
                                 If F Is Nothing OrElse Not F.Visible Then Return False
                                 ' An optional extra condition, such as Geladen, for forms that
                                 ' become visible before their data is filled in.
                                 If Bereit IsNot Nothing AndAlso Not Bereit() Then Return False
                                 Tun()
                                 Return True
                             End Function)
        End Sub

        ''' <summary>
        ''' Must be called before the blocking menu click, because after that the test thread does
        ''' not return until the dialogs have closed.
        ''' </summary>
        Public Sub Starte()
            ' Restarts the timeout clock for this run.
            Beginn = Now
            Uhr.Start()
            Antworter.Start()
        End Sub

        ''' <summary>
        ''' Called after the menu click returns. It stops both timers so they cannot act on the
        ''' forms of later tests.
        ''' </summary>
        Public Sub Fertig()
            Uhr.Stop()
            Antworter.Stop()
            ' The recorded failure is checked first, so its real cause is reported and not just
            ' the steps left over.
            If Fehler IsNot Nothing Then Throw New Exception("Nutzer: " & Fehler.Message, Fehler)
            ' A step whose form never appeared, or that never returned True, is still in the queue
            ' and makes the test fail here.
            Assert.Empty(Schritte)
        End Sub

        ' Mono lässt einen Timer nicht wieder ein, solange sein Tick läuft: die Rückfragen, die ein
        ' Schritt auslöst, beantwortet darum eine zweite Uhr.
        Private WithEvents Antworter As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Handlers keyed by Form.Name, run by Antworter whenever a visible form with that name is
        ''' open. The key "" matches forms without a name.
        ''' </summary>
        Public ReadOnly Dialoge As New Dictionary(Of String, Action(Of Form))

        ''' <summary>
        ''' Handles at most one form per tick: it returns after the first message box or registered
        ''' dialog it finds.
        ''' </summary>
        Private Sub Antworter_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Antworter.Tick
            ' A snapshot is taken with ToList because answering a form closes it and changes
            ' OpenForms during the loop.
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not F.Visible Then Continue For
                ' The message box form is recognised by its type name as a string, since no public
                ' type for it is referenced.
                If F.GetType().Name = "MessageBoxForm" Then
                    ' The question text is collected without knowing the field names: every
                    ' private String field of the box is read by reflection and the values are
                    ' joined with "|".
                    Fragen.Add(String.Join("|", F.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(F)))))
                    ' Setting DialogResult on the modal box closes it, and its caller receives
                    ' this value.
                    F.DialogResult = If(Antworten.Count > 0, Antworten.Dequeue(), DialogResult.Yes)
                    Return
                End If
                If Dialoge.ContainsKey(F.Name) Then
                    ' This timer is paused while the handler runs. The dialog stays open and keeps
                    ' its name until the handler closes it, so without the pause a later tick
                    ' could start the same handler again.
                    Antworter.Stop()
                    Try
                        Dialoge(F.Name)(F)
                    Catch ex As Exception
                        ' Only the first error is kept, so the original cause is not overwritten
                        ' by errors that follow from it.
                        If Fehler Is Nothing Then Fehler = ex
                    End Try
                    ' Restarted whether the handler succeeded or failed, so later dialogs are
                    ' still answered.
                    Antworter.Start()
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' The steps on every tick are: check the timeout, wait while a step is busy, stop when
        ''' there is an error or nothing left, otherwise try the head step.
        ''' </summary>
        Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
            ' After 90 seconds the run counts as stuck. The message names every visible form so
            ' the error shows which dialog was still waiting.
            If (Now - Beginn).TotalSeconds > 90 AndAlso Fehler Is Nothing Then
                Fehler = New TimeoutException("Schritt wartet zu lange; offen: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Name)))
            End If
            If Beschäftigt Then
                ' A busy step is blocked inside a modal dialog. Once there is an error, those
                ' dialogs are cancelled so the step's click returns and Fertig can report the
                ' error.
                If Fehler IsNot Nothing Then SchließeAlle()
                Return
            End If
            If Fehler IsNot Nothing OrElse Schritte.Count = 0 Then
                If Fehler IsNot Nothing Then SchließeAlle()
                Return
            End If
            Beschäftigt = True
            Try
                ' Peek followed by Dequeue only on True: a step that is not ready stays at the
                ' head. If a step throws, it stays queued and the error ends the run.
                If Schritte.Peek()() Then Schritte.Dequeue()
            Catch ex As Exception
                Fehler = ex
            Finally
                ' Cleared in Finally, so a step that failed does not leave the queue blocked as
                ' busy.
                Beschäftigt = False
            End Try
        End Sub

        ''' <summary>
        ''' Sets the program's UnloadperCommand flag first. It then gives every visible modal form
        ''' except the main window DialogResult Cancel, which ends each of their ShowDialog calls.
        ''' </summary>
        Private Sub SchließeAlle()
            UnloadperCommand = True
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                If F IsNot Programm AndAlso F.Visible AndAlso F.Modal Then F.DialogResult = DialogResult.Cancel
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The FVorStartliste instance from My.Forms. Reading it creates a new instance if none exists,
    ''' which the tests rely on when calling F_Load directly.
    ''' </summary>
    Private Shared ReadOnly Property Vor As FVorStartliste
        Get
            Return ValteVio.My.MyProject.Forms.FVorStartliste
        End Get
    End Property

    ' Die offene Instanz, ohne eine neue anzulegen.
    Private Shared Function Offen(Of T As Form)() As T
        ' Unlike My.Forms, this never creates a form. It returns Nothing when no form of type T is
        ' open, and Wenn treats that as not ready.
        Return Application.OpenForms.OfType(Of T).FirstOrDefault()
    End Function

    ' Eine Serie mit einem Tag (Einzel, je ein Spieler; Art > 0: Paare) und acht Teilnehmern, wie FTag und FNaListe sie anlegen.
    Private Sub TagMitAcht(Optional ByVal Lochspiel As Boolean = False, Optional ByVal Art As Short = 0)
        ' Builds the fixture by writing the working files directly and adding the players through
        ' the program's update routines.
        Dim Tage As DatumTyp
        Programm.NeueSerie("Startlisten")
        ' Creates day 1 of the new series; TurnAktuellNr then refers to that day.
        Programm.NeuerTag()
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        Tage.Turnier = "Erster Tag"
        Tage.Turnierart = Art
        ' One player per participant for singles and two for any Art above zero (pairs).
        Tage.Teilnehmer = IIf(Art = 0, 1, 2)
        Tage.Lochspiel = Lochspiel
        Tage.RG(1) = 1 : Tage.RG(2) = 1             ' volle Vorgabe
        FilePut(1, Tage, 1)
        FileClose(1)
        ' der Platz des Tages (18 Löcher), wie die Platzzuordnung ihn schreibt
        Dim Pl As PlatzZuordnungsTyp
        ' Initialize sets up the record's fixed-size arrays before the hole loop fills them.
        Pl.Initialize()
        Pl.PNr = 1
        Pl.TurnierNr = TurnAktuellNr
        Pl.Geschlecht = 2
        Pl.Name = "Testplatz"
        Pl.PPar = 72
        Pl.Farbe = 3                                ' Abschlag gelb
        Pl.Slope = 113 : Pl.CR = 72
        ' Eighteen holes with par 4 each give 72, which matches PPar, and holes are numbered 1 to
        ' 18.
        For k As Integer = 0 To 17
            Pl.NR(k) = k + 1
            Pl.Par(k) = 4
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(Pl))
        ' Written as record 1, the only course of the day.
        FilePut(1, Pl, 1)
        FileClose(1)
        For i As Integer = 1 To 8
            Dim Sp As SpielerTyp
            ' Chr(64 + i) gives the letters A to H for i = 1 to 8, so the names run "Spieler A" to
            ' "Spieler H".
            Sp.Name = "Spieler " & Chr(64 + i)
            Sp.Club = "GC Test"
            Sp.Geschlecht = 0
            ' Stamm rises with the letter, from 11 for A to 18 for H. The tier test expects the
            ' names to sort in that same order.
            Sp.Stamm = 10 + i
            Sp.Alter = 40
            Sp.NR = i
            AktualisierePool(Sp, Now, "")
            ' Entered in the day's name list under number i. Several tests delete number 1 later
            ' to separate these numbers from row positions.
            AktualisiereNamelist(Sp, TurnAktuellNr, i, True)
        Next
        ' The files were changed outside the program, so the menu enablement is checked again.
        ' Later assertions on MnuLabel depend on this.
        Programm.PruefToolbar()
    End Sub

    ' Die Startliste aus FStarts Menü, nach OK der Vorgaben: Tun mit dem geladenen Fenster.
    Private Shared Sub InDerStartliste(ByVal N As Nutzer, ByVal Tun As Action(Of FStartliste))
        ' First step: confirm the defaults in FVorStartliste. The second step then waits until
        ' FStartliste has loaded its flights.
        N.Wenn(Function() Vor, Sub() Vor.CommandOK.PerformClick())
        N.Wenn(Function() Offen(Of FStartliste)(), Sub() Tun(Offen(Of FStartliste)()), AddressOf Geladen)
        N.Starte()
        ' Blocks until the dialogs close. Tun must therefore close the list, usually with
        ' Command10; otherwise only the 90-second timeout ends the run.
        Programm.MnuStartliste.PerformClick()
        N.Fertig()
    End Sub

    ' FStartliste ist fertig geladen, wenn sie ihre Flights zeigt (während des Ladens laufen schon Nachrichten).
    Private Shared Function Geladen() As Boolean
        Dim F = Offen(Of FStartliste)()
        ' Loaded means the grid has rows and the flight count has been filled in. Checking
        ' visibility alone is not enough, because messages are already processed while the form is
        ' still loading.
        Return F IsNot Nothing AndAlso F.GridStart.RowCount > 0 AndAlso F.TFlightzahl.Text <> ""
    End Function

    Private Shared Function Namen(ByVal F As FStartliste) As List(Of String)
        ' Column 3 holds the player name. An empty slot comes back as "" after CStr, so the list
        ' always has one entry per row.
        Return F.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).ToList()
    End Function

    Private Shared Function Belegt(ByVal F As FStartliste) As List(Of String)
        Return Namen(F).Where(Function(n) n <> "").ToList()
    End Function

    ' Startliste mit "<<" gefüllt, mit Zurück gespeichert und wieder geöffnet: dieselben Namen wie vorher.
    Private Function GespeichertUndWiederGeöffnet() As List(Of String)
        ' First pass: "<<" fills every slot and the names are recorded, then Command10 saves and
        ' closes. Second pass: no defaults step is queued, since a saved start list opens without
        ' FVorStartliste.
        Dim Vorher As New List(Of String)
        Dim N As New Nutzer
        InDerStartliste(N, Sub(F)
                               F.Command3.PerformClick()
                               Vorher.AddRange(Namen(F))
                               F.Command10.PerformClick()
                           End Sub)

        Dim N2 As New Nutzer
        N2.Wenn(Function() Offen(Of FStartliste)(), Sub()
                                                      Dim F = Offen(Of FStartliste)()
                                                      ' The reopened list must show the same names in the
                                                      ' same slots.
                                                      Assert.Equal(Vorher, Namen(F))
                                                      F.Command10.PerformClick()
                                                  End Sub, AddressOf Geladen)
        N2.Starte()
        Programm.MnuStartliste.PerformClick()
        N2.Fertig()
        Return Vorher
    End Function

    ' Jeder der acht steht genau einmal in der Startliste.
    Private Shared Sub JederEinmal(ByVal F As FStartliste)
        Dim B = Belegt(F)
        ' Eight names in use and eight distinct names means no player is missing and none appears
        ' twice.
        Assert.Equal(8, B.Count)
        Assert.Equal(8, B.Distinct().Count())
    End Sub

    <Fact>
    Public Sub Vorgaben_von_Hand_Auslosungen_Startzeiten_Flight_entfernen_speichern_und_wieder_öffnen()
        TagMitAcht()
        Dim N As New Nutzer
        Dim Vorher As New List(Of String)
        N.Wenn(Function() Vor, Sub()
                                   ' Eight players in flights of four give two flights.
                                   Assert.Equal("2", Vor.TFlightzahl.Text)     ' acht Spieler in Vierern
                                   Vor.TStartzeit_H.Text = "9"
                                   Vor.TStartzeit_M.Text = "0"
                                   ' A start at 09:00 with an 8-minute interval.
                                   Vor.TIntervall.Text = "8"
                                   Vor.CommandOK.PerformClick()
                               End Sub)
        N.Wenn(Function() Offen(Of FStartliste)(), Sub()
                                                     Dim F = Offen(Of FStartliste)()
                                                     Assert.Equal(8, F.GridStart.RowCount)
                                                     ' Row 0 is the first slot of flight 1, at 09:00. Row
                                                     ' 4 is the first slot of flight 2, at 09:00 plus 8
                                                     ' minutes, which is 09:08.
                                                     Assert.Equal("09:00", CStr(F.GridStart.Rows(0).Cells(2).Value))
                                                     Assert.Equal("09:08", CStr(F.GridStart.Rows(4).Cells(2).Value))
                                                     Assert.Equal(8, F.GridNamen.RowCount)
                                                     ' von Hand: "<" setzt den gewählten Namen in den gewählten Platz, ">" nimmt ihn zurück
                                                     F.GridNamen.ClearSelection() : F.GridNamen.Rows(2).Selected = True
                                                     ' The name is read before the move, because moving
                                                     ' it changes the name list.
                                                     Dim Name As String = F.GridNamen.Rows(2).Cells(0).Value
                                                     F.GridStart.ClearSelection() : F.GridStart.Rows(5).Selected = True
                                                     F.Command1.PerformClick()
                                                     Assert.Equal(Name, CStr(F.GridStart.Rows(5).Cells(3).Value))
                                                     F.GridStart.ClearSelection() : F.GridStart.Rows(5).Selected = True
                                                     ' Taking the same name back leaves every slot empty.
                                                     F.Command2.PerformClick()
                                                     Assert.Empty(Belegt(F))
                                                     ' "<<" füllt alle Plätze, ">>" leert die Liste (nach Rückfrage)
                                                     F.Command3.PerformClick()
                                                     JederEinmal(F)
                                                     ' ">>" asks for confirmation first. No answer is
                                                     ' queued, so Antworter answers Yes.
                                                     F.Command4.PerformClick()
                                                     Assert.Empty(Belegt(F))
                                                     ' Auslosung hoch-mittel-tief, dann zufällig
                                                     F.Command8.PerformClick()
                                                     JederEinmal(F)
                                                     F.Button2.PerformClick()
                                                     JederEinmal(F)
                                                     ' Startzeit für alle Flights neu
                                                     F.Option7.Checked = True
                                                     F.TStartzeit_H.Text = "10" : F.TStartzeit_M.Text = "00"
                                                     F._Command5_2.PerformClick()
                                                     Assert.Equal("10:00", CStr(F.GridStart.Rows(0).Cells(2).Value))
                                                     Assert.Equal("10:08", CStr(F.GridStart.Rows(7).Cells(2).Value))
                                                     ' ein dritter Flight dazu und wieder entfernt
                                                     F.TFlightzahl.Text = "3"
                                                     F.Button1.PerformClick()
                                                     ' A third flight adds four rows, 12 in all. Its
                                                     ' first slot, row 8, is at 10:00 plus 2 × 8 minutes,
                                                     ' which is 10:16.
                                                     Assert.Equal(12, F.GridStart.RowCount)
                                                     Assert.Equal("10:16", CStr(F.GridStart.Rows(8).Cells(2).Value))
                                                     F.GridNamen.ClearSelection() : F.GridNamen.Rows(0).Selected = True
                                                     ' BeschrifteNeueReihe is a public method of the
                                                     ' form, called directly before removing the flight
                                                     ' with Command11.
                                                     F.BeschrifteNeueReihe(4)
                                                     F.Command11.PerformClick()              ' Flight 2, übernimmt Zeit und Tee
                                                     Assert.Equal(8, F.GridStart.RowCount)
                                                     ' Of the eight placed names only one flight's four
                                                     ' remain placed. The others go back to the name
                                                     ' list.
                                                     Assert.Equal(4, Belegt(F).Count)
                                                     ' The flight that moves up takes over 10:08 and its
                                                     ' number becomes 2.
                                                     Assert.Equal("10:08", CStr(F.GridStart.Rows(4).Cells(2).Value))
                                                     Assert.Equal("2", CStr(F.GridStart.Rows(7).Cells(0).Value))
                                                     ' Each row is stored as flight|column 1|time|name so
                                                     ' it can be compared exactly after reopening.
                                                     Vorher.AddRange(F.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)))
                                                     F.Command10.PerformClick()
                                                 End Sub, AddressOf Geladen)
        N.Starte()
        Programm.MnuStartliste.PerformClick()
        N.Fertig()

        ' gespeichert: Startlst.dat (zwei Flights) und Tabelle StartLst
        Dim Fl As FlightTyp
        ' The number of flights saved equals the file length divided by the record length: 2.
        Assert.Equal(2, CInt(FileLen("Startlst.dat") \ Len(Fl)))
        Dim SpNr = Werte("SELECT * FROM StartLst WHERE FileNr = " & Val(File) & " ORDER BY NR", "SpNr_1")
        ' The StartLst table has one row per flight, so two for this day.
        Assert.Equal(2, SpNr.Count)

        ' Tag geschlossen und wieder geöffnet (Startlst.dat aus der Tabelle), Startliste ohne Vorgaben: unverändert
        Dim Serie As Short = Val(File), Tag As Short = TurnAktuellNr
        ' (den Tag selbst speichert FTag; hier bleiben seine Dateien, wie sie sind)
        Dim Tagesdateien = {"Datum.dat", "PlatzOrd.dat"}.ToDictionary(Function(d) d, Function(d) IO.File.ReadAllBytes(d))
        ' The file is deleted so that its existence afterwards proves it was rebuilt from the
        ' StartLst table.
        Kill("Startlst.dat")
        Programm.ÖffneTurnier(Serie, Tag)
        For Each d In Tagesdateien
            IO.File.WriteAllBytes(d.Key, d.Value)
        Next
        Assert.True(Exists("Startlst.dat"))
        Dim N2 As New Nutzer
        N2.Wenn(Function() Offen(Of FStartliste)(), Sub()
                                                      Dim F = Offen(Of FStartliste)()
                                                      Dim Jetzt = F.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)).ToList()
                                                      ' With the rebuilt file, every row, including
                                                      ' flight, time and name, must match the snapshot.
                                                      Assert.Equal(Vorher, Jetzt)
                                                      F.Command10.PerformClick()
                                                  End Sub, AddressOf Geladen)
        N2.Starte()
        Programm.MnuStartliste.PerformClick()
        N2.Fertig()
    End Sub

    ' Labels & Scorekarten gibt FStarts Menü erst frei, wenn der Tag eine gespeicherte Startliste hat.
    <Fact>
    Public Sub Labels_und_Scorekarten_erst_mit_gespeicherter_Startliste()
        TagMitAcht()
        ' There is no saved start list yet, so the labels and scorecards menu is disabled.
        Assert.False(Programm.MnuLabel.Enabled)
        InDerStartliste(New Nutzer, Sub(F)
                                        F.Command3.PerformClick()
                                        F.Command10.PerformClick()
                                    End Sub)
        ' Saving with Command10 is enough to enable it.
        Assert.True(Programm.MnuLabel.Enabled)
    End Sub

    ' Spieler A ist aus dem Tag gelöscht (FNaListe): die Nummern der übrigen (2 bis 8) sind nicht ihre
    ' Zeilen in der Namensliste. Die gespeicherte Startliste kommt mit denselben Spielern wieder.
    <Fact>
    Public Sub Startliste_kommt_mit_den_Spielern_ihrer_Nummern_wieder()
        TagMitAcht()
        ' Removing number 1 (Spieler A) leaves numbers 2 to 8 in name-list rows 1 to 7. The saved
        ' list has to find players by number, not by row.
        command.CommandText = "DELETE FROM Namelist WHERE FileNr = " & Val(File) & " AND TurnierNr = " & TurnAktuellNr & " AND Nr = 1"
        command.ExecuteNonQuery()
        Dim Vorher = GespeichertUndWiederGeöffnet()
        ' Seven players are placed and A is not among them.
        Assert.Equal(7, Vorher.Where(Function(s) s <> "").Count())
        Assert.DoesNotContain("Spieler A", Vorher)
    End Sub

    ' Vierer mit vier Paaren (TeamFile.dat, wie FTeam sie anlegt): die gespeicherte Startliste kommt mit den Paaren wieder.
    <Fact>
    Public Sub Vierer_Startliste_speichern_und_mit_den_Paaren_wieder_öffnen()
        ' Art 3 means pairs, so each participant stands for two players.
        TagMitAcht(Art:=3)
        Dim T As TeamNeutyp
        T.Initialize()
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        For i As Short = 1 To 4
            T.FileNr = Val(File) : T.TurnierNr = TurnAktuellNr : T.TeamNr = 5000 + i : T.LaufId = i
            ' The pairs are players (1,2), (3,4), (5,6) and (7,8), with team numbers 5001 to 5004.
            T.SpNr(0) = 2 * i - 1 : T.SpNr(1) = 2 * i
            FilePut(1, T, i)
        Next
        FileClose(1)
        Dim Vorher = GespeichertUndWiederGeöffnet()
        ' All eight players from the four pairs are present, each once.
        Assert.Equal(8, Vorher.Where(Function(s) s <> "").Distinct().Count())
    End Sub

    ' Mannschaftstag, Vierer mit vier Paaren; das zweite Paar gehört zu keiner Mannschaft (fehlt in Mannflight.dat):
    ' nur dieses fehlt in der Namensliste, die Paare danach stehen darin.
    <Fact>
    Public Sub Paar_ohne_Mannschaft_fehlt_die_Paare_danach_bleiben()
        TagMitAcht(Art:=3)
        Dim Tage As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        ' The day now has team scoring, so pairs are matched against Mannflight.dat.
        Tage.Mannschaft = True
        FilePut(1, Tage, 1)
        FileClose(1)
        Dim T As TeamNeutyp
        T.Initialize()
        Dim M As MannFlightTyp
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(T))
        ' FilePut without a record number writes the next record in sequence, so skipping i = 2
        ' leaves three records with no gap.
        FileOpen(2, "Mannflight.dat", OpenMode.Random, , , Len(M))
        For i As Short = 1 To 4
            T.FileNr = Val(File) : T.TurnierNr = TurnAktuellNr : T.TeamNr = 5000 + i : T.LaufId = i
            T.SpNr(0) = 2 * i - 1 : T.SpNr(1) = 2 * i
            FilePut(1, T, i)
            M.TurnierNr = TurnAktuellNr : M.MannNR = 1 : M.TeamNr = T.TeamNr : M.Lauf = i
            ' The second pair (players 3 and 4, C and D) gets no team entry.
            If i <> 2 Then FilePut(2, M)
        Next
        FileClose(1, 2)
        InDerStartliste(New Nutzer, Sub(F)
                                        Dim Na = F.GridNamen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                                        ' C from the pair without a team is missing, while H from
                                        ' the fourth pair, which comes after the gap, is still
                                        ' listed.
                                        Assert.DoesNotContain("Spieler C", Na)
                                        Assert.Contains("Spieler H", Na)
                                        F.Command10.PerformClick()
                                    End Sub)
    End Sub

    ' Sieben Spieler ohne Club in Vierern, alle schon in der Startliste: "Zufall" fragt erst, ob alle entfernt
    ' werden sollen (Nein), dann, ob trotzdem neu ausgelost wird (Ja): jeder steht danach genau einmal darin.
    <Fact>
    Public Sub Zufall_mit_Spielern_in_der_Startliste()
        TagMitAcht()
        ' Deleting A leaves seven players, and clearing the clubs means none of them can be
        ' grouped by club.
        command.CommandText = "DELETE FROM Namelist WHERE FileNr = " & Val(File) & " AND TurnierNr = " & TurnAktuellNr & " AND Nr = 1"
        command.ExecuteNonQuery()
        command.CommandText = "UPDATE Namelist SET Club = '' WHERE FileNr = " & Val(File)
        command.ExecuteNonQuery()
        Dim Nachher As New List(Of String)
        Dim N As New Nutzer
        InDerStartliste(N, Sub(F)
                               F.Command3.PerformClick()
                               ' Both answers are queued before the click, because the two
                               ' questions come up while Button2 is still running. Antworter
                               ' answers them from its own timer.
                               N.Antworten.Enqueue(DialogResult.No)
                               N.Antworten.Enqueue(DialogResult.Yes)
                               F.Button2.PerformClick()
                               ' Exactly two questions: remove all (No), then draw again anyway
                               ' (Yes).
                               Assert.Equal(2, N.Fragen.Count)
                               Nachher.AddRange(Belegt(F))
                               F.Command10.PerformClick()
                           End Sub)
        Assert.Equal(7, Nachher.Distinct().Count())
        ' Seven slots in use, each with a different player.
        Assert.Equal(7, Nachher.Count)
    End Sub

    ' Hoch-Mittel-Tief auf eine schon ausgeloste Liste, "alle entfernen?" mit Ja: jeder Platz j der beiden Flights
    ' kommt aus Stufe j der nach SpV geordneten Namen (A/B, C/D, E/F, G/H).
    <Fact>
    Public Sub Hoch_Mittel_Tief_nach_Ja_zieht_die_Stufen_nach_SpV()
        TagMitAcht()
        Dim N As New Nutzer
        InDerStartliste(N, Sub(F)
                               F.Command8.PerformClick()
                               ' The second draw runs on a full list and asks one question, which
                               ' is answered Yes by default.
                               F.Command8.PerformClick()
                               Assert.Single(N.Fragen)
                               Dim Na = Namen(F)
                               For j As Integer = 0 To 3
                                   ' For tier j, the slots Na(j) and Na(4 + j) hold the two
                                   ' players of that tier in either order. With j = 0 those are A
                                   ' and B (Chr(65), Chr(66)); with j = 3 they are G and H.
                                   Assert.Equal({"Spieler " & Chr(65 + 2 * j), "Spieler " & Chr(66 + 2 * j)}, {Na(j), Na(4 + j)}.OrderBy(Function(x) x))
                               Next
                               F.Command10.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub Startzeiten_werden_im_24_Stunden_Format_gespeichert_und_Intervalle_addiert()
        ' 12-hour times are stored as 24-hour times: 01:30 PM becomes 13:30 and 12:15 AM becomes
        ' 00:15. A 24-hour time is returned unchanged.
        Assert.Equal("13:30", FStartlisteLoch.speicherStartzeit("01:30 PM"))
        Assert.Equal("00:15", FStartlisteLoch.speicherStartzeit("12:15 AM"))
        Assert.Equal("09:00", FStartlisteLoch.speicherStartzeit("09:00"))
        Dim Zeit As Date
        Assert.Equal("09:50", stringTimeadd(Zeit, "09:50"))         ' 24-Stunden-Uhr: ohne Zusatz
        ' This relies on stringTimeadd having set Zeit to 09:50, so adding 12 minutes gives 10:02.
        Assert.Equal("10:02", DateAdd(DateInterval.Minute, 12, Zeit).ToString("HH:mm", myDTFI))
    End Sub
    ' "Drucken": erst auf den Drucker, dann als HTML (FHTMFrage beantwortet); HTMLDateien bekommt die Texte
    ' der .htm-Dateien in TempO/HTML, sobald FWeb sie zeigt.
    Private Shared Sub DruckenUndHTML(ByVal N As Nutzer, ByVal Drucken As ToolStripMenuItem, ByVal HTMLDateien As List(Of String))
        ' Read by the FHTMFrage handler when it runs. Changing it between the two clicks sends the
        ' first print to the printer and the second to HTML.
        Dim Ausgabe As Boolean = False          ' False: Drucker, True: HTML
        ' Registered by form name and answered by Antworter, because Uhr is still busy with the
        ' step that clicked Drucken.
        N.Dialoge("FHTMFrage") = Sub(Fm)
                                     Dim Frage = DirectCast(Fm, FHTMFrage)
                                     Frage.Option2.Checked = Ausgabe
                                     Frage.Option1.Checked = Not Ausgabe
                                     Frage.CommandOK.PerformClick()
                                 End Sub
        N.Dialoge("FWeb") = Sub(Fm)
                                ' When FWeb appears, the HTML has already been written: every .htm
                                ' file in TempO/HTML is read, then the viewer is closed.
                                HTMLDateien.AddRange(IO.Directory.GetFiles(TempO.Replace("\", "/") & "/HTML", "*.htm").Select(Function(d) IO.File.ReadAllText(d)))
                                Fm.Close()
                            End Sub
        Assert.True(Drucken.Enabled)
        ' Each click returns only after its dialogs have been answered, so the second click starts
        ' with a fresh FHTMFrage.
        Drucken.PerformClick()
        Ausgabe = True
        Drucken.PerformClick()
    End Sub

    ' Die Startliste, mit allen acht in zwei Flights, gedruckt (PDF-Warteschlange) und als HTML geschrieben.
    <Fact>
    Public Sub Startliste_drucken_und_als_HTML()
        ' Outside the demo version, so the list is really printed.
        DemoVers = False
        TagMitAcht()
        Dim N As New Nutzer
        Dim Seiten As Integer = 0
        Dim HTMLDateien As New List(Of String)
        InDerStartliste(N, Sub(F)
                               F.Command3.PerformClick()
                               ' Counts the pages printed. Eight players in two flights fit on one
                               ' page.
                               AddHandler F.PD_Druck.PrintPage, Sub(s, e) Seiten += 1
                               DruckenUndHTML(N, F.Mnu_Druck, HTMLDateien)
                               F.Command10.PerformClick()
                           End Sub)
        Assert.Equal(1, Seiten)
        Assert.Single(HTMLDateien)
        For i As Integer = 1 To 8
            Assert.Contains("Spieler " & Chr(64 + i), HTMLDateien(0))
        Next
        ' Die Überschrift aus Ü.txt (FilePut schreibt Latin-1) kommt ohne verlorene Zeichen an
        Assert.False(HTMLDateien(0).Contains(ChrW(&HFFFD)))
        ' No message box came up while printing or writing the HTML.
        Assert.Empty(N.Fragen)
    End Sub

    ' Auf Englisch (Divers.Kultur en-GB) gedruckt: die Startliste hat die Zeile des Platzes.
    <Fact>
    Public Sub Startliste_englisch_gedruckt_mit_der_Platzzeile()
        ' Switches the culture in the settings table. Restarting the program makes it read the
        ' setting again.
        command.CommandText = "UPDATE Divers SET Kultur = 'en-GB'"
        command.ExecuteNonQuery()
        Assert.True(Programm.StarteProgramm())
        DemoVers = False
        TagMitAcht()
        ' One second earlier than now, so a PDF written in the same second still counts as new
        ' when passed to NeuesPdf.
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        Dim N As New Nutzer
        InDerStartliste(N, Sub(F)
                               F.Command3.PerformClick()
                               DruckenUndHTML(N, F.Mnu_Druck, New List(Of String))
                               F.Command10.PerformClick()
                           End Sub)
        ' The course line shows the fixture values: name Testplatz, par 72 and slope 113.
        Assert.Matches("Testplatz +Par: 72 +Slope: 113", NeuesPdf(Beginn, "Spieler H"))
    End Sub
    ' "Fahnenpositionen" der Startliste: danach öffnet FStart die Fahnenpositionen des Tages. Die 18 Positionen und
    ' ein Kommentar werden gespeichert und beim nächsten Mal wieder gezeigt; in der Demoversion wird nicht gedruckt,
    ' sonst hat die Pin-Liste je Flight Startzeit und Namen und die Positionen.
    <Fact>
    Public Sub Fahnenpositionen_speichern_wieder_zeigen_und_Pin_Liste_drucken()
        TagMitAcht()
        ' Looked up on every call, because FPin is opened by FStart only after the start list
        ' closes.
        Dim Pin = Function() Offen(Of FPin)()
        Dim N As New Nutzer
        N.Wenn(Function() Vor, Sub()
                                   Vor.TStartzeit_H.Text = "9"
                                   Vor.TStartzeit_M.Text = "0"
                                   Vor.TIntervall.Text = "10"
                                   Vor.CommandOK.PerformClick()
                               End Sub)
        N.Wenn(Function() Offen(Of FStartliste)(), Sub()
                                                     Offen(Of FStartliste)().Command3.PerformClick()
                                                     ' Fills the list and then chooses the pin positions.
                                                     ' The list closes, and FStart opens FPin afterwards.
                                                     Offen(Of FStartliste)().M_Pin.PerformClick()
                                                 End Sub, AddressOf Geladen)
        N.Wenn(Pin, Sub()
                        ' In the demo version the print button is disabled.
                        Assert.False(Pin().Command3.Enabled)
                        For Each R As DataGridViewRow In Pin().Grid1.Rows
                            ' Column 0 holds the hole number, so the holes get the positions P1x
                            ' to P18x.
                            R.Cells(1).Value = "P" & CStr(R.Cells(0).Value) & "x"
                        Next
                        Pin().Text1.Text = "Grüns schnell"
                        ' Command1 saves the positions and the comment.
                        Pin().Command1.PerformClick()
                    End Sub)
        N.Starte()
        Programm.MnuStartliste.PerformClick()
        N.Fertig()

        DemoVers = False
        Dim Beginn As DateTime = Now.AddSeconds(-1)
        Dim Gezeigt As New List(Of String)
        Dim N2 As New Nutzer
        ' The print dialog has no name under Mono, so it is caught by the "" key and confirmed
        ' with its AcceptButton.
        N2.Dialoge("") = Sub(F) F.AcceptButton.PerformClick()       ' der Druckdialog (Mono: ohne Namen)
        N2.Wenn(Function() Offen(Of FStartliste)(), Sub() Offen(Of FStartliste)().M_Pin.PerformClick(), AddressOf Geladen)
        N2.Wenn(Pin, Sub()
                         Gezeigt.AddRange(Pin().Grid1.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(1).Value)))
                         Gezeigt.Add(Pin().Text1.Text)
                         ' Prints first (Command3), then closes with Command2.
                         Pin().Command3.PerformClick()
                         Pin().Command2.PerformClick()
                     End Sub)
        N2.Starte()
        Programm.MnuStartliste.PerformClick()
        N2.Fertig()
        Dim Positionen = Enumerable.Range(1, 18).Select(Function(i) "P" & i & "x")
        ' The reopened form shows P1x to P18x in hole order, then the saved comment.
        Assert.Equal(Positionen.Concat({"Grüns schnell"}), Gezeigt)
        Dim Text As String = NeuesPdf(Beginn, "P18x")
        For Each W In Positionen
            Assert.Contains(W, Text)
        Next
        ' je Flight eine Zeile: Startzeit und die vier Namen
        Dim Flights = Text.Split(vbLf(0)).Where(Function(Z) Z.StartsWith("09:")).ToList()
        Assert.Equal({"09:00", "09:10"}, Flights.Select(Function(Z) Z.Substring(0, 5)))
        ' Each flight line names four players, and across both lines there are eight different
        ' players.
        Assert.All(Flights, Sub(Z) Assert.Equal(4, System.Text.RegularExpressions.Regex.Matches(Z, "Spieler [A-H]").Count))
        Assert.Equal(8, Flights.SelectMany(Function(Z) System.Text.RegularExpressions.Regex.Matches(Z, "Spieler [A-H]").Cast(Of System.Text.RegularExpressions.Match).Select(Function(M) M.Value)).Distinct().Count())
        ' After all dialogs have closed, the main window accepts input again.
        Assert.True(Programm.Enabled)
    End Sub
    ' Die Maus, wie der Nutzer sie führt: Drücken, Ziehen und Loslassen auf einem Gitter, Punkte in dessen Koordinaten;
    ' beim Loslassen steht der Mauszeiger auf dem Punkt.
    Private Shared Sub Maus(ByVal Gitter As DataGridView, ByVal Ereignis As String, ByVal Punkt As Drawing.Point, Optional ByVal Taste As MouseButtons = MouseButtons.Left)
        ' The cursor is placed on the drop point because the release is judged by where the
        ' pointer is. The point, given in grid coordinates, is converted to screen coordinates.
        If Ereignis = "MouseUp" Then Cursor.Position = Gitter.PointToScreen(Punkt)
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected members of Control. Calling them by
        ' reflection raises the grid's mouse events just as real input would.
        GetType(Control).GetMethod("On" & Ereignis, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Gitter, New Object() {New MouseEventArgs(Taste, 1, Punkt.X, Punkt.Y, 0)})
    End Sub

    Private Shared Function Mitte(ByVal Gitter As DataGridView, ByVal Reihe As Integer) As Drawing.Point
        Dim R = Gitter.GetCellDisplayRectangle(0, Reihe, False)
        ' The centre of the row's first cell, using integer halves. For example, a cell at X 10
        ' with width 101 gives 10 + 50 = 60.
        Return New Drawing.Point(R.X + R.Width \ 2, R.Y + R.Height \ 2)
    End Function

    ' Ein Klick auf einen Flight wählt ihn für "Entfernen"; ein Name wird aus der Namensliste in einen Platz gezogen.
    <Fact>
    Public Sub Flight_anklicken_und_Namen_in_die_Startliste_ziehen()
        TagMitAcht()
        Dim N As New Nutzer
        InDerStartliste(N, Sub(F)
                               Dim Name As String = F.GridNamen.Rows(3).Cells(0).Value
                               ' gezogen: vom vierten Namen auf den dritten Platz
                               Dim Von = Mitte(F.GridNamen, 3)
                               Dim Ziel = Mitte(F.GridStart, 2)
                               ' Ziel is in GridStart coordinates. Adding the difference in Left
                               ' and Top turns it into GridNamen coordinates, which assumes both
                               ' grids share a parent.
                               Ziel.Offset(F.GridStart.Left - F.GridNamen.Left, F.GridStart.Top - F.GridNamen.Top)
                               Maus(F.GridNamen, "MouseDown", Von)
                               Maus(F.GridNamen, "MouseMove", Ziel)
                               ' All three events go to GridNamen, the grid where the drag
                               ' started.
                               Maus(F.GridNamen, "MouseUp", Ziel)
                               Assert.Equal(Name, CStr(F.GridStart.Rows(2).Cells(3).Value))
                               ' The dragged name has left the name list, so seven names remain.
                               Assert.Equal(7, F.GridNamen.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(0).Value) <> ""))
                               ' geklickt: Flight 2 gewählt und entfernt, Flight 1 mit dem Namen bleibt
                               Maus(F.GridStart, "MouseDown", Mitte(F.GridStart, 5))
                               Maus(F.GridStart, "MouseUp", Mitte(F.GridStart, 5))
                               ' Row 5 lies in flight 2, rows 4 to 7, so clicking it selects
                               ' flight 2.
                               Assert.Equal("2", F.TNr.Text)
                               F.Command11.PerformClick()
                               ' Removing flight 2 leaves flight 1's four rows, with the dragged
                               ' name still in row 2.
                               Assert.Equal(4, F.GridStart.RowCount)
                               Assert.Equal(Name, CStr(F.GridStart.Rows(2).Cells(3).Value))
                               F.Command10.PerformClick()
                           End Sub)
    End Sub
    ' Lochmannschaft.dat, wie FLochMannschaft.speicherTeams sie schreibt: je Paarung ein Satz für A und einer für B
    ' (Freilos: die erste Paarung ohne Spieler A).
    Private Sub VierPaarungen(Optional ByVal Freilos As Boolean = False)
        ' Eight records: odd records are side A (Heim) and even ones side B (Gast).
        Dim GL As LochMannschaftTyp
        FileOpen(1, "Lochmannschaft.dat", OpenMode.Random, , , Len(GL))
        For i As Integer = 1 To 8
            GL.File = Val(File)
            GL.TurnierNr = TurnAktuellNr
            GL.LaufNr = i
            ' Integer division pairs the records into four pairings: records 1 and 2 become
            ' pairing 1, up to records 7 and 8, which become pairing 4.
            GL.StartNr = (i + 1) \ 2
            GL.Startreihe = GL.StartNr - 1
            ' With a bye, record 1 (Spieler A) gets MannNr 0; every other record uses its own
            ' number.
            GL.MannNr = If(Freilos And i = 1, 0, i)
            GL.MannNR1 = i
            GL.MannschaftAB = If(i Mod 2 = 1, "A", "B")
            GL.Mannschaftsname = If(i Mod 2 = 1, "Heim", "Gast")
            GL.Mannschaftsname1 = "Spieler " & Chr(64 + i)
            GL.StV = 10 + i
            GL.SpV = 10 + i
            GL.TSpV = ""
            GL.Ergebnis1 = ""
            FilePut(1, GL, i)
        Next
        FileClose(1)
    End Sub

    ' Lochspiel ohne Paarungen (keine Lochmannschaft.dat): die Startliste Lochspiel endet beim Laden mit Tag "1",
    ' ShowDialog kehrt zurück, das Programm läuft weiter.
    <Fact>
    Public Sub Lochspiel_Startliste_ohne_Paarungen_endet_beim_Laden()
        ' A match-play day without Lochmannschaft.dat.
        TagMitAcht(True)
        Dim N As New Nutzer
        N.Wenn(Function() Vor, Sub() Vor.CommandOK.PerformClick())
        Dim Tag As Object = Nothing
        ' The handler is attached to the My.Forms instance. It saves the form's Tag when the form
        ' closes, so the test can check how loading ended.
        AddHandler ValteVio.My.MyProject.Forms.FStartlisteLoch.FormClosed, Sub(s, e) Tag = CType(s, Form).Tag
        N.Starte()
        Programm.MnuStartlisteLoch.PerformClick()
        N.Fertig()
        Assert.Equal("1", Tag)
        ' Loading ended before anything was saved, so no start list was written.
        Assert.False(Exists("Startlst.dat"))
        Assert.True(Programm.Enabled)
    End Sub

    ' Lochspiel: Vorgaben, Paarungen (die erste ohne Spieler A) in Flights, gespeichert und unverändert wieder geöffnet;
    ' Labels/Scorekarten erst mit der gespeicherten Startliste.
    <Fact>
    Public Sub Lochspiel_Startliste_Vorgaben_Flights_speichern_und_wieder_öffnen()
        TagMitAcht(True)
        ' Pairings with a bye in the first one.
        VierPaarungen(True)
        Dim N As New Nutzer
        Dim Vorher As New List(Of String)
        N.Wenn(Function() Vor, Sub()
                                   Vor.TStartzeit_H.Text = "9"
                                   Vor.TStartzeit_M.Text = "0"
                                   Vor.TIntervall.Text = "10"
                                   Vor.CommandOK.PerformClick()
                               End Sub)
        ' The same row snapshot as in the stroke-play test: flight|column 1|time|name.
        Dim Reihen = Function(F As FStartlisteLoch) F.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)).ToList()
        N.Wenn(Function() Offen(Of FStartlisteLoch)(), Sub()
                                                         Dim F = Offen(Of FStartlisteLoch)()
                                                         ' zwei Flights zu je zwei Paarungen, ab 09:00 alle zehn Minuten
                                                         Assert.Equal("2", F.TFlightzahl.Text)
                                                         Assert.Equal(8, F.GridStart.RowCount)
                                                         ' Two flights of two pairings. Row 4 begins flight 2
                                                         ' at 09:00 plus 10 minutes, which is 09:10.
                                                         Assert.Equal("09:10", CStr(F.GridStart.Rows(4).Cells(2).Value))
                                                         ' noch keine gespeicherte Startliste: Labels/Scorekarten aus
                                                         Assert.False(F.Mnu_Labels_Scorekarten.Enabled)
                                                         ' "<<" setzt alle Paarungen in die Flights, jeder Spieler einmal
                                                         F.Command3.PerformClick()
                                                         Dim Namen = F.GridStart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).Where(Function(x) x <> "").ToList()
                                                         Assert.Equal(8, Namen.Distinct().Count())
                                                         Vorher.AddRange(Reihen(F))
                                                         F.Command10.PerformClick()
                                                     End Sub, Function() Offen(Of FStartlisteLoch)().GridStart.RowCount > 0)
        N.Starte()
        Programm.MnuStartlisteLoch.PerformClick()
        N.Fertig()
        Dim Fl As FlightTyp
        Assert.Equal(2, CInt(FileLen("Startlst.dat") \ Len(Fl)))
        ' The StartLst table also holds one row per flight.
        Assert.Equal(2, Werte("SELECT * FROM StartLst WHERE FileNr = " & Val(File), "NR").Count)
        ' wieder geöffnet (Startlst.dat da, ohne Vorgaben): unverändert
        Dim N2 As New Nutzer
        N2.Wenn(Function() Offen(Of FStartlisteLoch)(), Sub()
                                                          Dim F = Offen(Of FStartlisteLoch)()
                                                          Assert.Equal(Vorher, Reihen(F))
                                                          ' With a saved start list, labels and scorecards
                                                          ' become available.
                                                          Assert.True(F.Mnu_Labels_Scorekarten.Enabled)
                                                          F.Command10.PerformClick()
                                                      End Sub, Function() Offen(Of FStartlisteLoch)().GridStart.RowCount > 0)
        N2.Starte()
        Programm.MnuStartlisteLoch.PerformClick()
        N2.Fertig()
    End Sub

    ' Lochspiel Einzel (zwei Spieler je Paarung): die Flightgröße (2 oder 4) ist wählbar.
    <Fact>
    Public Sub Lochspiel_Einzel_Flightgröße_wählbar()
        TagMitAcht(True)
        VierPaarungen()
        Dim N As New Nutzer
        N.Wenn(Function() Vor, Sub() Vor.CommandOK.PerformClick())
        N.Wenn(Function() Offen(Of FStartlisteLoch)(), Sub()
                                                         Dim F = Offen(Of FStartlisteLoch)()
                                                         ' With two players per pairing, the flight size can
                                                         ' be chosen: both controls are enabled.
                                                         Assert.True(F.Option3.Enabled)
                                                         Assert.True(F.UpDown1.Enabled)
                                                         F.Command10.PerformClick()
                                                     End Sub, Function() Offen(Of FStartlisteLoch)().GridStart.RowCount > 0)
        N.Starte()
        Programm.MnuStartlisteLoch.PerformClick()
        N.Fertig()
    End Sub

    ' Die Lochspiel-Startliste, alle Paarungen in zwei Flights, gedruckt (PDF-Warteschlange) und als HTML geschrieben.
    <Fact>
    Public Sub Lochspiel_Startliste_drucken_und_als_HTML()
        DemoVers = False
        TagMitAcht(True)
        VierPaarungen()
        Dim N As New Nutzer
        Dim Seiten As Integer = 0
        Dim HTMLDateien As New List(Of String)
        N.Wenn(Function() Vor, Sub() Vor.CommandOK.PerformClick())
        N.Wenn(Function() Offen(Of FStartlisteLoch)(), Sub()
                                                         Dim F = Offen(Of FStartlisteLoch)()
                                                         F.Command3.PerformClick()
                                                         AddHandler F.PD_Druck.PrintPage, Sub(s, e) Seiten += 1
                                                         DruckenUndHTML(N, F.Mnu_Druck, HTMLDateien)
                                                         F.Command10.PerformClick()
                                                     End Sub, Function() Offen(Of FStartlisteLoch)().GridStart.RowCount > 0)
        N.Starte()
        Programm.MnuStartlisteLoch.PerformClick()
        N.Fertig()
        ' All four pairings fit on one printed page.
        Assert.Equal(1, Seiten)
        Assert.Single(HTMLDateien)
        For i As Integer = 1 To 8
            Assert.Contains("Spieler " & Chr(64 + i), HTMLDateien(0))
        Next
        Assert.Empty(N.Fragen)
    End Sub

    ' Flightgröße nach Datum.dat: Einzel 2 bis 4 (Schritt 1), Paare und Lochspiel 2 oder 4, größere Teams fest;
    ' die Flightzahl folgt daraus für die acht Teilnehmer.
    <Fact>
    Public Sub Flightgröße_folgt_den_Teilnehmern_des_Tages()
        TagMitAcht()
        Dim Tage As DatumTyp
        ' Each tuple holds participants, match play, minimum, value, enabled, increment and flight
        ' count. Singles: sizes 2 to 4 in steps of 1, and 8/4 gives 2 flights. Pairs: steps of 2.
        ' Threes: fixed at 3, and eight players need 3 flights. Match-play singles: steps of 2.
        For Each Fall In {(1, False, 2, 4, True, 1, "2"), (2, False, 2, 4, True, 2, "2"), (3, False, 2, 3, False, 1, "3"), (1, True, 2, 4, True, 2, "2")}
            FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
            FileGet(1, Tage, 1)
            Tage.Teilnehmer = Fall.Item1
            Tage.Lochspiel = Fall.Item2
            ' The day's record is rewritten for each case before the form reads it again.
            FilePut(1, Tage, 1)
            FileClose(1)
            ' F_Load is called directly, without showing the form, so the defaults are worked out
            ' again from the new Datum.dat.
            Vor.F_Load()
            Assert.Equal(Fall.Item3, CInt(Vor.UpDown1.Minimum))
            Assert.Equal(Fall.Item4, CInt(Vor.UpDown1.Value))
            Assert.Equal(Fall.Item5, Vor.UpDown1.Enabled)
            ' The increment is checked only when the control is enabled, because a fixed size
            ' cannot be changed.
            If Fall.Item5 Then Assert.Equal(Fall.Item6, CInt(Vor.UpDown1.Increment))
            Assert.Equal(Fall.Item7, Vor.TFlightzahl.Text)
        Next
    End Sub
End Class
