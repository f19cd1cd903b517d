' Brings the database to version 5220 in one pass, or returns at once when AnzeigeDat already
' carries 5220 or higher. It creates the Einstellungen table and gives each tournament in Datum a
' settings row whose values depend on its date band. It also adds default rows keyed by FileNr -1
' and -2, scales four ScrHcpTeiler2 columns of some tournaments by ten, creates Scorekarte and
' finally stamps the version. Matching tournaments are staged in the scratch table Trashneu and
' read through command, while each insert or update goes through commandC; ErneuereDB is called
' between the stages.
Partial Friend Class Bagger
    ''' <summary>
    ''' Erfolg is True when the version was already 5220 or higher, or when every step has run. It
    ''' is False when any step raised an error.
    ''' </summary>
    Public Sub Bagger5100_3(ByRef Erfolg As Boolean)
        Dim Anweisung As String
        ' This is the default row for FileNr -1. It is built here but only executed after the
        ' pre-2011 rows are in, and its values equal the 2016-on set and the -2 row.
        Anweisung = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, Auswahl_high, Australien_low, Australien_high) Values (-1, 0, 540, 265, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 0, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 0, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 0, 0, 1, 2, 3, 4, 5, 10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
        ' Any runtime error, including a failed SQL statement, jumps to label 10 at the end, so
        ' Erfolg keeps the False set below and the version stamp is never written.
        On Error GoTo 10
        Erfolg = False
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            Dim VersionNr As Short = CShort(dataReader("Version"))
            ' One row at 5220 or above is enough to skip the whole upgrade; the reader is closed
            ' before returning. A stored value above 32767 cannot pass CShort and ends in the
            ' error handler.
            If VersionNr >= 5220 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If
        Loop
        dataReader.Close()

        ' Create TABLE fails if Einstellungen already exists, which sends control to the error
        ' handler. The version check above keeps this from running on a database that is already
        ' upgraded.
        command.CommandText = "Create TABLE Einstellungen(FileNr int, TurnierNr int, Handimax int, Stammmax int, Klasse_1 int, Klasse_2 int, Klasse_3 int, Klasse_4 int, Klasse_5 int, Klasse_6 int, BZ18_unten_1 int, BZ18_unten_2 int, BZ18_unten_3 int, BZ18_unten_4 int, BZ18_unten_5 int, BZ18_unten_6 int, BZ18_oben_1 int, BZ18_oben_2 int, BZ18_oben_3 int, BZ18_oben_4 int, BZ18_oben_5 int, BZ18_oben_6 int, BZ9_unten_1 int, BZ9_unten_2 int, BZ9_unten_3 int, BZ9_unten_4 int, BZ9_unten_5 int, BZ9_unten_6 int, BZ9_oben_1 int, BZ9_oben_2 int, BZ9_oben_3 int, BZ9_oben_4 int, BZ9_oben_5 int, BZ9_oben_6 int, Überspielung_1 int, Überspielung_2 int, Überspielung_3 int, Überspielung_4 int, Überspielung_5 int, Überspielung_6 int, Unterspielung_1 int, Unterspielung_2 int, Unterspielung_3 int, Unterspielung_4 int, Unterspielung_5 int, Unterspielung_6 int, Vierer_low int, Vierer_high int, Vierball_low int, Vierball_high int, Chapman_low int, Chapman_high int, Aggregat_low int, Aggregat_high int, Auswahl_low int, Auswahl_high int, Australien_low int, Australien_high int)"
        command.ExecuteNonQuery()

        ErneuereDB()
        Kille_Trash("Trashneu")
        ' SELECT INTO creates Trashneu and fails if that table exists, so Kille_Trash is called
        ' with the same name first. Dates are compared as yyyymmdd strings, so the three bands (up
        ' to 20101231, 20110101 to 20151231, from 20160101) meet without a gap at day level.
        command.CommandText = "SELECT FileNr, TurnierNr INTO Trashneu FROM Datum WHERE Datum <= '20101231'"
        command.ExecuteNonQuery()
        command.CommandText = "SELECT FileNr, TurnierNr FROM Trashneu"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' The pre-2011 values differ from the 2016-on set in several places: Stammmax is 360
            ' instead of 265, BZ18_unten_5 is 31, BZ9_unten is -1, -1, 35, 34, 33, 0, BZ9_oben
            ' starts with two -1 values, and Überspielung_5 is 2. The insert runs on commandC
            ' while the reader on command stays open.
            commandC.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, Auswahl_high, Australien_low, Australien_high) Values (" & dataReader("FileNr") & ", " & dataReader("TurnierNr") & ", 540, 360, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 31, 0, 36, 36, 36, 36, 36, 36, -1, -1, 35, 34, 33, 0, -1, -1, 36, 36, 36, 36, 1, 1, 1, 1, 2, 0, 1, 2, 3, 4, 5, 10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close()
        ErneuereDB()
        commandC.CommandText = Anweisung
        commandC.ExecuteNonQuery()
        Kille_Trash("Trashneu")
        command.CommandText = "SELECT FileNr, TurnierNr INTO Trashneu FROM Datum WHERE Datum >= '20110101' and Datum <= '20151231'"
        command.ExecuteNonQuery()
        command.CommandText = "SELECT FileNr, TurnierNr FROM Trashneu"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' Rows for 2011 to 2015 keep Stammmax 360, BZ18_unten_5 31 and Überspielung_5 2 from
            ' the older band. Their BZ9_unten become -1, 35, 35, 34, 33, 0, and BZ9_oben becomes
            ' -1 followed by five 36s.
            commandC.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, Auswahl_high, Australien_low, Australien_high) Values (" & dataReader("FileNr") & ", " & dataReader("TurnierNr") & ", 540, 360, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 31, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 33, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 2, 0, 1, 2, 3, 4, 5, 10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close()

        ErneuereDB()
        Kille_Trash("Trashneu")
        command.CommandText = "SELECT FileNr, TurnierNr INTO Trashneu FROM Datum WHERE Datum >= '20160101'"
        command.ExecuteNonQuery()
        command.CommandText = "SELECT FileNr, TurnierNr FROM Trashneu"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' From 2016 on, a tournament gets the same values as the -1 and -2 default rows; only
            ' FileNr and TurnierNr come from the tournament.
            commandC.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, Auswahl_high, Australien_low, Australien_high) Values (" & dataReader("FileNr") & ", " & dataReader("TurnierNr") & ", 540, 265, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 0, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 0, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 0, 0, 1, 2, 3, 4, 5, 10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close()

        ErneuereDB()

        ' This second default row uses FileNr -2 and TurnierNr 0 and has the same values as the -1
        ' row.
        command.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, Auswahl_high, Australien_low, Australien_high) Values (-2, 0, 540, 265, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 0, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 0, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 0, 0, 1, 2, 3, 4, 5, 10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
        command.ExecuteNonQuery()
        ErneuereDB()

        Kille_Trash("Trashneu")
        ' Only tournaments with Turnierart 7 and ScrHcpTeiler1_1 of 0 are picked. Their keys and
        ' four divisors are copied to Trashneu, so Datum can be updated while the copy is being
        ' read.
        command.CommandText = "SELECT FileNr, TurnierNr, ScrHcpTeiler2_0, ScrHcpTeiler2_1, ScrHcpTeiler2_2, ScrHcpTeiler2_3 INTO Trashneu FROM Datum WHERE ScrHcpTeiler1_1 = 0 and Turnierart = " & 7 & ""
        command.ExecuteNonQuery()
        command.CommandText = "SELECT * FROM Trashneu"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' Each divisor is multiplied by ten, so a ScrHcpTeiler2_1 of 5 is written back as 50.
            ' Running this step again would multiply a second time; the version stamp written at
            ' the end is what keeps later calls from reaching it.
            commandC.CommandText = "Update Datum set ScrHcpTeiler2_0 = " & dataReader("ScrHcpTeiler2_0") * 10 & ", ScrHcpTeiler2_1 = " & dataReader("ScrHcpTeiler2_1") * 10 & ", ScrHcpTeiler2_2 = " & dataReader("ScrHcpTeiler2_2") * 10 & ", ScrHcpTeiler2_3 = " & dataReader("ScrHcpTeiler2_3") * 10 & " Where FileNr = " & dataReader("FileNr") & " and TurnierNr = " & dataReader("TurnierNr") & ""
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close()
        Kille_Trash("Trashneu")
        ' Scorekarte is created empty, with one row per FileNr and TurnierNr and a 150-character
        ' Zusatz text.
        command.CommandText = "Create TABLE Scorekarte(FileNr int, TurnierNr int, Zusatz char(150))"
        command.ExecuteNonQuery()

20:
        ' Control reaches this by falling through from the steps above. It stamps 5220 on the same
        ' AnzeigeDat rows that the check at the start reads, so the next call returns early.
        command.CommandText = "UPDATE AnzeigeDat set Version = 5220 WHERE Version > 0"
        command.ExecuteNonQuery()
        ' Exit Sub keeps control from running into label 10. Apart from the early return, this is
        ' the only place Erfolg becomes True.
        Erfolg = True
        Exit Sub

10:
    End Sub
End Class
