' Rebuilds the PlatzDat database table from the fixed-length records in the binary file Platz.dat.
' Speicher_Platz first has Dateienmanager clear the table, then reads the file record by record
' into a PlatzTyp structure and turns each record into one INSERT statement run through the
' class-level command object. Because the clearing comes first, a missing or empty Platz.dat
' leaves the table with no rows. The command must already be connected and usable before the
' method is called; its setup is not done here.
Partial Class Bagger


    ''' <summary>
    ''' Moves every record from Platz.dat into PlatzDat, replacing the table's previous contents. No
    ''' value is returned. Rows from earlier runs do not survive, because the table is cleared
    ''' before any insert.
    ''' </summary>
    Public Sub Speicher_Platz()
        ' Receives one whole record per FileGet call. Its Len also gives the record length used to
        ' open the file and to count the records.
        Dim REC As PlatzTyp
        Dim REC_empty As PlatzTyp

        ' Record counter, starting at 1 because random-access record numbers in FileOpen/FileGet
        ' are 1-based. As a Short it can only count up to 32767 records.
        Dim l As Short

        ' Daten aus der Datenbank Löschen
        Dim MyDBF As New Dateienmanager
        ' Empties PlatzDat before anything is read, so the table ends up holding only the file's
        ' records. If this step came after the loop, the rows just inserted would be lost; if it
        ' were left out, the rows would be duplicated on each run.
        MyDBF.Tod_DBank("PlatzDat", True, False)

        ' Daten aus der Datei Platz.par Transferieren
        If Exists("Platz.dat") Then
            ' Opens the file for random access with a record length equal to the size of PlatzTyp,
            ' so FileGet(1, REC, l) reads exactly the l-th record. File number 1 is fixed, so it
            ' must not already be open elsewhere when this runs.
            FileOpen(1, "Platz.dat", OpenMode.Random, , , Len(REC))
            ' The record count is the file length divided by the record length. For example, a
            ' file three records long runs l = 1, 2, 3. An empty file gives a bound of 0, so the
            ' loop body is skipped.
            For l = 1 To (LOF(1) / Len(REC))
                ' Overwrites every field of REC with record l. Nothing carries over between
                ' iterations except through this read.
                FileGet(1, REC, l)

                ' Builds the statement by string concatenation, so the order of values has to
                ' match the column list one for one. Only Name is quoted, with each single quote
                ' doubled, and the other values are inserted as bare literals. The CR_m and CR_f
                ' cells pass through KiPQ, while Slope, Par, Vor1, Vor2 and NR go in as they are.
                ' The Distanz columns come from Laenge: Distanz_0k is filled from Laenge(0, k),
                ' and Distanz_1k from Laenge(1, k), for k = 0 to 26. For example, Distanz_012
                ' receives Laenge(0, 12).
                command.CommandText = "INSERT INTO PlatzDat (Name, PPar, PStandard, Bahnen, BahnenName, CR_m0_0, CR_m0_1, CR_m0_2, CR_m0_3, CR_m0_4, CR_m0_5, CR_m1_0, CR_m1_1, CR_m1_2, CR_m1_3, CR_m1_4, CR_m1_5, CR_m2_0, CR_m2_1, CR_m2_2, CR_m2_3, CR_m2_4, CR_m2_5, CR_f0_0, CR_f0_1, CR_f0_2, CR_f0_3, CR_f0_4, CR_f0_5, CR_f1_0, CR_f1_1, CR_f1_2, CR_f1_3, CR_f1_4, CR_f1_5, CR_f2_0, CR_f2_1, CR_f2_2, CR_f2_3, CR_f2_4, CR_f2_5, Slope_m0_0, Slope_m0_1, Slope_m0_2, Slope_m0_3, Slope_m0_4, Slope_m0_5, Slope_m1_0, Slope_m1_1, Slope_m1_2, Slope_m1_3, Slope_m1_4, Slope_m1_5, Slope_m2_0, Slope_m2_1, Slope_m2_2, Slope_m2_3, Slope_m2_4, Slope_m2_5, Slope_f0_0, Slope_f0_1, Slope_f0_2, Slope_f0_3, Slope_f0_4, Slope_f0_5, Slope_f1_0, Slope_f1_1, Slope_f1_2, Slope_f1_3, Slope_f1_4, Slope_f1_5, Slope_f2_0, Slope_f2_1, Slope_f2_2, Slope_f2_3, Slope_f2_4, Slope_f2_5, Par_0, Par_1, Par_2, Par_3, Par_4, Par_5, Par_6, Par_7, Par_8, Par_9, Par_10, Par_11, Par_12, Par_13, Par_14, Par_15, Par_16, Par_17, Par_18, Par_19, Par_20, Par_21, Par_22, Par_23, Par_24, Par_25, Par_26, Vor1_0, Vor1_1, Vor1_2, Vor1_3, Vor1_4, Vor1_5, Vor1_6, Vor1_7, Vor1_8, Vor1_9, Vor1_10, Vor1_11, Vor1_12, Vor1_13, Vor1_14, Vor1_15, Vor1_16, Vor1_17, Vor1_18, Vor1_19, Vor1_20, Vor1_21, Vor1_22, Vor1_23, Vor1_24, Vor1_25, Vor1_26, Vor2_0, Vor2_1, Vor2_2, Vor2_3, Vor2_4, Vor2_5, Vor2_6, Vor2_7, Vor2_8, Vor2_9, Vor2_10, Vor2_11, Vor2_12, Vor2_13, Vor2_14, Vor2_15, Vor2_16, Vor2_17, Vor2_18, Vor2_19, Vor2_20, Vor2_21, Vor2_22, Vor2_23, Vor2_24, Vor2_25, Vor2_26, Nr_0, Nr_1, Nr_2, Nr_3, Nr_4, Nr_5, Nr_6, Nr_7, Nr_8, Nr_9, Nr_10, Nr_11, Nr_12, Nr_13, Nr_14, Nr_15, Nr_16, Nr_17, Nr_18, Nr_19, Nr_20, Nr_21, Nr_22, Nr_23, Nr_24, Nr_25, Nr_26, Distanz_00, Distanz_01, Distanz_02, Distanz_03, Distanz_04, Distanz_05, Distanz_06, Distanz_07, Distanz_08, Distanz_09, Distanz_010, Distanz_011, Distanz_012, Distanz_013, Distanz_014, Distanz_015, Distanz_016, Distanz_017, Distanz_018, Distanz_019, Distanz_020, Distanz_021, Distanz_022, Distanz_023, Distanz_024, Distanz_025, Distanz_026, Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, Distanz_18, Distanz_19, Distanz_110, Distanz_111, Distanz_112, Distanz_113, Distanz_114, Distanz_115, Distanz_116, Distanz_117, Distanz_118, Distanz_119, Distanz_120, Distanz_121, Distanz_122, Distanz_123, Distanz_124, Distanz_125, Distanz_126) VALUES ('" & Replace(REC.Name, "'", "''") & "', " & REC.PPar & ", " & REC.PStandard & ", " & REC.Bahnen & ", " & REC.BahnenName & ", " & KiPQ(REC.CR_m(0, 0)) & ", " & KiPQ(REC.CR_m(0, 1)) & ", " & KiPQ(REC.CR_m(0, 2)) & ", " & KiPQ(REC.CR_m(0, 3)) & ", " & KiPQ(REC.CR_m(0, 4)) & ", " & KiPQ(REC.CR_m(0, 5)) & ", " & KiPQ(REC.CR_m(1, 0)) & ", " & KiPQ(REC.CR_m(1, 1)) & ", " & KiPQ(REC.CR_m(1, 2)) & ", " & KiPQ(REC.CR_m(1, 3)) & ", " & KiPQ(REC.CR_m(1, 4)) & ", " & KiPQ(REC.CR_m(1, 5)) & ", " & KiPQ(REC.CR_m(2, 0)) & ", " & KiPQ(REC.CR_m(2, 1)) & ", " & KiPQ(REC.CR_m(2, 2)) & ", " & KiPQ(REC.CR_m(2, 3)) & ", " & KiPQ(REC.CR_m(2, 4)) & ", " & KiPQ(REC.CR_m(2, 5)) & ", " & KiPQ(REC.CR_f(0, 0)) & ", " & KiPQ(REC.CR_f(0, 1)) & ", " & KiPQ(REC.CR_f(0, 2)) & ", " & KiPQ(REC.CR_f(0, 3)) & ", " & KiPQ(REC.CR_f(0, 4)) & ", " & KiPQ(REC.CR_f(0, 5)) & ", " & KiPQ(REC.CR_f(1, 0)) & ", " & KiPQ(REC.CR_f(1, 1)) & ", " & KiPQ(REC.CR_f(1, 2)) & ", " & KiPQ(REC.CR_f(1, 3)) & ", " & KiPQ(REC.CR_f(1, 4)) & ", " & KiPQ(REC.CR_f(1, 5)) & ", " & KiPQ(REC.CR_f(2, 0)) & ", " & KiPQ(REC.CR_f(2, 1)) & ", " & KiPQ(REC.CR_f(2, 2)) & ", " & KiPQ(REC.CR_f(2, 3)) & ", " & KiPQ(REC.CR_f(2, 4)) & ", " & KiPQ(REC.CR_f(2, 5)) & ", " & REC.Slope_m(0, 0) & ", " & REC.Slope_m(0, 1) & ", " & REC.Slope_m(0, 2) & ", " & REC.Slope_m(0, 3) & ", " & REC.Slope_m(0, 4) & ", " & REC.Slope_m(0, 5) & ", " & REC.Slope_m(1, 0) & ", " & REC.Slope_m(1, 1) & ", " & REC.Slope_m(1, 2) & ", " & REC.Slope_m(1, 3) & ", " & REC.Slope_m(1, 4) & ", " & REC.Slope_m(1, 5) & ", " & REC.Slope_m(2, 0) & ", " & REC.Slope_m(2, 1) & ", " & REC.Slope_m(2, 2) & ", " & REC.Slope_m(2, 3) & ", " & REC.Slope_m(2, 4) & ", " & REC.Slope_m(2, 5) & ", " & REC.Slope_f(0, 0) & ", " & REC.Slope_f(0, 1) & ", " & REC.Slope_f(0, 2) & ", " & REC.Slope_f(0, 3) & ", " & REC.Slope_f(0, 4) & ", " & REC.Slope_f(0, 5) & ", " & REC.Slope_f(1, 0) & ", " & REC.Slope_f(1, 1) & ", " & REC.Slope_f(1, 2) & ", " & REC.Slope_f(1, 3) & ", " & REC.Slope_f(1, 4) & ", " & REC.Slope_f(1, 5) & ", " & REC.Slope_f(2, 0) & ", " & REC.Slope_f(2, 1) & ", " & REC.Slope_f(2, 2) & ", " & REC.Slope_f(2, 3) & ", " & REC.Slope_f(2, 4) & ", " & REC.Slope_f(2, 5) & ", " & REC.Par(0) & ", " & REC.Par(1) & ", " & REC.Par(2) & ", " & REC.Par(3) & ", " & REC.Par(4) & ", " & REC.Par(5) & ", " & REC.Par(6) & ", " & REC.Par(7) & ", " & REC.Par(8) & ", " & REC.Par(9) & ", " & REC.Par(10) & ", " & REC.Par(11) & ", " & REC.Par(12) & ", " & REC.Par(13) & ", " & REC.Par(14) & ", " & REC.Par(15) & ", " & REC.Par(16) & ", " & REC.Par(17) & ", " & REC.Par(18) & ", " & REC.Par(19) & ", " & REC.Par(20) & ", " & REC.Par(21) & ", " & REC.Par(22) & ", " & REC.Par(23) & ", " & REC.Par(24) & ", " & REC.Par(25) & ", " & REC.Par(26) & ", " & REC.Vor1(0) & ", " & REC.Vor1(1) & ", " & REC.Vor1(2) & ", " & REC.Vor1(3) & ", " & REC.Vor1(4) & ", " & REC.Vor1(5) & ", " & REC.Vor1(6) & ", " & REC.Vor1(7) & ", " & REC.Vor1(8) & ", " & REC.Vor1(9) & ", " & REC.Vor1(10) & ", " & REC.Vor1(11) & ", " & REC.Vor1(12) & ", " & REC.Vor1(13) & ", " & REC.Vor1(14) & ", " & REC.Vor1(15) & ", " & REC.Vor1(16) & ", " & REC.Vor1(17) & ", " & REC.Vor1(18) & ", " & REC.Vor1(19) & ", " & REC.Vor1(20) & ", " & REC.Vor1(21) & ", " & REC.Vor1(22) & ", " & REC.Vor1(23) & ", " & REC.Vor1(24) & ", " & REC.Vor1(25) & ", " & REC.Vor1(26) & ", " & REC.Vor2(0) & ", " & REC.Vor2(1) & ", " & REC.Vor2(2) & ", " & REC.Vor2(3) & ", " & REC.Vor2(4) & ", " & REC.Vor2(5) & ", " & REC.Vor2(6) & ", " & REC.Vor2(7) & ", " & REC.Vor2(8) & ", " & REC.Vor2(9) & ", " & REC.Vor2(10) & ", " & REC.Vor2(11) & ", " & REC.Vor2(12) & ", " & REC.Vor2(13) & ", " & REC.Vor2(14) & ", " & REC.Vor2(15) & ", " & REC.Vor2(16) & ", " & REC.Vor2(17) & ", " & REC.Vor2(18) & ", " & REC.Vor2(19) & ", " & REC.Vor2(20) & ", " & REC.Vor2(21) & ", " & REC.Vor2(22) & ", " & REC.Vor2(23) & ", " & REC.Vor2(24) & ", " & REC.Vor2(25) & ", " & REC.Vor2(26) & ", " & REC.NR(0) & ", " & REC.NR(1) & ", " & REC.NR(2) & ", " & REC.NR(3) & ", " & REC.NR(4) & ", " & REC.NR(5) & ", " & REC.NR(6) & ", " & REC.NR(7) & ", " & REC.NR(8) & ", " & REC.NR(9) & ", " & REC.NR(10) & ", " & REC.NR(11) & ", " & REC.NR(12) & ", " & REC.NR(13) & ", " & REC.NR(14) & ", " & REC.NR(15) & ", " & REC.NR(16) & ", " & REC.NR(17) & ", " & REC.NR(18) & ", " & REC.NR(19) & ", " & REC.NR(20) & ", " & REC.NR(21) & ", " & REC.NR(22) & ", " & REC.NR(23) & ", " & REC.NR(24) & ", " & REC.NR(25) & ", " & REC.NR(26) & ", " & REC.Laenge(0, 0) & ", " & REC.Laenge(0, 1) & ", " & REC.Laenge(0, 2) & ", " & REC.Laenge(0, 3) & ", " & REC.Laenge(0, 4) & ", " & REC.Laenge(0, 5) & ", " & REC.Laenge(0, 6) & ", " & REC.Laenge(0, 7) & ", " & REC.Laenge(0, 8) & ", " & REC.Laenge(0, 9) & ", " & REC.Laenge(0, 10) & ", " & REC.Laenge(0, 11) & ", " & REC.Laenge(0, 12) & ", " & REC.Laenge(0, 13) & ", " & REC.Laenge(0, 14) & ", " & REC.Laenge(0, 15) & ", " & REC.Laenge(0, 16) & ", " & REC.Laenge(0, 17) & ", " & REC.Laenge(0, 18) & ", " & REC.Laenge(0, 19) & ", " & REC.Laenge(0, 20) & ", " & REC.Laenge(0, 21) & ", " & REC.Laenge(0, 22) & ", " & REC.Laenge(0, 23) & ", " & REC.Laenge(0, 24) & ", " & REC.Laenge(0, 25) & ", " & REC.Laenge(0, 26) & ", " & REC.Laenge(1, 0) & ", " & REC.Laenge(1, 1) & ", " & REC.Laenge(1, 2) & ", " & REC.Laenge(1, 3) & ", " & REC.Laenge(1, 4) & ", " & REC.Laenge(1, 5) & ", " & REC.Laenge(1, 6) & ", " & REC.Laenge(1, 7) & ", " & REC.Laenge(1, 8) & ", " & REC.Laenge(1, 9) & ", " & REC.Laenge(1, 10) & ", " & REC.Laenge(1, 11) & ", " & REC.Laenge(1, 12) & ", " & REC.Laenge(1, 13) & ", " & REC.Laenge(1, 14) & ", " & REC.Laenge(1, 15) & ", " & REC.Laenge(1, 16) & ", " & REC.Laenge(1, 17) & ", " & REC.Laenge(1, 18) & ", " & REC.Laenge(1, 19) & ", " & REC.Laenge(1, 20) & ", " & REC.Laenge(1, 21) & ", " & REC.Laenge(1, 22) & ", " & REC.Laenge(1, 23) & ", " & REC.Laenge(1, 24) & ", " & REC.Laenge(1, 25) & ", " & REC.Laenge(1, 26) & ")"
                ' Runs one insert per record. There is no error handling, so a failing statement
                ' stops the method with the file still open and later records not transferred.
                command.ExecuteNonQuery()

ueber1:
            Next
            ' Releases file number 1 so the next FileOpen with that number can succeed. This is
            ' reached only when the loop finishes without an exception.
            FileClose(1)
        End If


    End Sub


End Class
