Partial Class Dateienmanager
    ''' <summary>
    ''' Copies the rows whose FileNr equals Val(File) from three database tables, PlatzOrd, Datum
    ''' and Mannschaft, into random-access files named after the table plus "." and File. It then
    ''' rebuilds the table VorgabenN for the same FileNr. Each table is handled the same way: open
    ''' file number 1, read each row into one reused structure, write it as the next record, close
    ''' the file, and delete the file when no row was written.
    ''' </summary>
    Public Sub Hole_TournamentDateien()
        Dim DT As DatumTyp
        Dim M As MannschaftTyp
        Dim P As PlatzZuordnungsTyp
        Dim LDiff As Boolean
        Dim j As Integer
        Dim i As Short
        LDiff = False
        ' Val turns File into a number before it is joined into the SQL text, so "12" gives FileNr
        ' = 12, and text that does not start with a digit gives 0.
        command.CommandText = "SELECT * FROM PlatzOrd WHERE FileNr = " & Val(File) & ""
        ' i is the record number for FilePut. It is reset to 0 before each table, so records in
        ' every file are numbered 1, 2, 3 and so on. Because i is a Short, it can count at most
        ' 32767 rows per table.
        i = 0
        Tod("PlatzOrd." & File)
        ' The record length is taken from Len(P), so every record in PlatzOrd has the same fixed
        ' size. File number 1 is reused for all three files, so each file must be closed before
        ' the next one is opened.
        FileOpen(1, "PlatzOrd." & File, OpenMode.Random, , , Len(P))
        ' The arrays are sized once, before the loop, with bounds 0 to 17 (18 entries each),
        ' matching the _0 to _17 columns read below. P is reused for every row, so each field must
        ' be assigned again on every pass.
        ReDim P.Par(17)
        ReDim P.Vor(17)
        ReDim P.NR(17)
        ReDim P.Laenge(17)
        ' The reader stays open through the loop and is closed before the command is reused. A
        ' connection generally allows only one open reader at a time.
        dataReader = command.ExecuteReader

        Do While dataReader.Read()
            P.PNr = dataReader("PNr")
            P.TurnierNr = dataReader("TurnierNr")
            P.Name = dataReader("Name")
            P.PPar = dataReader("PPar")
            P.Platzfolge = dataReader("Platzfolge")
            P.CR = dataReader("CR")
            P.Slope = dataReader("Slope")
            P.Farbe = dataReader("Farbe")
            P.Geschlecht = dataReader("Geschlecht")
            P.AbschlagGeschlecht = dataReader("AbschlagGeschlecht")
            P.Altersklassen = dataReader("Altersklassen")
            P.NettoKlassen = dataReader("NettoKlassen")
            P.Par(0) = dataReader("Par_0")
            P.Par(1) = dataReader("Par_1")
            P.Par(2) = dataReader("Par_2")
            P.Par(3) = dataReader("Par_3")
            P.Par(4) = dataReader("Par_4")
            P.Par(5) = dataReader("Par_5")
            P.Par(6) = dataReader("Par_6")
            P.Par(7) = dataReader("Par_7")
            P.Par(8) = dataReader("Par_8")
            P.Par(9) = dataReader("Par_9")
            P.Par(10) = dataReader("Par_10")
            P.Par(11) = dataReader("Par_11")
            P.Par(12) = dataReader("Par_12")
            P.Par(13) = dataReader("Par_13")
            P.Par(14) = dataReader("Par_14")
            P.Par(15) = dataReader("Par_15")
            P.Par(16) = dataReader("Par_16")
            P.Par(17) = dataReader("Par_17")
            P.Vor(0) = dataReader("Vor_0")
            P.Vor(1) = dataReader("Vor_1")
            P.Vor(2) = dataReader("Vor_2")
            P.Vor(3) = dataReader("Vor_3")
            P.Vor(4) = dataReader("Vor_4")
            P.Vor(5) = dataReader("Vor_5")
            P.Vor(6) = dataReader("Vor_6")
            P.Vor(7) = dataReader("Vor_7")
            P.Vor(8) = dataReader("Vor_8")
            P.Vor(9) = dataReader("Vor_9")
            P.Vor(10) = dataReader("Vor_10")
            P.Vor(11) = dataReader("Vor_11")
            P.Vor(12) = dataReader("Vor_12")
            P.Vor(13) = dataReader("Vor_13")
            P.Vor(14) = dataReader("Vor_14")
            P.Vor(15) = dataReader("Vor_15")
            P.Vor(16) = dataReader("Vor_16")
            P.Vor(17) = dataReader("Vor_17")
            P.NR(0) = dataReader("Nr_0")
            P.NR(1) = dataReader("Nr_1")
            P.NR(2) = dataReader("Nr_2")
            P.NR(3) = dataReader("Nr_3")
            P.NR(4) = dataReader("Nr_4")
            P.NR(5) = dataReader("Nr_5")
            P.NR(6) = dataReader("Nr_6")
            P.NR(7) = dataReader("Nr_7")
            P.NR(8) = dataReader("Nr_8")
            P.NR(9) = dataReader("Nr_9")
            P.NR(10) = dataReader("Nr_10")
            P.NR(11) = dataReader("Nr_11")
            P.NR(12) = dataReader("Nr_12")
            P.NR(13) = dataReader("Nr_13")
            P.NR(14) = dataReader("Nr_14")
            P.NR(15) = dataReader("Nr_15")
            P.NR(16) = dataReader("Nr_16")
            P.NR(17) = dataReader("Nr_17")
            ' Only the Distanz columns are checked for null. A null distance becomes 0 rather than
            ' keeping the previous row's value in the reused P. The other columns in this loop are
            ' assigned directly, so they are expected to hold values.
            For j = 0 To 17
                If Not (System.DBNull.Value.Equals(dataReader("Distanz_" & j.ToString))) Then
                    P.Laenge(j) = dataReader("Distanz_" & j.ToString)
                Else
                    P.Laenge(j) = 0
                End If
            Next
            P.CrDelta = dataReader("crDelta")
            ' i is incremented before FilePut, so the first row read goes to record 1 and the nth
            ' row to record n.
            i = i + 1
            FilePut(1, P, i)
        Loop
        dataReader.Close()
        FileClose(1)
        ' FileOpen creates the file even when the query returns nothing. Deleting it when i is
        ' still 0 leaves no file at all for an empty result.
        If i = 0 Then Kill("PlatzOrd." & File)
        command.CommandText = "SELECT * FROM Datum WHERE FileNr = " & Val(File) & ""

        ' As with P, DT's arrays are sized once and then reused for every row. Each element that
        ' is read is overwritten per row.
        ReDim DT.ScrHcpTeiler1(3)
        ReDim DT.ScrHcpTeiler2(3)
        ReDim DT.ShortHoles(17)
        ReDim DT.RG(2)
        ReDim DT.KlHandi_m(5)
        ReDim DT.KlHandi_f(5)
        ReDim DT.KlHandiE_m(5)
        ReDim DT.KlHandiE_f(5)
        i = 0
        Tod("Datum." & File)
        FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(DT))
        dataReader = command.ExecuteReader


        Do While dataReader.Read()
            DT.Turnier = dataReader("Turnier")
            DT.Turnierart = dataReader("Turnierart")
            DT.Datum = dataReader("Datum")
            DT.DatumUhrzeit = dataReader("DatumUhrzeit")
            DT.vw = dataReader("vw")
            DT.updated = dataReader("updated")
            DT.CSA = dataReader("CSA")
            DT._9Lochturnier = dataReader("Loch9turnier")
            ' IIf replaces a null Gew with 0. The same pattern is used for Mannstreich,
            ' GewerteteErgebnisse, LochDiff1 and LochDiff2; every other Datum column must be
            ' non-null.
            DT.Gew = IIf(System.DBNull.Value.Equals(dataReader("Gew")), 0, dataReader("Gew"))
            DT.Gespielt = dataReader("Gespielt")
            DT.Mannschaft = dataReader("Mannschaft")
            DT.MannGrösse = dataReader("MannGroesse")
            DT.MannStreich = IIf(System.DBNull.Value.Equals(dataReader("Mannstreich")), 0, dataReader("Mannstreich"))
            DT.Resultonly = dataReader("Gruppe")
            DT.Gruppengrösse = dataReader("Gruppengroesse")
            DT.GewerteteErgebnisse = IIf(System.DBNull.Value.Equals(dataReader("GewerteteErgebnisse")), 0, dataReader("GewerteteErgebnisse"))

            DT.ScrHcpTeiler1(0) = dataReader("ScrHcpTeiler1_0")
            DT.ScrHcpTeiler1(1) = dataReader("ScrHcpTeiler1_1")
            DT.ScrHcpTeiler1(2) = dataReader("ScrHcpTeiler1_2")
            DT.ScrHcpTeiler1(3) = dataReader("ScrHcpTeiler1_3")
            DT.ScrHcpTeiler2(0) = dataReader("ScrHcpTeiler2_0")
            DT.ScrHcpTeiler2(1) = dataReader("ScrHcpTeiler2_1")
            DT.ScrHcpTeiler2(2) = dataReader("ScrHcpTeiler2_2")
            DT.ScrHcpTeiler2(3) = dataReader("ScrHcpTeiler2_3")
            DT.ScrTeamHcpKomma = dataReader("ScrTeamHcpKomma")
            ' RG is dimensioned 0 to 2, but only indices 1 and 2 are filled. RG(0) keeps the
            ' default value it got from the ReDim.
            DT.RG(1) = dataReader("RG_1")
            DT.RG(2) = dataReader("RG_2")
            DT.Stechen_Renamed = dataReader("Stechen")
            DT.TurnierNr = dataReader("TurnierNr")
            DT.HandiIndivMax = dataReader("HandiIndivMax")
            ' DT.Laenge is a single value from the Laenge column. It is separate from the per-hole
            ' Laenge array in the PlatzOrd records.
            DT.Laenge = dataReader("Laenge")
            DT.Teilnehmer = dataReader("Teilnehmer")
            DT.ShortCourse = dataReader("ShortCourse")
            DT.ShortHoles(0) = dataReader("ShortHoles_0")
            DT.ShortHoles(1) = dataReader("ShortHoles_1")
            DT.ShortHoles(2) = dataReader("ShortHoles_2")
            DT.ShortHoles(3) = dataReader("ShortHoles_3")
            DT.ShortHoles(4) = dataReader("ShortHoles_4")
            DT.ShortHoles(5) = dataReader("ShortHoles_5")
            DT.ShortHoles(6) = dataReader("ShortHoles_6")
            DT.ShortHoles(7) = dataReader("ShortHoles_7")
            DT.ShortHoles(8) = dataReader("ShortHoles_8")
            DT.ShortHoles(9) = dataReader("ShortHoles_9")
            DT.ShortHoles(10) = dataReader("ShortHoles_10")
            DT.ShortHoles(11) = dataReader("ShortHoles_11")
            DT.ShortHoles(12) = dataReader("ShortHoles_12")
            DT.ShortHoles(13) = dataReader("ShortHoles_13")
            DT.ShortHoles(14) = dataReader("ShortHoles_14")
            DT.ShortHoles(15) = dataReader("ShortHoles_15")
            DT.ShortHoles(16) = dataReader("ShortHoles_16")
            DT.ShortHoles(17) = dataReader("ShortHoles_17")
            DT.Ergebnis = dataReader("Ergebnis")
            DT.Pro = dataReader("Pro")
            DT.Klasse = dataReader("Klasse")
            DT.KlasseE = dataReader("KlasseMe")
            DT.KlHandi_m(0) = dataReader("KlHandi_0")
            DT.KlHandi_m(1) = dataReader("KlHandi_1")
            DT.KlHandi_m(2) = dataReader("KlHandi_2")
            DT.KlHandi_m(3) = dataReader("KlHandi_3")
            DT.KlHandi_m(4) = dataReader("KlHandi_4")
            DT.KlHandi_m(5) = dataReader("KlHandi_5")
            DT.KlHandiE_m(0) = dataReader("KlHandiME_0")
            DT.KlHandiE_m(1) = dataReader("KlHandiME_1")
            DT.KlHandiE_m(2) = dataReader("KlHandiME_2")
            DT.KlHandiE_m(3) = dataReader("KlHandiME_3")
            DT.KlHandiE_m(4) = dataReader("KlHandiME_4")
            DT.KlHandiE_m(5) = dataReader("KlHandiME_5")
            DT.KlHandi_f(0) = dataReader("KlHandiF_0")
            DT.KlHandi_f(1) = dataReader("KlHandiF_1")
            DT.KlHandi_f(2) = dataReader("KlHandiF_2")
            DT.KlHandi_f(3) = dataReader("KlHandiF_3")
            DT.KlHandi_f(4) = dataReader("KlHandiF_4")
            DT.KlHandi_f(5) = dataReader("KlHandiF_5")
            DT.KlHandiE_f(0) = dataReader("KlHandiMEF_0")
            DT.KlHandiE_f(1) = dataReader("KlHandiMEF_1")
            DT.KlHandiE_f(2) = dataReader("KlHandiMEF_2")
            DT.KlHandiE_f(3) = dataReader("KlHandiMEF_3")
            DT.KlHandiE_f(4) = dataReader("KlHandiMEF_4")
            DT.KlHandiE_f(5) = dataReader("KlHandiMEF_5")

            ' The SpArt values are stored in twelve separate fields rather than an array. Each
            ' column maps to its own field, with the ME columns going to the SpArtE fields.
            DT.SpArt_0 = dataReader("SpArt_0")
            DT.SpArt_1 = dataReader("SpArt_1")
            DT.SpArt_2 = dataReader("SpArt_2")
            DT.SpArt_3 = dataReader("SpArt_3")
            DT.SpArt_4 = dataReader("SpArt_4")
            DT.SpArt_5 = dataReader("SpArt_5")
            DT.SpArtE_0 = dataReader("SpArtME_0")
            DT.SpArtE_1 = dataReader("SpArtME_1")
            DT.SpArtE_2 = dataReader("SpArtME_2")
            DT.SpArtE_3 = dataReader("SpArtME_3")
            DT.SpArtE_4 = dataReader("SpArtME_4")
            DT.SpArtE_5 = dataReader("SpArtME_5")

            DT.StammIndivMax = dataReader("StammIndivMax")
            DT.HandiViererMax = dataReader("HandiViererMax")
            DT.HandiViererGem = dataReader("HandiViererGem")
            DT.CrAusgleich = dataReader("crAusgleich")
            DT.Lochspiel = dataReader("Lochspiel")
            DT.LochDiff1 = IIf(System.DBNull.Value.Equals(dataReader("LochDiff1")), 0, dataReader("LochDiff1"))
            DT.LochDiff2 = IIf(System.DBNull.Value.Equals(dataReader("LochDiff2")), 0, dataReader("LochDiff2"))
            i = i + 1
            ' Each Datum row is written at record i, using the fixed record length Len(DT) chosen
            ' when the file was opened.
            FilePut(1, DT, i)
        Loop
        dataReader.Close()
        FileClose(1)
        ' An empty Datum result leaves no Datum file, just as for PlatzOrd.
        If i = 0 Then Kill("Datum." & File)
        i = 0
        Tod("Mannschaft." & File)
        FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(M))

        ' The Mannschaft query uses the same numeric FileNr filter as the two queries before it.
        command.CommandText = "SELECT *FROM Mannschaft WHERE FileNr = " & Val(File) & ""
        dataReader = command.ExecuteReader
        Do While dataReader.Read()
            ' M.File is not read from the row. It is set from Val(File) on every row, so every
            ' record written carries the same file number used in the WHERE clause.
            M.File = Val(File)
            M.TurnierNr = dataReader("TurnierNr")
            M.MannNR = dataReader("MannNr")
            M.Mannschaftsname = dataReader("MannName")
            ' These three totals are taken from the column when it is not null. Because M is
            ' reused across rows, a null sets the total to 0 so the previous team's value is not
            ' carried into the record that gets written.
            If Not (System.DBNull.Value.Equals(dataReader("GesBrutto"))) Then M.GesBrutto = dataReader("GesBrutto") Else M.GesBrutto = 0
            If Not (System.DBNull.Value.Equals(dataReader("GesNettostamm"))) Then M.GesNettostamm = dataReader("GesNettostamm") Else M.GesNettostamm = 0
            If Not (System.DBNull.Value.Equals(dataReader("crErgebnis"))) Then M.crErgebnis = dataReader("crErgebnis") Else M.crErgebnis = 0
            i = i + 1
            FilePut(1, M, i)
        Loop
        ' The reader is closed before file 1 is closed. Both must be released before the command
        ' runs the VorgabenN statements below.
        dataReader.Close()
        FileClose(1)
        ' An empty Mannschaft result leaves no Mannschaft file.
        If i = 0 Then Kill("Mannschaft." & File)


        ' Dropping VorgabenN fails when the table does not exist, for example on a first run. The
        ' empty Catch ignores that error so the method can continue and create the table.
        Try
            command.CommandText = "DROP TABLE VorgabenN"
            command.ExecuteNonQuery()
        Catch
        End Try
        ' SELECT INTO creates VorgabenN from scratch, which is why the old table is dropped first.
        ' The new table holds only the SpNr and DatumUhr columns of the Vorgaben rows for this
        ' FileNr. An error here is not caught and passes to the caller.
        command.CommandText = "SELECT SpNr, DatumUhr INTO VorgabenN FROM Vorgaben WHERE FileNr = " & Val(File) & ""
        command.ExecuteNonQuery()
    End Sub
End Class
