Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Friend Class Bagger

    ' Erfülle Vorgaben-Tabelle

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Dieses Unterprogramm korrigiert den Jahreswert in neueren Programmversionen
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub Bagger5200(ByRef Erfolg As Boolean)

        Dim dbAlt As New Dateienmanager

		
		On Error GoTo 10
		
		Erfolg = False
		
		' Teste, ob Konversion nötig ist
		command.CommandText = ("SELECT Version FROM AnzeigeDat WHERE Version > 0")
        dataReader = command.ExecuteReader
		
		Dim Version As Short
		
		Do While dataReader.Read
			Version = dataReader.Item("Version")
			If Version >= 5260 Then
				Erfolg = True
				dataReader.Close() ' Recordset Version zu Ende fragen
				
				Exit Sub
			End If
		Loop 
		dataReader.Close() ' Recordset Version zu Ende fragen
		
		' Erneuere die alte, auf CD befindliche Datenbank
		ErneuereDB()
		
		command.CommandText = "Create TABLE Vorgaben (FileNr int, SpNr int, DatumUhr Char(14))"
		command.ExecuteNonQuery()

		'First Fülle Vorgaben aus Sp-läufen mit
		Dim AnzSp As Integer = -1
		Dim FileNr(), SpFileNr(), DatFileNr() As Integer
		Dim TurnierNr(), SpTurnierNr() As Integer
		Dim DatanZeit() As String
		
		command.CommandText = "SELECT DatumUhrzeit, FileNr, TurnierNr FROM Datum Where vw = true and gespielt = true and Turnierart = " & 0 & " order by DatumUhrzeit desc"
		dataReader = command.ExecuteReader
		
		Do While dataReader.Read
			AnzSp = AnzSp + 1
			ReDim Preserve SpFileNr(AnzSp), SpTurnierNr(AnzSp), DatanZeit(AnzSp)
			SpFileNr(AnzSp) = dataReader.Item("FileNr")
			SpTurnierNr(AnzSp) = dataReader.Item("TurnierNr")
			DatanZeit(AnzSp) = DatumZeit(dataReader.Item("DatumUhrzeit"))
			If AnzSp = 1 Then Exit Do
		Loop 
		dataReader.Close()
		For iSp As Integer = 0 To AnzSp
			command.CommandText = "SELECT Nr FROM Jahr Where FileNr = " & SpFileNr(iSp) & " and TurnierNr = " & SpTurnierNr(iSp) & " and Nr > 0"
            dataReader = command.ExecuteReader
			
			Do While dataReader.Read
				commandC.CommandText = "Insert into Vorgaben (FileNr, SpNr, DatumUhr) values (" & SpFileNr(iSp) & ", " & dataReader.Item("Nr") & ", '" & DatanZeit(iSp) & "')"
				commandC.ExecuteNonQuery()
			Loop 
            dataReader.Close() ' Recordset Alter zu Ende fragen
        Next iSp

        ' Konvertiere die XAlter-Werte der Pooldat in den Jahrgang
        command.CommandText = "Alter TABLE Pooldat ADD Jahrgang int"
        command.ExecuteNonQuery()
        command.CommandText = "Update Pooldat set Jahrgang = 0"
        command.ExecuteNonQuery()

        command.CommandText = "SELECT Name, LastUpdate, XAlter from Pooldat Where XAlter > 0"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            commandC.CommandText = "Update Pooldat set Jahrgang = " & JahrgangvonAlter( _
             dataReader.Item("Lastupdate"), dataReader.Item("XAlter")) _
             & " WHERE Name = '" & Replace(RTrim(dataReader.Item("Name")), "'", "''") & "'"
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close() ' Recordset Alter zu Ende fragen

        Dim AnzF As Integer = -1
        command.CommandText = "SELECT FileNr from TurnierDat"
        dataReader = command.ExecuteReader
        Do While dataReader.Read()
            AnzF = AnzF + 1
            ReDim Preserve FileNr(AnzF)
            FileNr(AnzF) = dataReader.Item("FileNr")
        Loop
        dataReader.Close()

        command.CommandText = "Alter TABLE Namelist ADD Jahrgang int"
        command.ExecuteNonQuery()
        For iFi As Integer = 0 To AnzF
            command.CommandText = "Update Namelist set Jahrgang = 0 WHERE FileNr = " & FileNr(iFi)
            command.ExecuteNonQuery()
        Next iFi

        ' Extrahiere aus den XAlter-Werten der Namelist den Jahrgang und schreibe ihn in die Namelist
        AnzSp = -1
        command.CommandText = "SELECT FileNr, TurnierNr, Datum FROM Datum"
        dataReader = command.ExecuteReader
        Dim SpDatum() As String
        Do While dataReader.Read()
            AnzSp = AnzSp + 1
            ReDim Preserve DatFileNr(AnzSp), TurnierNr(AnzSp), SpDatum(AnzSp)
            DatFileNr(AnzSp) = dataReader.Item("FileNr")
            TurnierNr(AnzSp) = dataReader.Item("TurnierNr")
            SpDatum(AnzSp) = dataReader.Item("Datum")
        Loop
        dataReader.Close()
        For iSp As Integer = 0 To AnzSp
            command.CommandText = "SELECT Nr, XAlter FROM Namelist WHERE FileNr = " & DatFileNr(iSp) & " and TurnierNr = " & TurnierNr(iSp) & " and XAlter > 0"
            dataReader = command.ExecuteReader
            Do While dataReader.Read
                Dim XAlter As Integer
                XAlter = JahrgangvonAlter(SpDatum(iSp), dataReader.Item("XAlter"))
                commandC.CommandText = "Update Namelist set Jahrgang = " & XAlter & " WHERE FileNr = " & DatFileNr(iSp) & " and TurnierNr = " & TurnierNr(iSp) & " and Nr = " & dataReader.Item("Nr") & ""
                commandC.ExecuteNonQuery()
            Loop
            dataReader.Close()
            ErneuereDB()
        Next iSp

        command.CommandText = "Alter TABLE Poolfile ADD Jahrgang int"
        command.ExecuteNonQuery()
        For iFi As Integer = 0 To AnzF
            command.CommandText = "Update Poolfile set Jahrgang = 0 WHERE FileNr = " & FileNr(iFi)
            command.ExecuteNonQuery()
        Next iFi

        For iFi As Integer = 0 To AnzF
            command.CommandText = "SELECT Nr, XAlter, Lastupdate FROM Poolfile WHERE FileNr = " & FileNr(iFi) & " and XAlter > 0"
            dataReader = command.ExecuteReader
            Do While dataReader.Read
                Dim XAlter As Integer
                XAlter = JahrgangvonAlter(dataReader.Item("Lastupdate"), dataReader.Item("XAlter"))
                commandC.CommandText = "Update Poolfile set Jahrgang = " & XAlter & " WHERE FileNr = " & FileNr(iFi) & " and Nr = " & dataReader.Item("Nr") & ""
                commandC.ExecuteNonQuery()
            Loop
            dataReader.Close()
            ErneuereDB()
        Next iFi

        'Setze Version
        command.CommandText = "UPDATE AnzeigeDat set Version = 5260 WHERE Version > 0"
        command.ExecuteNonQuery()
        Erfolg = True


