' Merges the tournament record held in Datum.dat into the numbered date file named "Datum." plus
' File, then copies every record of that file into the Datum database table. The first part uses
' Visual Basic random-access files: record 1 of Datum.dat either replaces the matching record or
' is appended. The second part reads the updated file back record by record and runs one INSERT
' per record through the shared command. Each INSERT mixes values written into the SQL text with
' positional parameters. The wait cursor is shown throughout and reset to the default at the end.
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Dateienmanager
    ''' <summary>
    ''' Order matters: the numbered file is updated first and then read back, so the INSERTs include
    ''' the record just merged from Datum.dat.
    ''' </summary>
    Sub Speicher_Datum()
        Const DateiName As String = "Datum.dat"
        ' Without Datum.dat there is nothing to merge, and the method returns before the cursor
        ' changes or any file or table is touched.
        If Not Exists(DateiName) Then Exit Sub

        Const RelDateiName As String = "Datum."
        Dim Turnierliste As DatumTyp, DatumGrunddaten As DatumTyp
        Dim rdat As Integer
        Dim AnzStelle As Short, i As Short, StelleMax As Short, SatzNr As Short
        Dim dateinummer As Short

        ' The wait cursor stays on through both the file merge and the database copy.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        rdat = FreeFile()
        ' The record length passed to FileOpen is the size of DatumTyp, so record numbers in
        ' FileGet and FilePut address whole structures.
        FileOpen(rdat, "Datum.dat", OpenMode.Random, , , Len(DatumGrunddaten))
        ' Only the first record of Datum.dat is used.
        FileGet(rdat, DatumGrunddaten, 1)
        FileClose(rdat)
        rdat = FreeFile()
        FileOpen(rdat, RelDateiName & File, OpenMode.Random, , , Len(Turnierliste))
        ' The record count is the file length divided by the record length: a 5-record file gives
        ' 5, and an empty or new file gives 0, so the loop below does not run.
        AnzStelle = CShort(LOF(rdat) / Len(Turnierliste))
        For i = 1 To AnzStelle
            FileGet(rdat, Turnierliste, i)
            ' A record counts as the same tournament only when its TurnierNr matches and its Datum
            ' is not "00.00.00"; Exit For leaves i holding that record's number.
            If DatumGrunddaten.TurnierNr = Turnierliste.TurnierNr And Turnierliste.Datum <> "00.00.00" Then Exit For
        Next
        ' After a match, i is that record's number and the record is overwritten. Without a match
        ' the loop ends with i = AnzStelle + 1, so with 5 records the data is written as record 6,
        ' appending it. With 0 records, i stays 1 and record 1 is written.
        FilePut(rdat, DatumGrunddaten, i)
        FileClose(rdat)

        ' Val takes the leading number of File, so "12" gives 12; this value goes into FileNr of
        ' every inserted row.
        dateinummer = CShort(Val(File))
        Tod_DBank("Datum", False, False)
        If Exists("Datum." & File) Then
            ' File number 1 is fixed here rather than taken from FreeFile, and its record count is
            ' computed the same way as above; the Finally block closes it even if an INSERT fails.
            FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Turnierliste))
            Try
            StelleMax = CShort(LOF(1) / Len(Turnierliste))
            For SatzNr = 1 To StelleMax
                FileGet(1, Turnierliste, SatzNr)

                ' Numeric fields and the KiPQ results are concatenated into the SQL text, while
                ' text fields go in as ? placeholders. Values are matched to the column list by
                ' position, and the ? marks are matched to parameters by position. The 15
                ' AddWithValue calls below must therefore follow the order of the ? marks:
                ' Turnier, Datum, DatumUhrzeit, then SpArt 0 to 5 and SpArtE 0 to 5.
                command.CommandText = "INSERT INTO Datum (" &
                "FileNr, Turnier, Turnierart, " &
                "Datum, Loch9turnier, Gew, vw, CSA, Gespielt, updated, DatumUhrzeit, " &
                "ScrHcpTeiler1_0, ScrHcpTeiler1_1, ScrHcpTeiler1_2, ScrHcpTeiler1_3, ScrHcpTeiler2_0, ScrHcpTeiler2_1, ScrHcpTeiler2_2, ScrHcpTeiler2_3, ScrTeamHcpKomma, " &
                "RG_1, RG_2, Stechen, TurnierNr, " &
                "HandiIndivMax, Laenge, Teilnehmer, ShortCourse, " &
                "ShortHoles_0, ShortHoles_1, ShortHoles_2, ShortHoles_3, ShortHoles_4, ShortHoles_5, ShortHoles_6, ShortHoles_7, ShortHoles_8, ShortHoles_9, " &
                "ShortHoles_10, ShortHoles_11, ShortHoles_12, ShortHoles_13, ShortHoles_14, ShortHoles_15, ShortHoles_16, ShortHoles_17, " &
                "Ergebnis, " &
                "Pro, Klasse, KlasseMe, " &
                "KlHandi_0, KlHandi_1, KlHandi_2, KlHandi_3, KlHandi_4, KlHandi_5, " &
                "KlHandiF_0, KlHandiF_1, KlHandiF_2, KlHandiF_3, KlHandiF_4, KlHandiF_5, " &
                "KlHandiME_0, KlHandiME_1, KlHandiME_2, KlHandiME_3, KlHandiME_4, KlHandiME_5, " &
                "KlHandiMEF_0, KlHandiMEF_1, KlHandiMEF_2, KlHandiMEF_3, KlHandiMEF_4, KlHandiMEF_5, " &
                "SpArt_0, SpArt_1, SpArt_2, SpArt_3, SpArt_4, SpArt_5, " &
                "SpArtME_0, SpArtME_1, SpArtME_2, SpArtME_3, SpArtME_4, SpArtME_5, " &
                "StammIndivMax, " &
                "HandiViererMax, HandiViererGem, Mannschaft, Manngroesse, Mannstreich, Gruppe, Gruppengroesse, GewerteteErgebnisse, " &
                "crAusgleich, Lochspiel, LochDiff1, LochDiff2" &
                ") " &
                    "VALUES (" &
                dateinummer & ", ?, " & Turnierliste.Turnierart & ", " &
                "?, " & Turnierliste._9Lochturnier & ", " & Turnierliste.Gew & ", " & Turnierliste.vw & ", " & Turnierliste.CSA & ", " & Turnierliste.Gespielt & ", " & Turnierliste.updated & ", ?, " &
                Turnierliste.ScrHcpTeiler1(0) & ", " & Turnierliste.ScrHcpTeiler1(1) & ", " & Turnierliste.ScrHcpTeiler1(2) & ", " & Turnierliste.ScrHcpTeiler1(3) & ", " & Turnierliste.ScrHcpTeiler2(0) & ", " & Turnierliste.ScrHcpTeiler2(1) & ", " & Turnierliste.ScrHcpTeiler2(2) & ", " & Turnierliste.ScrHcpTeiler2(3) & ", " & Turnierliste.ScrTeamHcpKomma & ", " &
                Turnierliste.RG(1) & ", " & Turnierliste.RG(2) & ", " & Turnierliste.Stechen_Renamed & ", " & Turnierliste.TurnierNr & ", " &
                KiPQ(Turnierliste.HandiIndivMax) & ", " & Turnierliste.Laenge & ", " & Turnierliste.Teilnehmer & ", " & Turnierliste.ShortCourse & ", " &
                Turnierliste.ShortHoles(0) & ", " & Turnierliste.ShortHoles(1) & ", " & Turnierliste.ShortHoles(2) & ", " & Turnierliste.ShortHoles(3) & ", " & Turnierliste.ShortHoles(4) & ", " & Turnierliste.ShortHoles(5) & ", " & Turnierliste.ShortHoles(6) & ", " & Turnierliste.ShortHoles(7) & ", " & Turnierliste.ShortHoles(8) & ", " & Turnierliste.ShortHoles(9) & ", " &
                Turnierliste.ShortHoles(10) & ", " & Turnierliste.ShortHoles(11) & ", " & Turnierliste.ShortHoles(12) & ", " & Turnierliste.ShortHoles(13) & ", " & Turnierliste.ShortHoles(14) & ", " & Turnierliste.ShortHoles(15) & ", " & Turnierliste.ShortHoles(16) & ", " & Turnierliste.ShortHoles(17) & ", " &
                Turnierliste.Ergebnis & ", " &
                Turnierliste.Pro & ", " & Turnierliste.Klasse & ", " & Turnierliste.KlasseE & ", " &
                KiPQ(Turnierliste.KlHandi_m(0)) & ", " & KiPQ(Turnierliste.KlHandi_m(1)) & ", " & KiPQ(Turnierliste.KlHandi_m(2)) & ", " & KiPQ(Turnierliste.KlHandi_m(3)) & ", " & KiPQ(Turnierliste.KlHandi_m(4)) & ", " & KiPQ(Turnierliste.KlHandi_m(5)) & ", " &
                KiPQ(Turnierliste.KlHandi_f(0)) & ", " & KiPQ(Turnierliste.KlHandi_f(1)) & ", " & KiPQ(Turnierliste.KlHandi_f(2)) & ", " & KiPQ(Turnierliste.KlHandi_f(3)) & ", " & KiPQ(Turnierliste.KlHandi_f(4)) & ", " & KiPQ(Turnierliste.KlHandi_f(5)) & ", " &
                KiPQ(Turnierliste.KlHandiE_m(0)) & ", " & KiPQ(Turnierliste.KlHandiE_m(1)) & ", " & KiPQ(Turnierliste.KlHandiE_m(2)) & ", " & KiPQ(Turnierliste.KlHandiE_m(3)) & ", " & KiPQ(Turnierliste.KlHandiE_m(4)) & ", " & KiPQ(Turnierliste.KlHandiE_m(5)) & ", " &
                KiPQ(Turnierliste.KlHandiE_f(0)) & ", " & KiPQ(Turnierliste.KlHandiE_f(1)) & ", " & KiPQ(Turnierliste.KlHandiE_f(2)) & ", " & KiPQ(Turnierliste.KlHandiE_f(3)) & ", " & KiPQ(Turnierliste.KlHandiE_f(4)) & ", " & KiPQ(Turnierliste.KlHandiE_f(5)) & ", " &
                "?, ?, ?, ?, ?, ?, " &
                "?, ?, ?, ?, ?, ?, " &
                KiPQ(Turnierliste.StammIndivMax) & ", " & KiPQ(Turnierliste.HandiViererMax) & ", " & KiPQ(Turnierliste.HandiViererGem) & ", " & Turnierliste.Mannschaft & ", " & Turnierliste.MannGrösse & ", " & Turnierliste.MannStreich & ", " & Turnierliste.Resultonly & ", " & Turnierliste.Gruppengrösse & ", " & Turnierliste.GewerteteErgebnisse & ", " &
                Turnierliste.CrAusgleich & ", " & Turnierliste.Lochspiel & ", " & Turnierliste.LochDiff1 & ", " & Turnierliste.LochDiff2 &
                ")"
                ' The command object is shared, so leftover parameters from an earlier use are
                ' removed before the 15 for this row are added.
                command.Parameters.Clear()
                ' If(value, "") turns a Nothing string into an empty string, so each parameter
                ' carries a value.
                command.Parameters.AddWithValue("?", If(Turnierliste.Turnier, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.Datum, ""))
                command.Parameters.AddWithValue("?", If(CStr(Turnierliste.DatumUhrzeit), ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_0, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_1, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_2, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_3, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_4, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArt_5, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_0, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_1, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_2, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_3, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_4, ""))
                command.Parameters.AddWithValue("?", If(Turnierliste.SpArtE_5, ""))
                ' One INSERT runs per record; clearing afterwards leaves the shared command
                ' without parameters for its next user.
                command.ExecuteNonQuery()
                command.Parameters.Clear()
            Next
            Finally
                ' Closing the file and resetting the cursor here ensures both happen even if
                ' reading or an INSERT throws.
                FileClose(1)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        End If
        ' Covers the path where the numbered file does not exist and the Try block never runs;
        ' after the Try it simply sets the cursor again.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
