' Builds the flight rows of GridStart, moves players between the names grid GridNamen and the
' start grid, and writes the result to Startlst.dat. Initialisiere either loads an existing
' Startlst.dat or copies flight count, tees, start time and interval from FVorStartliste and calls
' ErstelleGridstart, which appends one row per player slot. The click handlers move players
' through the Transfer_ methods, all of which set GChange. BeschrifteNeueReihe mirrors the
' selected row back into the edit fields. Command10 closes the form, saving through
' speicherStartliste, which packs each flight into one random-access record.
Partial Friend Class FStartlisteLoch
	Inherits System.Windows.Forms.Form
	
	Private Gelöscht As Boolean
	'ZUGRIFFE AUF DIE DATEIEN STARTLST.DAT,STARTLSTZEIT.DAT UNS SPEIERNAMEN ERFOLGT
	'AB PROZEDUR INITIALISIERESTARTLISTE UND SPEICHERSTARTLISTE ZUM SPEICHERN
	Private Erst As Boolean ' BETRIFFT DEN FORMLOAD
    ''' <summary>
    ''' Team number (cell 11) of the row last shown by BeschrifteNeueReihe.
    ''' </summary>
    Private AltesTeam As Short
    ''' <summary>
    ''' Set True each time speicherStartliste has rewritten Startlst.dat.
    ''' </summary>
    Private ChangeStart As Boolean

