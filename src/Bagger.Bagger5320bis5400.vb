' Upgrades the database schema step by step, each public method raising it to one version number
' (5320, 5330, 5390 or 5400) stored in AnzeigeDat. Every method first reads the stored version and
' returns with Erfolg True if it is already at or above its target. Otherwise it calls ErneuereDB,
' makes its table changes through the shared command and dataReader fields, and writes the new
' version only as its last statement before setting Erfolg True. Any runtime error jumps to the
' handler, which leaves Erfolg False and the version unchanged. Bagger5330 adds columns to the
' Zocker table that Bagger5320 creates under the same Eigner condition, so for that branch 5320
' has to have run first.
Partial Friend Class Bagger

   ''' <summary>
   ''' Creates SkinTabelle and Zocker only when Eigner equals one fixed string, but adds Neun_1 and
   ''' Neun_2 to Jahr and writes version 5320 for every owner.
   ''' </summary>
   Public Sub Bagger5320(ByRef Erfolg As Boolean)

      On Error GoTo ErrorHandler

      Dim SpNr As Integer
      Dim Vers As Short

      Erfolg = False
      command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
      dataReader = command.ExecuteReader()
      ' Every AnzeigeDat row with a positive Version is checked. One row at or above 5320 is
      ' enough to skip the whole step, while an empty result lets the upgrade run.
      While dataReader.Read()
         Vers = dataReader.Item("Version")
         If Vers >= 5320 Then       ' bereits gebaggert
            Erfolg = True
            dataReader.Close()
            Exit Sub
         End If
      End While
      dataReader.Close()

      ErneuereDB()

      Dim DtMng As New Dateienmanager
      Dim Handicap(59) As Integer
      Dim DefKenn As String
      ' A missing master file ends the method with Erfolg still False. ErneuereDB has already run
      ' at this point, but none of this step's schema changes have been made.
      If My.Computer.FileSystem.FileExists(UrPfad & "DATEN\" & DBMaster) = False Then
         Exit Sub
      End If
      ' A False result from Nutzerdaten sends control to the handler, so Erfolg stays False and no
      ' table of this step is touched.
      If DtMng.Nutzerdaten(Eigner, Handicap, DefKenn, DemoVers) = False Then
         GoTo ErrorHandler
      End If

      If Eigner = "RENLETRO-and the winner is" Then

         command.CommandText = "Create TABLE SkinTabelle(Anzahl int, Skin_1 int, Skin_2 int, Skin_3 int, Skin_4 int, Skin_5 int, Skin_6 int, Euro_1 int, Euro_2 int, Euro_18 int, proSpieler int)"
         command.ExecuteNonQuery()

         ' One row is inserted for each Anzahl from 1 to 25. For Anzahl 1 and 2 all six Skin
         ' values are 0. From Anzahl 3 on they add up to Anzahl: for example, 10 gives 5, 3, 2, 0,
         ' 0, 0 and 25 gives 9, 5, 4, 3, 2, 2. Euro_1, Euro_2 and Euro_18 are 300 and proSpieler
         ' is 1000 in every row.
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (1, 0, 0, 0, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (2, 0, 0, 0, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (3, 2, 1, 0, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (4, 3, 1, 0, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (5, 3, 2, 0, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (6, 3, 2, 1, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (7, 4, 2, 1, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (8, 4, 3, 1, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (9, 4, 3, 2, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (10, 5, 3, 2, 0, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (11, 5, 3, 2, 1, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (12, 5, 4, 2, 1, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (13, 5, 4, 2, 2, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (14, 5, 4, 3, 2, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (15, 6, 4, 3, 2, 0, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (16, 6, 4, 3, 2, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (17, 7, 4, 3, 2, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (18, 7, 5, 3, 2, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (19, 7, 5, 4, 2, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (20, 8, 5, 4, 2, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (21, 8, 5, 4, 3, 1, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (22, 8, 5, 4, 3, 2, 0, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (23, 8, 5, 4, 3, 2, 1, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (24, 8, 5, 4, 3, 2, 2, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()
         command.CommandText = "Insert into Skintabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) Values (25, 9, 5, 4, 3, 2, 2, 300, 300, 300, 1000)"
         command.ExecuteNonQuery()

         ' Zocker is created empty here; Bagger5330 later adds the RangZ columns and Anzahl to it.
         command.CommandText = "Create TABLE Zocker(FileNr int, TurnierNr int, SpNr int, Neun_1 int, Neun_2 int, Neun_18 int, Rang_1 int, Rang_2 int, Rang_18 int)"
         command.ExecuteNonQuery()
         ' Gueltig is cleared on the same rows whose Version is written below, and only for owners
         ' in this branch.
         command.CommandText = "UPDATE AnzeigeDat set Gueltig = 0 WHERE Version > 0"
         command.ExecuteNonQuery()

      End If

      ' Runs for every owner, unlike the table creation above.
      command.CommandText = "ALTER TABLE Jahr ADD Neun_1 Int, Neun_2 int"
      command.ExecuteNonQuery()

      ' Written last, so an error anywhere above leaves the old version in place and the check at
      ' the top will not skip this step next time.
      command.CommandText = "UPDATE AnzeigeDat set Version = 5320 WHERE Version > 0"
      command.ExecuteNonQuery()

      Erfolg = True
      Exit Sub

' Every runtime error lands here, and the method ends with Erfolg False.
ErrorHandler:
10:
   End Sub
   ''' <summary>
   ''' Changes only the Zocker table, and only for the same Eigner value that made Bagger5320 create
   ''' it; other owners just get the new version number.
   ''' </summary>
   Public Sub Bagger5330(ByRef Erfolg As Boolean)

      On Error GoTo ErrorHandler

      Dim SpNr As Integer
      Dim Vers As Short

      Erfolg = False
      command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
      dataReader = command.ExecuteReader()
      While dataReader.Read()
         Vers = dataReader.Item("Version")
         If Vers >= 5330 Then       ' bereits gebaggert
            Erfolg = True
            dataReader.Close()
            Exit Sub
         End If
      End While
      dataReader.Close()

      ErneuereDB()

      Dim DtMng As New Dateienmanager
      Dim Handicap(59) As Integer
      Dim DefKenn As String
      If My.Computer.FileSystem.FileExists(UrPfad & "DATEN\" & DBMaster) = False Then
         Exit Sub
      End If
      If DtMng.Nutzerdaten(Eigner, Handicap, DefKenn, DemoVers) = False Then
         GoTo ErrorHandler
      End If

      If Eigner = "RENLETRO-and the winner is" Then

         command.CommandText = "ALTER TABLE Zocker ADD RangZ_1 int, RangZ_2 int, RangZ_18 int, Anzahl int"
         command.ExecuteNonQuery()
         ' Existing Zocker rows get 0 in the four new columns instead of staying empty after the
         ' ALTER TABLE.
         command.CommandText = "UPDATE Zocker set Anzahl = 0, RangZ_1 = 0, RangZ_2 = 0, RangZ_18 = 0"
         command.ExecuteNonQuery()
      End If

      command.CommandText = "UPDATE AnzeigeDat set Version = 5330 WHERE Version > 0"
      command.ExecuteNonQuery()

      Erfolg = True
      Exit Sub

ErrorHandler:
10:
   End Sub
   ''' <summary>
   ''' Needs neither the master file nor the owner data. It extends PlatzDat and Distanzen for every
   ''' database and then writes version 5390.
   ''' </summary>
   Public Sub Bagger5390(ByRef Erfolg As Boolean)

      On Error GoTo ErrorHandler

      Dim SpNr As Integer
      Dim Vers As Short

      Erfolg = False
      command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
      dataReader = command.ExecuteReader()
      While dataReader.Read()
         Vers = dataReader.Item("Version")
         If Vers >= 5390 Then       ' bereits gebaggert
            Erfolg = True
            dataReader.Close()
            Exit Sub
         End If
      End While
      dataReader.Close()

      ErneuereDB()

      command.CommandText = "ALTER Table Platzdat add CR_m0_6 int, CR_m1_6 int, CR_m2_6 int, CR_f0_6 int, CR_f1_6 int, CR_f2_6 int, Slope_m0_6 int, Slope_m1_6 int, Slope_m2_6 int, Slope_f0_6 int, Slope_f1_6 int, Slope_f2_6 int"
      command.ExecuteNonQuery()
      ' Only rows with PPar above 0 receive -1000 in the twelve new CR and Slope columns; other
      ' rows are not touched by this update.
      command.CommandText = "UPDATE PlatzDat set CR_m0_6 = -1000, CR_m1_6 = -1000, CR_m2_6 = -1000, CR_f0_6 = -1000, CR_f1_6 = -1000, CR_f2_6 = -1000, Slope_m0_6 = -1000, Slope_m1_6 = -1000, Slope_m2_6 = -1000, Slope_f0_6 = -1000, Slope_f1_6 = -1000, Slope_f2_6 = -1000 WHERE PPar > 0"
      command.ExecuteNonQuery()

      ' Adds 27 columns, Distanz_60 to Distanz_626, with the suffixes 0 through 26 after the 6.
      ' The next statement sets all of them to 0 on every existing row.
      command.CommandText = "Alter TABLE Distanzen ADD Distanz_60 int, Distanz_61 int, Distanz_62 int, Distanz_63 int, Distanz_64 int, Distanz_65 int, Distanz_66 int, Distanz_67 int, Distanz_68 int, Distanz_69 int, Distanz_610 int, Distanz_611 int, Distanz_612 int, Distanz_613 int, Distanz_614 int, Distanz_615 int, Distanz_616 int, Distanz_617 int, Distanz_618 int, Distanz_619 int, Distanz_620 int, Distanz_621 int, Distanz_622 int, Distanz_623 int, Distanz_624 int, Distanz_625 int, Distanz_626 int"
      command.ExecuteNonQuery()
      command.CommandText = "Update Distanzen set Distanz_60 = 0, Distanz_61 = 0, Distanz_62 = 0, Distanz_63 = 0, Distanz_64 = 0, Distanz_65 = 0, Distanz_66 = 0, Distanz_67 = 0, Distanz_68 = 0, Distanz_69 = 0, Distanz_610 = 0, Distanz_611 = 0, Distanz_612 = 0, Distanz_613 = 0, Distanz_614 = 0, Distanz_615 = 0, Distanz_616 = 0, Distanz_617 = 0, Distanz_618 = 0, Distanz_619 = 0, Distanz_620 = 0, Distanz_621 = 0, Distanz_622 = 0, Distanz_623 = 0, Distanz_624 = 0, Distanz_625 = 0, Distanz_626 = 0"
      command.ExecuteNonQuery()

      command.ExecuteNonQuery()

      command.CommandText = "UPDATE AnzeigeDat set Version = 5390 WHERE Version > 0"
      command.ExecuteNonQuery()

      Erfolg = True
      Exit Sub

ErrorHandler:
10:
   End Sub

   ''' <summary>
   ''' Creates the Analyse table and copies per-file RG and Sp values from Datum into new TurnierDat
   ''' columns. It then shifts zero-based StAlter classes up by one, adds crErgebnis to Mannschaft
   ''' and rewrites RG_1 and RG_2 in Datum, in that order.
   ''' </summary>
   Public Sub Bagger5400(ByRef Erfolg As Boolean)
      On Error GoTo ErrorHandler

      Dim SpNr As Integer
      Dim Vers As Short

      Erfolg = False
      command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
      dataReader = command.ExecuteReader()
      While dataReader.Read()
         Vers = dataReader.Item("Version")
         If Vers >= 5400 Then       ' bereits gebaggert
            Erfolg = True
            dataReader.Close()
            Exit Sub
         End If
      End While
      dataReader.Close()

      ErneuereDB()

      command.CommandText = "Create TABLE Analyse(FileNr int, TurnierNr int, SpNr int, LaufLoch int, Loch int, Par int, Drive bit, FWBunker int, GBunker int, Pitch int, Chip int, Putt int, GiR bit)"
      command.ExecuteNonQuery()
      command.CommandText = "UPDATE Analyse set GiR = false"
      command.ExecuteNonQuery()

      ' Adds RG_0 to RG_17 and Sp_0 to Sp_5, matching the eighteen Rng and six Sp entries filled
      ' from Datum below.
      command.CommandText = "ALTER Table TurnierDat add RG_0 int, RG_1 int, RG_2 int, RG_3 int, RG_4 int, RG_5 int, RG_6 int, RG_7 int, RG_8 int, RG_9 int, RG_10 int, RG_11 int, RG_12 int, RG_13 int, RG_14 int, RG_15 int, RG_16 int, RG_17 int, Sp_0 int, Sp_1 int, Sp_2 int, Sp_3 int, Sp_4 int, Sp_5 int"
      command.ExecuteNonQuery()

      ' FmNr(0) is a placeholder that stays 0, and each TurnierDat row appends its FileNr. Three
      ' rows give UBound 3, so the loop below visits indices 1 to 3; with no rows UBound is 0 and
      ' the loop never runs.
      Dim FmNr(0) As Integer
      command.CommandText = "Select FileNr from TurnierDat"
      dataReader = command.ExecuteReader()
      If dataReader.HasRows = True Then
         While dataReader.Read
            ReDim Preserve FmNr(UBound(FmNr) + 1)
            FmNr(UBound(FmNr)) = dataReader.Item("FileNr")
         End While
      End If
      dataReader.Close()
      For i As Integer = 1 To UBound(FmNr)
         command.CommandText = "SELECT * FROM Datum WHERE FileNr = " & FmNr(i) & ""
         ' Declared inside the loop, so the arrays start at zero for each file. If Datum has no
         ' row for that FileNr, the update below writes zeros.
         Dim Rng(17) As Short, Sp(5) As Short
         dataReader = command.ExecuteReader()
         While dataReader.Read
            Rng(0) = dataReader.Item("Rg_0")
            Rng(1) = dataReader.Item("Rg_1")
            Rng(2) = dataReader.Item("Rg_2")
            Rng(3) = dataReader.Item("Rg_3")
            Rng(4) = dataReader.Item("Rg_4")
            Rng(5) = dataReader.Item("Rg_5")
            Rng(6) = dataReader.Item("Rg_6")
            Rng(7) = dataReader.Item("Rg_7")
            Rng(8) = dataReader.Item("Rg_8")
            Rng(9) = dataReader.Item("Rg_9")
            Rng(10) = dataReader.Item("Rg_10")
            Rng(11) = dataReader.Item("Rg_11")
            Rng(12) = dataReader.Item("Rg_12")
            Rng(13) = dataReader.Item("Rg_13")
            Rng(14) = dataReader.Item("Rg_14")
            Rng(15) = dataReader.Item("Rg_15")
            Rng(16) = dataReader.Item("Rg_16")
            Rng(17) = dataReader.Item("Rg_17")

            Sp(0) = dataReader.Item("Sp_0")
            Sp(1) = dataReader.Item("Sp_1")
            Sp(2) = dataReader.Item("Sp_2")
            Sp(3) = dataReader.Item("Sp_3")
            Sp(4) = dataReader.Item("Sp_4")
            Sp(5) = dataReader.Item("Sp_5")
            ' Only the first Datum row for the FileNr is used, even when several TurnierNr rows
            ' share it.
            Exit While
         End While
         dataReader.Close()

         ' Every TurnierDat row with this FileNr receives the same values, so a FileNr listed
         ' twice is simply updated twice with identical data.
         command.CommandText = "Update TurnierDat set RG_0 = " & Rng(0) & ", RG_1 = " & Rng(1) & ", RG_2 = " & Rng(2) & ", RG_3 = " & Rng(3) & ", RG_4 = " & Rng(4) & ", RG_5 = " & Rng(5) & ", RG_6 = " & Rng(6) & ", RG_7 = " & Rng(7) & ", RG_8 = " & Rng(8) & ", RG_9 = " & Rng(9) & ", RG_10 = " & Rng(10) & ", RG_11 = " & Rng(11) & ", RG_12 = " & Rng(12) & ", RG_13 = " & Rng(13) & ", RG_14 = " & Rng(14) & ", RG_15 = " & Rng(15) & ", RG_16 = " & Rng(16) & ", RG_17 = " & Rng(17) & ", Sp_0 = " & Sp(0) & ", Sp_1 = " & Sp(1) & ", Sp_2 = " & Sp(2) & ", Sp_3 = " & Sp(3) & ", Sp_4 = " & Sp(4) & ", Sp_5 = " & Sp(5) & " WHERE FileNr = " & FmNr(i) & ""
         command.ExecuteNonQuery()
      Next
      Dim Kls3 As Short, Kls1 As Short
      ' Handles TurnierNr 0 and 1 of the StAlter rows with FileNr -1. Kls1 collects the smallest
      ' Klasse and Kls3 the largest, starting from 100 and 0.
      For k As Short = 0 To 1
         Kls1 = 100
         Kls3 = 0
         command.CommandText = "SELECT Klasse FROM StAlter WHERE FileNr = -1 and TurnierNr = " & k & ""
         dataReader = command.ExecuteReader()
         If dataReader.HasRows = True Then
            While dataReader.Read()
               If dataReader.Item("Klasse") < Kls1 Then
                  Kls1 = dataReader.Item("Klasse")
               End If
               If dataReader.Item("Klasse") > Kls3 Then
                  Kls3 = dataReader.Item("Klasse")
               End If
            End While
         End If
         dataReader.Close()
         ' Shifting happens only when the smallest class is 0. With no rows Kls1 stays 100, so
         ' nothing changes.
         If Kls1 = 0 Then
            ' Runs from the highest class down so that no row is moved twice. Classes 0, 1 and 2
            ' are updated as 2 to 3, then 1 to 2, then 0 to 1. Counting upwards would turn the
            ' former class 0 into 1 and then move it to 2 together with the original class 1 rows.
            For i As Integer = Kls3 To Kls1 Step -1
               command.CommandText = "Update StAlter set Klasse = " & i + 1 & " Where FileNr = -1 And TurnierNr = " & k & " And Klasse = " & i & ""
               command.ExecuteNonQuery()
            Next
         End If
      Next
      ' Every existing Mannschaft row gets crErgebnis 0 from the following update.
      command.CommandText = "ALTER TABLE Mannschaft ADD crErgebnis Float"
      command.ExecuteNonQuery()
      command.CommandText = "UPDATE Mannschaft set crErgebnis = 0"
      command.ExecuteNonQuery()

11:   command.CommandText = "SELECT FileNr, TurnierNr, ScrHcpTeiler1_0, ScrHcpTeiler2_0 FROM Datum"
      ' Runs after the copy loop above, so TurnierDat has already received the earlier RG_1 and
      ' RG_2 values from Datum before ScrHcpTeiler1_0 and ScrHcpTeiler2_0 replace them here.
      dataReader = command.ExecuteReader()
      If dataReader.HasRows = True Then
         While dataReader.Read
            ' Uses the second command object commandD because command is still in use by the open
            ' dataReader while the rows are being read.
            commandD.CommandText = "UPDATE Datum set RG_1 = " & dataReader.Item("ScrHcpTeiler1_0") & ", RG_2 = " & dataReader.Item("ScrHcpTeiler2_0") & " WHERE FileNr = " & dataReader.Item("FileNr") & " and TurnierNr = " & dataReader.Item("TurnierNr") & ""
            commandD.ExecuteNonQuery()
         End While
      End If
      dataReader.Close()

      ' Written only after every step of this method has run without error.
      command.CommandText = "UPDATE AnzeigeDat set Version = 5400 WHERE Version > 0"
      command.ExecuteNonQuery()

      Erfolg = True
      Exit Sub

ErrorHandler:
10:
   End Sub

End Class
