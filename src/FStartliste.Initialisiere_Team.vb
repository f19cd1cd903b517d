' Builds and maintains the start-list grids of this form. Initialisiere_Team reads each team
' record from TeamFile.dat and, in team mode, keeps only teams found in Mannflight.dat. For each
' team it adds one GridNamen row per member with handicap, group and rank columns, then pads the
' team to Tage.Teilnehmer rows with "---" lines. LeereAlleGitter copies the working grids GridN,
' GridStartEnde and GridStartBeginn back into GridStart or GridNamen and then empties them.
' SortiereNamen sorts GridNamen by the chosen ComboSortiere column; for the two start-time choices
' it calls ErstelleTagListen, which writes start ranks from earlier tournament days into column 8
' before sorting.
Partial Friend Class FStartliste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Initialisiere_Team has a ByRef parameter of the same name, so inside that method the
    ''' parameter hides this field and the field is not assigned there.
    ''' </summary>
    Private ITErfolg As Boolean
	Friend WithEvents GridN As System.Windows.Forms.DataGridView
	Friend WithEvents ComboSortiere As System.Windows.Forms.ComboBox
	Friend WithEvents LV_List1 As System.Windows.Forms.ListView
	''' <summary>
	''' Tournament-day record; its Mannschaft, Teilnehmer, Turnierart and DatumUhrzeit fields steer
	''' the team loading and the start-time lists.
	''' </summary>
	Private Tage As MODULE1.DatumTyp
	
	''' <summary>
	''' ITErfolg stays False only when PrüfeTeamliste fails; a missing TeamFile.dat or a completed
	''' load both set it True. Names of skipped teams are collected in s and reported once at the
	''' end.
	''' </summary>
	Public Sub Initialisiere_Team(ByRef ITErfolg As Boolean)
		Dim Klasse As Short
		Dim Zusatz As String
		Dim GleicheHcp As Boolean
		Dim Spieler As MODULE1.TeamNeutyp
		Dim TeamMannschaft As MODULE1.MannFlightTyp
		Dim Modus As Short
		Dim ISpZahl As Short
		Dim Teamsort As Short
		Dim TeamBasis, TeamZahl As Short
		Dim Hilf(), Hilf1(), Hilf2(), Hilf3() As Object
		Dim Ausgabe As Boolean
		Dim Partner As Short
		Dim Akt, Index, Zeile As Short
		Dim s, Namen As String
		Dim ClubNr As Short
		Dim i As Short
		Dim ABC As Integer
		Dim ii, j As Integer
		Dim JOK As Boolean
		Dim TeamNr As Short
		Dim Sk As String
		Dim y2003(), yHcp1(), SpHcp() As Single
		Dim Hcp1(), SpHcp1(), SRangTeam(), SpSNr(), Teilnehmer1() As Short
		Dim SGruppe(), SpielerNr_Text(), SpielerName() As String
		Dim sak As Short
		Dim namen07 As String
		Dim RangFlight() As Integer
		Dim FSpNr As Short
		s = ""
		ITErfolg = False
		If PrüfeTeamliste() = False Then Exit Sub
		' With no team file there is nothing to load, and the call still counts as successful.
		If Exists("TeamFile.dat") = False Then
			ITErfolg = True
            Exit Sub
        Else
            j = FreeFile()
            ' The record length is taken from the TeamNeutyp structure, so FileGet with record
            ' numbers 1..n reads whole team records.
            FileOpen(j, "TeamFile.dat", OpenMode.Random, , , Len(Spieler))
            'Lies TeamFile ein
            For i = 1 To LOF(j) / Len(Spieler)
                FileGet(j, Spieler, i)
                TeamNr = Spieler.TeamNr
                ' Mannflight.dat is opened, scanned and closed again for every team, stopping at
                ' the first record with the same TeamNr.
                If Tage.Mannschaft = True Then
                    ii = FreeFile()
                    FileOpen(ii, "Mannflight.dat", OpenMode.Random, , , Len(TeamMannschaft))
                    JOK = False
                    'Lies die Mannschaft ein
                    For ABC = 1 To LOF(ii) / Len(TeamMannschaft)
                        FileGet(ii, TeamMannschaft, ABC)
                        If TeamMannschaft.TeamNr = Spieler.TeamNr Then
                            JOK = True
                            Exit For
                        End If
                    Next ABC
                    FileClose(ii)
                    ' A team missing from Mannflight.dat is skipped; the later teams in
                    ' TeamFile.dat are still loaded.
                    If JOK = False Then GoTo W_Weiter
                End If
                ' ClubNr counts the members actually present in this team, starting again at zero
                ' for each team record.
                ClubNr = 0
                ' Every per-member array has slots 0 to 3, so a team contributes at most four
                ' member rows (Hilf to Hilf3).
                ReDim y2003(3)
                ReDim yHcp1(3)
                ReDim Hcp1(3)
                ReDim SpHcp1(3)
                ReDim SGruppe(3)
                ReDim SRangTeam(3)
                ReDim SpHcp(3)
                ReDim SpielerNr_Text(3)
                ReDim SpSNr(3)
                ReDim Teilnehmer1(3)
                ReDim SpielerName(3)
                ' The loop stops at the first empty player number, so Akt ends at that slot or at
                ' Teilnehmer. The padding loop below starts from Akt.
                For Akt = 0 To Tage.Teilnehmer - 1 'nur Teilnehmer beachten
                    If Spieler.SpNr(Akt) = 0 Then Exit For
                    ClubNr = ClubNr + 1
                    SpSNr(ClubNr - 1) = Spieler.SpNr(Akt)
                    ' The name call also receives Zusatz and this member's slots in y2003, Hcp1
                    ' and SpHcp1; these are read afterwards when the row array is built.
                    SpielerName(ClubNr - 1) = MODULE1.NameVonNr(SpSNr(ClubNr - 1), Zusatz, y2003(ClubNr - 1), Hcp1(ClubNr - 1), False, SpHcp1(ClubNr - 1), True)
                    ' The row arrays are only held here; they reach the grid after the handicap
                    ' pass below, so a team skipped there adds no rows.
                    Select Case Akt
                        Case 0
                            Hilf = New Object() {SpielerName(ClubNr - 1), "", club_team(TeamNr, Zusatz, Tage.Mannschaft), y2003(ClubNr - 1).ToString, "", TeamNr.ToString, SGruppe(ClubNr - 1)}
                        Case 1
                            Hilf1 = New Object() {SpielerName(ClubNr - 1), "", club_team(TeamNr, Zusatz, Tage.Mannschaft), y2003(ClubNr - 1).ToString, "", TeamNr.ToString, SGruppe(ClubNr - 1)}
                        Case 2
                            Hilf2 = New Object() {SpielerName(ClubNr - 1), "", club_team(TeamNr, Zusatz, Tage.Mannschaft), y2003(ClubNr - 1).ToString, "", TeamNr.ToString, SGruppe(ClubNr - 1)}
                        Case 3
                            Hilf3 = New Object() {SpielerName(ClubNr - 1), "", club_team(TeamNr, Zusatz, Tage.Mannschaft), y2003(ClubNr - 1).ToString, "", TeamNr.ToString, SGruppe(ClubNr - 1)}
                    End Select
                    TeamZahl = TeamBasis + 1
                Next Akt
                ' Second pass: works out the handicap text and team handicap for each member
                ' already collected.
                For Index = 0 To ClubNr - 1
                    ISpZahl = ISpZahl + 1
                    Select Case Tage.Turnierart
                        ' For these tournament types the player goes into Teilnehmer1(0) and
                        ' partners into 1..Partner+1. After the loop sak equals Partner+1, so
                        ' Partner = 1 gives three entries and a count of 3.
                        Case 1, 2, 6, 8
                            ReDim RangFlight(-1)
                            FSpNr = SpSNr(Index)
                            namen07 = MODULE1.NameVonNr(SpSNr(Index), Zusatz, y2003(0), Hcp1(0), Ausgabe, SpHcp1(0), True)
                            MODULE1.holeTeampartner(Partner, SpSNr(Index), RangFlight, j)
                            Teilnehmer1(0) = SpSNr(Index)
                            For sak = 0 To Partner
                                Teilnehmer1(sak + 1) = CShort(RangFlight(sak))
                                namen07 = MODULE1.NameVonNr(RangFlight(sak), Zusatz, y2003(sak + 1), Hcp1(sak + 1), False, SpHcp1(sak + 1), True)
                            Next sak
                            GleicheHcp = False
                            SpHcp(Index) = MODULE1.TeamHcp2001(GleicheHcp, sak + 1, Teilnehmer1, y2003, yHcp1, Index, Hcp1, SpHcp1, SGruppe(Index), SRangTeam(Index), _
                            Teamsort, Klasse, False, False, False)
                            If y2003(0) = -100 Then yHcp1(0) = -100
                            ' When GleicheHcp is False, the name is added to the message and the
                            ' rest of the team is skipped. ISpZahl is reduced by Index+1, which
                            ' cancels this team's increments; for example, Index = 1 takes back 2.
                            If GleicheHcp = False Then
                                s = s & SpielerName(Index) & MODULE1.VBTrenn
                                ISpZahl = ISpZahl - Index - 1
                                GoTo W_Weiter
                            End If
                            ' The displayed handicap text comes from the first slot of yHcp1,
                            ' which is forced to -100 above when y2003(0) is -100.
                            SpielerNr_Text(Index) = MODULE1.SHandi(yHcp1(0), True, False)
                        Case Else
                            ' Here the team handicap is computed over all ClubNr members collected
                            ' for the team, without a partner lookup.
                            If Modus = 0 Then
                                SpHcp(Index) = MODULE1.TeamHcp2001(GleicheHcp, ClubNr, Teilnehmer1, y2003, yHcp1, Index, Hcp1, SpHcp1, SGruppe(Index), SRangTeam(Index), _
                                Teamsort, Klasse, False, False, False)
                                If GleicheHcp = False Then
                                    s = s & SpielerName(Index) & MODULE1.VBTrenn
                                    ISpZahl = ISpZahl - Index - 1
                                    GoTo W_Weiter
                                End If
                            End If
                            SpielerNr_Text(Index) = CStr(SpHcp(Index))
                    End Select
                Next Index
                ' Rows are added in member order, so the last ClubNr grid rows belong to this
                ' team.
                For Index = 0 To ClubNr - 1
                    Select Case Index
                        Case 0
                            Me.GridNamen.Rows.Add(Hilf)
                        Case 1
                            Me.GridNamen.Rows.Add(Hilf1)
                        Case 2
                            Me.GridNamen.Rows.Add(Hilf2)
                        Case 3
                            Me.GridNamen.Rows.Add(Hilf3)
                    End Select
                Next Index
                For Index = 0 To ClubNr - 1
                    With GridNamen
                        ' RowCount - ClubNr + Index addresses the rows just added; with 10 rows
                        ' and ClubNr = 3 these are rows 7, 8 and 9.
                        .Rows(.RowCount - ClubNr + Index).Cells(1).Value = SpielerNr_Text(Index)
                        .Rows(.RowCount - ClubNr + Index).Cells(4).Value = SpHcp(Index)
                        .Rows(.RowCount - ClubNr + Index).Cells(6).Value = SGruppe(Index)
                        .Rows(.RowCount - ClubNr + Index).Cells(7).Value = SRangTeam(Index)
                    End With
                Next Index
                ' Namen is the club/team text of the first member, repeated on every padding row.
                Namen = Hilf(2).ToString
                ' Fills empty member slots up to Teilnehmer; for example Akt = 2 and Teilnehmer =
                ' 4 adds two "---" rows, each counted in ISpZahl.
                For Zeile = Akt To Tage.Teilnehmer - 1
                    ISpZahl = ISpZahl + 1
                    ' For team formats the team handicap text appears only on the last padding
                    ' row. Otherwise the handicap and rank cells stay mostly blank.
                    If MODULE1.Team_Einzel(Tage.Turnierart) = False Then
                        If Zeile = Tage.Teilnehmer - 1 Then
                            Sk = MODULE1.SHandi(SpHcp(ClubNr - 1), False, False)
                        Else
                            Sk = ""
                        End If
                        Me.GridNamen.Rows.Add("---", Sk, Namen, "", SpHcp(ClubNr - 1).ToString, TeamNr.ToString, SGruppe(ClubNr - 1), SRangTeam(ClubNr - 1))
                    Else
                        Me.GridNamen.Rows.Add("---", "", Namen, "", "", TeamNr.ToString, SGruppe(ClubNr - 1), SRangTeam(ClubNr - 1).ToString)
                    End If
                Next Zeile
                ' ISpZahl counts every member and padding row added so far, so ISpZahl - 1 is the
                ' team's last row, which gets a divider line.
                Me.GridNamen.Rows(ISpZahl - 1).DividerHeight = 1
W_Weiter:
            Next i
            ' After all teams the file is closed, the last row is labelled, and the names of
            ' skipped teams are reported in message 1054.
            FileClose(j)
            Me.BeschrifteLetzteReihe()
            ITErfolg = True
            MODULE1.machMeldung(s, 1054, -1)
        End If
	End Sub
	
	''' <summary>
	''' Returns True when column 3 is empty in every row from k+1 to GSRows-1, and also when that
	''' range is empty. The first filled cell ends the function with the default False.
	''' </summary>
	Public Function KeineEinträge(ByRef k As Short, ByRef GSRows As Short) As Boolean
		Dim i As Short
		For i = k + 1 To GSRows - 1
            If GridStart.Rows(i).Cells(3).Value <> "" Then Exit Function
        Next i
		KeineEinträge = True
	End Function
	
	Public Sub LeereAlleGitter(Optional ByRef StartBeginnReihe As Short = 0, Optional ByRef StartEndeReihe As Short = 0, Optional ByVal TstartStart As Boolean = False)
		Dim i As Boolean
		Dim s As Short
        Dim j, k, y As Short
        ' GridN rows are written from row StartEndeReihe onward. Source columns 0-7 go to
        ' GridStart columns 3-10 and source column 8 to column 12.
        For y = 0 To GridN.RowCount - 1
            For s = 0 To 7
                GridStart.Rows(StartEndeReihe + y).Cells(s + 3).Value() = GridN.Rows(y).Cells(s).Value()
            Next s
            GridStart.Rows(StartEndeReihe + y).Cells(12).Value() = GridN.Rows(y).Cells(8).Value()
        Next y
        If Not TstartStart Then
            If GridStartEnde.RowCount > 0 Then
                ' An empty first name cell means GridNamen holds only blank rows, so GridStartEnde
                ' overwrites them in place; otherwise its rows are appended. Row 0 must exist for
                ' this test.
                If GridNamen.Rows(0).Cells(0).Value = "" Then i = True
                For j = 0 To GridStartEnde.RowCount - 1
                    If Not i Then
                        GridNamen.Rows.Add()
                        For s = 0 To 7
                            GridNamen.Rows(GridNamen.RowCount - 1).Cells(s).Value = GridStartEnde.Rows(j).Cells(s).Value
                        Next s
                    Else
                        For s = 0 To 7
                            GridNamen.Rows(j).Cells(s).Value = GridStartEnde.Rows(j).Cells(s).Value
                        Next s
                    End If
                Next j
                ' Pads with blank rows up to Teilnehmer, carrying column 5 of the first row
                ' into column 7; 3 rows with Teilnehmer = 4 adds one.
                For j = GridStartEnde.RowCount + 1 To Teilnehmer
                    GridNamen.Rows.Add("", "", "", "", "", "", "", GridStartEnde.Rows(0).Cells(5).Value)
                Next j
                ' The divider closes off an appended block only; overwritten rows keep their
                ' existing layout.
                If Teilnehmer > 1 And Not i Then
                    GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
                End If
            End If
        Else
            ' With TstartStart, GridStartEnde goes back into GridStart from StartBeginnReihe,
            ' using the same column mapping as GridN.
            For j = 0 To GridStartEnde.RowCount - 1
                For s = 0 To 7
                    GridStart.Rows(StartBeginnReihe + j).Cells(s + 3).Value() = GridStartEnde.Rows(j).Cells(s).Value()
                Next s
                GridStart.Rows(StartBeginnReihe + j).Cells(12).Value() = GridStartEnde.Rows(j).Cells(8).Value()
            Next j
        End If
        ' GridStartBeginn is written from StartEndeReihe too, after GridN, so any overlapping rows
        ' end up with GridStartBeginn's values.
        For k = 0 To GridStartBeginn.RowCount - 1
            For s = 0 To 7
                GridStart.Rows(StartEndeReihe + k).Cells(s + 3).Value() = GridStartBeginn.Rows(k).Cells(s).Value
            Next s
            GridStart.Rows(StartEndeReihe + k).Cells(12).Value() = GridStartBeginn.Rows(k).Cells(8).Value
        Next k
        ' All three working grids are emptied so that the next move starts without leftover rows.
        GridN.RowCount = 0
        GridStartEnde.RowCount = 0
        GridStartBeginn.RowCount = 0
        Me.BeschrifteLetzteReihe()
    End Sub
	
	''' <summary>
	''' The combo choices 0, 1 and 2 sort by column 0, 4 and 2; any other choice that does not lead
	''' to the time lists leaves Reihe at 0.
	''' </summary>
	Public Sub SortiereNamen()
		Dim Reihe As Short
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Select Case ComboSortiere.SelectedIndex
			Case 0
				Reihe = 0
			Case 1
				Reihe = 4
			Case 2
				Reihe = 2
			' The time sorts return early and leave the cursor to ErstelleTagListen.
			Case 3, 4 'Zeit
				Me.ErstelleTagListen()
				Exit Sub
		End Select
		' With one participant per entry each row stands alone and can be sorted directly; team
		' lists go to SortiereNamenliste.
		If Teilnehmer = 1 Then
			'Tabelle sortieren
			With GridNamen
				.Sort(.Columns(Reihe), System.ComponentModel.ListSortDirection.Ascending)
			End With
		Else
			Me.SortiereNamenliste()
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	''' <summary>
	''' Looks for the most recent earlier tournament day on which at least one listed name has a
	''' start rank. It writes ranks into column 8 and sorts ascending (choice 3) or descending
	''' (choice 4).
	''' </summary>
	Private Sub ErstelleTagListen()
		Dim Datum As DatumTyp
		Dim SpielerName() As String
		Dim Fehler As Boolean
		Dim Zaehler As Long
		Dim Rec, j, Tage_Anzahl As Short
		Dim i As Integer
		Dim Tag As Short
		Dim Meldung As String
		Dim RangTabelle(0) As Short
		Dim ZaehlMax As Short = 0
		Dim TagTurnierNr(0) As Short
		Dim Da As Short
		Dim Stil As String
		Dim TagAnzahl As Short = 0
		Dim Titel As String
		Dim gefunden As Boolean
		' Needs at least one row with a name in the first cell.
		If GridNamen.Rows.Count = 0 Then Exit Sub
		If GridNamen.Rows(0).Cells(0).Value = "" Then Exit Sub
		Meldung = MODULE1.res("434")
		Stil = 64
		Titel = MODULE1.res("115")
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		LV_List1.Items.Clear()
        FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Datum))
        For Rec = 1 To LOF(1) / Len(Datum)
            FileGet(1, Datum, Rec)
            ' Only dated days earlier than the current day are listed; each item keeps its record
            ' number in ImageKey for the later FileGet.
            If Datum.Datum <> "00.00.00" And DatumZeit(Datum.DatumUhrzeit) < DatumZeit(Tage.DatumUhrzeit) Then
                LV_List1.Items.Add(DatumZeit(Datum.DatumUhrzeit), Rec.ToString)
            End If
        Next Rec
        ' With no earlier day, the message is shown and nothing is sorted.
        If LV_List1.Items.Count = 0 Then
            FileClose(1)
            Zaehler = MsgBox(Meldung, Stil, Titel)
            Exit Sub
        Else
            'Startzeit heraussuchen und Anzahl Tage im Turnier speichern
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Walks the list backwards and fills TagTurnierNr from index 1, so day 1 is the last
            ' list item.
            For Tage_Anzahl = LV_List1.Items.Count - 1 To 0 Step -1
                FileGet(1, Datum, Val(LV_List1.Items(Tage_Anzahl).ImageKey))
                TagAnzahl = TagAnzahl + 1
                ReDim Preserve TagTurnierNr(TagAnzahl)
                TagTurnierNr(TagAnzahl) = Datum.TurnierNr
            Next Tage_Anzahl
            'Datei schließen
            FileClose(1)
            For Tag = 1 To TagAnzahl
                'Alle Startspieler eintragen
                MODULE1.command.CommandText = "SELECT RangBruttoSpArt, Nr FROM Jahr WHERE FileNr = " & Val(File) & " AND TurnierNr = " & TagTurnierNr(Tag) & ""
                MODULE1.dataReader = MODULE1.command.ExecuteReader
                ' Tage_Anzahl is reused here as the count of result rows; SpielerName and
                ' RangTabelle are filled from index 1.
                Tage_Anzahl = 0
                Do While MODULE1.dataReader.Read
                    Tage_Anzahl = Tage_Anzahl + 1
                    ReDim Preserve SpielerName(Tage_Anzahl)
                    ReDim Preserve RangTabelle(Tage_Anzahl)
                    Da = CShort(MODULE1.dataReader("Nr"))
                    RangTabelle(Tage_Anzahl) = CShort(MODULE1.dataReader("RangBruttoSpArt"))
                    SpielerName(Tage_Anzahl) = MODULE1.NameVonNr(Da, Nothing, 0, 0, False, 0, False)
                    'Anzahl der Startspieler festhalten
                    If ZaehlMax < RangTabelle(Tage_Anzahl) Then
                        ZaehlMax = RangTabelle(Tage_Anzahl)
                    End If
                Loop
                MODULE1.dataReader.Close()
                ' Each grid row gets its rank by name match. Unmatched rows are numbered on from
                ' ZaehlMax, so with a maximum of 20 two unmatched rows get 21 and 22.
                For j = 0 To GridNamen.RowCount - 1
                    gefunden = False
                    'Durchlaufe SpielerName
                    For i = 1 To Tage_Anzahl
                        If GridNamen.Rows(j).Cells(0).Value = SpielerName(i) Then
                            gefunden = True
                            Fehler = True
                            'Starteinschreibung
                            GridNamen.Rows(j).Cells(8).Value = RangTabelle(i)
                            Exit For
                        End If
                    Next i
                    If gefunden = False Then
                        'Einfach Startspieler ans Ende einreihen
                        ZaehlMax = ZaehlMax + 1
                        GridNamen.Rows(j).Cells(8).Value = ZaehlMax
                    End If
                Next j
                ' Fehler is set on the first name match, so the first day with any match decides
                ' the order, and later days are not read.
                If Fehler = True Then
                    Select Case ComboSortiere.SelectedIndex
                        Case 3
                            GridNamen.Sort(GridNamen.Columns(8), System.ComponentModel.ListSortDirection.Ascending)
                        Case 4
                            GridNamen.Sort(GridNamen.Columns(8), System.ComponentModel.ListSortDirection.Descending)
                    End Select
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            Next Tag
            ' No day produced a match, so the "no start players" message is shown.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            'Keine Startspieler
            Zaehler = MsgBox(Meldung, Stil, Titel)
        End If
	End Sub
End Class
