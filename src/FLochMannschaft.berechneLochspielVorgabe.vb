' Computes handicap values for two facing start grids, GridStart for side A and GridStartB for
' side B, turns them into match-play stroke differences, and saves the team lineup.
' Transfer_StartName saves the start list, clears the grids and calls berechneLochspielVorgabe.
' That routine reads player data from Namelist through the shared command and dataReader, fills
' columns 3 and 4, sorts each block via the scratch grid GridDruck, and ranks the values with
' Sortiere_Single. speicherTeams writes Lochmannschaft.dat record by record, then updates the team
' names in the database. LöschMannschaft rewrites Mannflight.dat through a copy file.
Option Strict Off
Option Explicit On
Partial Friend Class FLochMannschaft
	Inherits System.Windows.Forms.Form
	
	Friend WithEvents GridDruck As System.Windows.Forms.DataGridView
	
	''' <summary>
	''' Works on the block of Tage.Teilnehmer rows from GReihe in both grids. Column 3 gets
	''' handicaps, and column 4 gets differences only when both blocks are complete, meaning every
	''' row's column 1 is neither empty nor "--".
	''' </summary>
	Sub berechneLochspielVorgabe(ByVal GReihe As Integer)
		
		Dim XFlight, k, iW2 As Short
		Dim kz As Boolean
		Dim Str, Name_Renamed As String
		
		Dim Sspielf() As Short
		Dim Sehdisziplin() As Short
		Dim Nrliste() As Integer
		Dim was As Integer
		Dim Stfeld As Short
		
		Dim NrReihe() As Integer
		Dim ZeileEnde As Integer
		Dim Nr As Integer = GridStart.Rows(GReihe).Cells(0).Value
		Dim N As Integer
		
		Dim WerteI(), Vorgabe(), Abstand() As Single
		Dim Vgruppe(), Vorg() As Short
		Dim Runde2, Zähler, Sn As Integer
		Dim Reihe, SG As Short
		Dim tmp, tmpE As Single
		Dim ZFlighter(1) As Integer
		
		ReDim WerteI(Tage.Teilnehmer)
		ReDim Vorgabe(Tage.Teilnehmer)
		Dim rang(0) As Single
		ReDim NrReihe(0)
		ReDim Sspielf(Tage.Teilnehmer)
		ReDim Sehdisziplin(Tage.Teilnehmer)
		ReDim Vgruppe(Tage.Teilnehmer)
		
		N = FreeFile()
		ReDim Abstand(0)
		ReDim Nrliste(0)
		
		'************************************************
		Dim GG() As Windows.Forms.DataGridView = {GridStart, GridStartB}
		'************************************************
		Dim Zeile, Runde As Short
		Dim SMannNr, AnzMannschaft As Integer
		Dim tmpG As DataGridView
		If Tage.Turnierart <> 0 Then
			' For non-zero Turnierart, a start row whose DividerHeight is 1 moves the block start
			' one row up in both grids.
			GReihe = IIf((GridStart.Rows(GReihe).DividerHeight = 1), GReihe - 1, GReihe)
		End If
		' Sn counts ranking entries across both grids; rang and NrReihe are used from index 1, and
		' index 0 stays unused.
		Sn = 0
		
		Runde = 0
		' Runde 0 processes GridStart and Runde 1 processes GridStartB over the same row range
		' Runde2..ZeileEnde.
		Do While Runde <= 1
			Runde2 = GReihe
			ZeileEnde = Runde2 + Tage.Teilnehmer - 1
			Zähler = 0
			ZFlighter(Runde) = 0
			ReDim Vorg(Tage.Teilnehmer - 1)
			
			' Sortierdaten in ein weiteres Array
			For Stfeld = Runde2 To ZeileEnde
				' Columns 3 and 4 are cleared first, so an incomplete block keeps no stale values.
				GG(Runde).Rows(Stfeld).Cells(3).Value = ""
				GG(Runde).Rows(Stfeld).Cells(4).Value = ""
				If (GG(Runde).Rows(Stfeld).Cells(1).Value <> "" And GG(Runde).Rows(Stfeld).Cells(1).Value <> "--") Then
					ZFlighter(Runde) = ZFlighter(Runde) + 1
					
					' Column 7 holds the player's Nr used for the Namelist lookup.
					command.CommandText = "Select Nr, Stamm, Geschlecht, XAlter from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & GG(Runde).Rows(Stfeld).Cells(7).Value & ""
					dataReader = command.ExecuteReader
					
					Do While dataReader.Read
						WerteI(0) = dataReader.Item("Stamm")
						Sspielf(0) = CShort(dataReader.Item("Geschlecht"))
						Sehdisziplin(0) = dataReader.Item("XAlter")
						Vgruppe(0) = dataReader.Item("Nr")
						
						' The single-player call with 2nd argument 1 works on index 0 of the
						' arrays and leaves the result in Vorgabe(0). If no Namelist row matches,
						' index 0 still holds the previous player's data.
						tmpE = TeamHcp2001(kz, 1, Vgruppe, WerteI, Vorgabe, 0, Sspielf, Sehdisziplin, Name_Renamed, iW2, k, XFlight, False, False, False)
						
					Loop
					dataReader.Close()
					
					GG(Runde).Rows(Stfeld).Cells(3).Value = SHandi(Vorgabe(0), False, False)
					
					' Vorg collects the Nr values in the order of the filled rows.
					Vorg(ZFlighter(Runde) - 1) = Vgruppe(0) ' Nr in array Tagarray merken
					
					Zähler = Zähler + 1
				End If
			Next Stfeld
			
			' Only a fully filled block is sorted and gets a team value.
			If ZFlighter(Runde) = Tage.Teilnehmer Then
				' Tabelle nach HCP sortieren
				tmpG = GridDruck
				' GridDruck serves as scratch space: 11 cells per row are copied in, sorted
				' ascending on column 6, then copied back, and Vorg is rebuilt in the sorted
				' order.
				tmpG.ColumnCount = 12
				tmpG.RowCount = 0
				For Stfeld = Runde2 To ZeileEnde
					tmpG.Rows.Add(GG(Runde).Rows(Stfeld).Cells(0).Value, GG(Runde).Rows(Stfeld).Cells(1).Value, GG(Runde).Rows(Stfeld).Cells(2).Value, GG(Runde).Rows(Stfeld).Cells(3).Value, GG(Runde).Rows(Stfeld).Cells(4).Value, GG(Runde).Rows(Stfeld).Cells(5).Value, GG(Runde).Rows(Stfeld).Cells(6).Value, GG(Runde).Rows(Stfeld).Cells(7).Value, GG(Runde).Rows(Stfeld).Cells(8).Value, GG(Runde).Rows(Stfeld).Cells(9).Value, GG(Runde).Rows(Stfeld).Cells(10).Value)
				Next Stfeld
				tmpG.Sort(tmpG.Columns(6), System.ComponentModel.ListSortDirection.Ascending)
				
				Zeile = -1
				For Stfeld = Runde2 To ZeileEnde
					Zeile = Zeile + 1
					was = 0
					Do While was <= 10
						GG(Runde).Rows(Stfeld).Cells(was).Value = tmpG.Rows(Zeile).Cells(was).Value
						was = was + 1
					Loop
					Vorg(Zeile) = GG(Runde).Rows(Stfeld).Cells(7).Value
				Next Stfeld
				tmpG = Nothing
				
				' Player data is reloaded into slots 0..Zähler-1 in sorted order for the team
				' calculation that follows.
				For Stfeld = 0 To Zähler - 1
					command.CommandText = "Select Nr, Stamm, Geschlecht, XAlter from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & Vorg(Stfeld) & ""
					dataReader = command.ExecuteReader
					
					Do While dataReader.Read
						WerteI(Stfeld) = dataReader.Item("Stamm")
						Sspielf(Stfeld) = CShort(dataReader.Item("Geschlecht"))
						Sehdisziplin(Stfeld) = dataReader.Item("XAlter")
						
					Loop
					dataReader.Close()
					
				Next Stfeld
				
				' Teamvorgabe berechnen
				tmp = TeamHcp2001(kz, 2, Vorg, WerteI, Vorgabe, 0, Sspielf, Sehdisziplin, Name_Renamed, iW2, k, XFlight, False, False, False)
				' The team call passes 2 instead of 1 and all sorted players. It returns tmp and
				' refills Vorgabe: Vorgabe(0) goes to the first row, and Vorgabe(1) goes to the
				' last row for non-zero Turnierart.
				GG(Runde).Rows(Runde2).Cells(3).Value = SHandi(Vorgabe(0), False, False)
				' Mannschaftsvorgabe eintragen
				If Tage.Turnierart <> 0 Then
					GG(Runde).Rows(ZeileEnde).Cells(3).Value = SHandi(Vorgabe(1), False, False)
				End If
				
				
				' Turnierart 0, 1, 2 and 8 add one ranking entry per player. Turnierart 3, 4, 5
				' and 7 add one entry per grid holding tmp, which is also written to column 4 of
				' the first and last rows. Any other value adds nothing.
				Select Case Tage.Turnierart
					Case 0, 1, 2, 8
						
						For Stfeld = 0 To Zähler - 1
							Sn = Sn + 1
							' NrReihe(Sn)=Sn records the insertion position. For example, with two
							' players per grid, entries 1-2 come from GridStart and 3-4 from
							' GridStartB.
							ReDim Preserve rang(0 To Sn)
							ReDim Preserve NrReihe(0 To Sn)
							NrReihe(Sn) = Sn
							rang(Sn) = Vorgabe(Stfeld)
						Next Stfeld
						
					Case 3, 4, 5, 7
						Sn = Sn + 1
						ReDim Preserve rang(0 To Sn)
						ReDim Preserve NrReihe(0 To Sn)
						NrReihe(Sn) = Sn
						rang(Sn) = tmp
						
						GG(Runde).Rows(Runde2).Cells(4).Value = SHandi(tmp, False, False)
						GG(Runde).Rows(ZeileEnde).Cells(4).Value = SHandi(tmp, False, False)
						
				End Select
			End If
			Runde = Runde + 1
		Loop
		
		
		' Differences are written only when both grids were complete in the loop above.
		If ZFlighter(0) = Tage.Teilnehmer And ZFlighter(1) = Tage.Teilnehmer Then
			Select Case Tage.Turnierart
				Case 0, 1, 2, 8
					' After the ascending sort, rang(1) is the lowest value. Each other entry's
					' distance to it is scaled by LochDiff1/LochDiff2 and passed to cintKor. For
					' example, rang 10.4 and 14.0 with LochDiff1=3 and LochDiff2=4 give
					' 3.6*3/4=2.7 before cintKor. Nrliste(1) stays 0 from the ReDim.
					Sortiere_Single(Sn, rang, NrReihe, 1)
					ReDim Abstand(Sn)
					ReDim Nrliste(Sn)
					
					For Reihe = 2 To Sn
						Abstand(Reihe) = rang(Reihe) - rang(1)
						Nrliste(Reihe) = cintKor(Abstand(Reihe) * Tage.LochDiff1 / Tage.LochDiff2)
					Next Reihe
					
					' AnzMannschaft counts rows in the same order the entries were added, first
					' GridStart then GridStartB. Searching NrReihe for it yields the row's sorted
					' position SG.
					AnzMannschaft = 0
					For Runde = 0 To 1
						For SMannNr = Runde2 To ZeileEnde
							AnzMannschaft = AnzMannschaft + 1
							For SG = 1 To Sn
								If (NrReihe(SG) = AnzMannschaft) Then Exit For
							Next SG
							
							' Non-zero values get a "+" prefix, and zero is written as "0".
							Str = IIf(Nrliste(SG) = 0, "", "+")
							GG(Runde).Rows(SMannNr).Cells(4).Value = Str & Nrliste(SG).ToString()
						Next SMannNr
					Next Runde
				Case 3, 4, 5, 7
					' This case has one entry per grid. The lower team value gets 0 and the other
					' gets the scaled distance.
					Sortiere_Single(Sn, rang, NrReihe, 1)
					ReDim Abstand(2)
					ReDim Nrliste(2)
					
					Nrliste(1) = 0
					Abstand(1) = 0
					Abstand(2) = rang(2) - rang(1)
					Nrliste(2) = cintKor(Abstand(2) * Tage.LochDiff1 / Tage.LochDiff2)
					
					For Runde = 0 To 1
						For SMannNr = Runde2 To ZeileEnde
							For SG = 1 To Sn
								' NrReihe(SG)=Runde+1 finds this grid's entry. The result is
								' appended after "/" to every row's column 4, so rows with an
								' empty column 4 end up as "/" plus the difference.
								If (NrReihe(SG) = Runde + 1) Then Exit For
							Next SG
							Str = IIf(Nrliste(SG) = 0, "", "+")
							GG(Runde).Rows(SMannNr).Cells(4).Value = GG(Runde).Rows(SMannNr).Cells(4).Value.ToString & "/" & Str & Nrliste(SG).ToString()
						Next SMannNr
					Next Runde
					
			End Select
		End If
		
	End Sub
	''' <summary>
	''' Selection sort over indices 1..Ende. Kor=1 sorts ascending and Kor=-1 descending because
	''' both sides are multiplied by it. Tagarray is swapped in step with Rang. Ties keep the
	''' earlier entry because the comparison is strict, and Ende below 2 sorts nothing.
	''' </summary>
	Sub Sortiere_Single(ByRef Ende As Short, ByRef Rang() As Single, ByRef Tagarray() As Integer, ByVal Kor As Short)
		
		Dim Von As Short
		Dim Anfang As Short
		Dim Renamed As Long
		Dim ZWert As Single
		Dim Big As Single
		Dim ZTag As Integer
		
		For Von = 1 To (Ende - 1)
			ZWert = Rang(Von)
			Renamed = Von
			
			For Anfang = Von + 1 To Ende
				'kleinsten Wert finden
				If Rang(Anfang) * Kor < ZWert * Kor Then
					ZWert = Rang(Anfang)
					Renamed = Anfang
				End If
			Next Anfang
			
			Big = Rang(Von)
			Rang(Von) = ZWert
			Rang(Renamed) = Big
			ZTag = Tagarray(Von)
			Tagarray(Von) = Tagarray(Renamed)
			Tagarray(Renamed) = ZTag
		Next Von
		
	End Sub
	Sub Transfer_StartName(ByVal GridSS As System.Windows.Forms.DataGridView, ByRef StartReihe As Short)
		
		' The order matters: the start list is saved before the grids are cleared and recomputed.
		' GChange makes Command10 save the teams on close.
		Speicher_Start(False, GridSS, StartReihe)
		LeereAlleGitter(GridSS, 0, StartReihe, "")
		Call berechneLochspielVorgabe(StartReihe)
		SortiereNamen()
		GChange = True
	End Sub
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		Dim Renamed As New Dateienmanager
		' Under Mono the button's DialogResult closes the form before Click: FormClosing has then
		' already saved and closed through this button, and a second pass would save the cleared grids.
		If UnloadperCommand Then Exit Sub
		UnloadperCommand = True
		' Teams are written only when something changed.
		If GChange Then speicherTeams()
		FStart.TopMost = False
		Close()
		Renamed = Nothing
	End Sub
	
	''' <summary>
	''' Copies every Mannflight.dat record whose MannNR differs from MannNr into Kopie.dat and
	''' renames the copy back. File numbers 1 and 2 must be free. If no record remains, Tod has been
	''' called on Mannflight.dat and no rename follows.
	''' </summary>
	Public Sub LöschMannschaft(ByVal MannNr As Short)
		
		Dim Zr As MannFlightTyp
		Dim Datei As String
		Dim cnt, Zeiger As Short
		Dim Zahl As Short
		
		Datei = "Kopie.dat"
		Tod(Datei)
		
		FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(Zr))
		FileOpen(2, "Kopie.dat", OpenMode.Random, , , Len(Zr))
		
		' The record count is the file length divided by the record length.
		Zahl = LOF(1) / Len(Zr)
		
		For Zeiger = 1 To Zahl
			FileGet(1, Zr, Zeiger)
			If Zr.MannNR <> MannNr Then
				cnt = cnt + 1
				FilePut(2, Zr, cnt)
			End If
		Next Zeiger
		FileClose(1)
		FileClose(2)
		
		Datei = "Mannflight.dat"
		Tod(Datei)
		If cnt > 0 Then Rename("Kopie.dat", "Mannflight.dat")
		
	End Sub
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
	''' <summary>
	''' Fills empty team names with defaults and rebuilds Lochmannschaft.dat block by block,
	''' stepping by Tage.Teilnehmer. A block is written only if some row in either grid has text in
	''' column 1.
	''' </summary>
	Sub speicherTeams()
		
		Dim Flight As Short
		Dim GL As LochMannschaftTyp
		Dim Mannschaft As Integer
		Dim Reihe As Integer
		
		Dim Start As Short
		
		Dim Renamed As New Dateienmanager
		
		Dim AktuellGrid As System.Windows.Forms.DataGridView
		Dim Kor As Integer = -1
		Dim Sr As Short
		
		Dim i, AB As Short
		Dim Gesp As Boolean
		Dim Summand As Integer
		
		If RTrim(T_MannschaftA.Text) = "" Then T_MannschaftA.Text = "Team A"
		If RTrim(T_MannschaftB.Text) = "" Then T_MannschaftB.Text = "Team B"
		
		Tod("Lochmannschaft.dat")
		FileOpen(1, "Lochmannschaft.dat", OpenMode.Random, , , Len(GL))
		
		Flight = 0
		Summand = -Tage.Teilnehmer
		Do While Flight <= GridStart.RowCount - 1
			
			Sr = -1
			Gesp = False
			For AB = 1 To 2
				
				AktuellGrid = IIf(AB = 1, GridStart, GridStartB)
				
				' Each pass reads Teilnehmer rows from both grids, so GridStartB must have at
				' least as many rows as GridStart.
				For Start = Flight To (Flight + Tage.Teilnehmer) - 1
					If Trim(AktuellGrid.Rows(Start).Cells(1).Value) <> "" Then Gesp = True
				Next Start
			Next AB
			
			If Gesp Then
				Summand = Summand + Tage.Teilnehmer
				Mannschaft = Mannschaft + 1
				
				For AB = 1 To 2
					
					AktuellGrid = IIf(AB = 1, GridStart, GridStartB)
					
					For Reihe = Flight To (Flight + Tage.Teilnehmer) - 1
						
						' LaufNr i runs on across blocks and is also the record number, while
						' StartNr counts only the written blocks.
						i = i + 1
						Sr = Sr + 1
						Kor = Not Kor
						GL.File = Val(File)
						GL.TurnierNr = Tage.TurnierNr
						GL.LaufNr = i
						GL.Startreihe = Reihe
						GL.StartNr = Mannschaft
						GL.MannNr = Val(AktuellGrid.Rows(Reihe).Cells(7).Value)
						GL.MannNR1 = Val(AktuellGrid.Rows(Reihe).Cells(8).Value)
						
						If AB = 1 Then
							GL.Mannschaftsname = Trim(T_MannschaftA.Text)
							GL.MannschaftAB = "A"
						Else
							GL.Mannschaftsname = Trim(T_MannschaftB.Text)
							GL.MannschaftAB = "B"
						End If
						
						' Rows whose column 7 gives 0 under Val are written as blank records, so
						' the record positions stay aligned with the grid rows.
						If GL.MannNr > 0 Then
							' A "Pro" entry is stored as -100.
							GL.StV = IIf(AktuellGrid.Rows(Reihe).Cells(2).Value = "Pro", -100, AktuellGrid.Rows(Reihe).Cells(2).Value)
							GL.SpV = AktuellGrid.Rows(Reihe).Cells(3).Value
							' Any exception while reading column 4 is ignored.
							Try
								GL.TSpV = AktuellGrid.Rows(Reihe).Cells(4).Value
							Catch
							End Try
							GL.Mannschaftsname1 = AktuellGrid.Rows(Reihe).Cells(1).Value
							GL.Ergebnis1 = PrüfString(AktuellGrid.Rows(Reihe).Cells(11).Value)
						Else
							GL.StV = 0
							GL.SpV = 0
							GL.TSpV = ""
							GL.Mannschaftsname1 = ""
							GL.Ergebnis1 = PrüfString("")
						End If
						FilePut(1, GL, i)
					Next Reihe
				Next AB
			End If
			Flight = Flight + Tage.Teilnehmer
		Loop
		FileClose(1)
		
		' The file is closed before Speicher_LochMannschaft runs. Then each side's trimmed name is
		' set for this FileNr through a parameterized update.
		Renamed.Speicher_LochMannschaft()
		
		command.CommandText = "Update Lochmannschaft set Mannschaftsname = ? WHere FileNr = " & Val(File) & " and MannschaftAB = 'A'"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("Mannschaftsname", RTrim(T_MannschaftA.Text))
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		
		command.CommandText = "Update Lochmannschaft set Mannschaftsname = ? WHere FileNr = " & Val(File) & " and MannschaftAB = 'B'"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("Mannschaftsname", RTrim(T_MannschaftB.Text))
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		
		
	End Sub
	
End Class
