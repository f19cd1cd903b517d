Imports System.Windows.Forms
Imports Xunit

' Teilnehmer des Tages (FNaListe über FStart.RufNamen) und Teams (FTeam über FStarts Menü).
Public Class TeilnehmerTests
    Inherits ProgrammTest

    ' Ein Tag einer neuen Serie, wie FStart ihn anlegt und FTag ihn speichert (Datum.dat, Datum).
    Friend Shared Sub NeuerTurniertag(ByVal Art As Short, ByVal Teilnehmer As Short)
        ' Builds the day in three steps. NeueSerie and NeuerTag create a series with one day. The
        ' day's record in Datum.dat is then edited directly. ÖffneTurnier finally opens that day,
        ' so each test starts with a known type and participant count.
        Programm.NeueSerie("Serie")
        Dim TNr As Short = Programm.NeuerTag()
        Dim Tage As DatumTyp = Nothing
        ' Initialize sets up the structure's fixed-size members so that Len(Tage) gives the record
        ' length the random-access file is opened with.
        Tage.Initialize()
        ' Record 1 is read, its title, type and participant count are changed, and it is written
        ' back to the same position before the file is closed.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        Tage.Turnier = "Tag 1"
        Tage.Turnierart = Art
        Tage.Teilnehmer = Teilnehmer
        FilePut(1, Tage, 1)
        FileClose(1)
        Dim Dm As New Dateienmanager
        ' Speicher_Datum runs only after the edited record is back in the file and file number 1
        ' has been closed again.
        Dm.Speicher_Datum()
        ' File holds the series number as text; Val and CShort turn it into the number
        ' ÖffneTurnier takes, together with the day number NeuerTag returned.
        Programm.ÖffneTurnier(CShort(Val(File)), TNr)
    End Sub

    ' Zeigt ein Formular modal (Zeige) und bedient es, sobald es offen ist; schließt danach.
    ' Ein MsgBox, das dabei aufgeht, wird mit OK beantwortet und in Meldungen gezählt.
    Friend Shared Meldungen As Integer
    ''' <summary>
    ''' Zeige blocks while the form is shown modally, so the work has to come from a Windows Forms
    ''' timer, whose Tick runs on the UI thread inside that modal loop.
    ''' </summary>
    Friend Shared Sub Bediene(ByVal Zeige As Action, ByVal Form As Func(Of Form), ByVal Tun As Action)
        Dim Fehler As Exception = Nothing
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               ' Stopped before anything else, so Tun runs once even if it opens
                               ' further dialogs whose own loops would keep the timer ticking.
                               T.Stop()
                               ' The form is fetched before Tun, so the instance that was shown is
                               ' the one closed afterwards, even if Tun disposes it and the
                               ' default-instance property would hand out a new one.
                               Dim F As Form = Form()
                               Try
                                   ' A failed assertion is kept in Fehler instead of being thrown
                                   ' out of the Tick, so the form is still closed and Zeige can
                                   ' return.
                                   Tun()
                               Catch ex As Exception
                                   Fehler = ex
                               End Try
                               ' Tun may already have closed the form with one of its buttons; in
                               ' every other case this Close ends Zeige's modal loop.
                               If Not F.IsDisposed Then F.Close()
                           End Sub
        T.Start()
        Zeige()
        T.Dispose()
        ' Rethrown only after Zeige has returned, with the original failure as inner exception so
        ' the test report shows it.
        If Fehler IsNot Nothing Then Throw New Exception("Beim Bedienen", Fehler)
    End Sub

    ' Schließt das nächste Meldungsfenster, das aufgeht.
    Friend Shared Sub BeantworteMeldung()
        ' Must be called before the action that opens the box. The timer polls every 50 ms until a
        ' window whose type name contains MessageBox appears, then counts and closes only that
        ' one.
        Dim M As New Timer With {.Interval = 50}
        AddHandler M.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.GetType().Name.Contains("MessageBox") Then
                                       M.Stop()
                                       Meldungen += 1
                                       F.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        M.Start()
    End Sub

    ''' <summary>
    ''' Returns the default instance, the same form RufNamen shows, so the helpers below and the
    ''' test bodies work on one object.
    ''' </summary>
    Private Shared ReadOnly Property Liste As FNaListe
        Get
            Return ValteVio.My.MyProject.Forms.FNaListe
        End Get
    End Property

    ' Name wie "Nachname, Vorname": in die beiden Felder getippt
    Private Shared Sub Neu(ByVal Name As String, ByVal Stamm As String, ByVal Club As String)
        ' Name is split at ", ": part 0 goes to TextName and part 1 to TextVorname. A name without
        ' that separator therefore fails with an index error, and Jahrgang is always 1970.
        Liste.CmdNeu.PerformClick()
        Liste.TextName.Text = Split(Name, ", ")(0)
        Liste.TextVorname.Text = Split(Name, ", ")(1)
        Liste.TextStamm.Text = Stamm
        Liste.TextClub.Text = Club
        Liste.TextJahrgang.Text = "1970"
        Liste.CmdSpeichern.PerformClick()
    End Sub

    Private Shared Sub Wähle(ByVal Name As String)
        ' Compares against the second column and selects each row with exactly that text. Earlier
        ' selections are not cleared. The selection is what CmdSpeichern, CmdLöschen and the text
        ' fields then work on.
        For Each R As DataGridViewRow In Liste.Grid1.Rows
            If CStr(R.Cells(1).Value) = Name Then R.Selected = True
        Next
    End Sub

    Private Shared Function Namen(ByVal Tabelle As String) As String
        ' Pooldat is read unfiltered and sorted by name; every other table is limited to the
        ' current series (FileNr) and sorted by number, which is why the Pooldat line in the first
        ' test starts with number 2.
        Dim Sql As String = "Select Nr, Name, Club, Stamm from " & Tabelle & IIf(Tabelle = "Pooldat", " order by Name", " where FileNr = " & Val(File) & " order by Nr")
        ' The same query runs once per column; the four lists line up by index because the ORDER
        ' BY is identical each time.
        Dim Nr = Werte(Sql, "Nr"), N = Werte(Sql, "Name"), C = Werte(Sql, "Club"), S = Werte(Sql, "Stamm")
        ' Each row becomes number, name, club and handicap joined by spaces. RTrim drops the
        ' padding of fixed-width fields, and an empty club leaves two spaces, as in "1 Adler,
        ' Anton  12". The invariant culture prints 11.9 with a dot.
        Return String.Join("; ", Enumerable.Range(0, N.Count).Select(Function(i) Nr(i).ToString & " " & RTrim(N(i)) & " " & RTrim(C(i)) & " " & CSng(S(i)).ToString(Globalization.CultureInfo.InvariantCulture)))
    End Function

    <Fact>
    Public Sub Drei_Teilnehmer_einer_aus_dem_Pool_einer_geändert_einer_entfernt()
        ' Aus einer früheren Serie im Pool
        Dim P As SpielerTyp
        ' A pool entry from an earlier series with handicap 18.4 and Geschlecht 1, which the list
        ' must take over when the entry is picked.
        P.Name = "Pohl, Paula" : P.Club = "GC Alt" : P.Stamm = 18.4 : P.Geschlecht = 1 : P.Jahrgang = 1960
        AktualisierePool(P, Now, "")
        NeuerTurniertag(T_Einzel, 1)

        Bediene(AddressOf Programm.RufNamen, Function() Liste,
                Sub()
                    ' Picking the pool entry fills the fields; saving it makes Pohl number 1 of
                    ' the day.
                    Liste.ComboPool.SelectedItem = "Pohl, Paula"
                    Assert.Equal("GC Alt", Liste.TextClub.Text)
                    Liste.CmdSpeichern.PerformClick()
                    Neu("Adler, Anton", "12,5", "GC Neu")
                    Neu("Berg, Bernd", "30", "GC Neu")
                    Wähle("Adler, Anton")
                    ' With Adler selected, club and handicap are edited and saved over the
                    ' existing entry instead of adding a new one.
                    Liste.TextClub.Text = "GC Berg"
                    Liste.TextStamm.Text = "11.9"
                    Liste.CmdSpeichern.PerformClick()
                    Wähle("Berg, Bernd")
                    ' Deleting Berg removes him from the day's list only. Namelist keeps two
                    ' entries, Poolfile still has Berg as 3, and Pooldat lists all three with Pohl
                    ' under number 0.
                    Liste.CmdLöschen.PerformClick()
                    Assert.Equal(2, Liste.Grid1.Rows.Count)
                End Sub)

        Assert.Equal("1 Pohl, Paula GC Alt 18.4; 2 Adler, Anton GC Berg 11.9", Namen("Namelist"))
        Assert.Equal("1 Pohl, Paula GC Alt 18.4; 2 Adler, Anton GC Berg 11.9; 3 Berg, Bernd GC Neu 30", Namen("Poolfile"))
        Assert.Equal("2 Adler, Anton GC Berg 11.9; 3 Berg, Bernd GC Neu 30; 0 Pohl, Paula GC Alt 18.4", Namen("Pooldat"))
        ' Geschlecht is never typed, so the 1 here can only come from the pool entry picked above.
        Assert.Equal(New List(Of Object) From {1}, Werte("Select Geschlecht from Namelist where Name = 'Pohl, Paula'", "Geschlecht").Select(Function(x) CObj(CInt(x))).ToList())
    End Sub

    <Fact>
    Public Sub Ein_Name_steht_nur_einmal_und_Nummern_werden_nach_dem_Entfernen_nicht_neu_vergeben()
        NeuerTurniertag(T_Einzel, 1)
        ' Meldungen is shared across tests and must be reset before counting.
        Meldungen = 0
        Bediene(AddressOf Programm.RufNamen, Function() Liste,
                Sub()
                    Neu("Adler, Anton", "12", "")
                    Neu("Berg, Bernd", "20", "")
                    ' Armed before the lower-case duplicate of Adler. That duplicate is expected
                    ' to raise exactly one message and not be saved, so Adler keeps handicap 12.
                    BeantworteMeldung()
                    Neu("adler, anton", "5", "")
                    Wähle("Berg, Bernd")
                    ' Berg, number 2, is deleted. Cramer then gets 3 rather than the freed 2, and
                    ' Berg, added again, gets his 2 back, as both tables show.
                    Liste.CmdLöschen.PerformClick()
                    Neu("Cramer, Carl", "25", "")
                    Neu("Berg, Bernd", "20", "")
                End Sub)

        Assert.Equal(1, Meldungen)
        Assert.Equal("1 Adler, Anton  12; 2 Berg, Bernd  20; 3 Cramer, Carl  25", Namen("Namelist"))
        Assert.Equal("1 Adler, Anton  12; 2 Berg, Bernd  20; 3 Cramer, Carl  25", Namen("Poolfile"))
    End Sub

    ' Nachname und Vorname ergeben den Namen "Nachname, Vorname", den die Ergebnisliste
    ' (FVierer.SpielerDetails) als "Vorname Nachname" liest; ohne Vorname wird nichts gespeichert.
    <Fact>
    Public Sub Nachname_und_Vorname_ergeben_den_Namen_den_die_Listen_lesen()
        NeuerTurniertag(T_Einzel, 1)
        Bediene(AddressOf Programm.RufNamen, Function() Liste,
                Sub()
                    Liste.CmdNeu.PerformClick()
                    ' Both names typed into the surname field with no Vorname are refused, so the
                    ' grid stays empty.
                    Liste.TextName.Text = "Hans Müller"
                    Liste.CmdSpeichern.PerformClick()
                    Assert.Equal(0, Liste.Grid1.Rows.Count)
                    Liste.TextName.Text = "Müller"
                    Liste.TextVorname.Text = "Hans"
                    Liste.CmdSpeichern.PerformClick()
                    ' Selecting the saved row splits "Müller, Hans" back into the two fields.
                    Wähle("Müller, Hans")
                    Assert.Equal({"Müller", "Hans"}, {Liste.TextName.Text, Liste.TextVorname.Text})
                End Sub)
        Assert.Equal("1 Müller, Hans  0", Namen("Namelist"))
        Dim Name As String = "", Club As String = "", Pro As Boolean
        ' Player number 1 is read the way the result list reads it, first name first.
        ValteVio.My.MyProject.Forms.FVierer.SpielerDetails(1, Name, Club, Pro)
        Assert.Equal("Hans Müller", Name)
    End Sub

    <Fact>
    Public Sub Vierer_zwei_Paare_gebildet_und_gespeichert_eines_gelöscht()
        NeuerTurniertag(T_Vierer, 2)
        Dim i As Short
        For Each N As String In {"Adler, Anton", "Berg, Bernd", "Cramer, Carl", "Dorn, Doris"}
            Dim S As SpielerTyp
            ' i starts at 0, so the four players get handicaps 10 to 13; the same Nr variable is
            ' handed to both calls so pool file and day list are written together.
            S.Name = N : S.Club = "" : S.Stamm = 10 + i
            Dim Nr As Short = 0
            AktualisierePoolfile(S, Now, Nr)
            AktualisiereNamelist(S, TurnAktuellNr, Nr, True)
            i += 1
        Next
        Dim Teams As FTeam = Nothing
        Bediene(Sub() Programm.MnuTeams.PerformClick(), Function() ValteVio.My.MyProject.Forms.FTeam,
                Sub()
                    Teams = ValteVio.My.MyProject.Forms.FTeam
                    Assert.Equal(4, Teams.Grid1.Rows.Count)
                    ' Rows 0 and 3 are paired first, then the two rows that remain. The first team
                    ' holds Adler and Dorn, the second Berg and Cramer.
                    Teams.Grid1.Rows(0).Selected = True
                    Teams.Grid1.Rows(3).Selected = True
                    Teams.Command1.PerformClick()
                    Teams.Grid1.Rows(0).Selected = True
                    Teams.Grid1.Rows(1).Selected = True
                    Teams.Command1.PerformClick()
                    Assert.Equal(2, Teams.Grid2.Rows.Count)
                    Assert.Equal(0, Teams.Grid1.Rows.Count)
                    ' Deleting the first pair returns its two players to Grid1 and leaves only the
                    ' second pair as a team.
                    Teams.Grid2.Rows(0).Selected = True
                    Teams.Command3.PerformClick()
                    Assert.Equal(1, Teams.Grid2.Rows.Count)
                    Assert.Equal(2, Teams.Grid1.Rows.Count)
                End Sub)

        Dim Sql As String = "Select TeamNr, SpNr_1, SpNr_2, SpNr_3 from TeamFile where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr
        ' One row is expected: team 5002 with players 2 and 3 and no third player.
        Assert.Equal("5002: 2 3 0", String.Join(",", Werte(Sql, "TeamNr").Select(Function(t, k) t.ToString & ": " & Werte(Sql, "SpNr_1")(k).ToString & " " & Werte(Sql, "SpNr_2")(k).ToString & " " & Werte(Sql, "SpNr_3")(k).ToString)))
        Dim Team As TeamNeutyp = Nothing
        Team.Initialize()
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(Team))
        ' LOF divided by the record length counts the records, so TeamFile.dat must hold just the
        ' remaining team.
        Assert.Equal(1L, LOF(1) \ Len(Team))
        FileGet(1, Team, 1)
        FileClose(1)
        Assert.Equal(5002S, Team.TeamNr)
        ' Der Name des Paares (Teamlist), wie Scoreeingabe und Jahreswertung ihn lesen
        Assert.Equal("Berg, B. / Cramer, C.", TeamName_TeamNr(Team.TeamNr, " / "))
        Assert.Equal({5002S}, Werte("Select TeamNr from Teamlist where FileNr = " & Val(File), "TeamNr").Select(Function(x) CShort(x)).ToArray())
    End Sub
End Class
