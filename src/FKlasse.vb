' Lets the user set handicap class limits for a tournament, per player group (0 and 1 by gender, 2
' for all players) and per class count, and shows how many loaded players fall into each class.
' HoleStammvorgaben loads each player's Stamm value and gender, HoleWerte copies the stored limits
' from Klass into the tens and tenths boxes, and Spielerzahl counts players between each class's
' lower bound (Hcp) and its limit. The box handlers keep the limits ascending and recompute the
' next class's lower bound, while Command3 instead splits the eligible players evenly over the
' classes. ZwischenSpeicher must run before the group or class count changes so edits survive in
' Klass, and Command1 writes them to Datum.dat.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FKlasse
	Inherits System.Windows.Forms.Form
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Class count per group index 0, 1, 2; ZahlKlassen(Geschlecht) - 1 is both the last class
    ''' index and the second index into Klass.
    ''' </summary>
    Private ZahlKlassen(2) As Short
    Private IO() As Single
    Private IU() As Single
    Private MaxHcp As Short 'Zum Abbruch der Hcp Berechnung, wenn Obergrenze erreicht
    Private Doppelt As Boolean
    ''' <summary>
    ''' While True, the box and option handlers skip their adjustments; HoleWerte sets it around its
    ''' own box updates and restores the previous value afterwards.
    ''' </summary>
    Private Sperre As Boolean
    Private GanzeZahl As Boolean
    ''' <summary>
    ''' From this value upward, limits move in whole steps: the next lower bound is limit + 1.0 and
    ''' the tenths box is forced to 0. Below it the step is 0.1.
    ''' </summary>
    Private Grenzwert As Short
    ''' <summary>
    ''' TurnierStamm and Sex are parallel and 1-based with Turnierspielerzahl entries;
    ''' HoleStammvorgaben never fills index 0.
    ''' </summary>
    Private TurnierStamm() As Single
    Private Sex() As Short
    Private Turnierspielerzahl As Short
    ''' <summary>
    ''' Tens value of each class after the last handled change; the Zehner handler compares against
    ''' it to tell a raise from a lowering.
    ''' </summary>
    Private LetztZehner() As Short
    ''' <summary>
    ''' Stored upper limits as Klass(group, class count - 1, class), so each group and each class
    ''' count keeps its own set.
    ''' </summary>
    Private Klass(2, 5, 5) As Single
    Private Einser(5) As System.Windows.Forms.ComboBox
    Private Zehner(5) As System.Windows.Forms.ComboBox
    Private TSpieler(5) As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Hcp(k) shows the lower bound of class k for k &gt;= 1; every write here targets Hcp(k + 1),
    ''' so Hcp(0) is never set.
    ''' </summary>
    Private Hcp(5) As System.Windows.Forms.TextBox
    Private Klasse(5) As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Option2 sets 0, Option1 sets 1, Check1 (team) sets 2; Berechtigt admits every player when it
    ''' is 2.
    ''' </summary>
    Private Geschlecht As Short
    Private Frame1(5) As System.Windows.Forms.GroupBox
    Private SpArt(5) As System.Windows.Forms.ComboBox
    Private KlassenzahlMax As Short
    Private MDat As String
    Private Comb1 As Short
    ''' <summary>
    ''' When True, ZwischenSpeicher leaves Klass unchanged.
    ''' </summary>
    Private SpeicherSperre As Boolean


    ''' <summary>
    ''' Handles a new tens value for class i, taken from the box's Tag. Raising it can push later
    ''' limits up, and lowering it can push earlier limits down, so the limits stay ascending and
    ''' each class keeps room for at least one value.
    ''' </summary>
    Private Sub Zehner_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim j As Single
        Dim k As Short, i As Short, n As Short
        Dim q As Single
        Dim Zehner As System.Windows.Forms.ComboBox
        Zehner = CType(eventSender, System.Windows.Forms.ComboBox)
        i = CType(Zehner.Tag, Short)
        If Sperre Then Exit Sub
        ' The direction comes from LetztZehner, which HoleLetzteWerte refreshes at the end of this
        ' handler.
        If Val(Me.Zehner(i).Text) > Me.LetztZehner(i) Then 'Aktula Ist ohere Wert

            'Berechnung des HCP Grenzwert wg Handicapumkehr
            n = MaxHcp - (ZahlKlassen(Geschlecht) - i - 1)

            ' n leaves one whole step below MaxHcp for each class after i. For example, with
            ' MaxHcp 54, four classes and i = 1, n = 54 - 2 = 52, so a limit of 53 is cut back to
            ' 52.
            k = i
            If Me.ZEwert(k) > n Then Me.Zehner(k).SelectedIndex = ZehnerWert(n) : Einser(k).SelectedIndex = EinerWert(n)
            ' At or above Grenzwert only whole limits are allowed, so the tenths are reset to 0
            ' and the box is locked.
            If Me.ZEwert(k) >= Grenzwert Then Einser(k).SelectedIndex = 0 : Einser(k).Enabled = False
            If Me.ZEwert(k) >= Grenzwert Then j = 1.0# Else j = 0.1#
            Hcp(k + 1).Text = Format((Me.ZEwert(k)) + j, "0.0")
            ' Cascades upward: where the new lower bound Hcp(k) exceeds class k's limit, that
            ' limit is raised to the bound and the following lower bound is recomputed.
            For k = i + 1 To ZahlKlassen(Geschlecht) - 1
                If KiP(Hcp(k).Text, False) > Me.ZEwert(k) Then
                    If KiP(Hcp(k).Text, False) >= Grenzwert Then j = 1.0# Else j = 0.1#
                    Me.Zehner(k).SelectedIndex = ZehnerWert(KiP(Me.Hcp(k).Text, False))
                    Me.Einser(k).SelectedIndex = EinerWert(KiP(Me.Hcp(k).Text, False))
                    ' Under Option Strict Off, text + number adds numerically because j is
                    ' numeric.
                    Me.Hcp(k + 1).Text = Format(Me.Hcp(k).Text + j, "0.0")
                End If
            Next k

        ElseIf Val(Me.Zehner(i).Text) < Me.LetztZehner(i) Then 'Aktula Ist niedrigerer Wert
            ' The lowest allowed limit for class i is i/10. For i = 3 that is 0.3, which leaves
            ' 0.0, 0.1 and 0.2 for the three classes below.
            q = i / 10
            k = i
            If (Me.ZEwert(k)) < q Then
                Me.Zehner(k).SelectedIndex = ZehnerWert(q)
                Me.Einser(k).SelectedIndex = EinerWert(q)
            End If
            If (Me.ZEwert(k)) >= Grenzwert Then j = 1.0# Else j = 0.1#
            Me.Hcp(k + 1).Text = Format((Me.ZEwert(k)) + j, "0.0")
            If k > 0 Then 'Abw√§rtsl‚Ä°uz Prooperimm
                ' Cascades downward: a class whose limit is not below the next class's limit is
                ' set one step (0.1, or 1.0 above Grenzwert) under it, and the next class's lower
                ' bound becomes that class's own limit. Example: limits 10.0 and 12.0 with class 1
                ' lowered to 9.5 give Hcp(1) = 9.5 and a class 0 limit of 9.4.
                For k = i - 1 To 0 Step -1
                    If Me.ZEwert(k) >= Me.ZEwert(k + 1) Then
                        Me.Hcp(k + 1).Text = Format(Me.ZEwert(k + 1), "0.0")
                        If KiP(Me.Hcp(k + 1).Text, False) <= Grenzwert Then j = 0.1# Else j = 1.0#
                        Me.Zehner(k).SelectedIndex = ZehnerWert(KiP(Me.Hcp(k + 1).Text, False) - j)
                        Me.Einser(k).SelectedIndex = EinerWert(KiP(Me.Hcp(k + 1).Text, False) - j)
                    End If
                Next k
            End If
        End If
        ' Rebases the tens for the next comparison, then refreshes the counts.
        HoleLetzteWerte()
        Spielerzahl()
    End Sub


    ''' <summary>
    ''' A close not started by Command1 or Command2 is cancelled and routed through Command2, so
    ''' closing the window acts as Cancel. FStart is put on top in every case.
    ''' </summary>
    Private Sub FKlasse_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not UnloadperCommand Then
            e.Cancel = True
            Command2.PerformClick()
        End If

        FStart.TopMost = True
    End Sub
    Private Sub FKlasse_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then WinHelp(Me, HelpContextID)
    End Sub

    ''' <summary>
    ''' Writes the limits and game types back where FKlasse_Load read them, record 1 of Datum.dat:
    ''' the individual ranking into KlHandiE_m/_f, KlasseE and SpArtE_*, otherwise KlHandi_m/_f,
    ''' Klasse and SpArt_*. Group 2 (all players) goes into _m with Klasse 3, groups 0 and 1 into
    ''' _m and _f with Klasse 1 or 2 for the group shown. Only the upper limits of all classes but
    ''' the last are stored; NettoKl adds the last one.
    ''' The dialog ends through DialogResult, not Hide: under Mono a nested modal dialog ended by
    ''' Hide leaves its owner (FTag) disabled.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim Datum As DatumTyp
        Dim nDatei As Integer, k As Short
        Dim KlM(5) As Single, KlF(5) As Single, Arten(5) As String
        ' Saves the boxes into Klass first, so the shown group's edits are included.
        ZwischenSpeicher()
        For k = 0 To 5
            If Geschlecht = 2 Then
                If k < ZahlKlassen(2) - 1 Then KlM(k) = Klass(2, ZahlKlassen(2) - 1, k)
            Else
                If k < ZahlKlassen(0) - 1 Then KlM(k) = Klass(0, ZahlKlassen(0) - 1, k)
                If k < ZahlKlassen(1) - 1 Then KlF(k) = Klass(1, ZahlKlassen(1) - 1, k)
            End If
            ' The boxes list Z, S and P in this order.
            Arten(k) = Mid("ZSP", SpArt(k).SelectedIndex + 1, 1)
        Next k
        nDatei = FreeFile()
        ' The record length matches DatumTyp. Record 1 is read before it is written, so fields
        ' other than the class settings go back unchanged.
        FileOpen(nDatei, "Datum.dat", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Datum))
        FileGet(nDatei, Datum, 1)
        With Datum
            If Einzelwertung Then
                .KlHandiE_m = KlM : .KlHandiE_f = KlF : .KlasseE = Geschlecht + 1
                .SpArtE_0 = Arten(0) : .SpArtE_1 = Arten(1) : .SpArtE_2 = Arten(2)
                .SpArtE_3 = Arten(3) : .SpArtE_4 = Arten(4) : .SpArtE_5 = Arten(5)
            Else
                .KlHandi_m = KlM : .KlHandi_f = KlF : .Klasse = Geschlecht + 1
                .SpArt_0 = Arten(0) : .SpArt_1 = Arten(1) : .SpArt_2 = Arten(2)
                .SpArt_3 = Arten(3) : .SpArt_4 = Arten(4) : .SpArt_5 = Arten(5)
            End If
        End With
        FilePut(nDatei, Datum, 1)
        FileClose(nDatei)
        ' FTag's Speichern recalculates the saved cards in the new classes.
        DatenChange = True
        Tag = "OK"
        UnloadperCommand = True
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Closes without saving; Datum.dat keeps its limits.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Tag = ""
        UnloadperCommand = True
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Command8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Click
        WinHelp(Me, HelpContextID)
    End Sub


    Public Sub VerkleinerForm()
    End Sub

    ''' <summary>
    ''' Fills TSpieler with eligible players per class. Class j covers Hcp(j) up to its own limit,
    ''' and class 0 starts at -100. Each player is counted only in the first range that holds them,
    ''' and with no players loaded all six boxes show 0.
    ''' </summary>
    Public Sub Spielerzahl()
        Dim j As Short
        Dim Max(5) As Single, Min(5) As Single
        Dim Summe(5) As Short
        Dim i As Short, k As Short, z As Short

        Max(0) = -100
        If Turnierspielerzahl = 0 Then
            For j = 0 To 5
                TSpieler(j).Text = "0"
            Next j

        Else
            For j = 0 To ZahlKlassen(Geschlecht) - 1
                TSpieler(j).Text = ""
                ' Despite the names, Min(j) holds the upper limit of class j and Max(j) its lower
                ' bound. Example: limit 9.9 and Hcp(1) = 10.0 put a player with 12.3 outside class
                ' 0 and into class 1 if its limit is 18.0.
                Min(j) = Val(Zehner(j).Text) + Val(Einser(j).Text) / 10
                If j > 0 Then Max(j) = Hcp(j).Text
            Next j
            For i = 1 To Turnierspielerzahl
                For j = 0 To ZahlKlassen(Geschlecht) - 1
                    ' And evaluates both sides, so Berechtigt is called even when the range test
                    ' fails; the result is the same either way.
                    If (TurnierStamm(i) >= Max(j) And TurnierStamm(i) <= Min(j)) And Berechtigt(Geschlecht, i, Sex(i)) Then
                        Summe(j) = Summe(j) + 1
                        Exit For
                    End If
                Next j
            Next i
            For j = 0 To ZahlKlassen(Geschlecht) - 1
                TSpieler(j).Text = Format$(Summe(j), "0")
            Next j
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the group is 2, or when the player's gender equals group 0 or 1. Otherwise
    ''' it returns False through the function's default value; i has no effect on the result.
    ''' </summary>
    Public Function Berechtigt(ByRef Sex As Short, ByRef i As Short, ByRef GeschlechtNaliste As Short) As Boolean
        If (Sex < 2 AndAlso GeschlechtNaliste <> Sex) Then Exit Function
        Berechtigt = True
    End Function

    ''' <summary>
    ''' Splits the eligible players as evenly as possible over the classes. The limit of each class
    ''' is the Stamm of its last player in the sorted order.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim i As Short, j As Short, k As Short, l As Short, z As Short, d As Short, zz As Short, SpielerzahlProKlasse(6) As Short, Erg As Long
        Dim Handiwert(6) As Single, SummeHandis(6) As Single, q As Single, x As Short
        Dim KlammerText As String, AsciZahl As String, KlammerUeberschrift As String
        Dim e As Short, f As Short

        d = 0 'Nicht Ausgewertete Spieler
        l = 0 'Summe Sex Spieler
        For d = 1 To Turnierspielerzahl
            If Berechtigt(Geschlecht, d, Sex(d)) Then l = l + 1
        Next d
        ' x is the remainder, and the first x classes take one extra player. With 10 players and 3
        ' classes, x = 1 and the base is 9/3 = 3, giving 4, 3 and 3.
        x = l Mod ZahlKlassen(Geschlecht) 'Rest bestimmen

        'HAndipunktwerte in Feld Isperen
        For k = 0 To ZahlKlassen(Geschlecht) - 1
            SpielerzahlProKlasse(k) = CShort((l - x) / ZahlKlassen(Geschlecht))
        Next k
        For k = 1 To x
            SpielerzahlProKlasse(k - 1) = SpielerzahlProKlasse(k - 1) + 1
        Next k

        'Handipunkte ermitten
        e = 1
        f = 0
        ' Each time f reaches the size of class e, that player's Stamm becomes Handiwert(e). With
        ' sizes 4, 3 and 3, the 4th, 7th and 10th eligible players set Handiwert(1) to
        ' Handiwert(3).
        For d = 1 To Turnierspielerzahl
            If Berechtigt(Geschlecht, d, Sex(d)) Then
                f = f + 1
                If f = SpielerzahlProKlasse(e - 1) Then
                    Handiwert(e) = TurnierStamm(d)
                    f = 0
                    e = e + 1
                End If
            End If
        Next d


        'Division mit 0 Sonderbehandlung bei Nix
        If e < ZahlKlassen(Geschlecht) Then
            ' Fewer limits were found than there are classes, for example with no eligible players
            ' and more than one class. The message (style 64, information icon) is shown and
            ' nothing changes.
            KlammerText = res("878")
            AsciZahl = CStr(64)
            KlammerUeberschrift = res("115")
            Erg = MsgBox(KlammerText, AsciZahl, KlammerUeberschrift)
        Else

            SummeHandis(1) = -100 'Setzt die 1. Klasse auf min, Ansonsten gibt es fehler in der Handireuntersuchung, weil bei i=2 Werte als 1 genommen werden, beispieÔ¨Ál 91.3 als 91 und die Hcp 91 Wert eventuell in Klasse 2 genommen wird
            If Doppelt Then
                ' The top class's limit is replaced by HandiMax/10 (doubled when Doppelt), so it
                ' reaches the upper end whatever the highest player's value is.
                Handiwert(ZahlKlassen(Geschlecht)) = (Einstellung.HandiMax / 10) * 2 'Maxhcp = 30*2=60
            Else
                Handiwert(ZahlKlassen(Geschlecht)) = (Einstellung.HandiMax / 10) 'Maxhcp=30
            End If


            GanzeZahl = False
            ' Each lower bound SummeHandis(i) is the previous limit plus 0.1, or plus 1.0 at or
            ' above Grenzwert.
            For i = 2 To ZahlKlassen(Geschlecht)
                If Handiwert(i - 1) >= Grenzwert Then q = 1.0# Else q = 0.1#
                If GanzeZahl Then q = 1.0#
                'Wenn Ganze Zahl, dann rechnet er auch Knapp unten um und bringt Minuszahlen
                SummeHandis(i) = Format((Handiwert(i - 1)) + q, "0.0")
            Next i
            For i = 0 To 6
                IO(i) = Handiwert(i)
                IU(i) = SummeHandis(i)
            Next i
            'Handietage speichern
            For z = 0 To 5
                If z <= ZahlKlassen(Geschlecht) - 1 Then
                    ' The stored limit is rebuilt from the whole part and tenths given by
                    ' ZehnerWert and EinerWert, the same split HoleWerte uses for the box indexes.
                    ' Slots beyond the class count are zeroed.
                    Klass(Geschlecht, ZahlKlassen(Geschlecht) - 1, z) = ZehnerWert(IO(z + 1)) + EinerWert(IO(z + 1)) / 10
                Else
                    Klass(Geschlecht, ZahlKlassen(Geschlecht) - 1, z) = 0
                End If
            Next z

            ' Shows the new limits, rebases LetztZehner and writes the shown values back into
            ' Klass.
            HoleWerte()
            HoleLetzteWerte()
            ZwischenSpeicher()
            For z = 0 To 5

                ' All six count boxes turn red, and Timer1 is started.
                TSpieler(z).BackColor = System.Drawing.Color.Red
            Next z
            With Timer1
                .Enabled = True
                .Start()
            End With

        End If

    End Sub


    ''' <summary>
    ''' Reads record 1 of Datum.dat for the tournament type and size, then refills TurnierStamm and
    ''' Sex from Namelist, starting from zero players.
    ''' </summary>
    Public Sub HoleStammvorgaben()
        Dim DateiNr As Integer
        Dim Daten As DatumTyp
        Dim TeamDaten As TeamNeutyp
        Dim g As Integer, f As Integer

        DateiNr = FreeFile()
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Daten))
        FileGet(DateiNr, Daten, 1)
        FileClose(DateiNr)
        Turnierspielerzahl = 0

        'Einzelturnier etc
        If FTag.Command6.Tag = "E" Then

            ' For team-based individual play, the players come from the member numbers in
            ' TeamFile.dat. Each record's list ends at the first 0 or after Teilnehmer entries. If
            ' the file is missing, the method returns with zero players and without sorting.
            If Team_Einzel(Daten.Turnierart) Then
                If Not Exists("TeamFile.dat") Then Exit Sub
                FileOpen(DateiNr, "TeamFile.dat", OpenMode.Random, , , Len(TeamDaten))
                ' Record count = file length / record length.
                For g = 1 To LOF(DateiNr) / Len(TeamDaten)
                    FileGet(DateiNr, TeamDaten, g)
                    For f = 0 To Daten.Teilnehmer - 1
                        If TeamDaten.SpNr(f) = 0 Then Exit For
                        command.CommandText = "Select Stamm, Geschlecht from Namelist where FileNr = " & CStr(Val(File)) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and Nr = " & CStr(TeamDaten.SpNr(f)) & ""
                        dataReader = command.ExecuteReader
                        While dataReader.Read
                            Turnierspielerzahl = Turnierspielerzahl + 1
                            ReDim Preserve TurnierStamm(Turnierspielerzahl)
                            ReDim Preserve Sex(Turnierspielerzahl)
                            ' Stop breaks into an attached debugger on -100. The next line maps it to 0.
                            If dataReader.Item("Stamm") = -100 AndAlso System.Diagnostics.Debugger.IsAttached Then Stop 'Kann bei Umstellung mal passieren
                            ' A Stamm of -100 is counted as 0.
                            TurnierStamm(Turnierspielerzahl) = IIf(dataReader.Item("Stamm") = -100, 0, dataReader.Item("Stamm"))
                            Sex(Turnierspielerzahl) = dataReader.Item("Geschlecht")
                        End While
                        dataReader.Close()
                    Next f
                Next g
                FileClose(DateiNr)
            Else
                'Alle Namen w√§hlen
                command.CommandText = "Select Stamm, Geschlecht from Namelist where FileNr = " & CStr(Val(File)) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and Nr > 0"
                dataReader = command.ExecuteReader
                While dataReader.Read
                    Turnierspielerzahl = Turnierspielerzahl + 1
                    ReDim Preserve TurnierStamm(Turnierspielerzahl)
                    ReDim Preserve Sex(Turnierspielerzahl)

                    TurnierStamm(Turnierspielerzahl) = IIf(dataReader.Item("Stamm") = -100, 0, dataReader.Item("Stamm"))
                    Sex(Turnierspielerzahl) = dataReader.Item("Geschlecht")
                End While
                dataReader.Close()
            End If

        Else 'Neutraur

            ' For the other mode, Initialisiere_Team does the loading.
            Initialisiere_Team()

        End If
        'Sortierendes Stammfeldes nach Stammwerten, Handisdurchzahl meist niedrig sonst I:/Prog/bugs.txt
        SortiereDiff(1, Turnierspielerzahl, TurnierStamm, Sex, 1)
    End Sub

    Private Sub Check1_CheckStateChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then 'Einzel
            With Option2
                .Enabled = True
                .Checked = False
            End With
            With Option1
                .Enabled = True
                ' Setting Checked raises Option1_CheckedChanged when the value changes, and that
                ' handler sets Geschlecht to 1.
                .Checked = True
            End With
        Else 'Team
            With Option1
                .Enabled = False
                .Checked = False
            End With
            With Option2
                .Enabled = False
                .Checked = False
            End With
            Geschlecht = 2
            ' Selects the radio button matching the group's class count; Klasse(n - 1) stands for
            ' n classes.
            If Not Sperre Then Klasse(ZahlKlassen(Geschlecht) - 1).Checked = True
        End If
        If Not Sperre Then HoleWerte()
    End Sub

    Private Sub Option1_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Option1.CheckedChanged

        ' The Enabled test ignores the event raised when Check1 disables and clears Option1.
        If Option1.Checked And Option1.Enabled Then
            Geschlecht = 1
            If Not Sperre Then
                Klasse(ZahlKlassen(Geschlecht) - 1).Checked = True
                HoleWerte()
            End If
        End If
    End Sub

    Private Sub Option2_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Option2.CheckedChanged

        If sender.Checked Then
            Geschlecht = 0
            If Not Sperre Then
                Klasse(ZahlKlassen(Geschlecht) - 1).Checked = True
                HoleWerte()
            End If
        End If
    End Sub

    Private Sub _Klasse_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Klasse_0.CheckedChanged

    End Sub

    Private Sub FKlasse_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub Klasse_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub


    Private Sub Check1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseDown
        ' MouseDown comes before the check change, so the current group's limits are saved to
        ' Klass before Geschlecht switches.
        ZwischenSpeicher()
    End Sub

    Private Sub Option1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option1.MouseDown
        ' Saves the current group's limits before the option switches Geschlecht.
        ZwischenSpeicher()
    End Sub

    Private Sub Option2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option2.MouseDown
        ' Saves the current group's limits before the option switches Geschlecht.
        ZwischenSpeicher()
    End Sub

    Private Function ZEwert(ByVal k As Short) As Single
        ' Limit of class k as the two boxes show it: whole part plus tenths.
        ZEwert = Val(Zehner(k).Text) + Val(Einser(k).Text) / 10
    End Function

    Private Sub HoleWerte()
        ' Shows the stored limits of the current group and class count; Sperre keeps the
        ' SelectedIndexChanged handlers from adjusting while the boxes are set, so the player
        ' counts are refreshed here once the limits stand.
        Dim k As Short, j As Single, AltSperre As Boolean
        AltSperre = Sperre
        Sperre = True
        For k = 0 To ZahlKlassen(Geschlecht) - 1
            Zehner(k).SelectedIndex = ZehnerWert(Klass(Geschlecht, ZahlKlassen(Geschlecht) - 1, k))
            Einser(k).SelectedIndex = EinerWert(Klass(Geschlecht, ZahlKlassen(Geschlecht) - 1, k))
            ' Hcp stops at index 5, so the sixth class has no following lower bound.
            If k < 5 Then
                If ZEwert(k) >= Grenzwert Then j = 1.0# Else j = 0.1#
                Hcp(k + 1).Text = Format(ZEwert(k) + j, "0.0")
            End If
        Next k
        Sperre = AltSperre
        Spielerzahl()
    End Sub

    Private Sub HoleLetzteWerte()
        Dim k As Short
        ' Reallocated with six entries on each call, and all six boxes are recorded even when
        ' fewer classes are used.
        ReDim LetztZehner(5)
        For k = 0 To 5
            LetztZehner(k) = Val(Zehner(k).Text)
        Next k
    End Sub

    Private Sub ZwischenSpeicher()
        ' Keeps the shown limits for the current group and class count before the selection changes.
        Dim k As Short
        If SpeicherSperre Then Exit Sub
        ' Writes to the slot for the current Geschlecht and its current class count, so this must
        ' run before either one changes.
        For k = 0 To ZahlKlassen(Geschlecht) - 1
            Klass(Geschlecht, ZahlKlassen(Geschlecht) - 1, k) = ZEwert(k)
        Next k
    End Sub

    Private Sub Einser_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Tenths of limit i changed: the next class starts one step above it.
        Dim i As Short, j As Single
        If Sperre Then Exit Sub
        i = CType(CType(eventSender, System.Windows.Forms.ComboBox).Tag, Short)
        If ZEwert(i) >= Grenzwert Then j = 1.0# Else j = 0.1#
        If i < 5 Then Hcp(i + 1).Text = Format(ZEwert(i) + j, "0.0")
        ' Rebases the tens so the Zehner handler's next comparison starts from the shown values.
        HoleLetzteWerte()
        Spielerzahl()
    End Sub
End Class
