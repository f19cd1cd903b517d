' Builds and maintains a tournament start list in GridStart, where each row is one player slot
' holding its flight number in column 0, tee in column 1 and start time in column 2. Times and
' tees are recomputed from the text boxes and the start-type radio buttons, and a new flight is
' detected wherever the flight number changes between rows. speicherStartliste writes the grid to
' Startlst.dat as fixed-length FlightTyp records, and FügeStartlisteein reads them back, marks
' flight ends with DividerHeight and lets BeschrifteLetzteReihe fill columns 11 to 13. GChange
' tracks whether the grid holds unsaved changes.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.IO

Partial Friend Class FStartliste
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Date format pattern for the hour part; ":mm" is appended to it wherever a time is formatted.
	''' </summary>
	Dim Hour As String
	''' <summary>
	''' Set True by ÄndereStartart and FügeStartlisteein, and reset to False once speicherStartliste
	''' has written the file.
	''' </summary>
	Dim GChange As Boolean
	''' <summary>
	''' Number of rows in one starter group; BeschrifteLetzteReihe and FügeStartlisteein start a new
	''' group after this many rows.
	''' </summary>
	Dim Teilnehmer As Short
	Private Erst As Boolean
	''' <summary>
	''' Set True after every save of Startlst.dat.
	''' </summary>
	Private ChangeStart As Boolean
	Private FGNeu As Boolean
	Private Command5(2) As System.Windows.Forms.Button

	Public WithEvents Start2Tees As System.Windows.Forms.RadioButton
	Public WithEvents StartKanone As System.Windows.Forms.RadioButton
	Public WithEvents StartNormal As System.Windows.Forms.RadioButton
	Public WithEvents Option6 As System.Windows.Forms.RadioButton
	Public WithEvents Option5 As System.Windows.Forms.RadioButton
	Public WithEvents Option4 As System.Windows.Forms.RadioButton
	Friend WithEvents TFlightzahl As System.Windows.Forms.TextBox
	Friend WithEvents TIntervall As System.Windows.Forms.TextBox
	Friend WithEvents GridStart As System.Windows.Forms.DataGridView
	Friend WithEvents GridNamen As System.Windows.Forms.DataGridView
	Friend WithEvents GridStartBeginn As System.Windows.Forms.DataGridView
	Friend WithEvents GridStartEnde As System.Windows.Forms.DataGridView
	Public WithEvents TStartzeit_M As System.Windows.Forms.TextBox
	Public WithEvents TStartzeit_H As System.Windows.Forms.TextBox
	Friend WithEvents TTee As System.Windows.Forms.DomainUpDown
	Friend WithEvents TTee2 As System.Windows.Forms.DomainUpDown
	Friend WithEvents UpDowmAMPM As System.Windows.Forms.DomainUpDown
	
	''' <summary>
	''' xDateTime is the base time that each flight change advances by the interval. The flight
	''' number's parity seeds Erhöhen, which flips at every flight change. A normal start advances
	''' on every change, a two-tee start only when Erhöhen turns False, and a shotgun start never
	''' advances. Example, two tees, interval 10, flights 1 to 4 starting at 08:00: flight 1 is odd
	''' so Erhöhen starts False, flight 2 flips it True and keeps 08:00, flight 3 flips it False and
	''' gets 08:10, flight 4 also gets 08:10.
	''' </summary>
	Sub ÄndereStartzeit(ByRef FAnfang As Short, ByRef FEnde As Short, ByRef AlteStartzeit As String, ByRef NeueStartzeit As String)
		Dim Intervall As Long
		Dim xDateTime As Date
		Dim rowStart, y As Short
		Dim Erhöhen As Boolean
		
		NeueStartzeit = stringTimeadd(xDateTime, NeueStartzeit)
		Intervall = Val(TIntervall.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		'Erstmal alle gedoubelten Zeiten überschreiben
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				If (Not Erhöhen Or StartNormal.Checked) And Not StartKanone.Checked Then
					xDateTime = VB.DateAdd(DateInterval.Minute, Intervall, xDateTime)
					NeueStartzeit = xDateTime.ToString(Hour & ":mm", myDTFI) & RTrim(xDateTime.ToString(" tt", myDTFI))
				End If
			End If
			GridStart.Rows(y).Cells(2).Value = NeueStartzeit
		Next y
	End Sub
	''' <summary>
	''' Same alternation as ÄndereStartzeit, but it starts from the time already in the first row.
	''' StartKanone is not tested here, so any start type other than normal advances only on every
	''' second flight change.
	''' </summary>
	Sub ÄndereIntervall(ByRef FAnfang As Short, ByRef FEnde As Short)
		Dim rowStart, y As Short
		Dim startzeit As String = GridStart.Rows(FAnfang).Cells(2).Value
		Dim Erhöhen As Boolean
		Dim xDateTime As Date
		'Intervall ändern
		startzeit = stringTimeadd(xDateTime, startzeit)
		Dim Intervall As Long = Val(TIntervall.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				' With StartNormal every flight gets a new time; otherwise only flights reached
				' when Erhöhen turns False do, so pairs of flights share one time.
				If (Not Erhöhen) Or StartNormal.Checked Then
					xDateTime = VB.DateAdd(DateInterval.Minute, Intervall, xDateTime)
					startzeit = xDateTime.ToString(Hour & ":mm", myDTFI) & RTrim(xDateTime.ToString(" tt", myDTFI))
				End If
			End If
			GridStart.Rows(y).Cells(2).Value = startzeit
		Next y
	End Sub
	
	''' <summary>
	''' Tees change only on flight changes. In a shotgun start each further flight takes the
	''' previous item of the TTee list, wrapping from the first item to the last. For example, with
	''' item 2 selected, flights get TTee.Text, then item 1, item 0, then the last item. In a
	''' two-tee start only rows whose Erhöhen state matches the checked option are written; the
	''' other rows keep their tee.
	''' </summary>
	Sub ÄndereTee(ByRef FAnfang As Short, ByRef FEnde As Short)
		Dim y As Short
		Dim rowStart As Short
		Dim Erhöhen As Boolean
		Dim Flight_Tee As Short
		Dim nTee As Short = CShort(TTee.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		Flight_Tee = TTee.SelectedIndex
		' Index -1 means no item is selected, so counting starts at the last item.
		If Flight_Tee = -1 Then Flight_Tee = TTee.Items.Count - 1 'Falls nichts ausgewählt wurde, den letzten Eintrag anwählen
		Dim Itee As Short = CShort(Val(TTee.Items.Item(Flight_Tee)))
		
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				If StartKanone.Checked Then
					nTee = nTee + 1
					Flight_Tee = Flight_Tee - 1
					If Flight_Tee < 0 Then Flight_Tee = TTee.Items.Count - 1 'Erster Eintrag gewählt. Jetzt müssen wir von Vorne aufrechnen ...
					Itee = CShort(Val(TTee.Items.Item(Flight_Tee)))
					' nTee is replaced by the list value, so the increment above has no effect on
					' the result.
					nTee = Itee
				End If
			End If
			If Start2Tees.Checked Then
				If Option5.Checked And Not Erhöhen Then
					GridStart.Rows(y).Cells(1).Value = nTee
				ElseIf Option6.Checked And Erhöhen Then 
					GridStart.Rows(y).Cells(1).Value = Val(TTee2.Text)
				End If
			Else
				GridStart.Rows(y).Cells(1).Value = nTee
			End If
		Next y
	End Sub
	
	''' <summary>
	''' Writes three marker columns per row. Column 11 is the running group number, which rises
	''' after every Teilnehmer rows. Column 12 is 2 on the last row of each group and 1 otherwise.
	''' Column 13 is 2 on rows whose DividerHeight is 1, which marks the last row of a flight, and 1
	''' otherwise. Example with Teilnehmer = 2 and four rows: groups are "1","1","2","2", and column
	''' 12 reads 1,2,1,2.
	''' </summary>
	Sub BeschrifteLetzteReihe()
		Dim flnr, Anzahl, rowStart As Short
		Dim NächsteStarterGruppe As Short = 1
		Anzahl = 0
		flnr = 0
		For rowStart = 0 To GridStart.RowCount - 1
			Anzahl = Anzahl + 1
			GridStart.Rows(rowStart).Cells(11).Value = NächsteStarterGruppe.ToString
			GridStart.Rows(rowStart).Cells(12).Value = 1
			If Anzahl = Teilnehmer Then
				Anzahl = 0
				GridStart.Rows(rowStart).Cells(12).Value = 2
				NächsteStarterGruppe = NächsteStarterGruppe + 1
			End If
			GridStart.Rows(rowStart).Cells(13).Value = IIf(GridStart.Rows(rowStart).DividerHeight = 1, 2, 1)
		Next rowStart
	End Sub
	
	''' <summary>
	''' Returns the time one interval after FStartzeit, for example 08:00 with interval 10 gives
	''' 08:10 in 24-hour form. In a shotgun start FStartzeit comes back unchanged unless immer is
	''' True, since all flights start together there.
	''' </summary>
	Function FlightStartzeit(ByRef FStartzeit As String, Optional ByVal immer As Boolean = False) As String
		Dim xtime As Date
		If StartKanone.Checked = False Or immer = True Then
			FlightStartzeit = stringTimeadd(xtime, FStartzeit)
			xtime = VB.DateAdd(DateInterval.Minute, Val(TIntervall.Text), xtime)
			' RTrim removes the leading space again when the format produces no AM/PM designator.
			FlightStartzeit = xtime.ToString(Hour & ":mm", myDTFI) & RTrim(xtime.ToString(" tt", myDTFI))
		Else 
			FlightStartzeit = FStartzeit
		End If
	End Function
	
	''' <summary>
	''' Sets the times and tees of all flights anew for the start type now chosen.
	''' </summary>
	Sub ÄndereStartart()
		Dim NeueStartzeit As String
		' Row 0 is read below, so an empty grid has to return first.
		If GridStart.RowCount = 0 Then Exit Sub
		NeueStartzeit = TStartzeit_H.Text & ":" & TStartzeit_M.Text
		' In AM/PM mode the designator is added, so that stringTimeadd gets the same form as the
		' formatted times.
		If AMPM Then NeueStartzeit = NeueStartzeit & " " & UpDowmAMPM.SelectedItem
		ÄndereStartzeit(0, GridStart.RowCount - 1, GridStart.Rows(0).Cells(2).Value, NeueStartzeit)
		ÄndereTee(0, GridStart.RowCount - 1)
		GChange = True
	End Sub
	
	''' <summary>
	''' Writes GridStart to Startlst.dat, one FlightTyp record per flight, and stores it in the
	''' database (as FStartlisteLoch.speicherStartliste).
	''' </summary>
	Public Sub speicherStartliste()
		Dim i, j, Satz As Short
		Dim SaveStartlst, NewStartlst As FlightTyp
		Dim Dateien As New Dateienmanager
		' Record 1 of Datum.dat supplies Tage, whose TurnierNr and Turnierart are needed for every
		' flight record.
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Tod("Startlst.dat")
		FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(NewStartlst))
		' Each block of UpDown1.Value rows becomes one record, so the row count must be a whole
		' multiple of that value. The player arrays use slots 1 to 4, which limits a block to four
		' rows.
		For j = 0 To GridStart.RowCount - 1 Step UpDown1.Value
			For i = 0 To UpDown1.Value - 1
				' Header fields of the flight come from the block's first row only.
				If i = 0 Then
					ReDim SaveStartlst.SpNr(4), SaveStartlst.TeamNr(2), SaveStartlst.StartNr(4), SaveStartlst.Startreihe(4)
					SaveStartlst.Kanone = WertStartart()
					SaveStartlst.Abstand = Val(TIntervall.Text)
					SaveStartlst.NR = GridStart.Rows(j + i).Cells(0).Value
					SaveStartlst.TurnierNr = Tage.TurnierNr
					' The grid time is converted to its stored form here, and holeStartzeit
					' converts it back when the file is read again.
					SaveStartlst.Startzeit = FStartlisteLoch.speicherStartzeit(GridStart.Rows(j + i).Cells(2).Value)
					SaveStartlst.Tee = GridStart.Rows(j + i).Cells(1).Value
					SaveStartlst.Tee2 = TTee2.Text
				End If
				' Rows for which PrüfString returns a single space leave their slot empty. "---"
				' rows still get a start number and grid row but no player number.
				If PrüfString(GridStart.Rows(j + i).Cells(3).Value) <> " " Then
					' SpNr is the player's Nr, which FügeStartlisteein reads back through HoleKennung: column 6
					' in single play; in team play the row holds no Nr (column 8 is the team), so the Nr of its name.
					If Trim(GridStart.Rows(j + i).Cells(3).Value) <> "---" Then SaveStartlst.SpNr(i + 1) = If(Tage.Turnierart = 0, GridStart.Rows(j + i).Cells(6).Value, SpielerNr_Name(GridStart.Rows(j + i).Cells(3).Value, True))
					SaveStartlst.StartNr(i + 1) = GridStart.Rows(j + i).Cells(6).Value.ToString
					SaveStartlst.Startreihe(i + 1) = (j + i).ToString
				End If
			Next i
			SaveStartlst.Zahl = CShort(UpDown1.Value)
			SaveStartlst.Geschlecht = StartlisteTeilnehmer
			' Records are numbered from 1 in grid order, so record n is the nth flight.
			Satz = Satz + 1
			FilePut(1, SaveStartlst, Satz)
			' Resetting to the empty NewStartlst keeps values of one flight from reaching the next
			' record.
			SaveStartlst = NewStartlst
		Next j
		FileClose(1)
		ChangeStart = True
		GChange = False
		Cursor.Current = System.Windows.Forms.Cursors.Default
		' Printing and score-card menus follow whether the file exists; printing stays off in the
		' demo version.
		If Not Exists("Startlst.dat") Then
			Me.Mnu_Druck.Enabled = False
			Me.Mnu_Labels_Scorekarten.Enabled = False
		Else
			If Not DemoVers Then Me.Mnu_Druck.Enabled = True
			Me.Mnu_Labels_Scorekarten.Enabled = True
		End If
		Dateien.Speicher_Startlst()
	End Sub
	
	''' <summary>
	''' Rebuilds GridStart from Startlst.dat and restores the start type, interval, start time and
	''' tees from the first record. Each player slot becomes one row; HoleKennung fills columns 3 to
	''' 11 from the player number and the current group number. The grid is then scanned group by
	''' group, and a group's second-flight names are moved with Transfer_NameStart only when its
	''' sorted names match those GridNamen links to the same value.
	''' </summary>
	Sub FügeStartlisteein()
		Dim gFlight As FlightTyp
		Dim anz, nr1, ir, zo, fl, l, StartNr1 As Short
		Dim titel(8) As String
		Dim gZahl As Short
		Dim OnlyOne As Short
		Dim gKennung As Short
		FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(gFlight))
		' Record count is the file length divided by the fixed record length.
		gZahl = CShort(LOF(1) / Len(gFlight))
		
		nr1 = 0
		StartNr1 = 0
		gKennung = 1
		For fl = 1 To gZahl
			'Startliste einlesen
			FileGet(1, gFlight, fl)
			If fl = 1 Then
				' Kanone codes: 0 normal start, -1 shotgun, -2 two tees.
				Select Case gFlight.Kanone
					Case 0
						StartNormal.Checked = True
					Case -1
						StartKanone.Checked = True
						Option4.Enabled = False
					Case -2
						Start2Tees.Checked = True
						Option6.Enabled = True
				End Select
				TIntervall.Text = gFlight.Abstand.ToString
				' A stored interval of 0 falls back to 10 minutes.
				If Val(TIntervall.Text) = 0 Then TIntervall.Text = "10"
				' Stored time reads as "hh:mm" with an optional AM/PM at the end, so hour is
				' characters 1 to 2, minutes 4 to 5, designator the last two.
				TStartzeit_H.Text = VB.Left(FStartlisteLoch.holeStartzeit(gFlight.Startzeit), 2)
				TStartzeit_M.Text = VB.Mid(FStartlisteLoch.holeStartzeit(gFlight.Startzeit), 4, 2)
                If AMPM Then
                    UpDowmAMPM.SelectedItem = VB.Right(FStartlisteLoch.holeStartzeit(gFlight.Startzeit), 2)
                End If
				TTee.Text = gFlight.Tee.ToString
				TTee2.Text = gFlight.Tee2.ToString
				TFlightzahl.Text = gZahl.ToString
				' The first flight's player count is used as the size of every flight when placing
				' dividers.
				anz = gFlight.Zahl
			End If
			For zo = 0 To gFlight.Zahl - 1
				nr1 = nr1 + 1
				StartNr1 = StartNr1 + 1
				ReDim titel(8)
				HoleKennung(titel, gFlight.SpNr(zo + 1), gKennung)
				GridStart.Rows.Add(New Object() {fl, gFlight.Tee, FStartlisteLoch.holeStartzeit(gFlight.Startzeit), titel(0), titel(1), titel(2), titel(3), titel(4), titel(5), titel(6), titel(7), titel(8)})

				If nr1 = Teilnehmer Then
					nr1 = 0
					gKennung = gKennung + 1
				End If
				
				'Prüfe auf Starterzahl und rücke alle Werte ein
				If StartNr1 = anz Then
					' DividerHeight 1 marks the last row of a flight; BeschrifteLetzteReihe turns
					' it into column 13.
					GridStart.Rows(GridStart.RowCount - 1).DividerHeight = 1
					StartNr1 = 0
				End If
			Next zo
		Next fl
		FileClose(1)
		
		Felder() 'Fülle die Flight-Spalten mit den Flightzahlen aus
		
		'Lasse für alle Flights die Liste optimieren ...
		Dim StartNr3 As Short = 1
		Dim SpNr As Short
		Dim y As Short
		Dim OK As Boolean
        ' A blank end row gives the last group a row with a different group number, so its else
        ' branch runs; it is removed again after the loop.
        GridStart.Rows.Add()
		GridStartBeginn.RowCount = 0
		GridStartEnde.RowCount = 0
		GChange = True
		For OnlyOne = 0 To GridStart.RowCount - 1
			If Val(GridStart.Rows(OnlyOne).Cells(11).Value) = StartNr3 Then
				' A non-empty column 8 marks a player with a second flight; the name is collected
				' and the row's columns 3 to 10 are cleared.
				If GridStart.Rows(OnlyOne).Cells(8).Value <> "" Then
					'Name NICHT Leer -> ein Flightteilnehmer vorhanden ...
					GridStartBeginn.Rows.Add()
					GridStartBeginn.Rows(GridStartBeginn.RowCount - 1).Cells(0).Value = GridStart.Rows(OnlyOne).Cells(3).Value '2. Flight eines Teilnehmers
					For y = 0 To 7
						GridStart.Rows(OnlyOne).Cells(3 + y).Value = "" 'Name[x] wird in Start als Lücke frei gemacht ...
					Next y
					ir = OnlyOne
				End If
				
			Else 
				If GridStartBeginn.RowCount > 0 Then
					OK = False
					For zo = 0 To GridNamen.RowCount - 1
						' The first collected name finds its GridNamen row l and the column-5
						' value shared by its linked names.
						If GridNamen.Rows(zo).Cells(0).Value = GridStartBeginn.Rows(0).Cells(0).Value Then
							SpNr = CShort(VB.Val(GridNamen.Rows(zo).Cells(5).Value))
							OK = True
							l = zo
							Exit For
						End If
					Next zo
					If OK Then
						For zo = 0 To GridNamen.RowCount - 1
							If (VB.Val(GridNamen.Rows(zo).Cells(5).Value) = SpNr) Then
								GridStartEnde.Rows.Add()
								GridStartEnde.Rows(GridStartEnde.RowCount - 1).Cells(0).Value = GridNamen.Rows(zo).Cells(0).Value
							End If
						Next zo
						
						'Jetzt müssen die Zeilen nach dem Spname sortiert werden
						'wenn die Sortierung von Beginn und Ende unterschiedlich sind,
						'dann gibt es eine Änderung
						GridStartBeginn.Sort(GridStartBeginn.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
						GridStartEnde.Sort(GridStartEnde.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
						
						Dim GeändertNach As Boolean = False
						For zo = 0 To GridStartBeginn.RowCount - 1
							' Any position where the sorted lists differ means the order changed,
							' and then nothing is moved.
							If GridStartBeginn.Rows(zo).Cells(0).Value <> GridStartEnde.Rows(zo).Cells(0).Value Then
								GeändertNach = True
							End If
						Next zo
						If Not GeändertNach Then 'Wenn 2. Flight-Name in der bisherigen Reihenfolge bleibt, dann verschiebe ihn ...
							GridStartBeginn.RowCount = 0
							GridStartEnde.RowCount = 0
							Transfer_NameStart(l, ir)
						End If
					End If
					
				End If
				
				GridStartBeginn.RowCount = 0
				GridStartEnde.RowCount = 0
				StartNr3 = StartNr3 + 1
				' At the blank end row the loop stops; otherwise the index is stepped back so the
				' same row is tested again against the next group number.
				If OnlyOne >= GridStart.RowCount - 1 Then Exit For
				OnlyOne = OnlyOne - 1
			End If
		Next OnlyOne
		
		'Starttestlauf löschen ...
		GridStart.Rows.RemoveAt(GridStart.RowCount - 1)
		BeschrifteLetzteReihe()
	End Sub
	
	''' <summary>
	''' True when SpNr appears in slots 1 to Zahl of any flight; False when the file is missing or
	''' the number is not found. FreeFile gives a file number not already open.
	''' </summary>
	Function PrüfeStartliste(ByRef SpNr As Short) As Boolean
		Dim gFlight As FlightTyp
		Dim fl, zo As Short
		Dim NewFile As Integer
		Dim DateiName As String = "Startlst.dat"
		Dim lenF As Short
		If Exists(DateiName) = False Then Exit Function
		
		'Startliste einlesen
		NewFile = FreeFile()
		FileOpen(NewFile, "Startlst.dat", OpenMode.Random, , , Len(gFlight))
		lenF = CShort(LOF(NewFile) / Len(gFlight))
		For fl = 1 To lenF
			FileGet(NewFile, gFlight, fl)
			For zo = 1 To gFlight.Zahl
				If gFlight.SpNr(zo) = SpNr Then
					PrüfeStartliste = True
					FileClose(NewFile)
					Exit Function
				End If
			Next zo
		Next fl
		
		FileClose(NewFile)
	End Function
	
	''' <summary>
	''' Index of the first row of flight NR; 0 when none matches, which cannot be told apart from a
	''' match in row 0.
	''' </summary>
	Function GridNrAnfang(ByRef NR As Short) As Short
		Dim i As Short
		For i = 0 To GridStart.RowCount - 1
			If GridStart.Rows(i).Cells(0).Value = NR Then
				GridNrAnfang = i
				Exit Function
			End If
		Next i
	End Function
	
	''' <summary>
	''' Outside team play the club name is returned. In team play the team number leads to MannNr in
	''' Mannflights and MannNr to the name in Mannschaft, both limited to the current file and
	''' tournament. With several rows the last one read wins; with none, MNr stays 0 and the result
	''' stays "".
	''' </summary>
	Function club_team(ByRef TeamNr As Integer, ByRef Clubname As String, ByVal Mannschaft As Boolean) As String
		Dim MNr As Integer
		
		club_team = ""
		If Mannschaft = False Then
			club_team = Clubname
		Else
			commandC.CommandText = "Select MannNr FROM Mannflights where FileNr = " & CStr(Val(File)) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and TeamNr = " & TeamNr & ""
			dataReader1 = commandC.ExecuteReader
			While dataReader1.Read()
				MNr = dataReader1.Item("MannNr")
			End While
			
			' The shared reader has to be closed before commandC can run the next query on the
			' same connection.
			dataReader1.Close()
			commandC.CommandText = "Select MannName FROM Mannschaft where FileNr = " & CStr(Val(File)) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and MannNr = " & MNr & ""
			dataReader1 = commandC.ExecuteReader
			While dataReader1.Read()
				club_team = RTrim(dataReader1.Item("MannName"))
			End While

			dataReader1.Close()
		End If
	End Function
	
End Class