#Region "Vom Windows Form-Designer generierter Code "
    Public WithEvents TNr As System.Windows.Forms.TextBox
    Friend WithEvents Mnu_Labels_Scorekarten As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_Druck As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' Copies the row's flight number, tee, start time and flight size into the edit fields and
    ''' keeps the row as AlteReihe. A negative index is ignored. Flight size is counted, not read:
    ''' every row whose column 0 equals this row's flight number counts, so four rows of flight 3
    ''' give 4.
    ''' </summary>
    Public Sub BeschrifteNeueReihe(ByRef Zeile As Short)
        Dim countflight As Short
        If Zeile < 0 Then Exit Sub
        'Für die einzelnen Activates
        GridStart.Rows(Zeile).Selected = True
        ' The last row carries the highest flight number, which is the number of flights.
        TFlightzahl.Text = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
        TNr.Text = GridStart.Rows(Zeile).Cells(0).Value 'FlightNr
        If Not Start2Tees.Checked Then
            TTee.Text = GridStart.Rows(Zeile).Cells(1).Value 'TeeNr
        Else
            ' With two tees, odd flights fill the first tee box and even flights the second, so
            ' only the matching box changes.
            If CDbl(GridStart.Rows(Zeile).Cells(0).Value) Mod 2.0# <> 0.0# Then
                TTee.Text = GridStart.Rows(Zeile).Cells(1).Value
            Else
                TTee2.Text = GridStart.Rows(Zeile).Cells(1).Value
            End If
        End If
        ' Time cells hold "HH:MM", plus " AM" or " PM" when AMPM is set. For "08:30 PM" the last
        ' two characters give PM, the first two give 08 and characters 4 to 5 give 30.
        If AMPM Then
            UpDowmAMPM.SelectedItem = Microsoft.VisualBasic.Right(GridStart.Rows(Zeile).Cells(2).Value, 2)
        End If
        TStartzeit_H.Text = Microsoft.VisualBasic.Left(GridStart.Rows(Zeile).Cells(2).Value, 2)
        TStartzeit_M.Text = Mid(GridStart.Rows(Zeile).Cells(2).Value, 4, 2)
        
        Dim j As Short
        For j = 0 To GridStart.RowCount - 1
            If GridStart.Rows(j).Cells(0).Value = GridStart.Rows(Zeile).Cells(0).Value Then
                countflight = countflight + 1
            End If
        Next j
        UpDown1.Text = countflight.ToString
        GridStart.Rows(Zeile).Selected = True
        AlteReihe = Zeile
        AltesTeam = GridStart.Rows(Zeile).Cells(11).Value
        
    End Sub
    ''' <summary>
    ''' Clears the names grid and loads names through Initialisiere_Loch. If that reports failure in
    ''' ITErfolg, everything else is skipped, including IniPfeil; with Teil set, everything after
    ''' IniPfeil is skipped. An existing Startlst.dat is loaded; only when there is none is a new
    ''' grid built from FVorStartliste. The return value is True on every path, so the outcome must
    ''' be read from ITErfolg.
    ''' </summary>
    Private Function Initialisiere(ByRef ITErfolg As Boolean, Optional ByRef Teil As Boolean = False) As Boolean
        Dim j As Short
        Dim Initialisiere_Erfolg As Boolean
        Initialisiere_Erfolg = True
        ITErfolg = False
        GridNamen.RowCount = 0
        Initialisiere_Loch(ITErfolg)
        If Not ITErfolg Then GoTo TeilStart
        IniPfeil(0)
        If Teil = True Then
            GoTo TeilStart
        End If
        If Exists("Startlst.dat") Then
            FügeStartlisteein()
            GoTo TeilStart
        End If
        Dim i As Short
        i = CShort(FVorStartliste.UpDown1.Text)
        UpDown1.Text = i.ToString
        ' One index walks both tee lists, selecting the entries whose text matches the tees chosen
        ' in FVorStartliste.
        For j = 0 To TTee.Items.Count - 1 'Aus FVorStartliste die Ttee Elemente holen
            If TTee.Items.Item(j) = FVorStartliste.TTee.Text Then
                TTee.SelectedIndex = j
            End If
            If TTee2.Items.Item(j) = FVorStartliste.TTee2.Text Then
                TTee2.SelectedIndex = j
            End If
        Next j
        With TStartzeit_H
            .Text = FVorStartliste.TStartzeit_H.Text
            ' Tag keeps the starting hour and minute next to the editable text.
            .Tag = .Text
        End With
        With TStartzeit_M
            .Text = FVorStartliste.TStartzeit_M.Text
            .Tag = .Text
        End With
        TIntervall.Text = FVorStartliste.TIntervall.Text
        TFlightzahl.Text = FVorStartliste.TFlightzahl.Text
        ErstelleGridstart(Val(TFlightzahl.Text))
        ' StartArtzuvor records the chosen start type as 1 normal, 2 shotgun or 3 two tees.
        ' ÄndereStartart is called only for the last two, after the grid has been built.
        If FVorStartliste.StartNormal.Checked Then
            StartArtzuvor = 1
        ElseIf FVorStartliste.StartKanone.Checked Then
            StartArtzuvor = 2
            StartKanone.Checked = True
            ÄndereStartart()
        ElseIf FVorStartliste.Start2Tees.Checked Then
            StartArtzuvor = 3
            Start2Tees.Checked = True
            ÄndereStartart()
        End If
TeilStart:
        
        Initialisiere = Initialisiere_Erfolg
    End Function
    ''' <summary>
    ''' True when the gender code passes the filter in StartlisteTeilnehmer: 0 and 3 accept
    ''' everyone, 1 only code 0, and 2 only code 1. Any other combination leaves the default False.
    ''' </summary>
    Public Function SGeschlecht(ByVal Geschlecht As Short) As Boolean
        With FVorStartliste
            If StartlisteTeilnehmer = 0 Or StartlisteTeilnehmer = 3 Then
                SGeschlecht = True
            ElseIf StartlisteTeilnehmer = 1 And Geschlecht = 0 Then
                SGeschlecht = True
            ElseIf StartlisteTeilnehmer = 2 And Geschlecht = 1 Then
                SGeschlecht = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Appends flights after the last one already in GridStart, up to FlZahl, with UpDown1 rows
    ''' each. An empty grid starts at flight 1 with the entered tee and time; otherwise it continues
    ''' from the last row's flight number, tee and time. If FlZahl is not above the last flight
    ''' number, no rows are added, but the marker columns are still recomputed over the whole grid.
    ''' </summary>
    Public Sub ErstelleGridstart(ByRef FlZahl As Short)
        Dim GruppenT As Boolean
        Dim StartZeit, LeereZeit As String
        Dim k, i As Short
        Dim AlteTeam, Reihe, Flight, NrFl As Short
        Dim SpielerZahl As Short

        Dim AltesTeam2 As Short
        ' Second tee, used only for two-tee starts.
        AltesTeam2 = Val(TTee2.Text) 'legt die Nummer Tee der zweiten Gruppe fest
        With GridStart
            If .RowCount = 0 Then ' erster Eintrag in der Startliste
                AlteTeam = Val(TTee.Text)
                Reihe = AlteTeam
                NrFl = 0
                If AMPM Then
                    LeereZeit = " " & UpDowmAMPM.SelectedItem
                End If
                StartZeit = TStartzeit_H.Text & ":" & TStartzeit_M.Text & LeereZeit
            Else
                NrFl = .Rows(.RowCount - 1).Cells(0).Value
                AlteTeam = .Rows(.RowCount - 1).Cells(1).Value
                ' A shotgun start continues on the next tee. In every mode the continuing time is
                ' FlightStartzeit applied to the last row's time.
                If StartKanone.Checked Then
                    AlteTeam = AlteTeam + 1
                End If
                Reihe = AlteTeam
                StartZeit = FlightStartzeit(.Rows(.RowCount - 1).Cells(2).Value, False)
                ' Two-tee starts alternate from the first row's tee. After an even last flight,
                ' the next flight goes on that tee at the next slot; after an odd one, it goes on
                ' TTee2 at the same time as the last row.
                If Start2Tees.Checked Then
                    AlteTeam = .Rows(0).Cells(1).Value
                    If NrFl Mod 2 = 0 Then
                        GruppenT = True
                        Reihe = AlteTeam
                    Else
                        Reihe = AltesTeam2
                        StartZeit = .Rows(.RowCount - 1).Cells(2).Value
                    End If
                End If
            End If
            ' Flight is the team counter written to cell 11. It starts at 1 on every call and
            ' advances after every Teilnehmer players, counted across flights. With Teilnehmer 2
            ' and four players per flight, rows get 1,1,2,2 then 3,3,4,4.
            Flight = 1
            'Die Hauptschleife Anzahl der Flights/gruppen
            For k = (NrFl + 1) To FlZahl
                NrFl = NrFl + 1
                If Start2Tees.Checked Then
                    GruppenT = Not GruppenT
                    LeereZeit = IIf(GruppenT, StartZeit, FlightStartzeit(StartZeit, False))
                Else
                    LeereZeit = StartZeit
                End If
                'zweite Schleife der Anzahl der Spieler
                For i = 1 To Val(UpDown1.Text)
                    SpielerZahl += 1
                    ' Columns: 0 flight number, 1 tee, 2 start time, 3 to 10 empty player fields,
                    ' 11 team number.
                    .Rows.Add(New Object() {NrFl, Reihe, StartZeit, "", "", "", "", "", "", "", "", Flight})
                    
                    If SpielerZahl = Teilnehmer Then
                        SpielerZahl = 0
                        Flight = Flight + 1
                    End If
                Next i

                ' A one-pixel divider under the last row of each flight separates flights
                ' visually.
                GridStart.Rows(GridStart.RowCount - 1).DividerHeight = 1
                ' After each flight, a normal start moves to the next time on the same tee and a
                ' shotgun start to the next tee at the same time. A two-tee start advances the
                ' time and goes back to the first tee when GruppenT is set; otherwise it moves to
                ' TTee2.
                If StartNormal.Checked Then
                    StartZeit = FlightStartzeit(StartZeit, False)
                ElseIf StartKanone.Checked Then
                    AlteTeam = AlteTeam + 1
                    Reihe = AlteTeam
                ElseIf Start2Tees.Checked Then
                    If GruppenT = True Then
                        StartZeit = FlightStartzeit(StartZeit, False)
                        Reihe = AlteTeam
                    Else
                        Reihe = AltesTeam2
                    End If
                End If

            Next k
        End With 'GridStart
        Dim l, p As Short
        p = 0
        ' Column 10 gets 2 on every Tage.Teilnehmer-th row from the top and 1 elsewhere, marking
        ' each team's last row; a team size of 2 gives 1,2,1,2.
        For l = 0 To GridStart.RowCount - 1
            p = p + 1
            k = IIf(p = Tage.Teilnehmer, 2, 1)
            GridStart.Rows(l).Cells(10).Value = k
            If p = Tage.Teilnehmer Then
                p = 0
            End If
        Next l
        p = 0
        ' Column 12 marks each flight's last row the same way, counted over the whole grid; with
        ' four players per flight, rows 0 to 3 get 1,1,1,2.
        For l = 0 To GridStart.RowCount - 1
            p = p + 1
            k = IIf(p = Val(UpDown1.Text), 2, 1)
            GridStart.Rows(l).Cells(12).Value = k
            If p = Val(UpDown1.Text) Then
                p = 0
            End If
        Next l
        GridstartCP(GridStart, arrS)
    End Sub
    ''' <summary>
    ''' The name is stored first, then the target start row. The number Speicher_Start returns
    ''' through SNr goes to LeereAlleGitter, with 0 as the other argument.
    ''' </summary>
    Public Sub Transfer_NameStart(ByRef NReihe As Short, ByRef StartEndeReihe As Short)
        GChange = True
        Speicher_Name(NReihe, StartEndeReihe)
        Dim SNr As Short
        Speicher_Start(False, StartEndeReihe, SNr)
        LeereAlleGitter(0, SNr)
	End Sub
    ''' <summary>
    ''' The target row is stored before the source row, and both numbers returned by Speicher_Start
    ''' are handed to LeereAlleGitter.
    ''' </summary>
    Public Sub Transfer_StartStart(ByRef StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
        Dim SBNr, SENr As Short
        GChange = True
        Speicher_Start(False, StartEndeReihe, SENr)
        Speicher_Start(True, StartBeginnReihe, SBNr)
        LeereAlleGitter(SBNr, SENr)
    End Sub
    ''' <summary>
    ''' Only the start row is stored before LeereAlleGitter runs.
    ''' </summary>
    Public Sub Transfer_StartName(ByRef StartEndeReihe As Short)
        Dim SENr As Short
        GChange = True
        Speicher_Start(False, StartEndeReihe, SENr)
        LeereAlleGitter(0, SENr)
    End Sub
    ''' <summary>
    ''' Start-type code saved in the Kanone field of every record: 0 normal, -1 shotgun, -2 two
    ''' tees. With no option checked, the result stays 0.
    ''' </summary>
    Public Function WertStartart() As Short
        If StartNormal.Checked Then
            WertStartart = 0
        ElseIf StartKanone.Checked Then
            WertStartart = -1
        ElseIf Start2Tees.Checked Then
            WertStartart = -2
        End If
    End Function
    ''' <summary>
    ''' Scrolls GridStart so the selected row shows. A row below the first screen becomes the
    ''' second-to-last visible row: row 30 with 20 visible rows makes row 12 the first one shown.
    ''' Otherwise the grid scrolls to the top. On Error Resume Next ignores any error raised inside.
    ''' </summary>
    Public Sub WoistTop()
        Dim Reihe, AnzahlZeilen As Short
        Reihe = RowSelected(GridStart)
        With GridStart
            On Error Resume Next

            If Not .Rows(Reihe).Displayed Then
                AnzahlZeilen = .DisplayedRowCount(False)
                .FirstDisplayedScrollingRowIndex = IIf(Reihe > AnzahlZeilen, Reihe - AnzahlZeilen + 2, 0)
            End If

        End With
    End Sub
    ''' <summary>
    ''' Row index of GridStartBeginn for position 1, 2 or 3: first, middle or last. With 7 rows
    ''' these are 0, 3 and 6. Any other value returns 0.
    ''' </summary>
    Public Function Zufall(ByRef Laufz As Short) As Short
        Select Case Laufz
            Case 1
                Zufall = 0
            Case 2
                Zufall = CShort((GridStartBeginn.RowCount - 1) \ 2)
            Case 3
                Zufall = GridStartBeginn.RowCount - 1
        End Select
    End Function
    ''' <summary>
    ''' An empty first cell in GridNamen means no names are left, so nothing is moved.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        If GridNamen.Rows(0).Cells(0).Value <> "" Then
            GChange = True
            Dim Reihe, StartReihe As Short
            Reihe = RowSelected(GridNamen)
            StartReihe = RowSelected(GridStart)

            Transfer_NameStart(Reihe, StartReihe)
            SuchFreieReihe()
            Call WoistTop()
            GChange = True
        End If
    End Sub
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        UnloadperCommand = True
        ' Saves only when something changed and the list was not deleted.
        If GChange And Not Gelöscht Then
            speicherStartliste()
        End If

        FStart.TopMost = False
        Me.Close()

    End Sub
    ''' <summary>
    ''' Rewrites Startlst.dat with one random-access record per flight, reading UpDown1.Value rows
    ''' at a time, so every flight must have exactly that many rows. Tage is reloaded from record 1
    ''' of Datum.dat first, because its TurnierNr goes into every record.
    ''' </summary>
    Public Sub speicherStartliste()
        Dim i As Short
        Dim j As Short
        Dim Satz As Short
        Dim SaveStartlst, NewStartlst As FlightTyp
        Dim StartzeitW As String

        Dim Dateien As New Dateienmanager
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The old file is removed so that records from a longer list cannot survive past the new
        ' last record.
        Tod("Startlst.dat")

        FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(NewStartlst))

        For j = 0 To GridStart.RowCount - 1 Step UpDown1.Value


            For i = 0 To UpDown1.Value - 1

                If i = 0 Then
                    ' Arrays are sized to index 4 and filled from index 1, so one record holds at
                    ' most four players.
                    ReDim SaveStartlst.SpNr(4), SaveStartlst.TeamNr(2), SaveStartlst.StartNr(4), SaveStartlst.Startreihe(4)

                    SaveStartlst.TeamNr(1) = 0
                    SaveStartlst.TeamNr(2) = 0
                    SaveStartlst.Kanone = WertStartart()
                    SaveStartlst.Abstand = Val(TIntervall.Text)
                    SaveStartlst.NR = GridStart.Rows(j + i).Cells(0).Value
                    SaveStartlst.TurnierNr = Tage.TurnierNr
                    SaveStartlst.Startzeit = speicherStartzeit(GridStart.Rows(j + i).Cells(2).Value)
                    SaveStartlst.Tee = GridStart.Rows(j + i).Cells(1).Value
                    SaveStartlst.Tee2 = TTee2.Text
                    SaveStartlst.Geschlecht = StartlisteTeilnehmer

                End If
                ' Slots for which PrüfString returns a single space are skipped. A "---" entry
                ' keeps its start number and grid row, but no player number.
                If PrüfString(GridStart.Rows(j + i).Cells(3).Value) <> " " Then
                    If Trim(GridStart.Rows(j + i).Cells(3).Value) <> "---" Then
                        SaveStartlst.SpNr(i + 1) = GridStart.Rows(j + i).Cells(8).Value
                    Else
                        StartzeitW = "0"
                    End If


                    SaveStartlst.StartNr(i + 1) = GridStart.Rows(j + i).Cells(6).Value.ToString
                    ' Grid row of the player: the second player of the third four-player flight is
                    ' row 9.
                    SaveStartlst.Startreihe(i + 1) = (j + i).ToString

                End If

            Next i
            SaveStartlst.Zahl = CShort(UpDown1.Value)
            SaveStartlst.Geschlecht = StartlisteTeilnehmer
            Satz = Satz + 1
            FilePut(1, SaveStartlst, Satz)
            ' Resetting to the empty NewStartlst keeps one flight's values out of the next record.
            SaveStartlst = NewStartlst

        Next j
        FileClose(1)

        ChangeStart = True
        GChange = False
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The print and score-card menus follow whether the file now exists; printing stays off in
        ' the demo version.
        If Not Exists("Startlst.dat") Then
            Me.Mnu_Druck.Enabled = False
            Me.Mnu_Labels_Scorekarten.Enabled = False

        Else

            If Not DemoVers Then
                Me.Mnu_Druck.Enabled = True
            End If
            Me.Mnu_Labels_Scorekarten.Enabled = True

        End If
        Dateien.Speicher_Startlst()
        Dateien = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the flight shown in TNr after confirmation; the only remaining flight cannot be
    ''' deleted. A second question decides whether later flights take over the deleted flight's time
    ''' and tee, from StartReihe onward.
    ''' </summary>
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        Dim Antwort As String
        If Val(TFlightzahl.Text) = 1 Then
            Antwort = MsgBox(res("437"), 64, "Master of Tournaments©")
            Exit Sub
        End If
        Antwort = MsgBox(res("438"), 292, "Master of Tournaments©")

        If Antwort = vbNo Then Exit Sub
        Antwort = MsgBox(res("439"), 36, "Master of Tournaments©")
        Dim copyStart As Boolean
        If Antwort = vbYes Then
            copyStart = True
        End If
        Dim StartReihe, EndeReihe As Short
        Dim countFlight, reihe As Short
        Dim FlightNr As Short
        FlightNr = Val(TNr.Text)
        StartReihe = GridNrAnfang(FlightNr)
        ' EndeReihe is a row count, not an index: a flight on rows 8 to 11 gives 4.
        EndeReihe = GridNrEnde(FlightNr) - StartReihe + 1
        Dim AlteZeit As String
        Dim AlteZeitU As String
        Dim AlteTee As Short
        AlteTee = GridStart.Rows(StartReihe).Cells(1).Value
        ' Except for the last flight, the times of the deleted flight and of the following
        ' flight's first row are kept before any row is removed.
        If FlightNr < Val(TFlightzahl.Text) Then
            AlteZeit = GridStart.Rows(StartReihe + EndeReihe).Cells(2).Value
            AlteZeitU = GridStart.Rows(StartReihe).Cells(2).Value
        End If
        ' Rows are removed at the same index on every pass, because later rows move up. Occupied
        ' rows first return their player through Transfer_StartName.
        For reihe = 1 To EndeReihe
            If GridStart.Rows(StartReihe).Cells(8).Value <> "" Then
                Transfer_StartName(StartReihe)
            End If

            GridStart.Rows.RemoveAt(StartReihe) 'Sammelbehälter leer
        Next reihe
        'Startnummer neu zuordnen
        For reihe = StartReihe To GridStart.RowCount - 1
            GridStart.Rows(reihe).Cells(0).Value = (CDbl(GridStart.Rows(reihe).Cells(0).Value) - 1.0#).ToString
        Next reihe
        If copyStart And FlightNr < Val(TFlightzahl.Text) Then
            ÄndereStartzeit(StartReihe, GridStart.RowCount - 1, AlteZeit, AlteZeitU)
            TTee.Text = CStr(AlteTee)
            ÄndereTee(StartReihe, GridStart.RowCount - 1)
        End If

        ' After deleting the last flight, StartReihe points past the end and is moved to the new
        ' last row.
        StartReihe = IIf(StartReihe = GridStart.RowCount, GridStart.RowCount - 1, StartReihe)

        BeschrifteNeueReihe(StartReihe)
        ' With a single flight left in two-tee mode, every row is put on tee 1.
        If Val(TFlightzahl.Text) = 1 And Start2Tees.Checked Then
            For countFlight = 0 To GridStart.RowCount - 1
                GridStart.Rows(countFlight).Cells(1).Value = "1"
            Next countFlight
            BeschrifteNeueReihe(StartReihe)
        End If
        BeschrifteLetzteReihe()
    End Sub
    ''' <summary>
    ''' Returns the selected player, then searches forward for the next row with a player number in
    ''' column 8, wrapping to row 0. If a full pass finds none, row 0 is selected.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        Dim AktuelleReihe, EndeReihe As Short
        AktuelleReihe = RowSelected(GridStart)
        Call Transfer_StartName(AktuelleReihe)
        Do
            If AktuelleReihe + 1 < GridStart.RowCount Then
                AktuelleReihe = AktuelleReihe + 1
            Else
                AktuelleReihe = 0
            End If
            If GridStart.Rows(AktuelleReihe).Cells(8).Value <> "" Then
                Exit Do
            Else
                EndeReihe = EndeReihe + 1
                If EndeReihe = GridStart.RowCount Then
                    AktuelleReihe = 0
                    Exit Do
                End If
            End If
        Loop
        BeschrifteNeueReihe(AktuelleReihe)
        Call WoistTop()
        GChange = True
    End Sub
    ''' <summary>
    ''' Fills the list automatically: each pass takes GridNamen row 0 and places it on row l,
    ''' stepping by Teilnehmer (rows 0, 2, 4 for a team size of 2), but only when column 3 of that
    ''' row is empty. It stops early once the names grid is empty or no row is selected.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        GChange = True

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim l, ReiheNamen As Short
        For l = 0 To GridStart.RowCount - 1 Step Teilnehmer

            If GridNamen.Rows(0).Cells(0).Value = "" Then
                Exit For
            End If
            GridNamen.Rows(0).Selected = True
            ReiheNamen = RowSelected(GridNamen)
            If ReiheNamen = -1 Then
                Exit For
            End If

            If GridStart.Rows(l).Cells(3).Value = "" Then
                Transfer_NameStart(ReiheNamen, l)

            End If

        Next l
        SuchFreieReihe()

        WoistTop()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' The question is asked only when at least one row has a player number in column 8. Only rows
    ''' 0, Teilnehmer, 2×Teilnehmer and so on are passed to Transfer_StartName.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

        Dim Reihe As Short
        Dim Antwort As String
        Dim DeleteStart As Boolean
        For Reihe = 0 To GridStart.RowCount - 1
            If GridStart.Rows(Reihe).Cells(8).Value <> "" Then
                DeleteStart = True
            End If

        Next Reihe
        If Not DeleteStart Then Exit Sub

        Antwort = MsgBox(res("440"), 292, "Master of Tournaments©")
        If Antwort = vbYes Then
            Dim i As Short
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            For i = 0 To GridStart.RowCount - 1 Step Teilnehmer
                Transfer_StartName(i)
            Next i
            SuchFreieReihe()

            WoistTop()
            GChange = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Only the first activation clears GChange, so setting up the form does not count as a change
    ''' to save. It also selects the first row when there is one.
    ''' </summary>
    Private Sub FStartlisteLoch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Erst Then
            Erst = False
            GChange = False
            If GridStart.Rows.Count > 0 Then GridStart.Rows(0).Selected = True
        End If
    End Sub
End Class
