' Validates the tournament settings entered on the FTag form when Command1 is clicked, and then
' writes them into the header record (record 1) of Datum.dat. The checks run first and read the
' stored header, the "Datum." & File list, PlatzOrd.dat and Mannflight.dat; the first failing
' check shows a resource message, focuses the offending control and leaves the handler. If all
' checks pass, the header is reread, filled from the controls and written back. Dateienmanager
' then saves, and Stechen.Neuberechnung recalculates when data changed or the tournament is new.
' Finally FStart's caption is refreshed and the form closes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FTag
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim Mannschaftserz As Stechen = New Stechen
        Dim File10 As Dateienmanager = New Dateienmanager
        Dim MaxLauf As Short = 0
        Dim Laenge As Short
        Dim Checkklasse() As Integer = {12, 14}
        Dim TeileCS() As Integer = {11, 13}
        ' Chooses the character positions read from each Combo3 item: 12 and 14 when Sprache is
        ' "D", otherwise 11 and 13; the Posten ratio check and the Case 7 storage both use these
        ' positions.
        Dim Teilchecker() As Integer = IIf(Sprache = "D", Checkklasse, TeileCS)
        Dim Antwort As Long
        Dim dummy As Integer
        Dim Check9Loch As Boolean
        Dim callback As Boolean = True
        Dim WettDatum As String    'für WettDatum
        Dim IsDirty As Boolean
        Dim newmannschaft As Boolean
        Dim T1 As Short
        Dim Turnier As String      'Name des neuen Turniers
        Dim msg As String
        Dim MB_Style As String
        Dim Titel As String
        Dim Ok As Boolean
        Dim recold As DatumTyp
        Dim rec As DatumTyp
        Dim mann_flight As MannFlightTyp
        Dim SpeichPlatz As PlatzZuordnungsTyp
        Dim X As Short
        Dim Q As Single
        Dim FP As Integer
        Dim CurrentTurnierNr As Short
        Dim LastReadTurnier As Short
        Dim DateiNummer As Long
        Dim CSAneu As Short
        Dim Logo As Boolean

        ' The yyyyMMdd format gives a fixed-width string, so the plain string comparisons with
        ' "20070101" and "20160101" below follow date order, e.g. "20151231" < "20160101".
        WettDatum = String.Format("{0:yyyyMMdd}", DatumP.Value)
        Turnier = Trim(Text1.Text)
        '
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(recold))
        ' Record 1 is the header. This copy is used only for validation; it is read again as rec
        ' after the checks pass and then updated.
        FileGet(1, recold, 1) 'Jetzt lesen des Datum-Dateikopfes
        FileClose(1)
        '
        If (Not recold.Datum = WettDatum) And recold.vw And recold.Gespielt Then
            msg = res("1096")
            MB_Style = 64
            Titel = "Master of Tournaments©"
            Antwort = MsgBox(msg, MB_Style, Titel)
            Exit Sub
        End If
        '
        If Trim(Text1.Text) = "" Then
            msg = res("109") + "!"
            MB_Style = 64
            Titel = "Master of Tournaments©"
            Antwort = MsgBox(msg, MB_Style, Titel)
            Text1.Focus()
            Exit Sub
        End If
        '
        If CB_Lochwettspiel.Checked = True And _Option3_0.Checked = False Then
            msg = res("111") + "!"
            MB_Style = 64
            Titel = "Master of Tournaments©"
            Antwort = MsgBox(msg, MB_Style, Titel)
            _Option3_0.Focus()
            Exit Sub
        End If
        If C_Mannschaft.CheckState = 1 And CB_Lochwettspiel.CheckState = 1 Then
            msg = res("112") + "!"
            MB_Style = 64
            Titel = "Master of Tournaments©"
            Antwort = MsgBox(msg, MB_Style, Titel)
            CB_Lochwettspiel.Focus()    'gev. Lochspiel- Mannschaftswertung
            Exit Sub
        End If
        If CB_Lochwettspiel.CheckState = 1 Then
            If RB_Lwsp_Netto.Checked = True Then
                If RTrim(TextBox1.Text) = "" Then
                    msg = res("113") + "!"
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    dummy = MsgBox(msg, MB_Style, Titel)
                    TextBox1.Focus()
                    Exit Sub
                End If
                If RTrim(TextBox2.Text) = "" Then
                    msg = res("113") + "!"
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    dummy = MsgBox(msg, MB_Style, Titel)
                    TextBox2.Focus()
                    Exit Sub
                End If
                ' Both net bounds must be filled, and the second may not be below the first, e.g.
                ' TextBox1 = 10 and TextBox2 = 5 is rejected.
                If Val(TextBox2.Text) < Val(TextBox1.Text) Then
                    msg = res("113") + "!"
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    dummy = MsgBox(msg, MB_Style, Titel)
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If
            If Option5.Checked Then
                msg = res("114") + "!"
                MB_Style = 64
                Titel = "Master of Tournaments©"
                dummy = MsgBox(msg, MB_Style, Titel)
                Option5.Focus()
                Exit Sub
            End If
        End If
        ' The CR option has three requirements: a date from 20070101 on, a stored header whose
        ' ShortCourse is not set, and Combo2 index 0.
        If CheckCRAusgleich.Checked Then
            If WettDatum < "20070101" Then
                msg = res("116") + "!"
                MB_Style = 64
                Titel = res("115")
                Antwort = MsgBox(msg, MB_Style, Titel)
                CheckCRAusgleich.Focus()
                Exit Sub
            End If
            If recold.ShortCourse Then
                msg = res("117") + "!"
                MB_Style = 64
                Titel = res("115")
                Antwort = MsgBox(msg, MB_Style, Titel)
                CheckCRAusgleich.Focus()
                Exit Sub
            End If
            FP = Combo2.SelectedIndex
            If FP = 0 Then
                'OK
            Else
                msg = res("119") + "!"
                MB_Style = 64
                Titel = res("115")
                Antwort = MsgBox(msg, MB_Style, Titel)
                CheckCRAusgleich.Focus()
                Exit Sub
            End If
        End If

        If Exists("Datum." & File) Then
            FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Datum))
            'Gibt es schon Turniere ?
            LastReadTurnier = CShort(LOF(1) / Len(Datum))
            For T1 = 1 To LastReadTurnier
                FileGet(1, Datum, T1)
                If Not Datum.Datum = "00.00.00" Then
                    If LCase(Trim(Datum.Turnier)) = LCase(Turnier) Then
                        If Not Datum.TurnierNr = TurnAktuellNr Then
                            msg = res("120") + "!"
                            MB_Style = 64
                            Titel = res("115")
                            Antwort = MsgBox(msg, MB_Style, Titel)
                            FileClose(1)
                            Text1.Focus()
                            Exit Sub
                        End If

                    End If
                    ' Finds the record whose name matches the stored header's name.
                    ' CurrentTurnierNr and Laenge are taken from it; if none matches, they become
                    ' the slot after the last record and 0.
                    If LCase(Datum.Turnier) = LCase(recold.Turnier) Then
                        CurrentTurnierNr = T1
                        Laenge = Datum.Laenge
                    End If
                End If
            Next
            FileClose(1)
            If CurrentTurnierNr = 0 Then
                CurrentTurnierNr = LastReadTurnier + 1
                Laenge = 0
            End If
        Else
            CurrentTurnierNr = 1
            Laenge = 0
        End If
        '-----------------------------------------------------------------
        If Not Exists("PlatzOrd.dat") And Not Alba Then
            msg = res("121") + "!"
            MB_Style = 64
            Titel = res("115")
            Antwort = MsgBox(msg, MB_Style, Titel)
            Return
        End If

        DateiNummer = FreeFile()

        FileOpen(DateiNummer, "PlatzOrd.dat", OpenMode.Random, , , Len(SpeichPlatz))
        FileGet(DateiNummer, SpeichPlatz, 1)
        ' The course counts as 9-hole when Bahnenzahl returns 1 for the stored Platzfolge. This
        ' flag blocks team mode and Combo2 index 6 here and is later stored as rec._9Lochturnier.
        Check9Loch = IIf(Bahnenzahl(SpeichPlatz.Platzfolge) = 1, True, False)
        FileClose(DateiNummer)
        If Check9Loch Then
            '9-loch Turnier
            '---------------
            If C_Mannschaft.CheckState = 1 Then
                If C_Mannschaft.Checked Then    'Mannschaft
                    msg = res("134") + "!"
                    MB_Style = 64
                    Titel = res("115")
                    Antwort = MsgBox(msg, MB_Style, Titel)
                    Exit Sub
                End If
            Else
                '9-loch + Championat
                If Combo2.SelectedIndex = 6 Then
                    msg = res("1050")
                    MB_Style = 64
                    Titel = res("115")
                    Antwort = MsgBox(msg, MB_Style, Titel)
                    Exit Sub
                End If
            End If
        End If

        ' Outside index 7, both Text5 values must be nonzero and their ratio may not exceed 1,
        ' e.g. 3 and 4 give 0.75 and pass, while 5 and 4 give 1.25 and are rejected.
        If Combo2.SelectedIndex <> 7 Then
            If Val(Text5(0).Text) = 0 Then
                msg = res("124") + "!"
                MB_Style = 64
                Titel = res("115")
                Antwort = MsgBox(msg, MB_Style, Titel)

                If Text5(0).Enabled Then Text5(0).Focus()
                Exit Sub
            End If
            If Val(Text5(1).Text) = 0 Then
                msg = res("124") + "!"
                MB_Style = 64
                Titel = res("115")
                Antwort = MsgBox(msg, MB_Style, Titel)
                If Text5(1).Enabled Then Text5(1).Focus()
                Exit Sub
            End If
            Q = Val(Text5(0).Text) / Val(Text5(1).Text)
            If Q > 1 Then
                msg = res("125") + "!"
                MB_Style = 64
                Titel = "Master of Tournaments©"
                Antwort = MsgBox(msg, MB_Style, Titel)
                Text5(0).Focus()
                Exit Sub
            End If
        Else
            ' For index 7 the per-item shares are added up and may not exceed 1. In fraction mode
            ' an item with 1 and 2 at the two positions adds 0.5. In the other mode 1 or 2 digits
            ' (2 when OptionDezimal) are read as percent, e.g. 40 and 60 sum to 100/100 = 1 and
            ' pass.
            If OptionBruch.Checked Then
                For X = 0 To Combo3.Items.Count - 1
                    Q = Q + Val(Mid(Combo3.Items(X), Teilchecker(0), 1)) / Val(Mid(Combo3.Items(X), Teilchecker(1), 1))
                Next
            Else
                Dim Zahl As Integer = IIf(OptionDezimal.Checked, 2, 1)
                For X = 0 To Combo3.Items.Count - 1
                    Q = Q + Val(Mid(Combo3.Items(X), Teilchecker(1), Zahl))
                Next
                Q = Q / 100
            End If

            If Q > 1 Then
                msg = res("126") + "!"
                MB_Style = 64
                Titel = "Master of Tournaments©"
                dummy = MsgBox(msg, MB_Style, Titel)
                Text3(0).Focus()
                Exit Sub
            End If
        End If

        If C_Mannschaft.CheckState = 1 Then
            With T_Mannschaft
                If Exists("Mannflight.dat") Then
                    FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(mann_flight))
                    'Gibt es schon Turniere ?
                    For X = 1 To CShort(LOF(1) / Len(mann_flight))
                        FileGet(1, mann_flight, X)
                        If mann_flight.Lauf > MaxLauf Then MaxLauf = mann_flight.Lauf
                    Next
                    FileClose(1)
                    If MaxLauf > Val(T_Mannschaft.Text) Then
                        msg = res("127") & " " & MaxLauf.ToString & "!"
                        MB_Style = 64
                        Titel = "Master of Tournaments©"
                        dummy = MsgBox(msg, MB_Style, Titel)
                        .Focus()
                        Exit Sub
                    End If
                End If
                If Val(Trim(.Text)) = 0 Then
                    msg = res("128") & "!"
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    dummy = MsgBox(msg, MB_Style, Titel)
                    .Focus()
                    Exit Sub
                End If

            End With
            With T_Streich
                ' The number struck must be smaller than the team size; 0 is shown as "--", which
                ' Val reads back as 0 when it is stored as MannStreich.
                If Val(Trim(.Text)) >= Val(T_Mannschaft.Text) Then
                    msg = res("129") & "!"
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    dummy = MsgBox(msg, MB_Style, Titel)
                    .Focus()
                    Exit Sub
                End If
                If Val(Trim(.Text)) = 0 Then .Text = "--"
            End With
            If Not ZahlklassenMannschaft() Then
                msg = res("130") & "!"
                MB_Style = 64
                Titel = "Master of Tournaments©"
                dummy = MsgBox(msg, MB_Style, Titel)
                Exit Sub
            End If
        End If

        Logo = IIf(CheckLogo.CheckState = 1, True, False)
        ' This update runs before the checks further down, so the logo setting is stored even if
        ' one of them ends the save.
        command.CommandText = "UPDATE TurnierDat set Logo = " & Logo & " WHERE FileNR = " & Val(File) & ""
        command.ExecuteNonQuery()

        Cursor.Current = Cursors.WaitCursor
        ' File 1 stays open from here until the FilePut, which is why every early exit below
        ' closes it first.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(rec))
        FileGet(1, rec, 1)  'lesen des Datum-Kopfes

        CSAneu = rec.CSA
        If rec.vw = True And Option6.Checked = True Then newmannschaft = True

        ' A stored -1000 is treated as 0, so the CSA value kept for dates before 20160101 is never
        ' -1000 unless CheckCSA is ticked.
        If CSAneu = -1000 Then CSAneu = 0

        If CheckCRAusgleich.Checked And OptBruttounterschied.Checked Then
            ' Bruttounterschied requires all six SpArt entries to be "Z".
            If (rec.SpArt_0 <> "Z") Or (rec.SpArt_1 <> "Z") Or (rec.SpArt_2 <> "Z") Or (rec.SpArt_3 <> "Z") Or (rec.SpArt_4 <> "Z") Or (rec.SpArt_5 <> "Z") Then

                FileClose(1)
                msg = res("131") + "!"
                MB_Style = 64
                Titel = "Master of Tournaments©"
                dummy = MsgBox(msg, MB_Style, Titel)
                OptBruttounterschied.Focus()
                Exit Sub
            End If
        End If
        'Keine Ergebnisliste für das MTA, IndividualStableford, Team-Foursome, BST (Silber, Gold) berechnen und anzeigen?
        If CheckResults.Checked Then
            ' This uses the format selected in Combo2, which is stored as Turnierart below.
            Select Case Combo2.SelectedIndex
                Case 1, 6, 8
                    'Keine Ergebnisliste für das MTA, IndividualStableford, Team-Foursome berechnen und anzeigen?
                    FileClose(1)
                    msg = res("1155")
                    MB_Style = 64
                    Titel = "Master of Tournaments©"
                    Antwort = MsgBox(msg, MB_Style, Titel)
                    Exit Sub
            End Select

            ' A results-only save is refused when any of the twelve SpArt or SpArtE entries is
            ' "P".
            If rec.SpArt_0 = "P" Or rec.SpArt_1 = "P" Or rec.SpArt_2 = "P" Or _
                rec.SpArt_3 = "P" Or rec.SpArt_4 = "P" Or rec.SpArt_5 = "P" Or _
                rec.SpArtE_0 = "P" Or rec.SpArtE_1 = "P" Or rec.SpArtE_2 = "P" Or _
                rec.SpArtE_3 = "P" Or rec.SpArtE_4 = "P" Or rec.SpArtE_5 = "P" Then
                FileClose(1)
                msg = res(1167)
                MB_Style = 64
                Titel = "Master of Tournaments©"
                dummy = MsgBox(msg, MB_Style, Titel)
                Exit Sub
            End If

        End If


        ' The three CR options map to 1, 2 and 3, and the checks run in that order, so the last
        ' checked option wins. If the box is ticked but none is checked, the stored value stays.
        If CheckCRAusgleich.CheckState = 1 Then 'CR Ausgleich
            If OptCR_Automatic.Checked Then
                rec.CrAusgleich = 1
            End If
            If OptBruttounterschied.Checked Then
                rec.CrAusgleich = 2
            End If
            If OptCRDifferenz.Checked Then
                rec.CrAusgleich = 3
            End If
        Else
            rec.CrAusgleich = 0
        End If

        rec._9Lochturnier = Check9Loch

        ' rec.Datum still holds the stored date here, because the new date is only written further
        ' down; the CSA rule therefore follows the date entered for this save.
        If WettDatum < "20160101" Then
            ' For earlier dates CheckCSA stores -1000; otherwise the previous value stays, with
            ' -1000 already mapped to 0. From 20160101 on, -1000 is always stored.
            rec.CSA = IIf(CheckCSA.CheckState = 1, -1000, CSAneu)
        Else
            rec.CSA = -1000
        End If
        rec.Turnier = Turnier
        rec.Turnierart = CShort(Combo2.SelectedIndex)
        rec.TurnierNr = TurnAktuellNr

        rec.StammIndivMax = KiP(MBox1_0.Text, False)
        rec.HandiIndivMax = Val(MBox1_1.Text)
        rec.HandiViererGem = Val(MBox1_2.Text)
        rec.HandiViererMax = Val(MBox1_3.Text)
        ' The four choices map to 0 to 3; if none is checked, the stored value is kept.
        If Option1.Checked Then
            rec.Stechen_Renamed = 0
        ElseIf Option2.Checked Then
            rec.Stechen_Renamed = 1
        ElseIf RBStechenOhne.Checked Then
            rec.Stechen_Renamed = 2
        ElseIf RBStechenSchwer.Checked Then
            rec.Stechen_Renamed = 3
        End If
        rec.Datum = WettDatum
        'Runden-Vorgabenbegrenzung
        rec.RG(1) = Val(Text5(0).Text)
        rec.RG(2) = Val(Text5(1).Text)

        rec.Mannschaft = IIf(C_Mannschaft.CheckState = 1, True, False)
        rec.MannGrösse = Val(T_Mannschaft.Text)
        rec.MannStreich = Val(T_Streich.Text)
        rec.Resultonly = IIf(CheckResults.CheckState = 1, True, False)
        If CB_Lochwettspiel.CheckState = 1 Then
            rec.Lochspiel = True
            If RB_Lwsp_Netto.Checked Then   'oder Netto-Lochspiel
                rec.LochDiff1 = Val(TextBox1.Text)
                rec.LochDiff2 = Val(TextBox2.Text)
            Else
                ' Without the net option the bounds are stored as 0 and 1.
                rec.LochDiff1 = 0
                rec.LochDiff2 = 1
            End If

            command.CommandText = "SELECT * FROM Lochspielwertung WHERE FileNr = " & Val(File) & ""
            dataReader = command.ExecuteReader()

            ' The default scoring row is inserted only when no row exists yet for this FileNr, so
            ' saving again adds no duplicate.
            If dataReader.HasRows Then IsDirty = True

            dataReader.Close()
            If Not IsDirty Then
                command.CommandText = "INSERT INTO Lochspielwertung (FileNr, Sieg_T1, Sieg_T2, Niederlage_T1, Niederlage_T2, Allsquare_T1, Allsquare_T2) VALUES (" & Val(File) & ", 1, 0, 0, 0, 0, 5)"

                command.ExecuteNonQuery()
            End If

        Else
            rec.Lochspiel = False
        End If

        Select Case Combo2.SelectedIndex
            Case 0  'Fourball
                rec.Teilnehmer = 1
            Case 6
                'championat
                For X = 0 To 2
                    If Option3(X).Checked Then Exit For
                Next
                rec.Teilnehmer = CShort(X + 2)
                For X = 0 To 3
                    If Option4(X).Checked Then Exit For
                Next
                rec.Ergebnis = CShort(X + 1)
                rec.Pro = IIf(Check1.CheckState = 1, True, False)
            Case 1
                rec.Teilnehmer = 2
                rec.Ergebnis = 1    'Brutto
            Case 2
                rec.Teilnehmer = 2
                rec.Ergebnis = 2   'Netto
            Case 8
                rec.Teilnehmer = 2
                rec.Ergebnis = 2   'Netto
            Case 7 ' Posten
                ' Each Combo3 item yields its two values, read from the same positions and widths
                ' used in the ratio check, stored at the item's index.
                rec.Teilnehmer = CShort(Combo3.Items.Count)
                Dim Zahl As Integer = IIf(OptionDezimal.Checked, 2, 1)
                For X = 0 To Combo3.Items.Count - 1
                    rec.ScrHcpTeiler1(X) = Val(Mid(Combo3.Items(X), Teilchecker(0), 1))
                    rec.ScrHcpTeiler2(X) = Val(Mid(Combo3.Items(X), Teilchecker(1), Zahl))
                Next
                rec.ScrTeamHcpKomma = IIf(Check4.CheckState = 1, True, False)


            Case Else
                rec.Teilnehmer = 2
        End Select
        ' A blank SpArt_0 fills all six SpArt entries from SpArtE_0 and sets Klasse to 3.
        ' Otherwise a blank SpArtE_0 mirrors SpArt_0 the same way with KlasseE = 3.
        If RTrim(rec.SpArt_0) = "" Then
            rec.SpArt_0 = rec.SpArtE_0
            rec.SpArt_1 = rec.SpArt_0
            rec.SpArt_2 = rec.SpArt_0
            rec.SpArt_3 = rec.SpArt_0
            rec.SpArt_4 = rec.SpArt_0
            rec.SpArt_5 = rec.SpArt_0
            rec.Klasse = 3
        Else
            If RTrim(rec.SpArtE_0) = "" Then
                rec.SpArtE_0 = rec.SpArt_0
                rec.SpArtE_1 = rec.SpArtE_0
                rec.SpArtE_2 = rec.SpArtE_0
                rec.SpArtE_3 = rec.SpArtE_0
                rec.SpArtE_4 = rec.SpArtE_0
                rec.SpArtE_5 = rec.SpArtE_0
                rec.KlasseE = 3
            End If
        End If


        If NeuesTurnier = True Or DatumChange Then
            Dim ndt As Date
            ndt = stringtoDate(rec.Datum)
            ' Adds the current time of day as seconds to the tournament date at midnight, e.g.
            ' 14:30:15 gives 50400 + 1800 + 15 = 52215 seconds.
            Dim Zeit As Integer = (3600 * Hour(Now)) + (60 * Minute(Now)) + Second(Now)
            rec.DatumUhrzeit = DateAdd(DateInterval.Second, Zeit, ndt)
        End If

        rec.vw = Option5.Checked
        FilePut(1, rec, 1)  'speichern Kopf-datum
        '
        FileClose(1)
        '-----------------------------------------------------------------
        Ok = True
        ' Ok starts True; the Spiel.dat recalculation below runs only if it is still True.
        If ChangeCS Or ChangeAge Then Plausibel(Ok)
        '--------------------------------------------
        BerechnecrDelta()
        With My.Forms.FStart
            .toolstripLabel1.Tag = TurnierName() & " · " & RTrim(rec.Turnier) & ""
        End With

        Me.Tag = ""
        '
        Cursor.Current = Cursors.WaitCursor
        File10.Speicher_Datum()
        If NeuesTurnier Then ErstelleTagListen(rec)

        MFlag = 1

        If DatenChange Or NeuesTurnier Then
            Cursor.Current = Cursors.WaitCursor
            Call File10.Speicher_PlatzOrd()  '08.01.2004
            '
            If Exists("Spiel.dat") And Ok = True Then
                ' When Neuberechnung returns False, the handler leaves before Speicher_Spiel. The
                ' form stays open and NeuesTurnier keeps its value, although the header and
                ' PlatzOrd have already been saved.
                If Not Mannschaftserz.Neuberechnung(newmannschaft) Then
                    'Neuberechnung abgebrochen ==> keine spieler-Änderungen ==> nichts speichern
                    Mannschaftserz = Nothing
                    File10 = Nothing
                    Cursor.Current = Cursors.Default
                    Exit Sub
                Else
                    Cursor.Current = Cursors.WaitCursor
                    Call File10.Speicher_Spiel()
                    Cursor.Current = Cursors.WaitCursor
                    If rec.Mannschaft Then
                        File10.Speicher_Mannschaft()  '20. 01. 2004
                    End If
                    ' The header is saved again after the recalculation and the team save.
                    File10.Speicher_Datum()  '20. 01. 2004
                End If
            End If
        End If
        With My.Forms.FStart

            .PrintCaption()
        End With
        '
        NeuesTurnier = False
        My.Forms.FStart.TopMost = False
        ' UnloadperCommandTag is set before Close, and NeuesTurnier was cleared just above, so the
        ' next save of the same tournament is not treated as new.
        UnloadperCommandTag = True : Me.Close()
        Mannschaftserz = Nothing
        File10 = Nothing

        Cursor.Current = Cursors.Default
    End Sub

#End Region
End Class
