' Copies the game records of the current tournament into the Jahr database table. Speicher_Spiel
' first reads the tournament number from Datum.dat and passes it to Tod_DBank. It then walks every
' record of Spiel.dat and issues one INSERT per valid record through the shared command object.
' The insert values are built by string concatenation, and the wait cursor is shown while this
' runs.
Option Strict Off
Option Explicit On

Partial Friend Class Dateienmanager
#Region "Spiel"
    Public Sub Speicher_Spiel()

        Dim Spiel As Rangtyp
        Dim Datum, My_Datum As DatumTyp
        Dim AnzSatz, i, FileNr As Short

        ' Without Datum.dat there is no tournament number, so nothing is stored and the cursor
        ' stays unchanged.
        If Not Exists("Datum.dat") Then Exit Sub

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Only record 1 of Datum.dat is read, so the layout of DatumTyp must match the file's
        ' record size.
        FileNr = FreeFile()
        FileOpen(FileNr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(FileNr, Datum, 1)
        FileClose(FileNr)


        ' From here on FileNr is no longer a file handle but the number from Val(File), which is
        ' written into the FileNr column of every inserted row; text that is not numeric yields 0.
        FileNr = Val(File)
        Tod_DBank("Jahr", False, Datum.TurnierNr)

        If Exists("Spiel.dat") Then
            ' Spiel.dat is opened on fixed unit 1.
            FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
            Try
            ' The record count is the file length divided by the record size; for example, 4800
            ' bytes with 240-byte records gives 20.
            AnzSatz = LOF(1) / Len(Spiel)

            ' Speicher-Schleife
            For i = 1 To AnzSatz
                FileGet(1, Spiel, i)
                ' Records with NR of 0 or less are skipped and produce no row.
                If Spiel.NR > 0 Then
                    ' SpArt goes in quotes with embedded single quotes doubled, Stamm,
                    ' GesNettostamm and CrErgebnis pass through KiPQ, and all other values are
                    ' appended as they are; the column list and value list must stay in the same
                    ' order.
                    command.CommandText = "INSERT INTO Jahr (FileNr, NR, SpArt, TeamNr_0, TeamNr_1, TeamNr_2, TeamNr_3, TeamHandi_0, TeamHandi_1, TeamHandi_2, TeamHandi_3, Stamm, Pro, Ak, PNr, AlterKlasse, NettoKlasse, Brutto_0, Brutto_1, Brutto_2, Brutto_3, Brutto_4, Brutto_5, Brutto_6, Brutto_7, Brutto_8, Brutto_9, Brutto_10, Brutto_11, Brutto_12, Brutto_13, Brutto_14, Brutto_15, Brutto_16, Brutto_17, " &
                                                "Netto_0, Netto_1, Netto_2, Netto_3, Netto_4, Netto_5, Netto_6, Netto_7, Netto_8, Netto_9, Netto_10, Netto_11, Netto_12, Netto_13, Netto_14, Netto_15, Netto_16, Netto_17, GesBrutto, GesNettostamm, GesPktBrutto, GesPktNetto, GewNettoPkt, RangBruttoSpArt, RangNettoSpArt, RangNettoKlasse, Status, Farbe, TurnierNr, Geschlecht, MannNr, crErgebnis, Neun_1, Neun_2) VALUES (" &
                                                FileNr & ", " & Spiel.NR & ", '" & Replace(Spiel.SpArt, "'", "''") & "', " &
                                                Spiel.TeamNr(0) & ", " & Spiel.TeamNr(1) & ", " & Spiel.TeamNr(2) & ", " & Spiel.TeamNr(3) & ", " & Spiel.TeamHandi(0) & ", " & Spiel.TeamHandi(1) & ", " & Spiel.TeamHandi(2) & ", " & Spiel.TeamHandi(3) & ", " & KiPQ(Spiel.Stamm) & ", " & Spiel.Pro & ", " & Spiel.AK & ", " & Spiel.PNr & ", " & Spiel.AlterKlasse & ", " & Spiel.NettoKlasse & ", " &
                                                Spiel.Brutto(0) & ", " & Spiel.Brutto(1) & ", " & Spiel.Brutto(2) & ", " & Spiel.Brutto(3) & ", " & Spiel.Brutto(4) & ", " & Spiel.Brutto(5) & ", " & Spiel.Brutto(6) & ", " & Spiel.Brutto(7) & ", " & Spiel.Brutto(8) & ", " & Spiel.Brutto(9) & ", " & Spiel.Brutto(10) & ", " & Spiel.Brutto(11) & ", " & Spiel.Brutto(12) & ", " & Spiel.Brutto(13) & ", " & Spiel.Brutto(14) & ", " & Spiel.Brutto(15) & ", " & Spiel.Brutto(16) & ", " & Spiel.Brutto(17) & ", " &
                                                Spiel.Netto(0) & ", " & Spiel.Netto(1) & ", " & Spiel.Netto(2) & ", " & Spiel.Netto(3) & ", " & Spiel.Netto(4) & ", " & Spiel.Netto(5) & ", " & Spiel.Netto(6) & ", " & Spiel.Netto(7) & ", " & Spiel.Netto(8) & ", " & Spiel.Netto(9) & ", " & Spiel.Netto(10) & ", " & Spiel.Netto(11) & ", " & Spiel.Netto(12) & ", " & Spiel.Netto(13) & ", " & Spiel.Netto(14) & ", " & Spiel.Netto(15) & ", " & Spiel.Netto(16) & ", " & Spiel.Netto(17) & ", " &
                                                Spiel.GesBrutto & ", " & KiPQ(Spiel.GesNettostamm) & ", " & Spiel.GesPktBrutto & ", " & Spiel.GesPktNetto & ", " & Spiel.GewNettoPkt & ", " & Spiel.RangBruttoSpArt & ", " & Spiel.RangNettoSpArt & ", " & Spiel.RangNettoKlasse & ", " & Spiel.Status & ", " & Spiel.Farbe & ", " & Spiel.TurnierNr & ", " & Spiel.Geschlecht & ", " & Spiel.MannNr & ", " & KiPQ(Spiel.CrErgebnis) & ", " & Spiel.Neun_1 & ", " & Spiel.Neun_2 & ")"

                    command.ExecuteNonQuery()

                End If ' Spiel.NR > 0 
            Next
            Finally
            ' The Finally block closes Spiel.dat and restores the cursor even when an INSERT
            ' throws partway through the loop.
            FileClose(1)
            Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        End If ' Exists

        ' This line restores the cursor on the path where Spiel.dat does not exist.
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

End Class
