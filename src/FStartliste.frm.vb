' Manages a tournament start list on one form: GridNamen holds the participants still to be
' placed, and GridStart holds the flight rows with flight number, tee, start time and slot
' columns. Initialisiere fills GridNamen, either from the Namelist table or through
' Initialisiere_Team. It then either loads Startlst.dat or copies the start settings from
' FVorStartliste and builds GridStart with ErstelleGridstart. The buttons move names between the
' grids through the Transfer_ methods, then SuchFreieReihe and BeschrifteNeueReihe move the
' selection and refill the edit fields. GChange marks unsaved changes, which Command10 saves on
' close.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class FStartliste
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the start type code: 1 for StartNormal, 2 for StartKanone, 3 for Start2Tees.
	''' MarkiereAlteStartart resets it to 0 after restoring.
	''' </summary>
	Private StartArtzuvor As Short
	''' <summary>
	''' Holds one C1 per GridNamen cell and is handed to dgvMergeCol. ReDim bounds are upper bounds,
	''' so it has one more row and one more column than the grid.
	''' </summary>
	Private arrN(,) As C1
	Public WithEvents TNr As System.Windows.Forms.TextBox
	Friend WithEvents Mnu_Labels_Scorekarten As System.Windows.Forms.ToolStripMenuItem
	
	''' <summary>
	''' Fills arrR(0..8): slots 0 to 7 come from the matching GridNamen row and slot 8 always gets
	''' Tz. When Turnierart is 0 the row is matched by column 3 against SpNr, otherwise by column 0
	''' against the player name. With no matching row, slots 0 to 7 stay empty.
	''' </summary>
	Public Sub HoleKennung(ByRef arrR() As String, ByRef SpNr As Short, ByRef Tz As Short)
		Dim SName As String '-> Spielername
		Dim [IS] As Short
		Dim I, t As Short

		For t = 0 To 8
			arrR(t) = ""
		Next t
	
		If SpNr <> 0 Then
			SName = SpielerName(SpNr, False, True)
		Else
			SName = "---"
		End If
		
		' Val reads only leading digits, so a text name gives 0 and takes the grid search. A name
		' such as "5012" takes this branch and lands in slot 5 with "---" in slot 0.
		If Val(SName) >= 5000 Then
			arrR(0) = "---"
			arrR(5) = SName
			arrR(8) = Tz.ToString
		Else
			
			For [IS] = 0 To GridNamen.RowCount - 1
				If Tage.Turnierart = 0 Then
					If SpNr = GridNamen.Rows([IS]).Cells(3).Value Then
						For I = 0 To 7
							arrR(I) = GridNamen.Rows([IS]).Cells(I).Value
						Next I
						arrR(8) = Tz.ToString
						Exit Sub
					End If
				Else
					If SName = GridNamen.Rows([IS]).Cells(0).Value Then
						For I = 0 To 7
							arrR(I) = GridNamen.Rows([IS]).Cells(I).Value
						Next I
						arrR(8) = Tz.ToString
						Exit Sub
					End If
				End If 
			Next [IS]
			arrR(8) = Tz.ToString
		End If
	End Sub
	
	''' <summary>
	''' If none of the three buttons is checked, StartArtzuvor keeps its previous value.
	''' </summary>
	Public Sub HoleStartzuvor() 'Fesstellung der Startart vor dem neuen Start.
		If StartNormal.Checked = True Then
			StartArtzuvor = 1
		ElseIf StartKanone.Checked = True Then 
			StartArtzuvor = 2
		ElseIf Start2Tees.Checked = True Then 
			StartArtzuvor = 3
		End If
	End Sub
	
	''' <summary>
	''' i is expected to be 1, 2 or 3, the same codes as StartArtzuvor. The prompt uses style 292,
	''' which is vbYesNo + vbQuestion + vbDefaultButton2, so No is the default. Yes applies the new
	''' type; No rechecks the previous button.
	''' </summary>
	Public Sub IniStart(ByRef i As Short) 'für Option1_Click
		Dim T As String
		Dim K As RadioButton
		
		Select Case i
			Case 1
				K = StartNormal
			Case 2
				K = StartKanone
			Case 3
				K = Start2Tees
		End Select
		
		If K.Checked = True Then
			T = res("435")
			If MsgBox(T, 292, "Master of Tournaments©") = vbYes Then
				' The accepted code is stored before ÄndereStartart runs.
				StartArtzuvor = i
				ÄndereStartart()
			Else
				MarkiereAlteStartart()
			End If
		End If
	End Sub
	
	''' <summary>
	''' Rechecks the button matching the stored code. Clearing the code to 0 afterwards means a
	''' second call changes no button until a code is stored again.
	''' </summary>
	Public Sub MarkiereAlteStartart() 'für IniStart und ÄndereStartart
		Select Case StartArtzuvor
			Case 1
				StartNormal.Checked = True
			Case 2
				StartKanone.Checked = True
			Case 3
				Start2Tees.Checked = True
		End Select
		StartArtzuvor = 0
	End Sub
	
	''' <summary>
	''' Walks forward from the selected start row and wraps to row 0, stopping at the first row
	''' whose column 8 is empty. With 5 rows and row 3 selected it checks rows 4, 0, 1, 2 and then
	''' 3. If every row is filled, the counter ends the search and the selection stays unchanged.
	''' </summary>
	Public Sub SuchFreieReihe()
		Dim Anfang As Short
		Dim ReiheNr As Short
		Dim I As Short
		
		Anfang = RowSelected((GridStart))
		ReiheNr = Anfang
		Do 
			If ReiheNr + 1 < GridStart.RowCount Then
				ReiheNr = ReiheNr + 1
			Else
				ReiheNr = 0
			End If
			If GridStart.Rows(ReiheNr).Cells(8).Value = "" Then
				Exit Do
			End If
			I = I + 1
			If I > GridStart.RowCount + 1 Then
				Exit Sub
			End If
		Loop 
		BeschrifteNeueReihe(ReiheNr)
	End Sub
	
	''' <summary>
	''' The loop runs 0 To Tage.Teilnehmer inclusive, so Teilnehmer 4 adds 5 blank rows. Rows are
	''' added only when the grid is empty; otherwise only row Zeile is selected.
	''' </summary>
	Public Sub IniPfeil(ByRef Zeile As Short) 'nur beim Start aller Maske Forms load()
		Dim I As Short
		
		If GridNamen.RowCount = 0 Then
			For I = 0 To Tage.Teilnehmer
				GridNamen.Rows.Add((New Object() {""}))
			Next I
			GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
		End If
		GridNamen.Rows(Zeile).Selected = True
		
	End Sub
	
	''' <summary>
	''' Copies a start row into the edit fields. TFlightzahl gets the last row's flight number,
	''' which is the flight count. The time cell is read as "HH:MM" with an optional two-letter
	''' suffix, so "08:30 PM" gives hour 08, minute 30 and PM. A negative row index is ignored.
	''' </summary>
	Public Sub BeschrifteNeueReihe(ByRef Zeile As Short) 'in: sub; meßage;SuchFreieReihe;Form_load();
		Dim I As Short
		Dim S As Short
		Dim K As Short
		
		K = Zeile
		If K < 0 Then
			Exit Sub
		End If
		
		GridStart.Rows(K).Selected = True
		TFlightzahl.Text = CStr(GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value)
		
		TNr.Text = CStr(GridStart.Rows(K).Cells(0).Value)
		If Start2Tees.Checked = False Then
			TTee.Text = CStr(GridStart.Rows(K).Cells(1).Value)
		Else
			' In two-tee mode, odd flight numbers show their tee in TTee and even ones in TTee2.
			If CDbl(GridStart.Rows(K).Cells(0).Value) Mod 2 <> 0 Then
				TTee.Text = GridStart.Rows(K).Cells(1).Value
			Else
				TTee2.Text = GridStart.Rows(K).Cells(1).Value
			End If
		End If
		If AMPM = True Then
			UpDowmAMPM.SelectedItem = VB.Right(GridStart.Rows(K).Cells(2).Value, 2)
		End If
		TStartzeit_H.Text = VB.Left(GridStart.Rows(K).Cells(2).Value, 2)
		TStartzeit_M.Text = Mid(GridStart.Rows(K).Cells(2).Value, 4, 2)
		' Counts the rows that share this row's flight number, which gives the flight size shown
		' in UpDown1.
		For I = 0 To GridStart.RowCount - 1
			If GridStart.Rows(I).Cells(0).Value = GridStart.Rows(K).Cells(0).Value Then
				S = S + 1
			End If
		Next I
		UpDown1.Text = S.ToString
		GridStart.Rows(K).Selected = True
		AlteReihe = K
		AltesTeam = GridStart.Rows(K).Cells(11).Value
	End Sub
	
	''' <summary>
	''' The function value is always True; ITErfolg reports whether the names were loaded. With Teil
	''' True it stops after the names and selection are set, skipping the cell merging and the start
	''' grid.
	''' </summary>
	Private Function Initialisiere(ByRef ITErfolg As Boolean, Optional ByRef Teil As Boolean = False) As Boolean
		'in :Form_load(), teilnehmer;
		
		Dim Meld1 As String
		Dim LastN As String
		Dim Typ As MannFlightTyp
		Dim V As Single
		Dim SH As Single
		Dim Nr1, Nr3 As Integer
		Dim Nr, Nr2, Nr4 As Short
		Dim Zeile, Spalte As Integer
		Dim I As Short
		Dim T As String
		Dim mitSH As Boolean
		Dim öfenen As Boolean
		Dim arrP(3) As Short
		Dim StammH() As Single
		Dim StammHBrutto() As Single
		Dim arrStammGeschl() As Short
		Dim arrStammAG() As Short
		
		Initialisiere = True
		ITErfolg = False
		GridNamen.RowCount = 0
		If Tage.Turnierart = 0 Then
			'ab hier wird die Gridnamen von allen teilnehmern geholt
			command.CommandText = "Select * from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
			dataReader = command.ExecuteReader
			Do Until dataReader.Read = False
				' SGeschlecht drops players outside the chosen gender filter before any other work
				' on them.
				If SGeschlecht(dataReader.Item("Geschlecht")) = True Then
					' In Mannschaft mode a player is listed only if some fixed-length record in
					' Mannflight.dat has his NR as TeamNr. The record count is the file length
					' divided by Len(Typ).
					If Tage.Mannschaft = True Then
						öfenen = False
						Nr1 = FreeFile
						FileOpen(Nr1, "Mannflight.dat", OpenMode.Random, RecordLength:=Len(Typ))
						For Nr3 = 1 To LOF(Nr1) / Len(Typ)
							FileGet(Nr1, Typ, Nr3)
							If Typ.TeamNr = dataReader.Item("NR") Then
								öfenen = True
								Exit For
							End If
						Next Nr3
						FileClose(Nr1)
						If öfenen = False Then GoTo nextDR
					End If
					
					' Single-element arrays let TeamHcp2001 work on this one player. It also
					' returns mitSH, LastN, Nr, Nr2 and Nr4 by reference.
					ReDim StammH(0)
					ReDim StammHBrutto(0)
					ReDim arrStammGeschl(0)
					ReDim arrStammAG(0)
					StammH(0) = dataReader.Item("Stamm")
					arrStammGeschl(0) = dataReader.Item("Geschlecht")
					arrStammAG(0) = dataReader.Item("XAlter")
					V = TeamHcp2001(mitSH, 1, arrP, StammH, StammHBrutto, 0, arrStammGeschl, arrStammAG, LastN, Nr, Nr2, Nr4, False, False, False)
					' The -100 value in StammH(0) is copied to StammHBrutto(0) so that SHandi
					' formats the same value.
					If StammH(0) = -100 Then
						StammHBrutto(0) = -100
					End If
					' Names for which mitSH stays False are not listed. They are collected,
					' separated by VBTrenn, and reported once after the loop through machMeldung
					' with 1054.
					If mitSH = False Then
						Meld1 = Meld1 & Trim(dataReader.Item("Name")) & VBTrenn
					Else
						I = I + 1
						SH = TurnierHandisMax(dataReader.Item("Stamm"), Tage.StammIndivMax)
						T = SHandi(StammHBrutto(0), True, False)
						' Sets the column layout that HoleKennung relies on: 0 name, 1 formatted
						' handicap, 2 club or team, 3 NR, 4 SH, 5 running number from 1, 6 LastN,
						' 7 Nr.
						GridNamen.Rows.Add(New Object(){RTrim(dataReader.Item("Name")), T, club_team(dataReader.Item("NR"), RTrim(dataReader.Item("Club")), Tage.Mannschaft), dataReader.Item("NR"), SH, I.ToString, LastN, Nr.ToString})
					End If
				End If
