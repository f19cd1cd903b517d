' Brings the database schema forward in steps, each guarded by the stored Version in AnzeigeDat. A
' method reads that value and returns with Erfolg True when it already meets the method's
' threshold. Otherwise it calls ErneuereDB (Bagger5000 does not), runs its ALTER/CREATE statements
' and writes its threshold back as the new Version. All methods share the class members command,
' commandC and dataReader, so the reader is closed before command is reused. Thresholds rise from
' 4900 through 5000, 5100, 5200, 5230 and 5240 to 5250, and Bagger5100 alters a table that
' Bagger4900 creates.
Option Strict Off
Option Explicit On

Partial Friend Class Bagger
    ''' <summary>
    ''' Adds the Lochspiel, LochDiff1 and LochDiff2 columns to Datum, fills them with false, 0 and
    ''' 0, creates the Lochmannschaft table and stamps Version 4900.
    ''' </summary>
    Public Sub Bagger4900(ByRef Erfolg As Boolean)

        '26.08.16
        'Bagger wird ab Version 4900 durchlaufen

        Dim Dateimanager As New Dateienmanager
        Dim intposAnzeige As Long = 0
        Dim intwertAnzeige As Long = 0

        ' Every failing statement below lands at Fehler, which simply ends the sub. That includes
        ' a Version value outside the Short range when it is read. Erfolg then stays False, and
        ' statements that already ran are not undone here.
        On Error GoTo Fehler

        ' Set False first so that only the two explicit success paths, already current or fully
        ' updated, report True.
        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        ' Reads Version from every row with a positive value; the final UPDATE uses the same
        ' filter, so the check and the stamp cover the same rows.
        dataReader = command.ExecuteReader
        While dataReader.Read

            Dim varVersion As Short

            varVersion = dataReader.Item("Version")

            ' Only the first row with Version > 0 is examined. Exit While stops after it. With no
            ' rows, the columns are still added.
            If varVersion >= 4900 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


            Exit While
        End While

        ' Reached when there is no row or the first row is below 4900; the reader is closed here
        ' before command runs the non-query statements.
        dataReader.Close()

        'Alte Datenbank kopieren
        ErneuereDB()

        ' Each column is added by its own statement. If one already exists, that ALTER fails,
        ' control goes to Fehler and the stored Version stays below 4900, so the step is attempted
        ' again on the next call.
        command.CommandText = "Alter TABLE Datum ADD Lochspiel bit"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Datum ADD LochDiff1 Int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Datum ADD LochDiff2 int"
        command.ExecuteNonQuery()

        ' Columns added by ALTER start out Null in existing rows. This fills them for every row
        ' with FileNR of 0 or more; a row with FileNR 3, for example, gets Lochspiel false and
        ' both LochDiff values 0.
        command.CommandText = "UPDATE Datum set Lochspiel = false, LochDiff1 = 0, LochDiff2 = 0 WHERE FileNR > -1"
        command.ExecuteNonQuery()

        ' Bagger5100 later adds columns to this table, so its ALTER statements only succeed after
        ' this CREATE has run.
        command.CommandText = "CREATE TABLE Lochmannschaft (FileNr int, TurnierNr int, LaufNr int, MannNr1 int, MannNr2 int, Mannschaftsname1 char(30), Mannschaftsname2 char(30), Ergebnis1 char(10), Ergebnis2 char(10))"
        command.ExecuteNonQuery()

        'Versionsnummer entsprechend setzen
        commandC.CommandText = ("UPDATE AnzeigeDat set Version = 4900 WHERE Version > 0")
        ' Stamped only after every statement above has succeeded, so a failure earlier leaves the
        ' old Version in place.
        commandC.ExecuteNonQuery()

        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub

    ''' <summary>
    ''' Only raises the stored Version to 5000; it makes no schema change and does not call
    ''' ErneuereDB.
    ''' </summary>
    Public Sub Bagger5000(ByRef Erfolg As Boolean)

        '11.03.18
        'Bagger wird ab  5000 durchlaufen

        Dim Dateimanager As New Dateienmanager

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            Dim varVersion As Short

            varVersion = dataReader.Item("Version")

            ' Unlike Bagger4900, the loop has no Exit While, so every row is checked and any row
            ' at 5000 or more ends the sub. With rows holding 4900 and 5100, for example, it
            ' returns at the second row without updating.
            If varVersion >= 5000 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        ' Reached when every row is below 5000 or there is none. With no rows, the UPDATE below
        ' changes nothing, yet Erfolg still becomes True.
        dataReader.Close()

        'Versionsnummer entsprechend setzen
        commandC.CommandText = ("UPDATE AnzeigeDat set Version = 5000 WHERE Version > 0")
        commandC.ExecuteNonQuery()

        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub

    ''' <summary>
    ''' Extends Lochmannschaft with eight columns, fills them with blanks and zeros, and stamps
    ''' Version 5100.
    ''' </summary>
    Public Sub Bagger5100(ByRef Erfolg As Boolean)

        '01.05.19
        'Bagger wird ab  5000 durchlaufen

        Dim Dateimanager As New Dateienmanager

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            Dim varVersion As Short

            varVersion = dataReader.Item("Version")

            If varVersion >= 5100 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        dataReader.Close()

        'Alte Datenbank kopieren
        ErneuereDB()

        ' Lochmannschaft must already exist from Bagger4900; otherwise this first ALTER fails and
        ' control goes to Fehler with the Version unchanged.
        command.CommandText = "Alter TABLE Lochmannschaft ADD MannschaftAB Char(1)"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD StartNr int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD Mannschaftsname Char(30)"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD MannNr int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD Startreihe int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD StV int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD SpV int"
        command.ExecuteNonQuery()
        command.CommandText = "Alter TABLE Lochmannschaft ADD TSpV Char(10)"
        command.ExecuteNonQuery()

        ' There is no WHERE clause, so every existing Lochmannschaft row gets '' or 0 in the eight
        ' new columns instead of Null.
        command.CommandText = "Update Lochmannschaft set MannschaftAB = '', StartNr = 0, Mannschaftsname = '', MannNr = 0, Startreihe = 0, StV = 0, SpV = 0, TSpV = ''"
        command.ExecuteNonQuery()

        'Versionsnummer entsprechend setzen
        command.CommandText = ("UPDATE AnzeigeDat set Version = 5100 WHERE Version > 0")
        command.ExecuteNonQuery()

        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub

    ''' <summary>
    ''' Guards on and stamps 5200, not 5100, and creates the Lochspielwertung table with paired
    ''' _T1/_T2 integer counters per FileNr.
    ''' </summary>
    Public Sub Bagger5100_1(ByRef Erfolg As Boolean)

        '01.05.19
        'Bagger wird ab  5000 durchlaufen

        Dim Dateimanager As New Dateienmanager

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            Dim varVersion As Short

            varVersion = dataReader.Item("Version")

            ' A database already at 5200 or later returns here, so running again after success
            ' does not try to create Lochspielwertung a second time.
            If varVersion >= 5200 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        dataReader.Close()


        'Alte Datenbank kopieren
        ErneuereDB()

        'Neue Tabelle erstellen
        command.CommandText = "Create TABLE Lochspielwertung(FileNr int, Sieg_T1 int, Sieg_T2 int, Niederlage_T1 int, Niederlage_T2 int, Allsquare_T1 int, Allsquare_T2 int)"
        command.ExecuteNonQuery()

        'Versionsnummer entsprechend setzen
        command.CommandText = ("UPDATE AnzeigeDat set Version = 5200 WHERE Version > 0")
        command.ExecuteNonQuery()


        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub

    ''' <summary>
    ''' Creates Distanzen with PlatzName plus 162 Distanz columns. It then copies the Distanz_0k and
    ''' Distanz_1k values of qualifying PlatzDat rows into the Distanz_2k and Distanz_4k columns,
    ''' and stamps 5230.
    ''' </summary>
    Public Sub Bagger5100_4(ByRef Erfolg As Boolean)

        '27.10.21
        'Bagger wird ab  5000 durchlaufen

        Dim intposAnzeige As Short
        Dim intwertAnzeige As Short
        Dim varVersion As Short
        Dim strFeldInhalt As String

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            varVersion = dataReader.Item("Version")

            If varVersion >= 5230 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        dataReader.Close()


        'Alte Datenbank kopieren
        ErneuereDB()

        'Neue Tabelle erstellen
        command.CommandText = "Create TABLE Distanzen (PlatzName char(40))"
        command.ExecuteNonQuery()


        ' An outer index of 0 to 5 and an inner index of 0 to 26 give 6 × 27 = 162 integer
        ' columns, added with one ALTER each.
        For intposAnzeige = 0 To 5

            For intwertAnzeige = 0 To 26

                ' The two numbers are written side by side without a separator: 2 and 13 give 213,
                ' and 0 and 5 give 05, hence Distanz_213 and Distanz_05. Because the first number
                ' is a single digit, no two pairs produce the same name.
                strFeldInhalt = intposAnzeige.ToString & intwertAnzeige.ToString

                ' The literal ends in ADD without a space, but the next piece starts with one,
                ' giving for example ADD Distanz_05 int.
                command.CommandText = "Alter TABLE Distanzen ADD" & " Distanz_" & strFeldInhalt & " int"
                command.ExecuteNonQuery()

            Next
        Next

        ' The SELECT ... INTO below creates Trashneu as a new table, so Kille_Trash is handed that
        ' name beforehand.
        Kille_Trash("Trashneu")

        ' Takes Name and the 54 columns Distanz_00 to Distanz_026 and Distanz_10 to Distanz_126
        ' from PlatzDat. Only rows where the first value of either group is positive are kept; a
        ' row with Distanz_00 = 0 and Distanz_10 = 0 is not copied even if its later values are
        ' set.
        command.CommandText = "SELECT Name, Distanz_00, Distanz_01, Distanz_02, Distanz_03, Distanz_04, Distanz_05, Distanz_06, Distanz_07, Distanz_08, Distanz_09, Distanz_010, Distanz_011, Distanz_012, " &
                              "Distanz_013, Distanz_014, Distanz_015, Distanz_016, Distanz_017, Distanz_018, Distanz_019, Distanz_020, Distanz_021, Distanz_022, Distanz_023, Distanz_024, Distanz_025, Distanz_026, " &
                              "Distanz_10, Distanz_11, Distanz_12, Distanz_13, Distanz_14, Distanz_15, Distanz_16, Distanz_17, Distanz_18, Distanz_19, Distanz_110, Distanz_111, Distanz_112, " &
                              "Distanz_113, Distanz_114, Distanz_115, Distanz_116, Distanz_117, Distanz_118, Distanz_119, Distanz_120, Distanz_121, Distanz_122, Distanz_123, Distanz_124, Distanz_125, Distanz_126 INTO Trashneu " &
                              "FROM PlatzDat WHERE Distanz_00 > 0 or Distanz_10 > 0"


        command.ExecuteNonQuery()

        'Alte Datenbank kopieren
        ErneuereDB()


        ' Trashneu is read back after the second ErneuereDB call, and each of its rows becomes one
        ' Distanzen row.
        command.CommandText = "SELECT * FROM Trashneu"
        dataReader = command.ExecuteReader

        While dataReader.Read

            ' Values move by group: Distanz_0k goes to Distanz_2k and Distanz_1k to Distanz_4k, so
            ' Distanz_013 lands in Distanz_213. Groups 0, 1, 3 and 5 of the new row are not set.
            ' Name goes into PlatzName with each single quote doubled so the SQL literal stays
            ' closed, and the distances are concatenated into the statement as text.
            commandC.CommandText = ("Insert into Distanzen(Platzname, Distanz_20, Distanz_21, Distanz_22, Distanz_23, Distanz_24, Distanz_25, Distanz_26, Distanz_27, Distanz_28, Distanz_29, Distanz_210, Distanz_211, Distanz_212, " &
                                    "Distanz_213, Distanz_214, Distanz_215, Distanz_216, Distanz_217, Distanz_218, Distanz_219, Distanz_220, Distanz_221, Distanz_222, Distanz_223, Distanz_224, Distanz_225, Distanz_226, " &
                                                                  "Distanz_40, Distanz_41, Distanz_42, Distanz_43, Distanz_44, Distanz_45, Distanz_46, Distanz_47, Distanz_48, Distanz_49, Distanz_410, Distanz_411, Distanz_412, " &
                                    "Distanz_413, Distanz_414, Distanz_415, Distanz_416, Distanz_417, Distanz_418, Distanz_419, Distanz_420, Distanz_421, Distanz_422, Distanz_423, Distanz_424, Distanz_425, Distanz_426) Values ('" _
                      & Replace(dataReader.Item("Name").ToString, "'", "''") & "', " _
                      & dataReader.Item("Distanz_00") & ", " _
                      & dataReader.Item("Distanz_01") & ", " _
                      & dataReader.Item("Distanz_02") & ", " _
                      & dataReader.Item("Distanz_03") & ", " _
                      & dataReader.Item("Distanz_04") & ", " _
                      & dataReader.Item("Distanz_05") & ", " _
                      & dataReader.Item("Distanz_06") & ", " _
                      & dataReader.Item("Distanz_07") & ", " _
                      & dataReader.Item("Distanz_08") & ", " _
                      & dataReader.Item("Distanz_09") & ", " _
                      & dataReader.Item("Distanz_010") & ", " _
                      & dataReader.Item("Distanz_011") & ", " _
                      & dataReader.Item("Distanz_012") & ", " _
                      & dataReader.Item("Distanz_013") & ", " _
                      & dataReader.Item("Distanz_014") & ", " _
                      & dataReader.Item("Distanz_015") & ", " _
                      & dataReader.Item("Distanz_016") & ", " _
                      & dataReader.Item("Distanz_017") & ", " _
                      & dataReader.Item("Distanz_018") & ", " _
                      & dataReader.Item("Distanz_019") & ", " _
                      & dataReader.Item("Distanz_020") & ", " _
                      & dataReader.Item("Distanz_021") & ", " _
                      & dataReader.Item("Distanz_022") & ", " _
                      & dataReader.Item("Distanz_023") & ", " _
                      & dataReader.Item("Distanz_024") & ", " _
                      & dataReader.Item("Distanz_025") & ", " _
                      & dataReader.Item("Distanz_026") & ", " _
                      & dataReader.Item("Distanz_10") & ", " _
                      & dataReader.Item("Distanz_11") & ", " _
                      & dataReader.Item("Distanz_12") & ", " _
                      & dataReader.Item("Distanz_13") & ", " _
                      & dataReader.Item("Distanz_14") & ", " _
                      & dataReader.Item("Distanz_15") & ", " _
                      & dataReader.Item("Distanz_16") & ", " _
                      & dataReader.Item("Distanz_17") & ", " _
                      & dataReader.Item("Distanz_18") & ", " _
                      & dataReader.Item("Distanz_19") & ", " _
                      & dataReader.Item("Distanz_110") & ", " _
                      & dataReader.Item("Distanz_111") & ", " _
                      & dataReader.Item("Distanz_112") & ", " _
                      & dataReader.Item("Distanz_113") & ", " _
                      & dataReader.Item("Distanz_114") & ", " _
                      & dataReader.Item("Distanz_115") & ", " _
                      & dataReader.Item("Distanz_116") & ", " _
                      & dataReader.Item("Distanz_117") & ", " _
                      & dataReader.Item("Distanz_118") & ", " _
                      & dataReader.Item("Distanz_119") & ", " _
                      & dataReader.Item("Distanz_120") & ", " _
                      & dataReader.Item("Distanz_121") & ", " _
                      & dataReader.Item("Distanz_122") & ", " _
                      & dataReader.Item("Distanz_123") & ", " _
                      & dataReader.Item("Distanz_124") & ", " _
                      & dataReader.Item("Distanz_125") & ", " _
                      & dataReader.Item("Distanz_126") & ")")

            ' commandC executes each insert while the reader opened through command stays open
            ' over Trashneu.
            commandC.ExecuteNonQuery()

        End While

        ' Closed before command is reused for the version stamp.
        dataReader.Close()


        'Versionsnummer entsprechend setzen
        command.CommandText = ("UPDATE AnzeigeDat set Version = 5230 WHERE Version > 0")
        command.ExecuteNonQuery()


        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub
    ''' <summary>
    ''' Creates the PinPosition table, with two comment texts and eighteen Hole text fields per
    ''' FileNr and TurnierNr, and stamps 5240.
    ''' </summary>
    Public Sub Bagger5100_5(ByRef Erfolg As Boolean)

        '11.11.21

        Dim varVersion As Short

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            varVersion = dataReader.Item("Version")

            If varVersion >= 5240 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        dataReader.Close()


        'Alte Datenbank kopieren
        ErneuereDB()

        'Neue Tabelle erstellen
        command.CommandText = "Create TABLE PinPosition (FileNr int, TurnierNr int, Comment_1 char(255), Comment_2 char(255), Hole_1 char(15), Hole_2 char(15), Hole_3 char(15), Hole_4 char(15), Hole_5 char(15), Hole_6 char(15), " &
                              "Hole_7 char(15), Hole_8 char(15), Hole_9 char(15), Hole_10 char(15), Hole_11 char(15), Hole_12 char(15), Hole_13 char(15), Hole_14 char(15), Hole_15 char(15), Hole_16 char(15), " &
                              "Hole_17 char(15), Hole_18 char(15))"
        command.ExecuteNonQuery()

        'Versionsnummer entsprechend setzen
        command.CommandText = ("UPDATE AnzeigeDat set Version = 5240 WHERE Version > 0")
        command.ExecuteNonQuery()


        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub
    ''' <summary>
    ''' Creates the Sonderpreis table keyed by FileNr and TurnierNr, with Distanz held as text, and
    ''' stamps 5250.
    ''' </summary>
    Public Sub Bagger5100_6(ByRef Erfolg As Boolean)

        '11.11.21

        Dim varVersion As Short

        On Error GoTo Fehler

        Erfolg = False

        'Bestimmen ob Änderungen notwendig sind.
        'Es wird die letzte Anzeige Turnier der Turnier- oder Spieldaten bestimmt
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
        While dataReader.Read

            varVersion = dataReader.Item("Version")

            ' This is the highest threshold in these methods, so a database stamped 5250 returns
            ' at the first check of every method here.
            If varVersion >= 5250 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If


        End While

        dataReader.Close()


        'Alte Datenbank kopieren
        ErneuereDB()

        'Neue Tabelle erstellen
        command.CommandText = "Create TABLE Sonderpreis (FileNr int, TurnierNr int, Preis char(25), Loch int, sex int, SiegerNr int, Distanz char(10))"
        command.ExecuteNonQuery()

        'Versionsnummer entsprechend setzen
        command.CommandText = ("UPDATE AnzeigeDat set Version = 5250 WHERE Version > 0")
        command.ExecuteNonQuery()


        Erfolg = True

        Exit Sub

Fehler: ' Fehler-Behandlung
10:
    End Sub
End Class
