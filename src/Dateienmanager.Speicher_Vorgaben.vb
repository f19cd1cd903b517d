' Copies the program's random-access data files, and one table, into database tables, using the
' numeric value of File as FileNr in every row. Speicher_PlatzOrd first merges the working
' PlatzOrd.dat into the per-file archive PlatzOrd.<File>, replacing the records of the current
' tournament TurnAktuellNr, and then reloads the PlatzOrd table from that archive.
' Speicher_Startlst and Speicher_Preise insert one row per record of Startlst.dat or Preise.dat,
' and speicher_Vorgaben copies every VorgabenN row into Vorgaben. All SQL is built by string
' concatenation and run through the shared command object, with commandC used for the Vorgaben
' inserts.
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Imports System.Net.FtpWebRequest
Partial Friend Class Dateienmanager

    ''' <summary>
    ''' Builds the merged archive in Kopie.dat. For example, an archive holding 3 records of the
    ''' current tournament and 2 of another, plus a PlatzOrd.dat of 4 records, becomes 2 + 4 = 6
    ''' records. The 3 old current-tournament records are dropped.
    ''' </summary>
    Sub Speicher_PlatzOrd()

        Dim xx As PlatzZuordnungsTyp
        Dim anzPlPlatz As Short
        Dim anza As Long
        Dim anze As Long
        Dim anzg As Long
        Dim i As Short
        Dim Sta As Short
        Dim j As Short
        Dim anzStart As Short
        Dim k As Short
        Dim File1 As Short
        Dim anzAltTur As Short
        Dim dummystring As String

        dummystring = "Kopie.dat"
        Tod(dummystring)

        ' anza is the archive PlatzOrd.<File> and anze is the staging file Kopie.dat. Both are
        ' opened with the record length of PlatzOrdnungsTyp so that record numbers line up.
        anza = FreeFile()
        FileOpen(CInt(anza), "PlatzOrd." & File, OpenMode.Random, , , Len(xx))
        anze = FreeFile()
        FileOpen(CInt(anze), "Kopie.dat", OpenMode.Random, , , Len(xx))
        ' The record count is file length divided by record length, so 5 records give 5. A missing
        ' or empty archive gives 0 and skips the loop.
        anzStart = LOF(anza) / Len(xx)

        For i = 1 To anzStart
            FileGet(CInt(anza), xx, i)

            ' Records of other tournaments are kept. anzAltTur counts the records written so far
            ' and serves as the next record number in Kopie.dat.
            If xx.TurnierNr <> TurnAktuellNr Then
                anzAltTur = anzAltTur + 1
                FilePut(CInt(anze), xx, anzAltTur)
            End If

        Next

        dummystring = "PlatzOrd.dat"
        If Exists(dummystring) Then
            anzg = FreeFile()            'PlatzOrd.dat Kopie
            FileOpen(CInt(anzg), "PlatzOrd.dat", OpenMode.Random, , , Len(xx))
            Sta = LOF(anzg) / Len(xx)
            For j = 1 To Sta
                FileGet(CInt(anzg), xx, j)
                ' Each incoming record is stamped with the current tournament number, whatever
                ' number it held before.
                xx.TurnierNr = TurnAktuellNr
                anzAltTur = anzAltTur + 1
                FilePut(CInt(anze), xx, anzAltTur)

            Next
            FileClose(CInt(anzg))
        End If

        ' Both files are closed before the archive is passed to Tod and Kopie.dat is renamed onto
        ' its name.
        FileClose(CInt(anza))
        FileClose(CInt(anze))
        dummystring = "PlatzOrd." & File
        Tod(dummystring)
        ' When no record was written, Kopie.dat is passed to Tod instead of being renamed, so no
        ' archive file is recreated.
        If anzAltTur > 0 Then
            Rename("Kopie.dat", "PlatzOrd." & File)
        Else
            dummystring = "Kopie.dat"
            Tod(dummystring)
        End If

        ' Val reads only the leading digits of File, so a value of "007" gives FileNr 7.
        File1 = Val(File)

        Tod_DBank("PlatzOrd", False, False)

        dummystring = "PlatzOrd." & File

        If Exists(dummystring) Then
            ' File handle 1 is used directly rather than through FreeFile, so handle 1 must not
            ' already be open here.
            FileOpen(1, "PlatzOrd." & File, OpenMode.Random, , , Len(xx))
            anzPlPlatz = LOF(1) / Len(xx)

            For k = 1 To anzPlPlatz
                FileGet(1, xx, k)
                ' Apostrophes in Name and Platzfolge are doubled so they stay inside the SQL
                ' string literals. Par, Vor, NR and Laenge are written for indexes 0 to 17 into
                ' columns _0 to _17.
                command.CommandText = "INSERT INTO PlatzOrd (FileNr, TurnierNr, Name, PPar, PNr, CR, Slope, Farbe, Geschlecht, AbschlagGeschlecht, Altersklassen, NettoKlassen, Par_0, Par_1, Par_2, Par_3, Par_4, Par_5, Par_6, Par_7, Par_8, Par_9, Par_10, Par_11, Par_12, Par_13, Par_14, Par_15, Par_16, Par_17, Vor_0, Vor_1, Vor_2, Vor_3, Vor_4, Vor_5, Vor_6, Vor_7, Vor_8, Vor_9, Vor_10, Vor_11, Vor_12, Vor_13, Vor_14, Vor_15, Vor_16, Vor_17, Nr_0, Nr_1, Nr_2, Nr_3, Nr_4, Nr_5, Nr_6, Nr_7, Nr_8, Nr_9, Nr_10, Nr_11, Nr_12, Nr_13, Nr_14, Nr_15, Nr_16, Nr_17, Platzfolge, Distanz_0, Distanz_1, Distanz_2, Distanz_3, Distanz_4, Distanz_5, Distanz_6, Distanz_7, Distanz_8, Distanz_9, Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, crDelta) VALUES (" & File1 & "," & xx.TurnierNr _
                & ",'" & Replace(xx.Name, "'", "''") & "'," & xx.PPar & "," & xx.PNr & "," & KiPQ(xx.CR) & "," & xx.Slope & "," & xx.Farbe & "," & xx.Geschlecht & "," & xx.AbschlagGeschlecht & "," & WandleKlasse(xx.Altersklassen) & "," & WandleKlasse(xx.NettoKlassen) & "," & xx.Par(0) & "," & xx.Par(1) & "," & xx.Par(2) & "," & xx.Par(3) & "," & xx.Par(4) & "," & xx.Par(5) & "," & xx.Par(6) & "," & xx.Par(7) & "," & xx.Par(8) & "," & xx.Par(9) & "," & xx.Par(10) & "," & xx.Par(11) & "," & xx.Par(12) & "," & xx.Par(13) & "," & xx.Par(14) & "," & xx.Par(15) & "," & xx.Par(16) & "," & xx.Par(17) & "," & xx.Vor(0) & "," & xx.Vor(1) & "," & xx.Vor(2) & "," & xx.Vor(3) & "," & xx.Vor(4) & "," & xx.Vor(5) & "," & xx.Vor(6) & "," & xx.Vor(7) & "," & xx.Vor(8) & "," & xx.Vor(9) & "," & xx.Vor(10) & "," & xx.Vor(11) & "," & xx.Vor(12) & "," & xx.Vor(13) & "," & xx.Vor(14) & "," & xx.Vor(15) & "," & xx.Vor(16) & "," & xx.Vor(17) & "," & xx.NR(0) & "," & xx.NR(1) & "," & xx.NR(2) & "," & xx.NR(3) & "," & xx.NR(4) & "," & xx.NR(5) & "," & xx.NR(6) & "," & xx.NR(7) & "," & xx.NR(8) & "," & xx.NR(9) & "," & xx.NR(10) & "," & xx.NR(11) & "," & xx.NR(12) & "," & xx.NR(13) & "," & xx.NR(14) & "," & xx.NR(15) & "," & xx.NR(16) & "," & xx.NR(17) _
                 & ",'" & Replace(xx.Platzfolge, "'", "''") & "'," & xx.Laenge(0) & ", " & xx.Laenge(1) & ", " & xx.Laenge(2) & ", " & xx.Laenge(3) & ", " & xx.Laenge(4) & ", " & xx.Laenge(5) & ", " & xx.Laenge(6) & ", " & xx.Laenge(7) & ", " & xx.Laenge(8) & ", " & xx.Laenge(9) & ", " & xx.Laenge(10) & ", " & xx.Laenge(11) & ", " & xx.Laenge(12) & ", " & xx.Laenge(13) & ", " & xx.Laenge(14) & ", " & xx.Laenge(15) & ", " & xx.Laenge(16) & ", " & xx.Laenge(17) & ", " & xx.CrDelta & ")"
                command.ExecuteNonQuery()
            Next k
            FileClose(1)
        End If
    End Sub

    Sub speicher_Vorgaben()

        ' All Vorgaben rows of this file number are removed, so the copy below fully replaces
        ' them.
        command.CommandText = "Delete * from Vorgaben Where FileNr = " & Val(File) & ""
        command.ExecuteNonQuery()
        command.CommandText = "Select * from VorgabenN"
        dataReader = command.ExecuteReader()
        While dataReader.Read()
            ' The inserts run through commandC because dataReader, opened from command, is still
            ' being read. DatumUhr is inserted as quoted text.
            commandC.CommandText = "INSERT INTO Vorgaben (FileNr, SpNr, DatumUhr) values (" & Val(File) & ", " & dataReader("SpNr") & ", '" & dataReader("DatumUhr") & "')"
            commandC.ExecuteNonQuery()
        End While
        dataReader.Close()
    End Sub

    Sub Speicher_Startlst()
        Dim xx As FlightTyp
        Dim anzFlights As Short
        Dim Dfile1 As Short
        Dim i As Short
        ' Unlike PlatzOrd, the start list is read from Startlst.dat without the file number
        ' suffix.
        Tod_DBank("StartLst", False, True)
        ' Dfile1 holds the numeric file number written as FileNr into every StartLst row.
        Dfile1 = Val(File)
        If Exists("Startlst.dat") Then
            FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(xx))
            ' The flight count is the file length divided by the FlightTyp record length. A zero
            ' count skips the inserts.
            anzFlights = LOF(1) / Len(xx)

            For i = 1 To anzFlights
                FileGet(1, xx, i)
                ' SpNr, StartNr and Startreihe are written for indexes 1 to 4, and TeamNr for
                ' indexes 1 and 2. TurnierNr comes from each record.
                command.CommandText = "INSERT INTO StartLst (FileNr, TurnierNr, NR, SpArt, Kanone, SpNr_1, SpNr_2, SpNr_3, SpNr_4, TeamNr_1, TeamNr_2, StartNr_1, StartNr_2, StartNr_3, StartNr_4, StartReihe_1, StartReihe_2, StartReihe_3, StartReihe_4, Zahl, Tee, Tee2, Startzeit, Abstand, Geschlecht) VALUES (" & Dfile1 & ", " & xx.TurnierNr & ", " & xx.NR & ", " & WandleKlasse(xx.SpArt) & ", " & xx.Kanone & ", " & xx.SpNr(1) & ", " & xx.SpNr(2) & ", " & xx.SpNr(3) & ", " & xx.SpNr(4) & ", " & xx.TeamNr(1) & ", " & xx.TeamNr(2) & ", " & xx.StartNr(1) & ", " & xx.StartNr(2) & ", " & xx.StartNr(3) & ", " & xx.StartNr(4) & ", " & xx.Startreihe(1) & ", " & xx.Startreihe(2) & ", " & xx.Startreihe(3) & ", " & xx.Startreihe(4) & ", " _
                & xx.Zahl & ", " & xx.Tee & ", " & xx.Tee2 & ", " & WandleKlasse(xx.Startzeit) & ", " & xx.Abstand & ", " & xx.Geschlecht & ")"

                command.ExecuteNonQuery()
            Next i
            FileClose(1)
        End If

    End Sub

    Sub Speicher_Preise()
        Dim xx As PreisTyp
        Dim anzPreise As Short
        Dim i As Short
        ' The delete covers only this file number and the current tournament, so prize rows of
        ' other tournaments stay in place.
        command.CommandText = "DELETE * FROM Preise WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
        command.ExecuteNonQuery()
        If Exists("Preise.dat") Then
            FileOpen(1, "Preise.dat", OpenMode.Random, , , Len(xx))
            anzPreise = LOF(1) / Len(xx)

            For i = 1 To anzPreise
                FileGet(1, xx, i)
                ' TurnierNr is taken from each record in Preise.dat, not from TurnAktuellNr.
                command.CommandText = "INSERT INTO Preise (FileNr, TurnierNr, BruttovorNetto, Anzahl, Klasse, Geschlecht, Spielgroup, Altersklassen, NettoKlassen, Plazierung, Dionys) VALUES (" & Val(File) & ", " & xx.TurnierNr & ", " & xx.BruttovorNetto & ", " & xx.Anzahl & ", " & xx.Klasse & ", " & xx.Geschlecht & ", " & xx.Spielgroup & ", " & WandleKlasse(xx.Altersklassen) & ", " & WandleKlasse(xx.NettoKlassen) & ", " & xx.Plazierung & ", " & xx.Dionys & ")"
                command.ExecuteNonQuery()


            Next i
            FileClose(1)
        End If
    End Sub


End Class
