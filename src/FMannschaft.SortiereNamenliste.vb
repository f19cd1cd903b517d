' Builds and edits a start list of flights in grid GridStart from a list of names in grid
' GridNamen, and moves whole groups of rows between the two grids. Initialisiere loads the names,
' either from the Namelist query or from Initialisiere_Team, and calls ErstelleGridstart to lay
' out empty flight rows. It then prepares merge tables for dgvMergeCol. The transfer routines copy
' a group into the scratch grids GridN, GridStartBeginn or GridStartEnde and blank the source,
' then hand over to LeereAlleGitter or LeereAlleGitterStartStart. The fields AlteReihe, AltesTeam
' and GChange carry the current row, its group and a change flag between these calls.
Partial Friend Class FMannschaft
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Passed to ErstelleGridstart as the highest flight number to create.
	''' </summary>
	Dim LetzteFlightNr As Short
	''' <summary>
	''' Set to True after every transfer so other code can tell that the grids were edited.
	''' </summary>
	Dim GChange As Boolean
	Dim AlteReihe As Short
	Dim AltesTeam As Short
	''' <summary>
	''' Merge state for GridStart, one C1 per cell plus one extra row and column, handed to
	''' dgvMergeCol.
	''' </summary>
	Private arrS(,) As C1
	Private arrN(,) As C1

	Sub SortiereNamenliste(ByRef Spalte As Short)
		Dim j As Short
		Dim i As Short
		Dim l As Short
		Dim k As Short
		Dim ZuvorZahl As Boolean
		' An empty grid, or an empty first name cell, means there is nothing to sort.
		If GridNamen.RowCount = 0 OrElse GridNamen.Rows(0).Cells(0).Value = "" Then Exit Sub
		GridStartEnde.RowCount = 0
		GridN.RowCount = 0
		' Takes the first row of each block of Teilnehmer rows as the sort key for that block.
		For i = 0 To CShort(GridNamen.RowCount - 1) Step Teilnehmer
			GridN.Rows.Add()
			For l = 0 To 7
				GridN.Rows(GridN.RowCount - 1).Cells(l).Value = GridNamen.Rows(i).Cells(l).Value
			Next l
		Next i
		'die kleine Namensliste.
		For i = 0 To CShort(GridNamen.RowCount - 1)
			' Moves every row into GridStartEnde and blanks GridNamen, so the blocks can be
			' written back in the new order.
			GridStartEnde.Rows.Add()
			For l = 0 To 7
				GridStartEnde.Rows(GridStartEnde.RowCount - 1).Cells(l).Value = GridNamen.Rows(i).Cells(l).Value
				GridNamen.Rows(i).Cells(l).Value = ""
			Next l
		Next i
		'die kleine Namensliste sortieren
		'Start mit grosser sortieren
		GridN.Sort(GridN.Columns(Spalte), System.ComponentModel.ListSortDirection.Ascending)
		' Writes back each block in the sorted order of its leading row, matching rows by column 5
		' and keeping their order within the block. For example, with Teilnehmer = 2 and column 5
		' holding 7,7,3,3, sorting on column 5 gives 3,7, so rows 2,3,0,1 come back as rows 0..3.
		k = 0
		For j = 0 To CShort(GridN.RowCount - 1)
			For i = 0 To CShort(GridStartEnde.RowCount - 1)
				If GridStartEnde.Rows(i).Cells(5).Value = GridN.Rows(j).Cells(5).Value Then
					For l = 0 To 7
						GridNamen.Rows(k).Cells(l).Value = GridStartEnde.Rows(i).Cells(l).Value
					Next l
					k = k + 1
				End If
			Next i
		Next j
		'Immer noch die alte Zeile markieren.
		IniPfeil(0)
		GridStartEnde.RowCount = 0
		GridN.RowCount = 0
	End Sub



	''' <summary>
	''' Copies the block of rows that shares column 5 with row NReihe into GridN and takes it out of
	''' GridNamen.
	''' </summary>
	Sub Speicher_Name(ByRef NReihe As Short, ByRef Wohin As Short)
		Dim Neuname As String
		Dim i As Short
		Dim j As Short
		Dim k As Short
		Dim Lez As Short
		Lez = GridNamen.RowCount
		'Insert-Modus

		Neuname = GridNamen.Rows(CInt(NReihe)).Cells(0).Value
		GridN.RowCount = 0
		k = Val(GridNamen.Rows(CInt(NReihe)).Cells(5).Value)
		' Walks back to the first row of the block. If no row differs, the loop ends with Lez = -1
		' and the block starts at row 0.
		For Lez = NReihe To 0 Step -1
			If Val(GridNamen.Rows(CInt(Lez)).Cells(5).Value) <> k Then Exit For
		Next Lez
		j = Lez + 1
		For i = j To CShort(j + Teilnehmer - 1)
			GridN.Rows.Add()
			For Lez = 0 To 7
				' Always reads row j: RemoveAt shifts the next row up into j, while the blanking
				' branch moves j on by itself.
				GridN.Rows(GridN.RowCount - 1).Cells(Lez).Value = GridNamen.Rows(CInt(j)).Cells(Lez).Value
			Next Lez
			' Rows are only deleted while more than one block is left; the last block is blanked
			' in place, so GridNamen keeps Teilnehmer rows.
			If GridNamen.RowCount > Teilnehmer Then
				GridNamen.Rows.RemoveAt(CInt(j))
			Else
				j = j + 1
				For Lez = 0 To 7
					GridNamen.Rows(CInt(j - 1)).Cells(Lez).Value = ""
				Next Lez
			End If
		Next i
	End Sub


	''' <summary>
	''' Moves the filled rows of the group (column 9) that holds row SReihe into GridStartBeginn or
	''' GridStartEnde. StartReihe receives the index of the group's first row.
	''' </summary>
	Sub Speicher_Start(ByRef Beginn As Boolean, ByRef SReihe As Short, ByRef StartReihe As Short)
		Dim Ziel As DataGridView
		Dim Reihe As Short
		Dim j As Short
		Dim Lez As Short
		Dim Flight As Short
		Dim klingel As String
		Dim Marke As Boolean
		If Beginn = True Then
			Ziel = GridStartBeginn
		Else
			Ziel = GridStartEnde
		End If
		'Alle Inhalte löschen
		Ziel.RowCount = 0
		Flight = Val(GridStart.Rows(CInt(SReihe)).Cells(9).Value)
		'bei Insertmodus
		For Lez = 0 To CShort(GridStart.RowCount - 1)
			If Val(GridStart.Rows(CInt(Lez)).Cells(9).Value) = Flight Then
				If Marke = False Then
					Marke = True
					StartReihe = Lez
				End If
				' Rows whose column 6 is empty are free slots and are not copied. Source columns
				' 1..12 go to target columns 0..11 and are blanked.
				If GridStart.Rows(CInt(Lez)).Cells(6).Value <> "" Then
					Ziel.Rows.Add()
					klingel = GridStart.Rows(CInt(Lez)).Cells(7).Value
					For j = 0 To 11
						Ziel.Rows(Ziel.RowCount - 1).Cells(j).Value = GridStart.Rows(CInt(Lez)).Cells(j + 1).Value
						GridStart.Rows(CInt(Lez)).Cells(CInt(j + 1)).Value = ""
					Next j
				End If
			End If
		Next Lez
	End Sub

	''' <summary>
	''' Counts the rows of flight FNr and sets Spielerja when a row past position NeueFGöße has a
	''' column 8 entry. Spielerja is never cleared, so the caller's value stays unless such a row is
	''' found.
	''' </summary>
	Function SpielerproFlight(ByRef FNr As Short, ByRef NeueFGöße As Short, ByRef Spielerja As Boolean) As Short
		Dim FlCounter As Short
		Dim SpielerCounter As Short
		Dim Lez As Short
		For Lez = 0 To CShort(GridStart.RowCount - 1)
			If CDbl(GridStart.Rows(CInt(Lez)).Cells(0).Value) = FNr Then
				FlCounter = FlCounter + 1
				SpielerCounter = SpielerCounter + 1
				If FlCounter > NeueFGöße And GridStart.Rows(CInt(Lez)).Cells(8).Value <> "" Then Spielerja = True
			End If
			' Rows are expected in ascending flight order, so the scan stops at the first higher
			' flight.
			If CDbl(GridStart.Rows(CInt(Lez)).Cells(0).Value) > FNr Then Exit For
		Next Lez
		SpielerproFlight = SpielerCounter
	End Function

	''' <summary>
	''' Scans from the bottom, so it returns the last row of flight NR. If the flight is missing,
	''' the result is the default 0.
	''' </summary>
	Function GridNrEnde(ByRef NR As Short) As Short
		Dim Lez As Short
		For Lez = CShort(GridStart.RowCount - 1) To 0 Step -1
			If CDbl(GridStart.Rows(CInt(Lez)).Cells(0).Value) = NR Then
				GridNrEnde = Lez
				Exit For
			End If
		Next Lez
	End Function


	''' <summary>
	''' Tracks the flight and the 1-based position within it for each row. On the first selected row
	''' it returns True, stores the row in AlteReihe and leaves FlightNr/Pos describing that row.
	''' </summary>
	Function AktuelleMarkierung(ByRef FlightNr As Short, ByRef Pos As Short) As Boolean
		AktuelleMarkierung = False
		'Durchsucht die Zeilen ob irgendeine markiert ist
		Dim ZNr As Short
		Pos = 0
		For ZNr = 0 To CShort(GridStart.RowCount - 1)
			If CDbl(GridStart.Rows(CInt(ZNr)).Cells(0).Value) <> FlightNr Then
				FlightNr = GridStart.Rows(CInt(ZNr)).Cells(0).Value
				Pos = 1
			Else
				Pos = Pos + 1
			End If
			If GridStart.Rows(CInt(ZNr)).Selected = True Then
				AlteReihe = ZNr
				AktuelleMarkierung = True
				Exit Function
			End If
		Next ZNr
	End Function



	''' <summary>
	''' Fills arrR(0..8) for the entry whose key is Sp with its first five characters removed. Sp
	''' must be at least five characters long, and a leading "+" is rewritten to "-" in the caller's
	''' string.
	''' </summary>
	Sub HoleKennung(ByRef arrR() As String, ByRef Sp As String, ByRef Tz As Short, ByRef PNr As Short)
		Dim n As Short
		Dim Flight As Short
		Dim i As Short
		Dim j As Short
		Dim Kennung As String
		For i = 0 To 8
			arrR(i) = ""
		Next i
		Kennung = RTrim(Microsoft.VisualBasic.Right(Sp, Len(Sp) - 5))
		If Microsoft.VisualBasic.Left(Sp, 1) = "+" Then Mid(Sp, 1, 1) = "-"
		Flight = CShort(Val(Microsoft.VisualBasic.Left(Sp, 2)))
		'Kontrolle, ob es nicht ein Platz Name ist.
		If Val(Kennung) >= 5000 Then
			arrR(0) = "---"
			arrR(5) = Kennung
			arrR(8) = Tz.ToString
		Else
			For n = 0 To CShort(GridNamen.RowCount - 1)
				If Kennung = GridNamen.Rows(CInt(n)).Cells(0).Value Then
					For j = 0 To 7
						arrR(j) = GridNamen.Rows(CInt(n)).Cells(j).Value
					Next j
					arrR(8) = Tz.ToString
					Exit Sub
				End If
			Next n
			' An unmatched key still gets arrR(8), with the other elements left empty.
			arrR(8) = Tz.ToString
		End If
	End Sub

	Sub IniStart(ByRef i As Short)
	End Sub

	''' <summary>
	''' Searches forward from the selected row, wrapping to row 0, for the next row whose column 6
	''' is empty. With 4 rows and row 3 selected, rows 0,1,2,3 are checked in that order.
	''' </summary>
	Sub SuchFreieReihe()
		Dim i As Short
		Dim j As Short
		Dim StartReihe As Short
		StartReihe = RowSelected(GridStart)
		i = StartReihe
		Do
			'Welche Reihe ist als nächstes frei?
			If i + 1 < GridStart.RowCount Then
				i = i + 1
			Else
				i = 0
			End If
			If GridStart.Rows(CInt(i)).Cells(6).Value = "" Then Exit Do
			j = j + 1
			' Stops once more rows have been checked than the grid holds, so a full grid leaves
			' the selection alone.
			If j > GridStart.RowCount + 1 Then Exit Sub
		Loop

		BeschrifteNeueReihe(i)

	End Sub



	Sub IniPfeil(ByRef Zeile As Short)
		Dim i As Short
		' An empty name grid gets one blank block of Tage.Teilnehmer rows, so row Zeile can be
		' selected.
		If GridNamen.RowCount = 0 Then
			For i = 1 To Tage.Teilnehmer
				GridNamen.Rows.Add(New Object(){""})
			Next i
			GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
		End If
		GridNamen.Rows(CInt(Zeile)).Selected = True
	End Sub

	Sub BeschrifteNeueReihe(ByRef Zeile As Short)
		Dim Lz As Short
		Lz = Zeile
		' Errors are ignored, so an index outside the grid changes neither the selection nor the
		' fields.
		On Error Resume Next
		GridStart.Rows(CInt(Lz)).Selected = True
		AlteReihe = Lz
		AltesTeam = CShort(GridStart.Rows(CInt(Lz)).Cells(9).Value)
	End Sub

	''' <summary>
	''' The return value stays True; success is reported through ITErfolg, and only a successful
	''' load sets up the merges and the selection.
	''' </summary>
	Private Function Initialisiere(ByRef ITErfolg As Boolean, Optional ByRef Teil As Boolean =  False) As Boolean
		Dim i As Short
		Dim n As String
		Dim FünfKreis(3) As Short

		Dim xchcp As Single
		Dim Spielhandi As Single
		Dim schon As Boolean
		Dim hc As String
		Dim z As Short
		Dim p As Short
		Dim q As Short
		Dim ch2 As Boolean
		Dim MannFl As MannFlightTyp
		Dim MStamm() As Single
		Dim SpielH() As Single
		Dim MGeschlecht() As Short
		Dim MBirthYear() As Short

		Dim xH As String
		Initialisiere = True
		ITErfolg = False

		GridNamen.RowCount = 0
		GridStart.RowCount = 0

		Call ErstelleGridstart(LetzteFlightNr)
		'Mannschaftsliste
		If Tage.Turnierart = 0 Then
			' The random-access records are read with the record length of MannFlightTyp. The
			' Finally block closes both the reader and file 2 if the loop throws.
			FileOpen(2, "Mannflight.dat", OpenMode.Random, , , Len(MannFl))
			Try
			ReDim Mannschaftliste(0)
			LaufM = 0
			command.CommandText = "Select * from Namelist where FileNr = " & Val(MODULE1.File) & " and TurnierNr = " & TurnAktuellNr & ""
			dataReader = command.ExecuteReader
			Do While dataReader.Read()
				If SGeschlecht(dataReader("Geschlecht")) Then
					ReDim MStamm(0)
					ReDim SpielH(0)
					ReDim MGeschlecht(0)
					ReDim MBirthYear(0)
					ch2 = False
					' ch2 becomes True when the team number already has a record in the file; such
					' teams go into Mannschaftliste but not into GridNamen.
					For i = 1 To LOF(2) / Len(MannFl)
						FileGet(2, MannFl, i)
						If MannFl.TeamNr = dataReader("NR") Then
							ch2 = True
							Exit For
						End If
					Next i
					MStamm(0) = dataReader("Stamm")
					MGeschlecht(0) = dataReader("Geschlecht")
					MBirthYear(0) = dataReader("XAlter")
					'bei echter änderung, Neu erstellen.
					xchcp = TeamHcp2001(schon, CShort(1), FünfKreis, MStamm, SpielH, 0, MGeschlecht, MBirthYear, xH, z, p, q, False, False, False) 'False ist kein Zurückschreiben

					' When TeamHcp2001 leaves schon False, the name is added to the list for
					' message 1121, and the entry goes into neither list.
					If schon = False Then n = n + Trim$(dataReader("Name")) + VBTrenn
					Spielhandi = TurnierHandisMax(dataReader("Stamm"), Tage.StammIndivMax)
					' A Stamm of -100 is carried over to the playing handicap.
					If MStamm(0) = -100 Then
						SpielH(0) = -100
					End If

					hc = SHandi(SpielH(0), True, False)

					If schon = True Then
						LaufM = LaufM + 1
						ReDim Preserve Mannschaftliste(LaufM)
						Mannschaftliste(LaufM).TeamNr = CShort(IIf(schon, dataReader("NR"), 0))
						Mannschaftliste(LaufM).G0 = RTrim(dataReader("Name"))
						Mannschaftliste(LaufM).G1 = hc
						Mannschaftliste(LaufM).G2 = RTrim(dataReader("Club"))
						Mannschaftliste(LaufM).G3 = Spielhandi
						Mannschaftliste(LaufM).G4 = Spielhandi
						Mannschaftliste(LaufM).G5 = Mannschaftliste(LaufM).TeamNr.ToString
						Mannschaftliste(LaufM).G6 = xH
						Mannschaftliste(LaufM).G7 = z.ToString

						If ch2 = False Then
							GridNamen.Rows.Add(New Object(){RTrim(dataReader("Name")), hc, RTrim(dataReader("Club")), Spielhandi, Spielhandi, dataReader("NR").ToString, xH, z.ToString})
						End If
					End If
				End If
			Loop
			Finally
				If dataReader IsNot Nothing Then dataReader.Close()
				FileClose(2)
			End Try
			ITErfolg = True
			machMeldung(n, 1121, -1)
		Else
			Initialisiere_Team(ITErfolg)
		End If

		If ITErfolg = False Then Exit Function


		newDimension()
		SpeicherNamenliste()


		IniPfeil(0)
	End Function
	Sub newDimension()
		Dim Horizontal As Integer
		Dim Vertikal As Integer
		' ReDim bounds are inclusive, so there are MaxTeams+1 rows and ColumnCount+1 columns of
		' fresh, zeroed C1 cells.
		ReDim arrN(CInt(MaxTeams), CInt(GridNamen.ColumnCount))
		For Vertikal = 0 To CInt(MaxTeams)
			For Horizontal = 0 To CInt(GridNamen.ColumnCount)
				arrN(Vertikal, Horizontal) = New C1()
				arrN(Vertikal, Horizontal).RowBounded = 0
				arrN(Vertikal, Horizontal).Teilnehmer = 0
				arrN(Vertikal, Horizontal).Start = 0
				arrN(Vertikal, Horizontal).ColBounded = 0
				arrN(Vertikal, Horizontal).StartC = 0
				arrN(Vertikal, Horizontal).TeilnehmerC = 0
			Next Horizontal
		Next Vertikal


		If Team_Einzel(Tage.Turnierart) = False Then
			dgvMergeCol(GridNamen, 1, arrN)
		End If
	End Sub

	Function SGeschlecht(ByVal Geschlecht As Short) As Boolean
		With My.Forms.FVorStartliste
			' Values 0 and 3 accept everyone, 1 accepts Geschlecht 0 and 2 accepts Geschlecht 1.
			' Any other combination returns the default False.
			If StartlisteTeilnehmer = 0 Or StartlisteTeilnehmer = 3 Then 'alle Teilnehmer
				SGeschlecht = True
			ElseIf StartlisteTeilnehmer = 1 And Geschlecht = 0 Then 'Nur Herren
				SGeschlecht = True
			ElseIf StartlisteTeilnehmer = 2 And Geschlecht = 1 Then 'nur Damen
				SGeschlecht = True
			End If
		End With
	End Function
	Sub ErstelleGridstart(ByRef FlZahl As Short)
		Dim xFl As Short ' Als Ergänzung zu Lez, zählt, welche FlightNr
		Dim Flight As Short
		Dim n As Short
		Dim m As Short
		Dim Lez As Short
		Dim Platz As Short
		Dim FlNr As Short
		Dim Zeile As Integer
		Dim Spalte As Integer

		' Carries on from the flight number in column 0 of the last row, so a second call only
		' appends flights up to FlZahl.
		If GridStart.RowCount = 0 Then
			m = Flight
			xFl = 0
		Else
			xFl = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
			m = Flight
		End If

		FlNr = 1
		' Flights appended by "Neu berechnen" go on from the group number (column 9) of the last row.
		If GridStart.RowCount > 0 Then FlNr = Val(GridStart.Rows(GridStart.RowCount - 1).Cells(9).Value) + 1
		' Each flight gets Tage.Teilnehmer rows. Column 9 numbers groups of Teilnehmer rows across
		' flights, because Platz is not reset per flight. With 4 rows per flight and Teilnehmer =
		' 2, flight 1 gets groups 1,1,2,2.
		For n = xFl + 1 To FlZahl
			xFl = xFl + 1
			For Lez = 1 To Val(Tage.Teilnehmer)
				Platz = Platz + 1
				GridStart.Rows.Add(New Object(){xFl, "", "", "", "", "", "", "", "", FlNr.ToString, "0"})
				If Platz = Teilnehmer Then
					Platz = 0
					FlNr = FlNr + 1
				End If
			Next Lez
			' The divider marks where each flight ends.
			GridStart.Rows(GridStart.RowCount - 1).DividerHeight = 1
		Next n


		ReDim arrS(GridStart.RowCount, GridStart.ColumnCount)
		For Zeile = 0 To GridStart.RowCount

			For Spalte = 0 To GridStart.ColumnCount
				arrS(Zeile, Spalte) = New C1()
				arrS(Zeile, Spalte).RowBounded = 0
				arrS(Zeile, Spalte).Teilnehmer = 0
				arrS(Zeile, Spalte).Start = 0
				arrS(Zeile, Spalte).ColBounded = 0
				arrS(Zeile, Spalte).StartC = 0
				arrS(Zeile, Spalte).TeilnehmerC = 0
			Next Spalte
		Next Zeile

		' Column 0 is merged only when a flight spans more than one row.
		If Tage.Teilnehmer > 1 Then
			dgvMergeCol(GridStart, 0, arrS)
		End If
		'Eigentlich ist nur für den Vierer die Abfrage wichtig
		If Team_Einzel(Tage.Turnierart) = False Then
			dgvMergeCol(GridStart, 2, arrS)
		End If
	End Sub


	''' <summary>
	''' Takes the block at NReihe out of GridNamen into GridN, then the filled rows of the target
	''' group into GridStartEnde. z receives the group's first row for LeereAlleGitter.
	''' </summary>
	Sub Transfer_NameStart(ByRef NReihe As Short, ByRef StartEndeReihe As Short)

		Dim xz As Boolean
		Dim z As Short
		Call Speicher_Name(NReihe, StartEndeReihe)

		Call Speicher_Start(xz, StartEndeReihe, z)


		LeereAlleGitter(0, z)
		GChange = True
	End Sub
	Sub Transfer_StartStart(ByRef StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
		Dim xz As Boolean
		Dim z As Short
		' This local shadows the field, so only the first row of the source group is passed on and
		' the field is left unchanged.
		Dim AlteReihe As Short
		Call Speicher_Start(xz, StartEndeReihe, z)

		' The target group goes to GridStartEnde first, then the source group to GridStartBeginn.
		xz = True
		Call Speicher_Start(xz, StartBeginnReihe, AlteReihe)
		LeereAlleGitterStartStart(AlteReihe, z)
		GChange = True
	End Sub

	Sub Transfer_StartName(ByRef StartEndeReihe As Short)
		Dim xz As Boolean
		Dim z As Short
		Dim AlteReihe As Short

		Call Speicher_Start(xz, StartEndeReihe, z)
		LeereAlleGitter(0, z)

		GChange = True


	End Sub

	''' <summary>
	''' When the selected row is off screen, scrolls so it lands two rows above the bottom. For
	''' example, n = 30 with 10 visible rows gives first row 22; n at or below the visible count
	''' scrolls to 0.
	''' </summary>
	Sub WoistTop()
		Dim PlusN As Short
		Dim n As Short
		n = RowSelected(GridStart)

        On Error Resume Next
        With GridStart

            If .Rows(CInt(n)).Displayed = False Then
                PlusN = .DisplayedRowCount(False)
                .FirstDisplayedScrollingRowIndex = CInt(IIf(n > PlusN, n - PlusN + 2, 0))
            End If
        End With
	End Sub

	''' <summary>
	''' Picks the first, middle or last row of GridStartBeginn. With 5 rows, cases 1,2,3 give 0,2,4;
	''' any other value gives 0.
	''' </summary>
	Function Zufall(ByRef Laufz As Short) As Short

		Select Case Laufz
			Case 1
				Zufall = CShort(0)
			Case 2
				Zufall = CShort((GridStartBeginn.RowCount - 1) \ 2)
			Case 3
				Zufall = CShort(GridStartBeginn.RowCount - 1)
		End Select
	End Function

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim NReihe As Short
		Dim StartReihe As Short

		If GridNamen.Rows(0).Cells(0).Value <> "" Then
			NReihe = RowSelected(GridNamen)
			StartReihe = RowSelected(GridStart)
			' A value of 1 in column 10 of the selected start row blocks the transfer.
			If Val(GridStart.Rows(CInt(StartReihe)).Cells(10).Value) = 1 Then Exit Sub

			Call Transfer_NameStart(NReihe, StartReihe)
			' After the transfer, the next free start row is selected and scrolled into view.
			SuchFreieReihe()
			WoistTop()

		End If
	End Sub


End Class
