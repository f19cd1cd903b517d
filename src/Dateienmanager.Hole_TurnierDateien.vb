' Copies one tournament's data from a database and from File-suffixed random-access files into a
' set of fixed-name working .dat files. Each section follows the same pattern: Tod is called on
' the target name, a file is opened on channel 1 with the record length, rows are read from a
' query filtered by Val(File) and the tournament number, and the rows are written as records 1, 2,
' 3 and so on. A target that got no rows is removed again. The Datum section has to run before the
' Spiel section, because the Spiel query reads the tournament number from the Datum record it
' loaded. Further members call Tod on whole groups of these files, and two small helpers turn text
' into quoted strings for SQL.
Partial Friend Class Dateienmanager

    Public Sub Hole_TurnierDateien(ByRef TurnierNr As Short)
        Dim z, ct As Short
        Dim dummy1 As String
        Dim MannflightRecord As MannFlightTyp
        Dim LochmannschaftRecord As LochMannschaftTyp
        Dim PlatzOrdRecord As PlatzZuordnungsTyp
        Dim PreiseRecord As PreisTyp
        Dim SpielRecord As Rangtyp
        Dim StartLstRecord As FlightTyp
        Dim DatumRecord, DatumDummy As DatumTyp
        Dim TeamNeuRecord As TeamNeutyp
        Dim PlatzDummy As PlatzZuordnungsTyp
        Dim CurrentRecNumber As Short = 0

        '*** MANNFLIGHT FILE
        dummy1 = "Mannflight.dat" : Tod(dummy1)
        ' Opening in Random mode creates the file if needed, and Len(MannflightRecord) fixes each
        ' record's size, so record n starts at (n - 1) times that length.
        FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(MannflightRecord))
        'fill in
        command.CommandText = "SELECT TurnierNr, MannNr, TeamNr, Lauf FROM Mannflights WHERE FileNr = " & Val(File) & " AND TurnierNr = " & CStr(TurnierNr) & ""
        dataReader = command.ExecuteReader
        While dataReader.Read
            'fill table into file
            MannflightRecord.TurnierNr = dataReader("TurnierNr")
            MannflightRecord.TeamNr = dataReader("TeamNr")
            MannflightRecord.MannNR = dataReader("MannNr")
            MannflightRecord.Lauf = dataReader("Lauf")
            ' The counter goes up before each put, so records are numbered from 1 with no gaps.
            ' After the loop it equals the row count that the Kill check below uses.
            CurrentRecNumber += 1
            FilePut(1, MannflightRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        ' The file was already created when it was opened, so a tournament with no rows would
        ' otherwise leave an empty file behind.
        If CurrentRecNumber = 0 Then Kill("Mannflight.dat")
        '*** LOCHMANNSCHAFT FILE
        CurrentRecNumber = 0
        dummy1 = "Lochmannschaft.dat" : Tod(dummy1)
        FileOpen(1, "Lochmannschaft.dat", OpenMode.Random, , , Len(LochmannschaftRecord))
        'fill in
        command.CommandText = "SELECT * FROM Lochmannschaft WHERE FileNr = " & Val(File) & " AND TurnierNr = " & CStr(TurnierNr) & " ORDER BY LaufNr ASC;"
        dataReader = command.ExecuteReader
        While dataReader.Read
            LochmannschaftRecord.File = dataReader("FileNr")
            LochmannschaftRecord.TurnierNr = dataReader("TurnierNr")
            LochmannschaftRecord.LaufNr = dataReader("LaufNr")
            LochmannschaftRecord.MannNr = dataReader("MannNr")
            ' A null MannNr1 skips the assignment. Because the record is reused, it keeps the
            ' value from the row before, or its default on the first row.
            If DBNull.Value.Equals(dataReader("MannNr1")) = False Then LochmannschaftRecord.MannNR1 = dataReader("MannNr1")
            LochmannschaftRecord.Startreihe = dataReader("Startreihe")
            LochmannschaftRecord.StartNr = dataReader("StartNr")
            LochmannschaftRecord.Mannschaftsname = dataReader("Mannschaftsname")
            LochmannschaftRecord.Mannschaftsname1 = dataReader("Mannschaftsname1")
            LochmannschaftRecord.MannschaftAB = dataReader("MannschaftAB")
            ' The stored value is divided by ten, so 125 gives 12.5. The field's type decides how
            ' much of that is kept; StV below works the same way.
            LochmannschaftRecord.SpV = dataReader("SpV") / 10
            LochmannschaftRecord.StV = dataReader("StV") / 10
            LochmannschaftRecord.TSpV = dataReader("TSpV")
            LochmannschaftRecord.Ergebnis1 = dataReader("Ergebnis1")
            LochmannschaftRecord.Ergebnis2 = dataReader("Ergebnis2")
            CurrentRecNumber += 1
            FilePut(1, LochmannschaftRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        If CurrentRecNumber = 0 Then Kill("Lochmannschaft.dat")
        '*** DATUM FILE 
        ct = 0
        dummy1 = "Datum.dat" : Tod(dummy1)
        ' The arrays are sized before the record length is taken and before any read, so every
        ' record has the same shape in both Datum files.
        ReDim DatumRecord.ScrHcpTeiler1(3)
        ReDim DatumRecord.ScrHcpTeiler2(3)
        ReDim DatumRecord.RG(2)
        ReDim DatumRecord.ShortHoles(17)
        ReDim DatumRecord.KlHandi_m(5)
        ReDim DatumRecord.KlHandi_f(5)
        ReDim DatumRecord.KlHandiE_m(5)
        ReDim DatumRecord.KlHandiE_f(5)
        FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(DatumRecord))
        ' This is the record count, the file length divided by the record size: 3 records of
        ' length L give 3L / L = 3.
        ct = LOF(1) / Len(DatumRecord)
        z = 1
        While z <= ct
            FileGet(1, DatumRecord, z)
            ' The loop stops at the first record with this tournament number whose date is not
            ' "00.00.00". If nothing matches, DatumRecord keeps the last record read, or its empty
            ' default when the file has no records.
            If DatumRecord.Datum <> "00.00.00" And DatumRecord.TurnierNr = TurnierNr Then Exit While
            z = z + 1
        End While
        FileClose(1)
        ' A zero in either RG slot becomes 1. Slot 0 is left as it is.
        If DatumRecord.RG(1) = 0 Then DatumRecord.RG(1) = 1
        If DatumRecord.RG(2) = 0 Then DatumRecord.RG(2) = 1
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatumRecord))
        ' Datum.dat always holds exactly one record, the one chosen above.
        FilePut(1, DatumRecord, 1)
        FileClose(1)
        holeEinstellungen(DatumRecord.Datum, Val(File), TurnierNr, -1)

        '*** SPIEL FILE 
        '1: CLASS
        ct = 0 : CurrentRecNumber = 0
        dummy1 = "Spiel.dat" : Tod(dummy1)
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(SpielRecord))
        ReDim SpielRecord.TeamNr(3), SpielRecord.TeamHandi(3), SpielRecord.Brutto(17), SpielRecord.Netto(17)
        'fill in
        command.CommandText = "SELECT * From Jahr WHERE FileNr = " & Val(File) & " and TurnierNr =" & CStr(DatumRecord.TurnierNr) & ""
        dataReader = command.ExecuteReader
        While dataReader.Read
            'fill spiele into file
            SpielRecord.NR = dataReader("NR")
            SpielRecord.SpArt = dataReader("SpArt")        'TSpArt
            ' With TeamNr(3), the indices 0 to 3 are exactly the columns TeamNr_0 to TeamNr_3.
            ' Brutto and Netto, sized 17, likewise cover the columns _0 to _17.
            For ct = 0 To 3
                SpielRecord.TeamNr(ct) = dataReader("TeamNr_" & ct.ToString)          'TTeamNr
            Next
            For ct = 0 To 3
                SpielRecord.TeamHandi(ct) = dataReader("TeamHandi_" & ct.ToString)    'TTeamHandi
            Next
            ' Unlike Neun_1 and Neun_2 below, a null MannNr is not reset, so the value from the
            ' previous row stays.
            If DBNull.Value.Equals(dataReader("MannNr")) = False Then SpielRecord.MannNr = dataReader("MannNr")     'TMannNr
            SpielRecord.Stamm = dataReader("Stamm")                 'TStamm
            SpielRecord.Pro = dataReader("Pro")                     'TPro
            SpielRecord.AK = dataReader("AK")             'TAK
            SpielRecord.PNr = dataReader("PNr")                     'TPNr
            SpielRecord.AlterKlasse = dataReader("AlterKlasse")     'TAltKlasse
            SpielRecord.NettoKlasse = dataReader("NettoKlasse")     'TNettoKlasse
            For ct = 0 To 17
                SpielRecord.Brutto(ct) = dataReader("Brutto_" & ct.ToString)          'TBrutto
            Next
            For ct = 0 To 17
                SpielRecord.Netto(ct) = dataReader("Netto_" & ct.ToString)            'TNetto
            Next
            SpielRecord.GesBrutto = dataReader("GesBrutto")         'TGesBrutto
            SpielRecord.GesNettostamm = dataReader("GesNettostamm") 'TGesNetto
            SpielRecord.GesPktBrutto = dataReader("GesPktBrutto")   'TBruPkt
            SpielRecord.GesPktNetto = dataReader("GesPktNetto")     'TNetPkt
            SpielRecord.GewNettoPkt = dataReader("GewNettoPkt")     'TGewNetPkt
            SpielRecord.RangBruttoSpArt = dataReader("RangBruttoSpArt")   'TRangBruttoSpArt
            SpielRecord.RangNettoSpArt = dataReader("RangNettoSpArt")     'TRangNettoSpArt
            SpielRecord.RangNettoKlasse = dataReader("RangNettoKlasse")   'TRangNettoKlasse
            SpielRecord.Status = dataReader("Status")                    'TSt
            SpielRecord.Farbe = dataReader("Farbe")
            SpielRecord.TurnierNr = dataReader("TurnierNr")
            SpielRecord.Geschlecht = dataReader("Geschlecht")
            SpielRecord.CrErgebnis = dataReader("crErgebnis")
            ' Null Neun values give 0, as the record is reused.
            If DBNull.Value.Equals(dataReader("Neun_1")) = False Then SpielRecord.Neun_1 = dataReader("Neun_1") Else SpielRecord.Neun_1 = 0
            If DBNull.Value.Equals(dataReader("Neun_2")) = False Then SpielRecord.Neun_2 = dataReader("Neun_2") Else SpielRecord.Neun_2 = 0
            CurrentRecNumber += 1
            FilePut(1, SpielRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        If CurrentRecNumber = 0 Then Kill("Spiel.dat")

        '*** STARTLISTE
        command.CommandText = "SELECT * FROM StartLst WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnierNr) & " ORDER BY NR ASC;"
        CurrentRecNumber = 0
        dummy1 = "Startlst.dat" : Tod(dummy1)
        ' SpNr, StartNr and Startreihe have slots 0 to 4, but only 1 to 4 are filled. TeamNr uses
        ' 1 and 2, so slot 0 of each keeps its default.
        ReDim StartLstRecord.SpNr(4), StartLstRecord.TeamNr(2)
        ReDim StartLstRecord.StartNr(4), StartLstRecord.Startreihe(4)
        FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(StartLstRecord))
        dataReader = command.ExecuteReader
        While dataReader.Read

            StartLstRecord.TurnierNr = dataReader("TurnierNr")
            StartLstRecord.NR = dataReader("NR")
            StartLstRecord.SpArt = dataReader("SpArt")
            StartLstRecord.Kanone = dataReader("Kanone")
            StartLstRecord.SpNr(1) = dataReader("SpNr_1")
            StartLstRecord.SpNr(2) = dataReader("SpNr_2")
            StartLstRecord.SpNr(3) = dataReader("SpNr_3")
            StartLstRecord.SpNr(4) = dataReader("SpNr_4")
            StartLstRecord.TeamNr(1) = dataReader("TeamNr_1")
            StartLstRecord.TeamNr(2) = dataReader("TeamNr_2")
            StartLstRecord.StartNr(1) = dataReader("StartNr_1")
            StartLstRecord.StartNr(2) = dataReader("StartNr_2")
            StartLstRecord.StartNr(3) = dataReader("StartNr_3")
            StartLstRecord.StartNr(4) = dataReader("StartNr_4")
            StartLstRecord.Startreihe(1) = dataReader("Startreihe_1")
            StartLstRecord.Startreihe(2) = dataReader("Startreihe_2")
            StartLstRecord.Startreihe(3) = dataReader("Startreihe_3")
            StartLstRecord.Startreihe(4) = dataReader("Startreihe_4")
            StartLstRecord.Zahl = dataReader("Zahl")
            StartLstRecord.Tee = dataReader("Tee")
            StartLstRecord.Tee2 = dataReader("Tee2")
            StartLstRecord.Startzeit = dataReader("Startzeit")
            StartLstRecord.Abstand = dataReader("Abstand")
            StartLstRecord.Geschlecht = dataReader("Geschlecht")

            CurrentRecNumber += 1
            FilePut(1, StartLstRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        If CurrentRecNumber = 0 Then Kill("Startlst.dat")
        '*** PLATZORD FILE
        ct = 0
        ' This section is skipped when the source file is missing, and then Tod is not called on
        ' PlatzOrd.dat either. No Kill follows, so a source with no matching records still leaves
        ' an empty PlatzOrd.dat.
        If Exists("PlatzOrd." & File) Then
            dummy1 = "PlatzOrd.dat" : Tod(dummy1)
            FileOpen(1, "PlatzOrd." & File, OpenMode.Random, , , Len(PlatzOrdRecord))
            FileOpen(2, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzOrdRecord))
            ' The For bound is worked out once, from the source's record count. Matching records
            ' are packed into the target as 1, 2, 3 in their original order, for example source
            ' records 2 and 5 become target records 1 and 2.
            For z = 1 To LOF(1) / Len(PlatzOrdRecord)
                FileGet(1, PlatzOrdRecord, z)
                If PlatzOrdRecord.TurnierNr = TurnierNr Then
                    ct = ct + 1
                    FilePut(2, PlatzOrdRecord, ct)
                End If
            Next
            FileClose(1)
            FileClose(2)

        End If
        '*** PREISE DATEI 
        command.CommandText = "Select * FROM Preise WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnierNr) & ""
        CurrentRecNumber = 0
        dummy1 = "Preise.dat" : Tod(dummy1)
        FileOpen(1, "Preise.dat", OpenMode.Random, , , Len(PreiseRecord))
        dataReader = command.ExecuteReader
        While dataReader.Read
            PreiseRecord.TurnierNr = dataReader("TurnierNr")
            PreiseRecord.BruttovorNetto = dataReader("BruttovorNetto")
            PreiseRecord.Anzahl = dataReader("Anzahl")
            PreiseRecord.Klasse = dataReader("Klasse")
            PreiseRecord.Geschlecht = dataReader("Geschlecht")
            PreiseRecord.Spielgroup = dataReader("Spielgroup")
            PreiseRecord.Altersklassen = dataReader("Altersklassen")
            PreiseRecord.NettoKlassen = dataReader("NettoKlassen")
            PreiseRecord.Plazierung = dataReader("Plazierung")
            PreiseRecord.Dionys = dataReader("Dionys")
            CurrentRecNumber += 1
            FilePut(1, PreiseRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        If CurrentRecNumber = 0 Then Kill("Preise.dat")

        '*** TEAMFILE 
        CurrentRecNumber = 0
        ' Four slots, 0 to 3. The loop below puts column SpNr_1 in slot 0, SpNr_2 in slot 1, and
        ' so on.
        ReDim TeamNeuRecord.SpNr(3)
        dummy1 = "TeamFile.dat" : Tod(dummy1)
        FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(TeamNeuRecord))
        ' Records are written in LaufId order.
        command.CommandText = "SELECT * From TeamFile where FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnierNr) & " ORDER BY LaufId ASC;"
        dataReader = command.ExecuteReader
        While dataReader.Read
            TeamNeuRecord.FileNr = dataReader("FileNr")
            TeamNeuRecord.TurnierNr = dataReader("TurnierNr")
            TeamNeuRecord.TeamNr = dataReader("TeamNr")
            For ct = 1 To 4
                TeamNeuRecord.SpNr(ct - 1) = dataReader("SpNr_" & ct.ToString)
            Next
            TeamNeuRecord.LaufId = dataReader("LaufId")
            CurrentRecNumber += 1
            FilePut(1, TeamNeuRecord, CurrentRecNumber)
        End While
        dataReader.Close()
        FileClose(1)

        If CurrentRecNumber = 0 Then Kill("TeamFile.dat")
    End Sub
    ''' <summary>
    ''' Calls Tod on the six File-suffixed source files for the current File value, including Datum
    ''' and PlatzOrd, which Hole_TurnierDateien reads.
    ''' </summary>
    Public Sub Kille_TournamentDateien()
        Tod("Datum." & File)
        Tod("Punkt." & File)
        Tod("Teamlist." & File)
        Tod("PlatzOrd." & File)
        Tod("Gutschein." & File)
        Tod("Mannschaft." & File)
    End Sub
    ''' <summary>
    ''' Calls Tod on the fixed-name working files. Apart from XSpiel.dat, these are the eight files
    ''' that Hole_TurnierDateien writes.
    ''' </summary>
    Public Sub Kille_TurnierDateien()
        Tod("Spiel.dat")
        Tod("XSpiel.dat")
        Tod("PlatzOrd.dat")
        Tod("Preise.dat")
        Tod("Startlst.dat")
        Tod("Datum.dat")
        Tod("TeamFile.dat")
        Tod("Mannflight.dat")
        Tod("Lochmannschaft.dat")
    End Sub
    ''' <summary>
    ''' Gives a quoted SQL literal: trailing spaces are trimmed and apostrophes become backticks, so
    ''' "O'Neil  " gives "'O`Neil'".
    ''' </summary>
    Public Function WandleKlasse(ByVal Klasse As String) As String
        Dim w As String = RTrim(Klasse)

        w = WandleName(w)

        ' An empty result, or one that starts with Chr(0), becomes a quoted single space. Left on
        ' an empty string returns "", so the non-short-circuit Or cannot fail.
        If Left(w, 1) = Chr(0) Or Len(w) = 0 Then Return "' '" Else Return "'" + w + "'"

    End Function
    ''' <summary>
    ''' Replaces every apostrophe with a backtick and leaves all other characters as they are, so
    ''' "a'b'c" gives "a`b`c".
    ''' </summary>
    Public Function WandleName(ByVal Wert As String) As String
        Dim w As String = Wert
        Dim p As Integer
        Do
            ' The search starts again at the front each time. The loop still ends, because each
            ' pass removes one apostrophe, so a string with k apostrophes takes k + 1 passes.
            p = InStr(w, "'")
            If p = 0 Then Exit Do
            Mid(w, p, 1) = "`"
        Loop
        Return w
    End Function

End Class
