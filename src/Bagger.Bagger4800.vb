' Upgrades the tournament database from version 4800 to 4801 and does nothing when the stored
' version says the step is already done or cannot apply. After the version check it adds and
' zeroes three rating columns, then reads every PlatzDat row into a Platz record and passes the
' records through the random-access file Platz.dat to Speicher_Platz. PlatzOrd rows are also
' buffered in PlatzOrd.dat, with their Farbe codes remapped on the way. Those rows are then
' deleted from the table and inserted again from the file. Any runtime error jumps to ERR1 and
' leaves the ByRef flag False.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Class Bagger
	
	''' <summary>
	''' Erfolg is True when the database ends at version 4801 or already had a version from 4801 to
	''' 5600. It stays False when the version is too old or too new (after a message) and when any
	''' statement fails.
	''' </summary>
	Sub Bagger4800(ByRef Erfolg As Boolean)
		
		Dim Platz As PlatzTyp
        Dim AltPlatzOrd As PlatzZuordnungsTyp1
        Dim Art As Short
		Dim Antwort As Long
		Dim Meldung As String
		Dim Hinweis As String
		Dim Stil As String
		Dim Titel As String
		' Lookup from the old PlatzOrd Farbe code, used as index, to the code stored in its place;
		' filled just before the PlatzOrd pass.
		Dim FarbeVorher() As Short
		' Counts the records written to each temporary file, starting at 1 for FilePut. It is
		' later reused as the loop variable while those records are read back.
		Dim SatzNr As Long
		Dim Dat As New Dateienmanager
		Dim Zaehler As Long
		
		Dim Version As Short
		
		Hinweis = res("918")
		
        ' bei allen Falscheingaben keine weiteren Fehlermeldungen
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo ERR1
		' Set before any work so that every Exit Sub and the ERR1 path report failure, unless a
		' later line sets it to True.
		Erfolg = False
		
		command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
		
		dataReader = command.ExecuteReader
		' Every AnzeigeDat row with a positive version is checked in turn, and the first row that
		' hits a branch ends the method. When the query returns no rows, or only rows equal to
		' 4800, the loop ends without exiting and the upgrade runs.
		While dataReader.Read
			
			Version = dataReader.Item("Version")
			
			' Example: 4799 shows message 916 and stops. 4800 passes all three tests and falls
			' through to the upgrade. 4801 counts as done, and 5601 shows message 917.
			If Version < 4800 Then
				
				Meldung = res("916")
				' Both branches show a critical box with message 916; only the else branch appends
				' the res("918") text.
				If DatenRücksichern Then
					' 16 is the numeric value of MsgBoxStyle.Critical; Option Strict Off lets the
					' string variable carry it into MsgBox.
					Stil = 16
					Titel = "Master of Tournaments©"
					Antwort = MsgBox(Meldung, Stil, Titel)
				Else
					Meldung = Meldung & vbLf & vbLf & res("918")
					MsgBox(Meldung, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "MASTER OF TOURNAMENTS©")
				End If
				
                Exit Sub
			ElseIf Version > 5600 Then 
				
				' A version above 5600 belongs to data this step cannot handle, so nothing is
				' changed and Erfolg stays False.
				Meldung = res("917") & vbLf & vbLf & res("918")
				MsgBox(Meldung, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "MASTER OF TOURNAMENTS©")
                Exit Sub
			ElseIf Version > 4800 Then 
				
				' Any version from 4801 to 5600, including the 4801 this method writes at its end,
				' means the step is already done. So a second call returns True at once.
				Erfolg = True
				dataReader.Close()
				
				Exit Sub
				
			End If
			
		End While 
		
		' Reached only when no row ended the method, so the reader must be closed here before the
		' command object is reused.
		dataReader.Close()
		
		' ErneuereDB runs before any schema change in this step.
		Call ErneuereDB()
		
		' Adds the three new columns. Any failing statement from here on jumps to ERR1 with the
		' version still unchanged.
		command.CommandText = "Alter TABLE PlatzOrd ADD crDelta Int"
		command.ExecuteNonQuery()
		command.CommandText = "Alter TABLE Jahr ADD crErgebnis Float"
		command.ExecuteNonQuery()
		command.CommandText = "Alter TABLE Datum ADD crAusgleich int"
		command.ExecuteNonQuery()
		
		' Only rows with FileNr > -1 get 0; other rows keep NULL in the new columns. The PlatzOrd
		' read and delete below use the same filter, so every PlatzOrd row they touch has crDelta
		' 0.
		command.CommandText = "UPDATE PlatzOrd set crDelta = 0 WHERE FileNr > -1"
		command.ExecuteNonQuery()
		command.CommandText = "UPDATE Jahr set crErgebnis = 0 WHERE FileNr > -1"
		command.ExecuteNonQuery()
		command.CommandText = "UPDATE Datum set crAusgleich = 0 WHERE FileNr > -1"
		command.ExecuteNonQuery()
		
		' Reads every course from PlatzDat. The column list must contain every name read by Item
		' in the loop below, or that read raises an error.
		command.CommandText = "SELECT Name, PPar, PStandard, Bahnen, BahnenName, CR_m0_0, CR_m0_1, CR_m0_2, CR_f0_0, CR_f0_1, CR_f0_2, Slope_m0_0, Slope_m0_1, Slope_m0_2, Slope_f0_0, Slope_f0_1, Slope_f0_2, CR_m1_0, CR_m1_1, CR_m1_2, CR_f1_0, CR_f1_1, CR_f1_2, Slope_m1_0, Slope_m1_1, Slope_m1_2, Slope_f1_0, Slope_f1_1, Slope_f1_2, CR_m2_0, CR_m2_1, CR_m2_2, CR_f2_0, CR_f2_1, CR_f2_2, Slope_m2_0, Slope_m2_1, Slope_m2_2, Slope_f2_0, Slope_f2_1, Slope_f2_2, CR_m0_3, CR_m0_4, CR_m0_5, CR_f0_3, CR_f0_4, CR_f0_5, Slope_m0_3, Slope_m0_4, Slope_m0_5, Slope_f0_3, Slope_f0_4, Slope_f0_5, CR_m1_3, CR_m1_4, CR_m1_5, CR_f1_3, CR_f1_4, CR_f1_5, Slope_m1_3, Slope_m1_4, Slope_m1_5, Slope_f1_3, Slope_f1_4, Slope_f1_5, CR_m2_3, CR_m2_4, CR_m2_5, CR_f2_3, CR_f2_4, CR_f2_5, Slope_m2_3, Slope_m2_4, Slope_m2_5, Slope_f2_3, Slope_f2_4, Slope_f2_5, Par_0, Par_1, Par_2, Par_3, Par_4, Par_5, Par_6, Par_7, Par_8, Par_9, Par_10, Par_11, Par_12, Par_13, Par_14, Par_15, Par_16, Par_17, Par_18, Par_19, Par_20, Par_21, Par_22, Par_23, Par_24, Par_25, Par_26, Vor1_0, Vor1_1, Vor1_2, Vor1_3, Vor1_4, Vor1_5, Vor1_6, Vor1_7, Vor1_8, Vor1_9, Vor1_10, Vor1_11, Vor1_12, Vor1_13, Vor1_14, Vor1_15, Vor1_16, Vor1_17, Vor1_18, Vor1_19, Vor1_20, Vor1_21, Vor1_22, Vor1_23, Vor1_24, Vor1_25, Vor1_26, Vor2_0, Vor2_1, Vor2_2, Vor2_3, Vor2_4, Vor2_5, Vor2_6, Vor2_7, Vor2_8, Vor2_9, Vor2_10, Vor2_11, Vor2_12, Vor2_13, Vor2_14, Vor2_15, Vor2_16, Vor2_17, Vor2_18, Vor2_19, Vor2_20, Vor2_21, Vor2_22, Vor2_23, Vor2_24, Vor2_25, Vor2_26, Nr_0, Nr_1, Nr_2, Nr_3, Nr_4, Nr_5, Nr_6, Nr_7, Nr_8, Nr_9, Nr_10, Nr_11, Nr_12, Nr_13, Nr_14, Nr_15, Nr_16, Nr_17, Nr_18, Nr_19, Nr_20, Nr_21, Nr_22, Nr_23, Nr_24, Nr_25, Nr_26, Distanz_00, Distanz_01, Distanz_02, Distanz_03, Distanz_04, Distanz_05, Distanz_06, Distanz_07, Distanz_08, Distanz_09, Distanz_010, Distanz_011, Distanz_012, Distanz_013, Distanz_014, Distanz_015, Distanz_016, Distanz_017, Distanz_018, Distanz_019, Distanz_020, Distanz_021, Distanz_022, Distanz_023, Distanz_024, Distanz_025, Distanz_026, Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, Distanz_18, Distanz_19, Distanz_110, Distanz_111, Distanz_112, Distanz_113, Distanz_114, Distanz_115, Distanz_116, Distanz_117, Distanz_118, Distanz_119, Distanz_120, Distanz_121, Distanz_122, Distanz_123, Distanz_124, Distanz_125, Distanz_126 FROM PlatzDat;"
		
		SatzNr = 0
		' Tod is called on the file name before the file is opened and again after Speicher_Platz,
		' bracketing this use of Platz.dat.
		Call Tod("Platz.dat")
		' Random mode with record length Len(Platz) makes each FilePut write one fixed-size
		' record, addressed by its 1-based number.
		FileOpen(1, "Platz.dat", OpenMode.Random, , , Len(Platz))
		
		' The arrays are sized once and reused for every row. Each row overwrites all the slots
		' the loop fills, so no values carry over between courses in those slots.
		ReDim Platz.CR_m(2, 5)
		ReDim Platz.CR_f(2, 5)
		ReDim Platz.Slope_m(2, 5)
		ReDim Platz.Slope_f(2, 5)
		
		ReDim Platz.Par(26)
		ReDim Platz.Vor1(26)
		ReDim Platz.Vor2(26)
		' NR gets 28 slots (0 to 27), but only slots 0 to 26 are filled, so slot 27 keeps its
		' initial value in every record.
		ReDim Platz.NR(27)
		' First index 0 and 1 select the Distanz_0… and Distanz_1… column sets; the second index
		' is the hole, 0 to 26.
		ReDim Platz.Laenge(1, 26)
		
		dataReader = command.ExecuteReader
		
		While dataReader.Read
			Platz.Name = dataReader.Item("Name")
			Platz.PPar = dataReader.Item("PPar")
			Platz.PStandard = dataReader.Item("PStandard")
			Platz.Bahnen = dataReader.Item("Bahnen")
			Platz.BahnenName = dataReader.Item("BahnenName")
			
			' The six slots per row are reordered. Slot 0 takes the old _3 column, slots 1 to 3
			' take the old _0 to _2, and slots 4 and 5 stay in place. Example: CR_m0_0 moves to
			' CR_m(0, 1), and CR_m0_3 moves to CR_m(0, 0).
			Platz.CR_m(0, 0) = dataReader.Item("CR_m0_3")
			Platz.CR_m(0, 1) = dataReader.Item("CR_m0_0")
			Platz.CR_m(0, 2) = dataReader.Item("CR_m0_1")
			Platz.CR_m(0, 3) = dataReader.Item("CR_m0_2")
			Platz.CR_m(0, 4) = dataReader.Item("CR_m0_4")
			Platz.CR_m(0, 5) = dataReader.Item("CR_m0_5")
			Platz.CR_m(1, 0) = dataReader.Item("CR_m1_3")
			Platz.CR_m(1, 1) = dataReader.Item("CR_m1_0")
			Platz.CR_m(1, 2) = dataReader.Item("CR_m1_1")
			Platz.CR_m(1, 3) = dataReader.Item("CR_m1_2")
			Platz.CR_m(1, 4) = dataReader.Item("CR_m1_4")
			Platz.CR_m(1, 5) = dataReader.Item("CR_m1_5")
			Platz.CR_m(2, 0) = dataReader.Item("CR_m2_3")
			Platz.CR_m(2, 1) = dataReader.Item("CR_m2_0")
			Platz.CR_m(2, 2) = dataReader.Item("CR_m2_1")
			Platz.CR_m(2, 3) = dataReader.Item("CR_m2_2")
			Platz.CR_m(2, 4) = dataReader.Item("CR_m2_4")
			Platz.CR_m(2, 5) = dataReader.Item("CR_m2_5")
			
			' Same reordering as CR_m: the _3 column goes to slot 0, and _0 to _2 move up one
			' slot.
			Platz.CR_f(0, 0) = dataReader.Item("CR_f0_3")
			Platz.CR_f(0, 1) = dataReader.Item("CR_f0_0")
			Platz.CR_f(0, 2) = dataReader.Item("CR_f0_1")
			Platz.CR_f(0, 3) = dataReader.Item("CR_f0_2")
			Platz.CR_f(0, 4) = dataReader.Item("CR_f0_4")
			Platz.CR_f(0, 5) = dataReader.Item("CR_f0_5")
			Platz.CR_f(1, 0) = dataReader.Item("CR_f1_3")
			Platz.CR_f(1, 1) = dataReader.Item("CR_f1_0")
			Platz.CR_f(1, 2) = dataReader.Item("CR_f1_1")
			Platz.CR_f(1, 3) = dataReader.Item("CR_f1_2")
			Platz.CR_f(1, 4) = dataReader.Item("CR_f1_4")
			Platz.CR_f(1, 5) = dataReader.Item("CR_f1_5")
			Platz.CR_f(2, 0) = dataReader.Item("CR_f2_3")
			Platz.CR_f(2, 1) = dataReader.Item("CR_f2_0")
			Platz.CR_f(2, 2) = dataReader.Item("CR_f2_1")
			Platz.CR_f(2, 3) = dataReader.Item("CR_f2_2")
			Platz.CR_f(2, 4) = dataReader.Item("CR_f2_4")
			Platz.CR_f(2, 5) = dataReader.Item("CR_f2_5")
			
			' Slope values follow the same slot order as the course ratings, so a CR slot and its
			' Slope slot stay paired.
			Platz.Slope_m(0, 0) = dataReader.Item("Slope_m0_3")
			Platz.Slope_m(0, 1) = dataReader.Item("Slope_m0_0")
			Platz.Slope_m(0, 2) = dataReader.Item("Slope_m0_1")
			Platz.Slope_m(0, 3) = dataReader.Item("Slope_m0_2")
			Platz.Slope_m(0, 4) = dataReader.Item("Slope_m0_4")
			Platz.Slope_m(0, 5) = dataReader.Item("Slope_m0_5")
			Platz.Slope_m(1, 0) = dataReader.Item("Slope_m1_3")
			Platz.Slope_m(1, 1) = dataReader.Item("Slope_m1_0")
			Platz.Slope_m(1, 2) = dataReader.Item("Slope_m1_1")
			Platz.Slope_m(1, 3) = dataReader.Item("Slope_m1_2")
			Platz.Slope_m(1, 4) = dataReader.Item("Slope_m1_4")
			Platz.Slope_m(1, 5) = dataReader.Item("Slope_m1_5")
			Platz.Slope_m(2, 0) = dataReader.Item("Slope_m2_3")
			Platz.Slope_m(2, 1) = dataReader.Item("Slope_m2_0")
			Platz.Slope_m(2, 2) = dataReader.Item("Slope_m2_1")
			Platz.Slope_m(2, 3) = dataReader.Item("Slope_m2_2")
			Platz.Slope_m(2, 4) = dataReader.Item("Slope_m2_4")
			Platz.Slope_m(2, 5) = dataReader.Item("Slope_m2_5")
			
			' Same reordering for the women's slope values, keeping them aligned with CR_f.
			Platz.Slope_f(0, 0) = dataReader.Item("Slope_f0_3")
			Platz.Slope_f(0, 1) = dataReader.Item("Slope_f0_0")
			Platz.Slope_f(0, 2) = dataReader.Item("Slope_f0_1")
			Platz.Slope_f(0, 3) = dataReader.Item("Slope_f0_2")
			Platz.Slope_f(0, 4) = dataReader.Item("Slope_f0_4")
			Platz.Slope_f(0, 5) = dataReader.Item("Slope_f0_5")
			Platz.Slope_f(1, 0) = dataReader.Item("Slope_f1_3")
			Platz.Slope_f(1, 1) = dataReader.Item("Slope_f1_0")
			Platz.Slope_f(1, 2) = dataReader.Item("Slope_f1_1")
			Platz.Slope_f(1, 3) = dataReader.Item("Slope_f1_2")
			Platz.Slope_f(1, 4) = dataReader.Item("Slope_f1_4")
			Platz.Slope_f(1, 5) = dataReader.Item("Slope_f1_5")
			Platz.Slope_f(2, 0) = dataReader.Item("Slope_f2_3")
			Platz.Slope_f(2, 1) = dataReader.Item("Slope_f2_0")
			Platz.Slope_f(2, 2) = dataReader.Item("Slope_f2_1")
			Platz.Slope_f(2, 3) = dataReader.Item("Slope_f2_2")
			Platz.Slope_f(2, 4) = dataReader.Item("Slope_f2_4")
			Platz.Slope_f(2, 5) = dataReader.Item("Slope_f2_5")
			
			' Par, Vor1, Vor2 and NR copy columns 0 to 26 straight into the same index, with no
			' reordering.
			Platz.Par(0) = dataReader.Item("Par_0")
			Platz.Par(1) = dataReader.Item("Par_1")
			Platz.Par(2) = dataReader.Item("Par_2")
			Platz.Par(3) = dataReader.Item("Par_3")
			Platz.Par(4) = dataReader.Item("Par_4")
			Platz.Par(5) = dataReader.Item("Par_5")
			Platz.Par(6) = dataReader.Item("Par_6")
			Platz.Par(7) = dataReader.Item("Par_7")
			Platz.Par(8) = dataReader.Item("Par_8")
			Platz.Par(9) = dataReader.Item("Par_9")
			Platz.Par(10) = dataReader.Item("Par_10")
			Platz.Par(11) = dataReader.Item("Par_11")
			Platz.Par(12) = dataReader.Item("Par_12")
			Platz.Par(13) = dataReader.Item("Par_13")
			Platz.Par(14) = dataReader.Item("Par_14")
			Platz.Par(15) = dataReader.Item("Par_15")
			Platz.Par(16) = dataReader.Item("Par_16")
			Platz.Par(17) = dataReader.Item("Par_17")
			Platz.Par(18) = dataReader.Item("Par_18")
			Platz.Par(19) = dataReader.Item("Par_19")
			Platz.Par(20) = dataReader.Item("Par_20")
			Platz.Par(21) = dataReader.Item("Par_21")
			Platz.Par(22) = dataReader.Item("Par_22")
			Platz.Par(23) = dataReader.Item("Par_23")
			Platz.Par(24) = dataReader.Item("Par_24")
			Platz.Par(25) = dataReader.Item("Par_25")
			Platz.Par(26) = dataReader.Item("Par_26")
			
			Platz.Vor1(0) = dataReader.Item("Vor1_0")
			Platz.Vor1(1) = dataReader.Item("Vor1_1")
			Platz.Vor1(2) = dataReader.Item("Vor1_2")
			Platz.Vor1(3) = dataReader.Item("Vor1_3")
			Platz.Vor1(4) = dataReader.Item("Vor1_4")
			Platz.Vor1(5) = dataReader.Item("Vor1_5")
			Platz.Vor1(6) = dataReader.Item("Vor1_6")
			Platz.Vor1(7) = dataReader.Item("Vor1_7")
			Platz.Vor1(8) = dataReader.Item("Vor1_8")
			Platz.Vor1(9) = dataReader.Item("Vor1_9")
			Platz.Vor1(10) = dataReader.Item("Vor1_10")
			Platz.Vor1(11) = dataReader.Item("Vor1_11")
			Platz.Vor1(12) = dataReader.Item("Vor1_12")
			Platz.Vor1(13) = dataReader.Item("Vor1_13")
			Platz.Vor1(14) = dataReader.Item("Vor1_14")
			Platz.Vor1(15) = dataReader.Item("Vor1_15")
			Platz.Vor1(16) = dataReader.Item("Vor1_16")
			Platz.Vor1(17) = dataReader.Item("Vor1_17")
			Platz.Vor1(18) = dataReader.Item("Vor1_18")
			Platz.Vor1(19) = dataReader.Item("Vor1_19")
			Platz.Vor1(20) = dataReader.Item("Vor1_20")
			Platz.Vor1(21) = dataReader.Item("Vor1_21")
			Platz.Vor1(22) = dataReader.Item("Vor1_22")
			Platz.Vor1(23) = dataReader.Item("Vor1_23")
			Platz.Vor1(24) = dataReader.Item("Vor1_24")
			Platz.Vor1(25) = dataReader.Item("Vor1_25")
			Platz.Vor1(26) = dataReader.Item("Vor1_26")
			
			Platz.Vor2(0) = dataReader.Item("Vor2_0")
			Platz.Vor2(1) = dataReader.Item("Vor2_1")
			Platz.Vor2(2) = dataReader.Item("Vor2_2")
			Platz.Vor2(3) = dataReader.Item("Vor2_3")
			Platz.Vor2(4) = dataReader.Item("Vor2_4")
			Platz.Vor2(5) = dataReader.Item("Vor2_5")
			Platz.Vor2(6) = dataReader.Item("Vor2_6")
			Platz.Vor2(7) = dataReader.Item("Vor2_7")
			Platz.Vor2(8) = dataReader.Item("Vor2_8")
			Platz.Vor2(9) = dataReader.Item("Vor2_9")
			Platz.Vor2(10) = dataReader.Item("Vor2_10")
			Platz.Vor2(11) = dataReader.Item("Vor2_11")
			Platz.Vor2(12) = dataReader.Item("Vor2_12")
			Platz.Vor2(13) = dataReader.Item("Vor2_13")
			Platz.Vor2(14) = dataReader.Item("Vor2_14")
			Platz.Vor2(15) = dataReader.Item("Vor2_15")
			Platz.Vor2(16) = dataReader.Item("Vor2_16")
			Platz.Vor2(17) = dataReader.Item("Vor2_17")
			Platz.Vor2(18) = dataReader.Item("Vor2_18")
			Platz.Vor2(19) = dataReader.Item("Vor2_19")
			Platz.Vor2(20) = dataReader.Item("Vor2_20")
			Platz.Vor2(21) = dataReader.Item("Vor2_21")
			Platz.Vor2(22) = dataReader.Item("Vor2_22")
			Platz.Vor2(23) = dataReader.Item("Vor2_23")
			Platz.Vor2(24) = dataReader.Item("Vor2_24")
			Platz.Vor2(25) = dataReader.Item("Vor2_25")
			Platz.Vor2(26) = dataReader.Item("Vor2_26")
			
			Platz.NR(0) = dataReader.Item("Nr_0")
			Platz.NR(1) = dataReader.Item("Nr_1")
			Platz.NR(2) = dataReader.Item("Nr_2")
			Platz.NR(3) = dataReader.Item("Nr_3")
			Platz.NR(4) = dataReader.Item("Nr_4")
			Platz.NR(5) = dataReader.Item("Nr_5")
			Platz.NR(6) = dataReader.Item("Nr_6")
			Platz.NR(7) = dataReader.Item("Nr_7")
			Platz.NR(8) = dataReader.Item("Nr_8")
			Platz.NR(9) = dataReader.Item("Nr_9")
			Platz.NR(10) = dataReader.Item("Nr_10")
			Platz.NR(11) = dataReader.Item("Nr_11")
			Platz.NR(12) = dataReader.Item("Nr_12")
			Platz.NR(13) = dataReader.Item("Nr_13")
			Platz.NR(14) = dataReader.Item("Nr_14")
			Platz.NR(15) = dataReader.Item("Nr_15")
			Platz.NR(16) = dataReader.Item("Nr_16")
			Platz.NR(17) = dataReader.Item("Nr_17")
			Platz.NR(18) = dataReader.Item("Nr_18")
			Platz.NR(19) = dataReader.Item("Nr_19")
			Platz.NR(20) = dataReader.Item("Nr_20")
			Platz.NR(21) = dataReader.Item("Nr_21")
			Platz.NR(22) = dataReader.Item("Nr_22")
			Platz.NR(23) = dataReader.Item("Nr_23")
			Platz.NR(24) = dataReader.Item("Nr_24")
			Platz.NR(25) = dataReader.Item("Nr_25")
			Platz.NR(26) = dataReader.Item("Nr_26")
			
			' The column name is Distanz_ followed by the row digit and then the hole number. So
			' Distanz_010 is row 0, hole 10; Distanz_110 is row 1, hole 10; Distanz_11 is row 1,
			' hole 1.
			Platz.Laenge(0, 0) = dataReader.Item("Distanz_00")
			Platz.Laenge(0, 1) = dataReader.Item("Distanz_01")
			Platz.Laenge(0, 2) = dataReader.Item("Distanz_02")
			Platz.Laenge(0, 3) = dataReader.Item("Distanz_03")
			Platz.Laenge(0, 4) = dataReader.Item("Distanz_04")
			Platz.Laenge(0, 5) = dataReader.Item("Distanz_05")
			Platz.Laenge(0, 6) = dataReader.Item("Distanz_06")
			Platz.Laenge(0, 7) = dataReader.Item("Distanz_07")
			Platz.Laenge(0, 8) = dataReader.Item("Distanz_08")
			Platz.Laenge(0, 9) = dataReader.Item("Distanz_09")
			Platz.Laenge(0, 10) = dataReader.Item("Distanz_010")
			Platz.Laenge(0, 11) = dataReader.Item("Distanz_011")
			Platz.Laenge(0, 12) = dataReader.Item("Distanz_012")
			Platz.Laenge(0, 13) = dataReader.Item("Distanz_013")
			Platz.Laenge(0, 14) = dataReader.Item("Distanz_014")
			Platz.Laenge(0, 15) = dataReader.Item("Distanz_015")
			Platz.Laenge(0, 16) = dataReader.Item("Distanz_016")
			Platz.Laenge(0, 17) = dataReader.Item("Distanz_017")
			Platz.Laenge(0, 18) = dataReader.Item("Distanz_018")
			Platz.Laenge(0, 19) = dataReader.Item("Distanz_019")
			Platz.Laenge(0, 20) = dataReader.Item("Distanz_020")
			Platz.Laenge(0, 21) = dataReader.Item("Distanz_021")
			Platz.Laenge(0, 22) = dataReader.Item("Distanz_022")
			Platz.Laenge(0, 23) = dataReader.Item("Distanz_023")
			Platz.Laenge(0, 24) = dataReader.Item("Distanz_024")
			Platz.Laenge(0, 25) = dataReader.Item("Distanz_025")
			Platz.Laenge(0, 26) = dataReader.Item("Distanz_026")
			
			Platz.Laenge(1, 0) = dataReader.Item("Distanz_10")
			Platz.Laenge(1, 1) = dataReader.Item("Distanz_11")
			Platz.Laenge(1, 2) = dataReader.Item("Distanz_12")
			Platz.Laenge(1, 3) = dataReader.Item("Distanz_13")
			Platz.Laenge(1, 4) = dataReader.Item("Distanz_14")
			Platz.Laenge(1, 5) = dataReader.Item("Distanz_15")
			Platz.Laenge(1, 6) = dataReader.Item("Distanz_16")
			Platz.Laenge(1, 7) = dataReader.Item("Distanz_17")
			Platz.Laenge(1, 8) = dataReader.Item("Distanz_18")
			Platz.Laenge(1, 9) = dataReader.Item("Distanz_19")
			Platz.Laenge(1, 10) = dataReader.Item("Distanz_110")
			Platz.Laenge(1, 11) = dataReader.Item("Distanz_111")
			Platz.Laenge(1, 12) = dataReader.Item("Distanz_112")
			Platz.Laenge(1, 13) = dataReader.Item("Distanz_113")
			Platz.Laenge(1, 14) = dataReader.Item("Distanz_114")
			Platz.Laenge(1, 15) = dataReader.Item("Distanz_115")
			Platz.Laenge(1, 16) = dataReader.Item("Distanz_116")
			Platz.Laenge(1, 17) = dataReader.Item("Distanz_117")
			Platz.Laenge(1, 18) = dataReader.Item("Distanz_118")
			Platz.Laenge(1, 19) = dataReader.Item("Distanz_119")
			Platz.Laenge(1, 20) = dataReader.Item("Distanz_120")
			Platz.Laenge(1, 21) = dataReader.Item("Distanz_121")
			Platz.Laenge(1, 22) = dataReader.Item("Distanz_122")
			Platz.Laenge(1, 23) = dataReader.Item("Distanz_123")
			Platz.Laenge(1, 24) = dataReader.Item("Distanz_124")
			Platz.Laenge(1, 25) = dataReader.Item("Distanz_125")
			Platz.Laenge(1, 26) = dataReader.Item("Distanz_126")
			
			' Incremented before FilePut, so the first course lands in record 1 and SatzNr ends
			' equal to the number of courses.
			SatzNr = SatzNr + 1
			FilePut(1, Platz, SatzNr)
			
		End While 
		
		dataReader.Close()
		
		' The file must be closed before it is deleted or handed to Speicher_Platz.
		FileClose(1)
		
		' FileOpen creates the file even when PlatzDat has no rows, so an empty Platz.dat is
		' removed here.
		If SatzNr = 0 Then
			Kill("Platz.dat")
		End If
		
		' Called only after Platz.dat is closed, so any records written above are complete on
		' disk.
		Call Speicher_Platz()
		
		Call Tod("Platz.dat")
		
		' The mapping is 0→0, 1→2, 2→3, 3→4, 4→1, 5→5 and 6→6. If codes 1 to 4 are read as slots 0
		' to 3, this is the same shift as the rating arrays above; codes 0, 5 and 6 keep their
		' value.
		ReDim FarbeVorher(6)
		FarbeVorher(0) = 0
		FarbeVorher(1) = 2
		FarbeVorher(2) = 3
		FarbeVorher(3) = 4
		FarbeVorher(4) = 1
		FarbeVorher(5) = 5
		FarbeVorher(6) = 6
		
		' Reads only PlatzOrd rows with FileNr > -1, the same set that is deleted and inserted
		' again below.
		command.CommandText = "SELECT FileNr, PNr, TurnierNr, Name, PPar, Platzfolge, CR, Slope, Farbe, Geschlecht, AbschlagGeschlecht, Altersklassen, NettoKlassen, Par_0, Par_1, Par_2, Par_3, Par_4, Par_5, Par_6, Par_7, Par_8, Par_9, Par_10, Par_11, Par_12, Par_13, Par_14, Par_15, Par_16, Par_17, Vor_0, Vor_1, Vor_2, Vor_3, Vor_4, Vor_5, Vor_6, Vor_7, Vor_8, Vor_9, Vor_10, Vor_11, Vor_12, Vor_13, Vor_14, Vor_15, Vor_16, Vor_17, Nr_0, Nr_1, Nr_2, Nr_3, Nr_4, Nr_5, Nr_6, Nr_7, Nr_8, Nr_9, Nr_10, Nr_11, Nr_12, Nr_13, Nr_14, Nr_15, Nr_16, Nr_17, Distanz_0, Distanz_1, Distanz_2, Distanz_3, Distanz_4, Distanz_5, Distanz_6, Distanz_7, Distanz_8, Distanz_9, Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, crDelta, FileNr FROM PlatzOrd WHERE FileNr > -1"
		
		SatzNr = 0
		Call Tod("PlatzOrd.dat")
		' Same fixed-record scheme as Platz.dat, sized by AltPlatzOrd.
		FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(AltPlatzOrd))
		
		
		' PlatzOrd rows hold 18 holes, so these arrays have slots 0 to 17, sized once and reused
		' for each row.
		ReDim AltPlatzOrd.Par(17)
		ReDim AltPlatzOrd.Vor(17)
		ReDim AltPlatzOrd.NR(17)
		ReDim AltPlatzOrd.Laenge(17)
		
		dataReader = command.ExecuteReader
		
		While dataReader.Read
			
			AltPlatzOrd.FileNR = dataReader.Item("FileNr")
			' A NULL PNr is stored as 1, so every inserted row gets a PNr.
			If Not IsDBNull(dataReader.Item("PNr")) Then
				
				AltPlatzOrd.PNr = dataReader.Item("PNr")
				
			Else
				
				AltPlatzOrd.PNr = 1
				
			End If
			
			AltPlatzOrd.TurnierNr = dataReader.Item("TurnierNr")
			AltPlatzOrd.Name = dataReader.Item("Name")
			AltPlatzOrd.PPar = dataReader.Item("PPar")
			AltPlatzOrd.Platzfolge = dataReader.Item("Platzfolge")
			AltPlatzOrd.CR = dataReader.Item("CR")
			AltPlatzOrd.Slope = dataReader.Item("Slope")
			
			' The old Farbe is used as an index into FarbeVorher. Example: 4 becomes 1, and 1
			' becomes 2. A value outside 0 to 6 raises an error, which jumps to ERR1 with Erfolg
			' False.
			Art = dataReader.Item("Farbe")
			AltPlatzOrd.Farbe = FarbeVorher(Art)
			
			AltPlatzOrd.Geschlecht = dataReader.Item("Geschlecht")
			AltPlatzOrd.AbschlagGeschlecht = dataReader.Item("AbschlagGeschlecht")
			AltPlatzOrd.Altersklassen = dataReader.Item("Altersklassen")
			AltPlatzOrd.NettoKlassen = dataReader.Item("NettoKlassen")
			
			AltPlatzOrd.Par(0) = dataReader.Item("Par_0")
			AltPlatzOrd.Par(1) = dataReader.Item("Par_1")
			AltPlatzOrd.Par(2) = dataReader.Item("Par_2")
			AltPlatzOrd.Par(3) = dataReader.Item("Par_3")
			AltPlatzOrd.Par(4) = dataReader.Item("Par_4")
			AltPlatzOrd.Par(5) = dataReader.Item("Par_5")
			AltPlatzOrd.Par(6) = dataReader.Item("Par_6")
			AltPlatzOrd.Par(7) = dataReader.Item("Par_7")
			AltPlatzOrd.Par(8) = dataReader.Item("Par_8")
			AltPlatzOrd.Par(9) = dataReader.Item("Par_9")
			AltPlatzOrd.Par(10) = dataReader.Item("Par_10")
			AltPlatzOrd.Par(11) = dataReader.Item("Par_11")
			AltPlatzOrd.Par(12) = dataReader.Item("Par_12")
			AltPlatzOrd.Par(13) = dataReader.Item("Par_13")
			AltPlatzOrd.Par(14) = dataReader.Item("Par_14")
			AltPlatzOrd.Par(15) = dataReader.Item("Par_15")
			AltPlatzOrd.Par(16) = dataReader.Item("Par_16")
			AltPlatzOrd.Par(17) = dataReader.Item("Par_17")
			
			AltPlatzOrd.Vor(0) = dataReader.Item("Vor_0")
			AltPlatzOrd.Vor(1) = dataReader.Item("Vor_1")
			AltPlatzOrd.Vor(2) = dataReader.Item("Vor_2")
			AltPlatzOrd.Vor(3) = dataReader.Item("Vor_3")
			AltPlatzOrd.Vor(4) = dataReader.Item("Vor_4")
			AltPlatzOrd.Vor(5) = dataReader.Item("Vor_5")
			AltPlatzOrd.Vor(6) = dataReader.Item("Vor_6")
			AltPlatzOrd.Vor(7) = dataReader.Item("Vor_7")
			AltPlatzOrd.Vor(8) = dataReader.Item("Vor_8")
			AltPlatzOrd.Vor(9) = dataReader.Item("Vor_9")
			AltPlatzOrd.Vor(10) = dataReader.Item("Vor_10")
			AltPlatzOrd.Vor(11) = dataReader.Item("Vor_11")
			AltPlatzOrd.Vor(12) = dataReader.Item("Vor_12")
			AltPlatzOrd.Vor(13) = dataReader.Item("Vor_13")
			AltPlatzOrd.Vor(14) = dataReader.Item("Vor_14")
			AltPlatzOrd.Vor(15) = dataReader.Item("Vor_15")
			AltPlatzOrd.Vor(16) = dataReader.Item("Vor_16")
			AltPlatzOrd.Vor(17) = dataReader.Item("Vor_17")
			
			AltPlatzOrd.NR(0) = dataReader.Item("Nr_0")
			AltPlatzOrd.NR(1) = dataReader.Item("Nr_1")
			AltPlatzOrd.NR(2) = dataReader.Item("Nr_2")
			AltPlatzOrd.NR(3) = dataReader.Item("Nr_3")
			AltPlatzOrd.NR(4) = dataReader.Item("Nr_4")
			AltPlatzOrd.NR(5) = dataReader.Item("Nr_5")
			AltPlatzOrd.NR(6) = dataReader.Item("Nr_6")
			AltPlatzOrd.NR(7) = dataReader.Item("Nr_7")
			AltPlatzOrd.NR(8) = dataReader.Item("Nr_8")
			AltPlatzOrd.NR(9) = dataReader.Item("Nr_9")
			AltPlatzOrd.NR(10) = dataReader.Item("Nr_10")
			AltPlatzOrd.NR(11) = dataReader.Item("Nr_11")
			AltPlatzOrd.NR(12) = dataReader.Item("Nr_12")
			AltPlatzOrd.NR(13) = dataReader.Item("Nr_13")
			AltPlatzOrd.NR(14) = dataReader.Item("Nr_14")
			AltPlatzOrd.NR(15) = dataReader.Item("Nr_15")
			AltPlatzOrd.NR(16) = dataReader.Item("Nr_16")
			AltPlatzOrd.NR(17) = dataReader.Item("Nr_17")
			
			AltPlatzOrd.Laenge(0) = dataReader.Item("Distanz_0")
			AltPlatzOrd.Laenge(1) = dataReader.Item("Distanz_1")
			AltPlatzOrd.Laenge(2) = dataReader.Item("Distanz_2")
			AltPlatzOrd.Laenge(3) = dataReader.Item("Distanz_3")
			AltPlatzOrd.Laenge(4) = dataReader.Item("Distanz_4")
			AltPlatzOrd.Laenge(5) = dataReader.Item("Distanz_5")
			AltPlatzOrd.Laenge(6) = dataReader.Item("Distanz_6")
			AltPlatzOrd.Laenge(7) = dataReader.Item("Distanz_7")
			AltPlatzOrd.Laenge(8) = dataReader.Item("Distanz_8")
			AltPlatzOrd.Laenge(9) = dataReader.Item("Distanz_9")
			AltPlatzOrd.Laenge(10) = dataReader.Item("Distanz_10")
			AltPlatzOrd.Laenge(11) = dataReader.Item("Distanz_11")
			AltPlatzOrd.Laenge(12) = dataReader.Item("Distanz_12")
			AltPlatzOrd.Laenge(13) = dataReader.Item("Distanz_13")
			AltPlatzOrd.Laenge(14) = dataReader.Item("Distanz_14")
			AltPlatzOrd.Laenge(15) = dataReader.Item("Distanz_15")
			AltPlatzOrd.Laenge(16) = dataReader.Item("Distanz_16")
			AltPlatzOrd.Laenge(17) = dataReader.Item("Distanz_17")
			
			' Every row read here had crDelta set to 0 above, since both statements use FileNr >
			' -1.
			AltPlatzOrd.CrDelta = dataReader.Item("crDelta")
			
			SatzNr = SatzNr + 1
			' Each row is kept only in PlatzOrd.dat from here on, because the table rows are
			' deleted next.
			FilePut(1, AltPlatzOrd, SatzNr)
			
		End While 
		
		dataReader.Close()
		
		FileClose(1)
		
		' With no rows the empty file is deleted, so the Exists test below skips the reinsert.
		If SatzNr = 0 Then
			Kill("PlatzOrd.dat")
		End If
		
		' Removes the rows just saved to the file. From here until the last INSERT, those rows
		' exist only in PlatzOrd.dat.
		command.CommandText = "DELETE * FROM PlatzOrd WHERE FileNr > -1"
		command.ExecuteNonQuery()
		
		' The file exists only when at least one record was written.
		If Exists("PlatzOrd.dat") Then
			FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(AltPlatzOrd))
			
			' File length divided by record length gives the record count. Example: three records
			' give LOF = 3 × Len, so records 1 to 3 are read. The division yields a Double, which
			' Option Strict Off converts for the loop bound.
			For SatzNr = 1 To LOF(1) / Len(AltPlatzOrd)
				FileGet(1, AltPlatzOrd, SatzNr)
				' Numbers are concatenated into the SQL. CR goes through KiPQ, and both class
				' fields go through Dat.WandleKlasse on the way back in. Name and Platzfolge use
				' the two ? placeholders, the first after TurnierNr and the second after Nr_17.
				command.CommandText = "INSERT INTO PlatzOrd (FileNr, TurnierNr, Name, PPar, PNr, CR, Slope, Farbe, Geschlecht, AbschlagGeschlecht, Altersklassen, NettoKlassen, Par_0, Par_1, Par_2, Par_3, Par_4, Par_5, Par_6, Par_7, Par_8, Par_9, Par_10, Par_11, Par_12, Par_13, Par_14, Par_15, Par_16, Par_17, Vor_0, Vor_1, Vor_2, Vor_3, Vor_4, Vor_5, Vor_6, Vor_7, Vor_8, Vor_9, Vor_10, Vor_11, Vor_12, Vor_13, Vor_14, Vor_15, Vor_16, Vor_17, Nr_0, Nr_1, Nr_2, Nr_3, Nr_4, Nr_5, Nr_6, Nr_7, Nr_8, Nr_9, Nr_10, Nr_11, Nr_12, Nr_13, Nr_14, Nr_15, Nr_16, Nr_17, Platzfolge, Distanz_0, Distanz_1, Distanz_2, Distanz_3, Distanz_4, Distanz_5, Distanz_6, Distanz_7, Distanz_8, Distanz_9, Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, crDelta) VALUES (" & AltPlatzOrd.FileNR & "," & AltPlatzOrd.TurnierNr & ",?," & AltPlatzOrd.PPar & "," & AltPlatzOrd.PNr & "," & KiPQ(AltPlatzOrd.CR) & "," & AltPlatzOrd.Slope & "," & AltPlatzOrd.Farbe & "," & AltPlatzOrd.Geschlecht & "," & AltPlatzOrd.AbschlagGeschlecht & "," & Dat.WandleKlasse(AltPlatzOrd.Altersklassen) & "," & Dat.WandleKlasse(AltPlatzOrd.NettoKlassen) & "," & AltPlatzOrd.Par(0) & "," & AltPlatzOrd.Par(1) & "," & AltPlatzOrd.Par(2) & "," & AltPlatzOrd.Par(3) & "," & AltPlatzOrd.Par(4) & "," & AltPlatzOrd.Par(5) & "," & AltPlatzOrd.Par(6) & "," & AltPlatzOrd.Par(7) & "," & AltPlatzOrd.Par(8) & "," & AltPlatzOrd.Par(9) & "," & AltPlatzOrd.Par(10) & "," & AltPlatzOrd.Par(11) & "," & AltPlatzOrd.Par(12) & "," & AltPlatzOrd.Par(13) & "," & AltPlatzOrd.Par(14) & "," & AltPlatzOrd.Par(15) & "," & AltPlatzOrd.Par(16) & "," & AltPlatzOrd.Par(17) & "," & AltPlatzOrd.Vor(0) & "," & AltPlatzOrd.Vor(1) & "," & AltPlatzOrd.Vor(2) & "," & AltPlatzOrd.Vor(3) & "," & AltPlatzOrd.Vor(4) & "," & AltPlatzOrd.Vor(5) & "," & AltPlatzOrd.Vor(6) & "," & AltPlatzOrd.Vor(7) & "," & AltPlatzOrd.Vor(8) & "," & AltPlatzOrd.Vor(9) & "," & AltPlatzOrd.Vor(10) & "," & AltPlatzOrd.Vor(11) & "," & AltPlatzOrd.Vor(12) & "," & AltPlatzOrd.Vor(13) & "," & AltPlatzOrd.Vor(14) & "," & AltPlatzOrd.Vor(15) & "," & AltPlatzOrd.Vor(16) & "," & AltPlatzOrd.Vor(17) & "," & AltPlatzOrd.NR(0) & "," & AltPlatzOrd.NR(1) & "," & AltPlatzOrd.NR(2) & "," & AltPlatzOrd.NR(3) & "," & AltPlatzOrd.NR(4) & "," & AltPlatzOrd.NR(5) & "," & AltPlatzOrd.NR(6) & "," & AltPlatzOrd.NR(7) & "," & AltPlatzOrd.NR(8) & "," & AltPlatzOrd.NR(9) & "," & AltPlatzOrd.NR(10) & "," & AltPlatzOrd.NR(11) & "," & AltPlatzOrd.NR(12) & "," & AltPlatzOrd.NR(13) & "," & AltPlatzOrd.NR(14) & "," & AltPlatzOrd.NR(15) & "," & AltPlatzOrd.NR(16) & "," & AltPlatzOrd.NR(17) & ",?," & AltPlatzOrd.Laenge(0) & ", " & AltPlatzOrd.Laenge(1) & ", " & AltPlatzOrd.Laenge(2) & ", " & AltPlatzOrd.Laenge(3) & ", " & AltPlatzOrd.Laenge(4) & ", " & AltPlatzOrd.Laenge(5) & ", " & AltPlatzOrd.Laenge(6) & ", " & AltPlatzOrd.Laenge(7) & ", " & AltPlatzOrd.Laenge(8) & ", " & AltPlatzOrd.Laenge(9) & ", " & AltPlatzOrd.Laenge(10) & ", " & AltPlatzOrd.Laenge(11) & ", " & AltPlatzOrd.Laenge(12) & ", " & AltPlatzOrd.Laenge(13) & ", " & AltPlatzOrd.Laenge(14) & ", " & AltPlatzOrd.Laenge(15) & ", " & AltPlatzOrd.Laenge(16) & ", " & AltPlatzOrd.Laenge(17) & ", " & AltPlatzOrd.CrDelta & ")"
				' Clearing removes any parameters left from an earlier use of the shared command,
				' so exactly two values match the two placeholders.
				command.Parameters.Clear()
				' OleDb binds ? placeholders by position and ignores the names, so Name must be
				' added before Platzfolge. If(…, "") replaces Nothing with an empty string.
				command.Parameters.AddWithValue("@Name", If(AltPlatzOrd.Name, ""))
				command.Parameters.AddWithValue("@Platzfolge", If(AltPlatzOrd.Platzfolge, ""))
				
				command.ExecuteNonQuery()
				command.Parameters.Clear()
				
			Next 
			
			FileClose(1)
			
			' The buffer file is deleted only after every record has been inserted again.
			Kill("PlatzOrd.dat")
			
		End If
		
		
		' The version is written only after every step has finished, so an earlier error leaves
		' the old version in place. 4801 marks this step as done, below the 4900 of the next one.
		command.CommandText = "UPDATE AnzeigeDat set Version = 4801 WHERE Version > 0"
		command.ExecuteNonQuery()
		
		' Reached only when every statement above succeeded and the version is now 4801.
		Erfolg = True
		
		Exit Sub
' Every error after On Error GoTo lands here and leaves the method with Erfolg still False. No
' message is shown, and the version is not updated.
ERR1: 
10:
	End Sub
End Class