10:	End Sub
	
	
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' Dieses Unterprogramm konvertiert die Teamlaufliste in den Startlisten
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Sub Bagger5300(ByRef Erfolg As Boolean)
		
		Dim Tn As String
		Dim TnAbb As String
		Dim ZahlLoopTest As Short
		On Error GoTo 10
		
		Dim readertemp As OleDb.OleDbDataReader
		Dim SpStart, SpNr, SpLoopTest1, SpLoopTest2 As Integer
		
		Erfolg = False
		
		' Teste, ob Konversion nötig ist
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
		Dim Version As Short
        dataReader = command.ExecuteReader
		
        Do While dataReader.Read
            Version = dataReader.Item("Version")
            If Version >= 5300 Then
                Erfolg = True
                dataReader.Close() ' Recordset Version zu Ende fragen
                Exit Sub
            End If
        Loop
        dataReader.Close() ' Recordset Version zu Ende fragen
		
		' Erneuere die alte, auf CD befindliche Datenbank
		ErneuereDB()
		
		command.CommandText = "ALTER TABLE StartLst ADD SpNr_1 Int, SpNr_2 int, SpNr_3 int, SpNr_4 int, TeamNr_1 Int, TeamNr_2 int, StartNr_1 Int, StartNr_2 Int, StartNr_3 Int, StartNr_4 Int, Startreihe_1 int, Startreihe_2 int, Startreihe_3 int, Startreihe_4 int"
        command.ExecuteNonQuery()
		
		Dim SName(0), SDem(0) As String
		Dim SStNr(0), SReihe(0), SSpNr(0), STeam(0) As Integer
		Dim ilan, iTeam As Integer
		Dim jlan, klan As Short
        command.CommandText = "SELECT Lochspiel, FileNr, TurnierNr, Turnierart, Teilnehmer FROM Datum"
        dataReader = command.ExecuteReader
		
        Do While dataReader.Read
            commandC.CommandText = "SELECT Nr, SpName_0, SpName_1, SpName_2, SpName_3, Zahl FROM StartLst where FileNr = " & dataReader.Item("FileNr") & " and TurnierNr = " & dataReader.Item("TurnierNr") & ""
			dataReader1 = commandC.ExecuteReader
            Do While dataReader1.Read
				
				ReDim SName(4), SSpNr(4), SReihe(4), SStNr(4), STeam(2)
				
				If Not dataReader.Item("Lochspiel") Then
                    SpNr = dataReader1.Item("Nr")
					
					' Lies die Spielernamen in der startreihenfolge
					For ilan = 1 To dataReader1.Item("Zahl")
						SName(ilan) = RTrim(dataReader1.Item("SpName_" & (ilan - 1).ToString))
						If Len(SName(ilan)) >= 4 Then
							If VB.Left(SName(ilan), 1) = "#" Then
								SSpNr(ilan) = Val(Mid(SName(ilan), 2, 3))
							Else
								SSpNr(ilan) = Val(Left(SName(ilan), 3))
							End If
						End If
					Next 
					
                    Select Case dataReader.Item("Teilnehmer")
						
						' Suche falsche Teamname-Nr und ersetze sie durch Korrekte
						Case 1 ' Einzelspieler
							SpStart = 0
							SpLoopTest1 = -1
							
						Case 2
							SpStart = 1
							SpLoopTest1 = 4
							
						Case 3
							SpStart = 1
							SpLoopTest1 = 3
							
						Case 4
							SpStart = 1
							SpLoopTest1 = 4
							
					End Select
					
					SpLoopTest2 = 0
					For iTeam = SpStart To SpLoopTest1 Step dataReader.Item("Teilnehmer")
						
						Tn = "("
                        For ilan = 1 To dataReader.Item("Teilnehmer")
                            TnAbb = IIf(ilan = dataReader.Item("Teilnehmer"), ")", " or ")
                            Tn = Tn & "SpNr_" & ilan.ToString & " = " & SSpNr(iTeam) & TnAbb
                        Next ilan
                        commandD.CommandText = "Select TeamNr from Teamfile where FileNr = " & dataReader.Item("FileNr") & " and TurnierNr = " & dataReader.Item("TurnierNr") & " and " & Tn & ""
						readertemp = commandD.ExecuteReader
						Do While readertemp.Read
							SpLoopTest2 = SpLoopTest2 + 1
                            STeam(SpLoopTest2) = readertemp.Item("TeamNr")
							Exit Do
						Loop 
                        readertemp.Close()
					Next iTeam
					
				Else
					For ilan = 1 To dataReader1.Item("Zahl")
						SName(ilan) = RTrim(dataReader1.Item("SpName_" & (ilan - 1).ToString))
						ReDim SDem(3)
						
						ZahlLoopTest = 0
						jlan = 1
						
						Do 
							klan = InStr(CType(jlan, Short), SName(ilan), "#")
							If klan = 0 Then Exit Do
							ZahlLoopTest = ZahlLoopTest + 1
								SDem(ZahlLoopTest) = Mid(SName(ilan), jlan, CShort(klan - jlan))
							jlan = CType(klan, Short) + 1
						Loop 
						
						If ZahlLoopTest = 3 Then
							SSpNr(ilan) = Val(SDem(1))
							SStNr(ilan) = Val(SDem(2))
							SReihe(ilan) = Val(SDem(3))
						End If
					Next ilan
                    SpNr = dataReader1.Item("Nr")
				End If
                commandD.CommandText = "Update StartLst set SpNr_1 = " & SSpNr(1) & ", SpNr_2 = " & SSpNr(2) & ", SpNr_3 = " & SSpNr(3) & ", SpNr_4 = " & SSpNr(4) & ", TeamNr_1 = " & STeam(1) & ", TeamNr_2 = " & STeam(2) & ", StartNr_1 = " & SStNr(1) & ", StartNr_2 = " & SStNr(2) & ", StartNr_3 = " & SStNr(3) & ", StartNr_4 = " & SStNr(4) & ", StartReihe_1 = " & SReihe(1) & ", StartReihe_2 = " & SReihe(2) & ", StartReihe_3 = " & SReihe(3) & ", StartReihe_4 = " & SReihe(4) & " where FileNr = " & dataReader.Item("FileNr") & " and TurnierNr = " & dataReader.Item("TurnierNr") & " and Nr = " & SpNr & ""
                commandD.ExecuteNonQuery()
			Loop 
            dataReader1.Close()
            ErneuereDB()
		Loop 
		dataReader.Close()
		
		command.CommandText = "Create TABLE Eigner(Sex int, Eignername char(60), Strasse char(60), Land char(60), PLZ char(10), Ort char(60), Telefon char(60), eMail char(60))"
		command.ExecuteNonQuery()
		
		
		'Setze Version
		command.CommandText = "UPDATE AnzeigeDat set Version = 5300 WHERE Version > 0"
		command.ExecuteNonQuery()
		Erfolg = True
		
		
10:	End Sub
End Class
