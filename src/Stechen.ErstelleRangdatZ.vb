' Rebuilds the per-player rank rows in the Zocker table from the Spiel.dat records, refreshes
' players' Stamm values across several tables, and totals a team's best results. All three methods
' read the single settings record in Datum.dat and walk the fixed-length records of Spiel.dat,
' skipping records whose NR is not positive. ErstelleRangdatZ runs two ranking passes, inserting
' rows in the first and updating them in the second, then stores the second pass's player count
' back into Datum.dat. The methods share the class's command, dataReader and commandC objects, so
' each reader is closed before its command is reused.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Stechen
	
	
	''' <summary>
	''' The vw argument is overwritten with the flag stored in Datum.dat, so the caller always
	''' receives the stored value whatever it passed in.
	''' </summary>
	Public Sub ErstelleRangdatZ(ByRef File As String, Optional ByRef vw As Boolean = False, Optional ByVal Vorgabenwechsel As Boolean = False)
		Dim la As Rangtyp
		Dim j As Short
		Dim z1(6) As Single
		Dim z2(6) As Single
		Dim a As Short
		Dim N As Long
		Dim ZaehlerZ As Integer
		Dim tm As ListBox
		Dim Ende As String
		Dim Namen(), Ziel() As String
		Dim TRangZ As Short
		Dim Durchgang, Punkte As Integer
		Dim BruttoRang(), BruttoRangEx(), RangZ(), RangBrutto() As Short
		Dim Neun(), NettoStamm(), RangNettoStamm() As Single
		Dim SpielartArry(5) As String
		Dim TempSpielartArry(5) As String
		Dim List1Items(), List2Items() As Short
		Dim SpArtArry As Object = New Object() {"Z", "S", "P"}
		Dim DefaultSpArt As String
		
		
		'Öffnen der Datei
		
		Dim Tage As DatumTyp
		' Datum.dat holds one fixed-length record, read as record 1; file number 1 is closed at
		' once so it can be reused for Spiel.dat.
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)
		
		vw = Tage.vw
		
		' Without Spiel.dat there are no results, so the Zocker rows for this file and tournament
		' are removed and nothing else runs.
		If Not Exists("Spiel.dat") Then
            command.CommandText = "Delete * from Zocker where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
            command.ExecuteNonQuery()
			Exit Sub
        End If
		
		' Spielartradio ausfullen
		SpielartArry(0) = Tage.SpArt_0
        SpielartArry(1) = Tage.SpArt_1
        SpielartArry(2) = Tage.SpArt_2
        SpielartArry(3) = Tage.SpArt_3
        SpielartArry(4) = Tage.SpArt_4
        SpielartArry(5) = Tage.SpArt_5
		TempSpielartArry(0) = Tage.SpArtE_0
        TempSpielartArry(1) = Tage.SpArtE_1
        TempSpielartArry(2) = Tage.SpArtE_2
        TempSpielartArry(3) = Tage.SpArtE_3
        TempSpielartArry(4) = Tage.SpArtE_4
        TempSpielartArry(5) = Tage.SpArtE_5
		
		' The record count is file length divided by record length, e.g. 4000 bytes of 80-byte
		' records gives N = 50; the arrays are sized N so index j lines up with record j.
		N = System.Math.Round(FileLen("Spiel.dat") / Len(la))
		tm = New ListBox
		
		ReDim BruttoRang(N)
		ReDim BruttoRangEx(N)
		ReDim RangZ(N)
		ReDim RangBrutto(N)
		ReDim Neun(N)
		ReDim NettoStamm(N)
		ReDim RangNettoStamm(N)
		
		ReDim Namen(5)
		ReDim Ziel(5)
		
		ReDim List1Items(3)
		ReDim List2Items(3)
		
		' Players that already had RangZ_1 > 0 are gathered in reader order before the delete; a
		' player's position in this list plus one later becomes the new RangZ_1, and
		' FindStringExact returns -1 when not found, giving 0.
		command.CommandText = "SELECT SpNr FROM Zocker where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and RangZ_1 > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read
            tm.Items.Add(dataReader.Item("SpNr").ToString())
        End While
        dataReader.Close()
        ' Deleting only after the read keeps the old values available; pass 1 then re-inserts a
        ' row for every player.
        command.CommandText = "Delete * from Zocker where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
		command.ExecuteNonQuery()
		
		DefaultSpArt = "Netto"
		

		' Pass 1 inserts a row per player with Rang_1 taken from RangZ; pass 2 only updates
		' Rang_2. RangZ is reallocated each pass so no ranks carry over, and Durchgang is handed
		' to both ranking routines.
		For Durchgang = 1 To 2
            ReDim RangZ(N)
			For TRangZ = 1 To 2
				Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				' Ende takes "Z" and then "S"; the third entry "P" is not reached because TRangZ
				' stops at 2.
				Ende = SpArtArry(TRangZ - 1)
				
				Gosub_DifferenziereZ1((Tage.CrAusgleich), DefaultSpArt, a, N, Ende, BruttoRang, Neun, NettoStamm, Tage, Durchgang)
				
				
				' Rangreihe runs only when a is positive after Gosub_DifferenziereZ1.
				If a > 0 Then
					Rangreihe(Tage.CrAusgleich, Tage.Stechen_Renamed, Ende, a, N, BruttoRang, NettoStamm, RangNettoStamm, RangZ, DefaultSpArt, Neun, Durchgang)
				End If
				
				
			Next TRangZ
			ZaehlerZ = 0
			
			
            FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(la))
            For j = 1 To N
                FileGet(1, la, j)
                If la.NR > 0 Then
                    If Durchgang = 1 Then
                        Punkte = IIf(la.SpArt = "Z", la.GesNettostamm, la.GesPktNetto)
                        ' Neun_18 is written as the sum of both nine-hole values, while RangZ_2,
                        ' RangZ_18 and Anzahl start at 0.
                        command.CommandText = "Insert into Zocker (FileNr, TurnierNr, SpNr, Neun_1, Rang_1, Neun_2, Neun_18, Rang_18, RangZ_1, RangZ_2, RangZ_18, Anzahl) Values (" & Val(File) & ", " & TurnAktuellNr & ", " & la.NR & ", " & la.Neun_1 & ", " & RangZ(j) & ", " & la.Neun_2 & ", " & la.Neun_1 + la.Neun_2 & ", " & la.RangNettoSpArt & ", " & tm.FindStringExact(CStr(la.NR)) + 1 & ", 0, 0, 0)"
                        command.ExecuteNonQuery()
                    Else
                        ' ZaehlerZ is reset at the start of each pass, so the value stored later
                        ' is the number of players updated in pass 2.
                        ZaehlerZ = ZaehlerZ + 1
                        command.CommandText = "Update Zocker set Rang_2 = " & RangZ(j) & " where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and SpNr = " & la.NR & ""
                        command.ExecuteNonQuery()
                    End If
                End If
            Next j
            FileClose(1)
		Next Durchgang
		
		
		' The record is read from disk again instead of reusing Tage, so Laenge is the only field
		' changed by this write.
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		
		Tage.Laenge = ZaehlerZ
		FilePut(1, Tage, 1)
		FileClose(1)
		
	End Sub
	
	''' <summary>
	''' Nothing happens when Spiel.dat is missing or when neither Tage.vw nor Vorgabenwechsel is
	''' set. la.Stamm is changed only in memory and not written back to Spiel.dat.
	''' </summary>
	Public Sub ErneuereStammvorgaben(ByVal Tage As DatumTyp, ByVal Vorgabenwechsel As Boolean)
		Dim la As Rangtyp
        Dim ZA As Dateienmanager
        Dim DU As String
        Dim x1 As Short
        Dim i As Short
        Dim Name As String
        Dim n As Boolean
        ZA = New Dateienmanager
		If Not Exists("Spiel.dat") Then Exit Sub
			
			
			If Not Tage.vw And Not Vorgabenwechsel Then Exit Sub
			
			
			' DU is the formatted tournament timestamp; it is both stored in VorgabenN and
			' compared with DatumUhr there.
			DU = DatumZeit(Tage.DatumUhrzeit)
			x1 = FreeFile
			
			FileOpen(x1, "Spiel.dat", OpenMode.Random, , , Len(la))
			For i = 1 To System.Math.Round(LOF(x1) / Len(la))
				FileGet(x1, la, i)
                If la.NR > 0 Then
					n = False
					
					' Only the newest VorgabenN entry is examined, because the rows are sorted
					' descending and the loop exits after the first. n becomes true when the
					' player has no entry or the newest one is not later than DU.
					command.CommandText = "Select DatumUhr from VorgabenN Where SpNr = " & la.NR & " order by DatumUhr desc"
                    dataReader = command.ExecuteReader()
                    If dataReader.HasRows Then
                        While dataReader.Read
                            If dataReader("DatumUhr") <= DU Then n = True
                            Exit While
                        End While
                    Else
                        n = True
                    End If
                    dataReader.Close()
					
					
					If n Then
						Name = NameVonNr(la.NR, Nothing, 0, 0, False, 0, False)
						' A new Stamm is computed and logged under DU only when vw is set;
						' otherwise the current Stamm is pushed to the tables unchanged.
						If Tage.vw Then
							la.Stamm = Stammneu(Tage.CSA, Tage.Datum, la.Stamm, la.Status, la.GewNettoPkt, la.Pro, Tage._9Lochturnier)
							
							command.CommandText = "Insert into VorgabenN (DatumUhr, SpNr) values ('" & DU & "', " & la.NR & ")"
                            command.ExecuteNonQuery()
						End If
						
						command.CommandText = "UPDATE Poolfile set Stamm = " & KiPQ(la.Stamm) & ", LastUpdate = '" & Tage.DatumUhrzeit & "' WHERE FileNR = " & Val(File) & " AND Nr = " & la.NR & ""
                        command.ExecuteNonQuery()
						
						' The name is bound as a parameter, with Nothing sent as an empty string;
						' the parameters are cleared afterwards so later statements on the shared
						' command do not inherit them.
						command.CommandText = "UPDATE Pooldat set Stamm = " & KiPQ(la.Stamm) & ", LastUpdate = '" & Tage.DatumUhrzeit & "' WHERE Name = ?"
                        command.Parameters.Clear()
                        command.Parameters.AddWithValue("?", If(Name, ""))
                        command.ExecuteNonQuery()
                        command.Parameters.Clear()
						
						' Every unplayed tournament of this file receives the new Stamm in
						' Namelist. commandC is used because command is still busy with the open
						' reader.
						command.CommandText = "Select TurnierNr From Datum where FileNr = " & Val(File) & " and Gespielt = false"
                        dataReader = command.ExecuteReader
                        While dataReader.Read
                            commandC.CommandText = "Update Namelist set Stamm = " & KiPQ(la.Stamm) & " WHERE Nr = " & la.NR & " and TurnierNr = " & dataReader("TurnierNr") & " and FileNr = " & Val(File) & ""
                            commandC.ExecuteNonQuery()
                        End While
                        dataReader.Close()
                    Else
                        ' A later VorgabenN entry already exists here: without vw the entry at DU
                        ' is removed, and with vw an entry at DU is added.
                        If Not Tage.vw Then
                            command.CommandText = "Delete * from VorgabenN Where DatumUhr = '" & DU & "' and SpNr = " & la.NR & ""
                            command.ExecuteNonQuery()
                        Else
                            command.CommandText = "Insert into VorgabenN (DatumUhr, SpNr) values ('" & DU & "', " & la.NR & ")"
                            command.ExecuteNonQuery()
                        End If
					End If
				End If
			Next i
			
			FileClose(x1)
			' The Dateienmanager save is called once, after all records have been processed.
			ZA.speicher_Vorgaben()
			ZA = Nothing
		
	End Sub
	
	
	
	''' <summary>
	''' Gathers the results of this team's members into arrays, sorts them, and sums the first
	''' MannGrösse minus MannStreich entries. For example, with 6 members and 2 struck, four are
	''' counted.
	''' </summary>
	Public Sub BerechneMannschaft(ByRef Mannschaft As MannschaftTyp)
		Dim NettoPkt As Single
		Dim BruttoPkt As Long
		Dim BruttoSt() As Long
		Dim NettoStSt(), NettoEx() As Single
		Dim NettoGes As Single
		Dim FileNr As Short
		Dim Z0 As Short
		
		Dim TD As DatumTyp
		Dim Ra As Rangtyp
		Dim i As Short
        Dim de9 As Short
        Dim x As String
        Dim Nummer1 As Boolean
        Dim FehlerSt As Boolean
		Z0 = 0

        Nummer1 = True
        FileNr = FreeFile()
        FileOpen(FileNr, "Datum.dat", OpenMode.Random, , , Len(TD))
        FileGet(FileNr, TD, 1)
        FileClose(FileNr)
        ReDim Preserve BruttoSt(TD.MannGrösse)
        ReDim Preserve NettoStSt(TD.MannGrösse)
        ReDim Preserve NettoEx(TD.MannGrösse)
		
		FileOpen(FileNr, "Spiel.dat", OpenMode.Random, , , Len(Ra))
        For i = 1 To System.Math.Round(LOF(FileNr) / Len(Ra))
            FileGet(FileNr, Ra, i)
            If Ra.NR > 0 Then
                ' The first valid record decides the fill value for all slots: 0 for "S",
                ' otherwise 102 * 100. Slots that no member fills keep this value.
                If Nummer1 Then
                    Nummer1 = False
                    x = Ra.SpArt
                    For de9 = 1 To TD.MannGrösse
                        If x = "S" Then
                            BruttoSt(de9) = 0
                            NettoStSt(de9) = 0
                        Else
                            BruttoSt(de9) = 102 * 100
                            NettoStSt(de9) = 102 * 100
                        End If
                    Next de9
                End If
                If Ra.MannNr = Mannschaft.MannNR Then
                    ' und dessen Stammmitglieder
                    Z0 = Z0 + 1
                    If Ra.Status = 0 Then
                        BruttoSt(Z0) = IIf(Ra.SpArt = "Z", Ra.GesBrutto, Ra.GesPktBrutto)
                        NettoStSt(Z0) = IIf(Ra.SpArt = "Z", Ra.GesNettostamm, Ra.GesPktNetto)
                        If TD.CrAusgleich > 0 Then NettoEx(Z0) = Ra.CrErgebnis
                    Else
                        ' Status 1, 2 and 3 become the fixed values 101, 100 and 102 times 100,
                        ' scaled by Multi(SpArt); with Multi = 1, status 2 gives 10000. Any other
                        ' status leaves the slot unchanged.
                        Select Case Ra.Status
                            Case 3
                                BruttoSt(Z0) = 102S * 100S * Multi(Ra.SpArt)
                                NettoStSt(Z0) = 102S * 100S * Multi(Ra.SpArt)
                                If TD.CrAusgleich > 0 Then NettoEx(Z0) = 102S * 100S * Multi(Ra.SpArt)
                            Case 1 ' 101.-101
                                BruttoSt(Z0) = 101S * 100S * Multi(Ra.SpArt)
                                NettoStSt(Z0) = 101S * 100S * Multi(Ra.SpArt)
                                If TD.CrAusgleich > 0 Then NettoEx(Z0) = 101S * 100S * Multi(Ra.SpArt)
                            Case 2 '100
                                BruttoSt(Z0) = 100S * 100S * Multi(Ra.SpArt)
                                NettoStSt(Z0) = 100S * 100S * Multi(Ra.SpArt)
                                If TD.CrAusgleich > 0 Then NettoEx(Z0) = 100S * 100S * Multi(Ra.SpArt)

                        End Select
                    End If
                End If
            End If
        Next i

        FileClose(FileNr)
        If Z0 > 0 Then
            ' Ra still holds the last record read from the file, so the sort factor and the
            ' placeholder values below use that record's SpArt.
            Call MODULE1.SortiereShort(1, Z0, BruttoSt, Multi(Ra.SpArt))
            Call SortiereSingle(1, Z0, NettoStSt, Multi(Ra.SpArt))
            Call SortiereSingle(1, Z0, NettoEx, Multi(Ra.SpArt))
            For i = 1 To TD.MannGrösse - TD.MannStreich
                ' Any counted entry whose absolute value is at least 10000 marks the team as in
                ' error; this covers the status placeholders and the 10200 fill value.
                If Math.Abs(BruttoSt(i)) >= 100 * 100 Then
                    FehlerSt = True
                Else
                    BruttoPkt = BruttoPkt + BruttoSt(i)
                    NettoPkt = NettoPkt + NettoStSt(i)
                    NettoGes = NettoGes + NettoEx(i)
                End If
            Next i
            ' In the error case both totals become 100 * 100 * Multi, and crErgebnis keeps its
            ' previous value.
            If FehlerSt Then
                Mannschaft.GesBrutto = 100S * 100S * Multi(Ra.SpArt)
                Mannschaft.GesNettostamm = 100S * 100S * Multi(Ra.SpArt)
            Else
                Mannschaft.GesBrutto = BruttoPkt
                Mannschaft.GesNettostamm = NettoPkt
                Mannschaft.crErgebnis = NettoGes
            End If
        Else
            ' A team with no members found in Spiel.dat gets 102 * 100 * Multi for both totals.
            Mannschaft.GesBrutto = 102S * 100S * Multi(Ra.SpArt)
            Mannschaft.GesNettostamm = 102S * 100S * Multi(Ra.SpArt)
        End If
    End Sub
    
End Class