nextDR: 
			Loop 
			dataReader.Close()
			Teilnehmerzahl = GridNamen.RowCount
			ITErfolg = True
			machMeldung(Meld1, 1054, -1)
		Else
			Initialisiere_Team(ITErfolg)
			If ITErfolg = False Then Exit Function
		End If
		
		IniPfeil(0)
		If Teil = True Then Exit Function
		
		' The array is rebuilt on every full initialisation, so it matches the grid's current size
		' before merging.
		ReDim arrN(GridNamen.RowCount, GridNamen.ColumnCount)
		For Zeile = 0 To GridNamen.RowCount
			For Spalte = 0 To GridNamen.ColumnCount
				arrN(Zeile, Spalte) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
			Next Spalte
		Next Zeile
		
		' Column 1 is merged when Team_Einzel is False for the tournament type, and column 2 is
		' merged in Mannschaft mode.
		If Team_Einzel(Tage.Turnierart) = False Then
			dgvMergeCol(GridNamen, 1, arrN)
		End If
		If Tage.Mannschaft = True Then
			dgvMergeCol(GridNamen, 2, arrN)
		End If
		
		' A saved list is loaded as it stands, and UpDown1 is locked because the flight size is
		' already fixed by the saved rows.
		If Exists("Startlst.dat") Then
			UpDown1.Enabled = False
			FügeStartlisteein()
		Else 'aus FVorStartliste holen
			UpDown1.Text = FVorStartliste.UpDown1.Text
			UpDowmAMPM.SelectedItem = FVorStartliste.UpDowmAMPM.SelectedItem
			For I = 0 To TTee.Items.Count - 1
				If TTee.Items(I) = FVorStartliste.TTee.Text Then TTee.SelectedIndex = I
				If TTee2.Items(I) = FVorStartliste.TTee2.Text Then TTee2.SelectedIndex = I
			Next I
			With TStartzeit_H
				.Text = FVorStartliste.TStartzeit_H.Text
				' Tag keeps the starting hour and minute text next to the editable value.
				.Tag = .Text
			End With
			With TStartzeit_M
				.Text = FVorStartliste.TStartzeit_M.Text
				.Tag = .Text
			End With
			TIntervall.Text = FVorStartliste.TIntervall.Text
			TFlightzahl.Text = FVorStartliste.TFlightzahl.Text
			ErstelleGridstart(CShort(Val(TFlightzahl.Text)))
			' For a normal start only the code is stored. The other types also check their button
			' and apply ÄndereStartart to the freshly built grid.
			If FVorStartliste.StartNormal.Checked = True Then
				StartArtzuvor = 1
			ElseIf FVorStartliste.StartKanone.Checked = True Then 
				StartArtzuvor = 2
				StartKanone.Checked = True
				Call ÄndereStartart()
			ElseIf FVorStartliste.Start2Tees.Checked = True Then 
				StartArtzuvor = 3
				Start2Tees.Checked = True
				Call ÄndereStartart()
			End If
		End If
	End Function
	
	
	''' <summary>
	''' StartlisteTeilnehmer 0 or 3 accepts everyone, 1 only Geschlecht 0, and 2 only Geschlecht 1.
	''' Any other combination returns the default False.
	''' </summary>
	Public Function SGeschlecht(ByVal Geschlecht As Short) As Boolean
		With FVorStartliste
			If (StartlisteTeilnehmer = 0 Or StartlisteTeilnehmer = 3) Then
				SGeschlecht = True
			ElseIf StartlisteTeilnehmer = 1 And Geschlecht = 0 Then 
				SGeschlecht = True
			ElseIf StartlisteTeilnehmer = 2 And Geschlecht = 1 Then 
				SGeschlecht = True
			End If
		End With
	End Function
	
	''' <summary>
	''' Adds flights until flight number FlZahl is reached. Each flight gets UpDown1 rows laid out
	''' as flight, tee, time, eight empty slots and the column-11 counter. An empty grid starts from
	''' the tee and time fields; a filled grid continues after its last row.
	''' </summary>
	Public Sub ErstelleGridstart(ByRef FlZahl As Short) 'in: Initialisiere();
		'erstellt die GirdStart
		Dim I, U, T, ZT, ReiheX As Short
		Dim Start As String
		Dim RTee As Short
		Dim T1 As Boolean
		Dim RTT As String
		Dim Zusatz As String
		Dim ZTee As Short
		Dim ZT2Tees As Short
		
		ZT2Tees = CShort(Val(TTee2.Text))
		
		If GridStart.RowCount = 0 Then
			
			RTee = CShort(Val(TTee.Text))
			ZTee = RTee
			ReiheX = 0
			
			If AMPM = True Then
				Zusatz = " " & UpDowmAMPM.SelectedItem
			End If
			RTT = TStartzeit_H.Text & ":" & TStartzeit_M.Text & Zusatz
		Else
			' The loop resumes after the last existing flight number, so existing rows are never
			' rebuilt.
			ReiheX = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
			RTee = GridStart.Rows(GridStart.RowCount - 1).Cells(1).Value
			' For StartKanone the next flight moves to the next tee, for example from tee 4 to tee
			' 5, keeping the same time.
			If StartKanone.Checked = True Then
				RTee = RTee + 1
			End If
			ZTee = RTee
			RTT = FlightStartzeit(GridStart.Rows(GridStart.RowCount - 1).Cells(2).Value, False)
			If Start2Tees.Checked = True Then
				RTee = GridStart.Rows(0).Cells(1).Value
				If ReiheX Mod 2 = 0 Then
					T1 = True
					ZTee = RTee
				Else
					ZTee = ZT2Tees
					RTT = GridStart.Rows(GridStart.RowCount - 1).Cells(2).Value
				End If
			End If
		End If
		
		' ZT is not reset per flight, so column 11 counts groups of Teilnehmer rows across
		' flights. With Teilnehmer 2 and flights of 4, the rows get 1,1,2,2 then 3,3,4,4.
		T = 1
		For U = ReiheX + 1 To FlZahl
			ReiheX = ReiheX + 1
			If Start2Tees.Checked = True Then 'ggf. startzeit nur auf eine der Boxen
				T1 = Not T1
				Start = IIf(T1, RTT, FlightStartzeit(RTT, False))
			Else
				Start = RTT
			End If
			For I = 1 To CShort(Val(UpDown1.Text))
				ZT = ZT + 1
				GridStart.Rows.Add(New Object(){ReiheX, ZTee, RTT, "", "", "", "", "", "", "", "", T.ToString})
				If ZT = Teilnehmer Then
					ZT = 0
					T = T + 1
				End If
			Next I
			' The thin divider marks where each flight ends.
			GridStart.Rows(GridStart.RowCount - 1).DividerHeight = 1
			' After each flight, a normal start advances the time, a Kanone start advances the
			' tee, and a two-tee start toggles T1 and switches the tee between RTee and ZT2Tees.
			If StartNormal.Checked = True Then
				RTT = FlightStartzeit(RTT, False)
			ElseIf StartKanone.Checked = True Then 
				RTee = RTee + 1
				ZTee = RTee
			ElseIf Start2Tees.Checked = True Then 
				If T1 = True Then
					RTT = FlightStartzeit(RTT, False)
					ZTee = RTee
				Else
					ZTee = ZT2Tees
				End If
			End If
		Next U
		Felder()
	End Sub
	
	''' <summary>
	''' The name is stored before the start row. Speicher_Start returns the row that LeereAlleGitter
	''' then clears.
	''' </summary>
	Public Sub Transfer_NameStart(ByRef NReihe As Short, ByRef StartEndeReihe As Short)
		'in:sub; message(); Öfnen(); marker
		Dim Reihe As Short
		
		GChange = True
		Speicher_Name(NReihe, StartEndeReihe)
		Speicher_Start(False, StartEndeReihe, Reihe)
		LeereAlleGitter((0), Reihe, False)
		
		Mnu_Labels_Scorekarten.Enabled = True
	End Sub
	
	''' <summary>
	''' The end row is saved with False before the beginning row with True, and both returned rows
	''' go to LeereAlleGitter.
	''' </summary>
	Public Sub Transfer_StartStart(ByRef StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
		Dim EndeReihe, BeginnReihe As Short
		
		GChange = True
		Speicher_Start(False, StartEndeReihe, EndeReihe)
		Speicher_Start(True, StartBeginnReihe, BeginnReihe)
		LeereAlleGitter(BeginnReihe, EndeReihe, True)
	End Sub
	
	Public Sub Transfer_StartName(ByRef StartEndeReihe As Short)
		Dim Reihe As Short
		
		GChange = True
		Speicher_Start(False, StartEndeReihe, Reihe)
		LeereAlleGitter((0), Reihe, False)
	End Sub
	
	''' <summary>
	''' Returns 0, -1 or -2 for the three start types, and 0 when none is checked.
	''' </summary>
	Public Function WertStartart() As Short
		If StartNormal.Checked = True Then
			WertStartart = 0
		ElseIf StartKanone.Checked = True Then 
			WertStartart = -1
		ElseIf Start2Tees.Checked = True Then 
			WertStartart = -2
		End If
	End Function
	
	''' <summary>
	''' Scrolls only when the selected row is off screen. With row 30 selected and 10 rows visible,
	''' the top row becomes 22; a row within the first screenful scrolls to the top. Errors in this
	''' block are ignored.
	''' </summary>
	Public Sub WoistTop()
		Dim r As Short
		Dim U As Short
		
		r = RowSelected(GridStart)
		On Error Resume Next
		With GridStart
			If .Rows(r).Displayed = False Then
				U = .DisplayedRowCount(False)
				.FirstDisplayedScrollingRowIndex = IIf(r > U, r - U + 2, 0)
			End If
		End With
	End Sub
	
	''' <summary>
	''' Picks the first, middle or last row of GridStartBeginn. With 7 rows, Laufz 1, 2 and 3 give
	''' 0, 3 and 6, and any other value gives 0.
	''' </summary>
	Public Function Zufall(ByRef Laufz As Short) As Short 'in: Sub
		Select Case Laufz
			Case 1
				Zufall = 0
			Case 2
				Zufall = (GridStartBeginn.RowCount - 1) \ 2
			Case 3
				Zufall = GridStartBeginn.RowCount - 1
		End Select
	End Function
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim Reihe, ReiheG As Short
		
		' A transfer happens only when the first name row holds a name (column 2 is the club).
		If GridNamen.Rows(0).Cells(0).Value <> "" Then
			
			GChange = True
			Reihe = RowSelected(GridNamen)
			ReiheG = RowSelected(GridStart)
			Transfer_NameStart(Reihe, ReiheG)
			SuchFreieReihe()
			WoistTop()
			GChange = True
		End If
	End Sub
	''' <summary>
	''' Saves only when something changed and Gelöscht is not set. UnloadperCommand is set before
	''' Close runs.
	''' </summary>
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		
		UnloadperCommand = True
		If GChange And Not Gelöscht Then Call speicherStartliste()
		FStart.TopMost = False
		Me.Close()
	End Sub
    ''' <summary>
    ''' Deletes the current flight and renumbers the later ones. It refuses when only one flight
    ''' remains. A second prompt decides whether the later flights take over the deleted flight's
    ''' times and tee.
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
        ' Despite its name, EndeReihe holds the flight's row count. Flight 3 on rows 8 to 11 gives
        ' 11 - 8 + 1 = 4.
        EndeReihe = GridNrEnde(FlightNr) - StartReihe + 1
        Dim AlteZeit As String
        Dim AlteZeitU As String
        Dim AlteTee As Short
        AlteTee = GridStart.Rows(StartReihe).Cells(1).Value
        If FlightNr < Val(TFlightzahl.Text) Then
            ' Only a flight that is not the last one has a following row to read the next time
            ' from.
            AlteZeit = GridStart.Rows(StartReihe + EndeReihe).Cells(2).Value
            AlteZeitU = GridStart.Rows(StartReihe).Cells(2).Value
        End If
        For reihe = 1 To EndeReihe
            If GridStart.Rows(StartReihe).Cells(8).Value <> "" Then
                Transfer_StartName(StartReihe)
            End If

            ' Removing the same index each pass works because the later rows shift up into it.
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

        ' After the last flight is deleted, the selection moves to the new final row.
        StartReihe = IIf(StartReihe = GridStart.RowCount, GridStart.RowCount - 1, StartReihe)

        BeschrifteNeueReihe(StartReihe)
        ' With a single flight left in two-tee mode, every row is set back to tee 1.
        If Val(TFlightzahl.Text) = 1 And Start2Tees.Checked Then
            For countFlight = 0 To GridStart.RowCount - 1
                GridStart.Rows(countFlight).Cells(1).Value = "1"
            Next countFlight
            BeschrifteNeueReihe(StartReihe)
        End If
        BeschrifteLetzteReihe()
    End Sub

    ''' <summary>
    ''' Returns the selected row's entry to the name list, then moves to the next filled row,
    ''' wrapping around. If every row is empty, row 0 is selected.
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
    ''' Takes the top name from GridNamen into every Teilnehmer-th start row whose column 3 is
    ''' empty. It stops once the name list is empty.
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
    ''' Does nothing unless some start row is filled. After confirmation it returns every
    ''' Teilnehmer-th start row to the name list.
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
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        SortiereStartzeiten()
    End Sub
End Class
