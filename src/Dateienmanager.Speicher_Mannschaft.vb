' Copies fixed-length record files into database tables through the shared command object, keyed
' by the numeric value of File and, for some tables, also by TurnAktuellNr. Each Speicher_ routine
' first calls Tod_DBank to delete the rows it is about to rewrite, then reads every record with
' FileGet and inserts one row per record, so repeating a run does not duplicate rows. Each routine
' opens its file as file number 1 and closes it before returning. Hole_General_Dateien rebuilds
' working files from the database, and Nutzerdaten reads the owner name.
Partial Friend Class Dateienmanager

    Sub Speicher_Team()

        Dim g, p As TeamNeutyp

        Dim X, Z As Short
        ' Sizes SpNr to four elements (indices 0 to 3), which map to SpNr_1 to SpNr_4, before
        ' Len(g) is taken as the record length.
        ReDim g.SpNr(3)
        Z = 0

        ' Removes only the rows of this file and the current TurnierNr, so rows of other days stay
        ' in TeamFile.
        Call Tod_DBank("TeamFile", False, True)

        If Exists("TeamFile.dat") Then
            FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(g))
            ' The record count is the file length divided by the record length; an empty file runs
            ' no iterations.
            For X = 1 To LOF(1) / Len(g)
                FileGet(1, g, X)

                ' Z counts inserted rows in file order (1, 2, 3 …) and is stored as LaufId.
                Z = Z + 1

                command.CommandText = "INSERT INTO TeamFile (FileNr, TurnierNr, TeamNr, SpNr_1, SpNr_2, SpNr_3, SpNr_4, LaufId) VALUES (" & Val(File) & ", " & g.TurnierNr & ", " & g.TeamNr & ", " & g.SpNr(0) & ", " & g.SpNr(1) & ", " & g.SpNr(2) & ", " & g.SpNr(3) & ", " & Z & ")"
                command.ExecuteNonQuery()

            Next X
            FileClose(1)
        End If
        ' Teamlist: the teams of all days of the file with their players, as TeamName_TeamNr and the series ranking read them.
        command.Parameters.Clear()
        ' One positional parameter serves both following statements; it is not cleared between
        ' them, so each single ? gets FileNr.
        command.Parameters.AddWithValue("@FileNr", Val(File))
        command.CommandText = "DELETE FROM Teamlist WHERE FileNr = ?"
        command.ExecuteNonQuery()
        ' Rebuilds Teamlist from every TurnierNr of this file, not only the current one, and fills
        ' IdNr_1 to IdNr_4 with the same values as SpNr_1 to SpNr_4.
        command.CommandText = "INSERT INTO Teamlist (FileNr, TeamNr, SpNr_1, SpNr_2, SpNr_3, SpNr_4, IdNr_1, IdNr_2, IdNr_3, IdNr_4) SELECT FileNr, TeamNr, SpNr_1, SpNr_2, SpNr_3, SpNr_4, SpNr_1, SpNr_2, SpNr_3, SpNr_4 FROM TeamFile WHERE FileNr = ?"
        command.ExecuteNonQuery()
        command.Parameters.Clear()

    End Sub

    ''' <summary>
    ''' Builds the DELETE from the flags: OhneFile alone empties the whole table; no flags filters
    ''' by FileNr; MitTurnierNr filters by FileNr and TurnAktuellNr whatever OhneFile is. Example:
    ''' Datei "Mannschaft", File "12", no flags gives DELETE * FROM Mannschaft WHERE FileNr = 12.
    ''' </summary>
    Sub Tod_DBank(ByRef Datei As String, Optional ByRef OhneFile As Boolean = False, Optional ByRef MitTurnierNr As Boolean = False)
        If OhneFile And Not MitTurnierNr Then
            command.CommandText = "DELETE * FROM " & Datei & ""
        ElseIf Not OhneFile And Not MitTurnierNr Then
            command.CommandText = "DELETE * FROM " & Datei & " WHERE FileNr = " & Val(File) & ""
        ElseIf MitTurnierNr Then
            command.CommandText = "DELETE * FROM " & Datei & " WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
        End If
        command.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Stores Mannschaft.&lt;File&gt; (all teams of the file) and Mannflight.dat (the team flights
    ''' of this tournament) in the tables Mannschaft and Mannflights, as Hole_TournamentDateien and
    ''' Hole_TurnierDateien read them back.
    ''' </summary>
    Sub Speicher_Mannschaft()
        Dim M As MannschaftTyp, MF As MannFlightTyp
        Dim X As Short

        ' Mannschaft is cleared for every day of the file, while Mannflights below is cleared only
        ' for the current TurnierNr.
        Call Tod_DBank("Mannschaft")
        If Exists("Mannschaft." & File) Then
            FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(M))
            For X = 1 To LOF(1) / Len(M)
                FileGet(1, M, X)
                ' Parameters are positional, so the order of the AddWithValue calls must match the
                ' order of the ? marks.
                command.CommandText = "INSERT INTO Mannschaft (FileNr, TurnierNr, MannNr, MannName, GesBrutto, GesNettostamm, crErgebnis) VALUES (?, ?, ?, ?, ?, ?, ?)"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@FileNr", CShort(Val(File)))
                command.Parameters.AddWithValue("@TurnierNr", M.TurnierNr)
                command.Parameters.AddWithValue("@MannNr", M.MannNR)
                ' If() turns a Nothing string field into "" and RTrim drops the padding of the
                ' fixed-length field.
                command.Parameters.AddWithValue("@MannName", RTrim(If(M.Mannschaftsname, "")))
                command.Parameters.AddWithValue("@GesBrutto", M.GesBrutto)
                command.Parameters.AddWithValue("@GesNettostamm", M.GesNettostamm)
                command.Parameters.AddWithValue("@crErgebnis", M.crErgebnis)
                command.ExecuteNonQuery()
            Next X
            command.Parameters.Clear()
            FileClose(1)
        End If

        Call Tod_DBank("Mannflights", False, True)
        If Exists("Mannflight.dat") Then
            FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(MF))
            For X = 1 To LOF(1) / Len(MF)
                FileGet(1, MF, X)
                command.CommandText = "INSERT INTO Mannflights (FileNr, TurnierNr, MannNr, TeamNr, Lauf) VALUES (?, ?, ?, ?, ?)"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@FileNr", CShort(Val(File)))
                command.Parameters.AddWithValue("@TurnierNr", MF.TurnierNr)
                command.Parameters.AddWithValue("@MannNr", MF.MannNR)
                command.Parameters.AddWithValue("@TeamNr", MF.TeamNr)
                command.Parameters.AddWithValue("@Lauf", MF.Lauf)
                command.ExecuteNonQuery()
            Next X
            command.Parameters.Clear()
            FileClose(1)
        End If
    End Sub

    ''' <summary>
    ''' Stores Lochmannschaft.dat in the table Lochmannschaft, as Hole_TurnierDateien reads it
    ''' back (SpV and StV ten times larger).
    ''' </summary>
    Sub Speicher_LochMannschaft()
        Dim L As LochMannschaftTyp
        Dim X As Short

        ' Only the current TurnierNr of this file is replaced.
        Call Tod_DBank("Lochmannschaft", False, True)
        If Exists("Lochmannschaft.dat") Then
            FileOpen(1, "Lochmannschaft.dat", OpenMode.Random, , , Len(L))
            For X = 1 To LOF(1) / Len(L)
                FileGet(1, L, X)
                command.CommandText = "INSERT INTO Lochmannschaft (FileNr, TurnierNr, LaufNr, MannNr1, MannNr2, Mannschaftsname1, Mannschaftsname2, Ergebnis1, Ergebnis2, MannschaftAB, StartNr, Mannschaftsname, MannNr, Startreihe, StV, SpV, TSpV) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@FileNr", CInt(Val(File)))
                command.Parameters.AddWithValue("@TurnierNr", L.TurnierNr)
                command.Parameters.AddWithValue("@LaufNr", L.LaufNr)
                command.Parameters.AddWithValue("@MannNr1", L.MannNR1)
                command.Parameters.AddWithValue("@MannNr2", L.MannNR2)
                command.Parameters.AddWithValue("@Mannschaftsname1", RTrim(If(L.Mannschaftsname1, "")))
                command.Parameters.AddWithValue("@Mannschaftsname2", RTrim(If(L.Mannschaftsname2, "")))
                command.Parameters.AddWithValue("@Ergebnis1", RTrim(If(L.Ergebnis1, "")))
                command.Parameters.AddWithValue("@Ergebnis2", RTrim(If(L.Ergebnis2, "")))
                command.Parameters.AddWithValue("@MannschaftAB", RTrim(If(L.MannschaftAB, "")))
                command.Parameters.AddWithValue("@StartNr", L.StartNr)
                command.Parameters.AddWithValue("@Mannschaftsname", RTrim(If(L.Mannschaftsname, "")))
                command.Parameters.AddWithValue("@MannNr", L.MannNr)
                command.Parameters.AddWithValue("@Startreihe", L.Startreihe)
                ' StV and SpV are stored as integers times ten; CInt rounds to the nearest
                ' integer, so 1.5 becomes 15 and 2.45 becomes about 24 or 25 depending on
                ' floating-point representation.
                command.Parameters.AddWithValue("@StV", CInt(L.StV * 10))
                command.Parameters.AddWithValue("@SpV", CInt(L.SpV * 10))
                command.Parameters.AddWithValue("@TSpV", RTrim(If(L.TSpV, "")))
                command.ExecuteNonQuery()
            Next X
            command.Parameters.Clear()
            FileClose(1)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the working files of the open series and day from the database, e.g. after
    ''' RollBack has put back the saved database. The general tables have no working files (they
    ''' are read from the database where used), so with nothing open (the start) nothing is done.
    ''' </summary>
    Public Sub Hole_General_Dateien()
        If File = "" Then Exit Sub
        Hole_TournamentDateien()
        ' Day files are rebuilt only when a day is selected (TurnAktuellNr above zero).
        If TurnAktuellNr > 0 Then Hole_TurnierDateien(TurnAktuellNr)
    End Sub

    ''' <summary>
    ''' Reads the owner's name from the table Eigner into Eigner. False when the table cannot be
    ''' read. Handicap, DefKenn and DemoVers are left as they are.
    ''' </summary>
    Public Function Nutzerdaten(ByRef Eigner As String, ByRef Handicap() As Integer, ByRef DefKenn As String, ByRef DemoVers As Boolean) As Boolean
        Try
            command.CommandText = "SELECT Eignername FROM Eigner"
            dataReader = command.ExecuteReader
            ' Reset before reading, so an empty table or a null name yields "" and still returns
            ' True; only the first row is used.
            Eigner = ""
            If dataReader.Read Then
                If Not DBNull.Value.Equals(dataReader("Eignername")) Then Eigner = RTrim(dataReader("Eignername"))
            End If
            dataReader.Close()
            ' Reached only when no exception occurred; otherwise the function keeps its default
            ' False.
            Nutzerdaten = True
        Catch
            ' The reader may not have been created yet if ExecuteReader failed, hence the Nothing
            ' check.
            If dataReader IsNot Nothing Then dataReader.Close()
        End Try
    End Function
End Class
