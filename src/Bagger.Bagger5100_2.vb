' Upgrades the database schema and its data to version 5210, running only when no AnzeigeDat row
' already carries a Version of 5210 or higher. After ErneuereDB it goes through these steps in
' order: it builds a new TeamFile table from the comma lists in Team, empties and widens Divers,
' adds player and id columns to Teamlist for teams numbered from 5000, moves the class, handicap
' and SpArt values of Datum into their ME columns through a staging table, adds a Kultur setting
' and multiplies the Labeldat margins by 100. The shared command, commandC and dataReader fields
' carry every query, and each reader is closed before the next query runs. The version is stamped
' at the very end, so a run that stops at an error leaves the version unchanged and the upgrade
' runs again on the next call.
Partial Friend Class Bagger
    Public Sub Bagger5100_2(ByRef Erfolg As Boolean)
        Dim FileNr() As Integer
        Dim i, Fnr, MFnr As Integer
        Dim Labelname() As String
        Dim Oben(), Rechts(), Zwischen() As Integer
        Dim Spnr_1 As Short
        Dim l, p As Short
        Dim G1, G2, lf As String
        Dim l2, i1, i2, i3, i4, LaufId As Integer
        Dim ll As Short
        Dim Vnr() As Short
        Dim Vn As Short
        Dim L7 As Boolean
        Dim neueVersion As Short = -1
        Dim RueckFnr() As Integer
        Dim RueckFnrMaxi As Integer
        Dim XFelder As String
        Dim Spnr() As Integer
        Dim SpNrMax As Short
        Dim Maxi_Aufstellung, Neu As Integer
        Dim Aufstellung(,) As Boolean
        Dim IdNr() As Integer
        Dim SpIdNr(,) As String


        ' Any runtime error jumps to label 10 and leaves Erfolg False, and the steps already done
        ' stay in the database.
        On Error GoTo 10

        Erfolg = False
        'Neu wegen der Volleyball-Version:
        command.CommandText = "SELECT Version FROM AnzeigeDat " &
            "WHERE Version > 0"
        dataReader = command.ExecuteReader
        ' A single row at 5210 or above counts as already upgraded, so the method reports success
        ' and skips every step below.
        Do While dataReader.Read
            neueVersion = dataReader("Version")
            If neueVersion >= 5210 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If
        Loop
        dataReader.Close()
        ErneuereDB()

        command.CommandText = "Create TABLE TeamFile (FileNr int, TurnierNr int, " _
            & "TeamNr int, SpNr_1 int, SpNr_2 int, SpNr_3 int, " _
            & "SpNr_4 int, LaufId int)"
        command.ExecuteNonQuery()
        Vn = 0

        ReDim Vnr(Vn)
        G2 = "" : G1 = ""
        'Teamfile neu 
        MFnr = -1
        ReDim RueckFnr(3)
        command.CommandText = "Select FileNr, Name FROM TurnierDat"
        dataReader = command.ExecuteReader
        ' RueckFnrMaxi keeps the largest FileNr and starts at 0, so it is never below 0; it later
        ' sets the first bound of Aufstellung and SpIdNr.
        Do While dataReader.Read
            MFnr = MFnr + 1
            ReDim Preserve FileNr(MFnr)
            FileNr(MFnr) = dataReader("FileNr")
            If RueckFnrMaxi < FileNr(MFnr) Then RueckFnrMaxi = FileNr(MFnr)
        Loop
        dataReader.Close()
        ' For each file, Vnr(0..p) gets the distinct TurnierNr values by linear search, and p
        ' restarts at -1, so a file with no teams skips the inner loop.
        For Fnr = 0 To MFnr
            p = -1
            G2 = ""
            command.CommandText = "SELECT TurnierNr FROM Team WHERE FileNr = " & FileNr(Fnr) & ""
            dataReader = command.ExecuteReader
            Do While dataReader.Read
                L7 = False
                For l = 0 To p
                    If dataReader("TurnierNr") = Vnr(l) Then L7 = True
                Next l
                If L7 = False Then
                    p = p + 1
                    ReDim Preserve Vnr(p)
                    Vnr(p) = dataReader("TurnierNr")
                End If
            Loop
            dataReader.Close()

            For i = 0 To p
                G1 = ""
                G2 = ""
                command.CommandText = "SELECT * FROM Team WHERE FileNr = " & FileNr(Fnr) & _
                    " AND TurnierNr = " & Vnr(i) & " ORDER BY LaufId ASC;"
                dataReader = command.ExecuteReader
                ' The XIdentity texts of all rows for this file and tournament are joined in
                ' LaufId order into one comma-separated list.
                Do While dataReader.Read
                    G1 = G1 & dataReader("XIdentity")
                Loop
                dataReader.Close()

                G2 = G2 & G1
                If RTrim(G2) <> "" Then

                    ' Parsing walks the list with l2 as cursor: a value is read only when a comma
                    ' follows it, values below 5000 are skipped until a team number appears, and
                    ' the next four values become its players; for "5001,12,7,3,9," this gives
                    ' TeamNr 5001 with players 12, 7, 3 and 9.
                    l2 = 1 : LaufId = 0
                    Do
                        Do
                            ll = InStr(l2, G2, ",")
                            If ll = 0 Then Exit Do
                            Spnr_1 = Val(Mid$(G2, l2, ll - l2))
                            l2 = ll + 1
                            If Spnr_1 >= 5000 Then Exit Do
                        Loop
                        ' When no comma is left, either before a team number or before all four
                        ' players, the partial record is dropped and the list is done.
                        If ll = 0 Then Exit Do
                        lf = Spnr_1

                        ' The four values after a team number are taken as they are, even if one
                        ' of them is 5000 or more.
                        ReDim Spnr(3)
                        For SpNrMax = 0 To 3
                            ll = InStr(l2, G2, ",")
                            If ll = 0 Then Exit For
                            Spnr(SpNrMax) = Val(Mid$(G2, l2, ll - l2))
                            l2 = ll + 1
                        Next SpNrMax
                        If ll = 0 Then Exit Do

                        i1 = Spnr(0) : i2 = Spnr(1) : i3 = Spnr(2) : i4 = Spnr(3)
                        ' LaufId restarts at 0 for each file and tournament, so the inserted teams
                        ' are numbered 1, 2, 3 within that pair.
                        LaufId = LaufId + 1
                        command.CommandText = "Insert into TeamFile (FileNr, TurnierNr, " _
                            & "TeamNr, SpNr_1, SpNr_2, SpNr_3, " _
                            & "SpNr_4, LaufId) Values (" & FileNr(Fnr) & ", " & Vnr(i) & ", " _
                            & lf & ", " & i1 & ", " & i2 & ", " & i3 & ", " & i4 & ", " _
                            & LaufId & ")"
                        command.ExecuteNonQuery()
                    Loop
                End If
            Next i
        Next Fnr

        'Divers Tabelle augmentieren und leeren
        command.CommandText = "Delete * from Divers"
        ' Divers is emptied, so after the insert below it holds exactly one row, the one that the
        ' Kultur update later fills.
        command.ExecuteNonQuery()
        command.CommandText = "ALTER TABLE Divers ADD LetzterAufruf char(8), " _
            & "LetzterPlatz char(40)"
        command.ExecuteNonQuery()
        command.CommandText = "Insert into Divers (LetzterAufruf) Values ('20100101')"
        command.ExecuteNonQuery()

        ' Aufstellung Volleyball 
        ' Teamlist erweitern. Neue Spalten Spnr_1-  und IdNr_1-4 (z.B Kapitän)
        command.CommandText = "ALTER TABLE Teamlist ADD SpNr_1 Int, SpNr_2 int," _
            & " SpNr_3 int, SpNr_4 int, IdNr_1 Int, IdNr_2 int, IdNr_3 int, IdNr_4 int"
        command.ExecuteNonQuery()
        ReDim IdNr(4)

        ' Über Teamnr den maximalen Wert feststellen:
        command.CommandText = "SELECT TeamNr FROM TeamList order By TeamNr desc"
        ' Ordered descending, only the first row is read, giving the largest TeamNr; with no rows
        ' it stays 0 and the block below is skipped.
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            Maxi_Aufstellung = dataReader("TeamNr")
            Exit Do
        Loop
        dataReader.Close()
        ' Nur wenn Volleyball-Teams vorhanden sind
        If Maxi_Aufstellung >= 5000 Then
            ' Team numbers from 5000 up become the second index as TeamNr minus 5000, so TeamNr
            ' 5003 goes to column 3; Aufstellung marks which file and team pairs exist.
            Maxi_Aufstellung = Maxi_Aufstellung - 5000
            ReDim Aufstellung(RueckFnrMaxi, Maxi_Aufstellung), _
                    SpIdNr(RueckFnrMaxi, Maxi_Aufstellung)

            command.CommandText = "SELECT * FROM TeamList"
            dataReader = command.ExecuteReader
            Do While dataReader.Read
                Neu = dataReader("TeamNr") - 5000
                If Neu >= 0 Then
                    ' FileNr is used directly as the first index, so it must lie between 0 and
                    ' RueckFnrMaxi, otherwise the error handler ends the method.
                    SpIdNr(dataReader("FileNr"), Neu) = dataReader("XIdentity")
                    Aufstellung(dataReader("FileNr"), Neu) = True
                End If
            Loop
            dataReader.Close()
            For Fnr = 0 To RueckFnrMaxi
                For Neu = 0 To Maxi_Aufstellung
                    If Aufstellung(Fnr, Neu) = True Then
                        ' XIdentity is cut into four 3-character slices at positions 1, 4, 7 and
                        ' 10 and stored from index 1; a zero decrements p, so the next value
                        ' overwrites that slot, and "012007000009" gives 12, 7, 9, 0 with SpNrMax
                        ' 3.
                        ReDim IdNr(4), Spnr(4) : p = 0 : i = 1
                        Do
                            p = p + 1
                            Spnr(p) = Val(Mid$(SpIdNr(Fnr, Neu), i, 3))
                            IdNr(p) = Spnr(p)
                            If Spnr(p) = 0 Then p = p - 1
                            i = i + 3
                        Loop Until i > 10
                        SpNrMax = p
                        ' Only Spnr goes to Sortiere_SpNr, while IdNr keeps the order the values
                        ' were read in.
                        Call Sortiere_SpNr(SpNrMax, Spnr)
                        p = SpNrMax

                        ' The row is found again by its file and the original team number, Neu
                        ' plus 5000.
                        command.CommandText = "UPDATE Teamlist set SpNr_1 = " _
                            & Spnr(1) & ", SpNr_2 = " _
                            & Spnr(2) & ", SpNr_3 = " _
                            & Spnr(3) & ", SpNr_4 = " _
                            & Spnr(4) & ", IdNr_1 = " _
                            & IdNr(1) & ", IdNr_2 = " _
                            & IdNr(2) & ", IdNr_3 = " _
                            & IdNr(3) & ", IdNr_4 = " _
                            & IdNr(4) & " WHERE FileNr  = " & Fnr _
                            & " and TeamNr = " & Neu + 5000 & ""
                        command.ExecuteNonQuery()
                    End If
                Next Neu
            Next
        End If
        ' Alle Trash - Dateien into neue Spalten schleusen
        Call Kille_Trash("Trashneu")

        XFelder = " "
        ' Rows with TurnierArt 0 are copied into the Trashneu staging table, so this loop reads
        ' from Trashneu while commandC rewrites Datum.
        command.CommandText = "SELECT FileNr, TurnierNr, Klasse, KlHandi_0, KlHandi_1, " _
            & "KlHandi_2, KlHandi_3, KlHandi_4, KlHandi_5, KlHandiF_0, " _
            & "KlHandiF_1, KlHandiF_2, KlHandiF_3, KlHandiF_4, KlHandiF_5, " _
            & "SpArt_0, SpArt_1, " _
            & "SpArt_2, SpArt_3, SpArt_4, SpArt_5 INTO " _
            & "Trashneu FROM Datum WHERE TurnierArt = " & 0 & ""
        command.ExecuteNonQuery()
        command.CommandText = "SELECT * FROM Trashneu"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' Each staged row fills the ME columns of its Datum row, then the old class and
            ' handicaps are set to 0 and each SpArt to XFelder, a single space.
            commandC.CommandText = "Update Datum set KlasseME = " & dataReader("Klasse") _
                & ", KlHandiME_0 = " & KiPQ(dataReader("KlHandi_0")) _
                & ", KlHandiME_1 = " & KiPQ(dataReader("KlHandi_1")) _
                & ", KlHandiME_2 = " & KiPQ(dataReader("KlHandi_2")) _
                & ", KlHandiME_3 = " & KiPQ(dataReader("KlHandi_3")) _
                & ", KlHandiME_4 = " & KiPQ(dataReader("KlHandi_4")) _
                & ", KlHandiME_5 = " & KiPQ(dataReader("KlHandi_5")) _
                & ", KlHandiMEF_0 = " & KiPQ(dataReader("KlHandiF_0")) _
                & ", KlHandiMEF_1 = " & KiPQ(dataReader("KlHandiF_1")) _
                & ", KlHandiMEF_2 = " & KiPQ(dataReader("KlHandiF_2")) _
                & ", KlHandiMEF_3 = " & KiPQ(dataReader("KlHandiF_3")) _
                & ", KlHandiMEF_4 = " & KiPQ(dataReader("KlHandiF_4")) _
                & ", KlHandiMEF_5 = " & KiPQ(dataReader("KlHandiF_5")) _
                & ", SpArtME_0 = ?, " _
                & "SpArtME_1 = ?, " _
                & "SpArtME_2 = ?, " _
                & "SpArtME_3 = ?, " _
                & "SpArtME_4 = ?, " _
                & "SpArtME_5 = ?, " _
                & "Klasse = " & 0 & ", KlHandi_0 = " & 0 & ", KlHandi_1 = " & 0 _
                & ", KlHandi_2 = " & 0 & ", KlHandi_3 = " _
                & 0 & ", KlHandi_4 = " & 0 & ", KlHandi_5 = " & 0 & ", " _
                & "KlHandiF_0 = " & 0 & ", KlHandiF_1 = " & 0 _
                & ", KlHandiF_2 = " & 0 & ", KlHandiF_3 = " _
                & 0 & ", KlHandiF_4 = " & 0 & ", KlHandiF_5 = " & 0 & ", " _
                & "SpArt_0 = '" & XFelder & "', " _
                & "SpArt_1 = '" & XFelder & "', " _
                & "SpArt_2 = '" & XFelder & "', " _
                & "SpArt_3 = '" & XFelder & "', " _
                & "SpArt_4 = '" & XFelder & "', " _
                & "SpArt_5 = '" & XFelder & "' WHERE FileNr  = " _
                & dataReader("FileNr") & " and TurnierNr = " & dataReader("TurnierNr") & ""
            commandC.Parameters.Clear()
            ' The ? placeholders are filled in the order the parameters are added, so SpArt_0 to
            ' SpArt_5 must be added in exactly this order.
            For SpIdx As Integer = 0 To 5
                commandC.Parameters.AddWithValue("@SpArtME_" & SpIdx, dataReader("SpArt_" & SpIdx).ToString())
            Next SpIdx
            commandC.ExecuteNonQuery()
            commandC.Parameters.Clear()
        Loop
        dataReader.Close()

        ' system Kultur erweitern, damit bei anderer kultur nicht 
        ' abgestürzt wir beim Einlesen csv-Benutzer
        command.CommandText = "ALTER TABLE Divers ADD Kultur char(5)"
        command.ExecuteNonQuery()
        ' Divers holds one row at this point, so that row alone gets the Kultur value.
        command.CommandText = "Update Divers set Kultur = 'de-DE'"
        command.ExecuteNonQuery()


        ' Labeldat-Werte oben, rechts und zwischen x 100
        command.CommandText = "SELECT * FROM Labeldat"
        ' All Labeldat rows are read into arrays and the reader is closed before any update,
        ' because the updates run on the same command; an empty table leaves l at -1 and nothing
        ' is updated.
        dataReader = command.ExecuteReader
        l = -1
        Do While dataReader.Read
            l = l + 1
            ReDim Preserve Labelname(l), Zwischen(l), Rechts(l), Oben(l)
            Labelname(l) = dataReader("Labelname")
            Zwischen(l) = dataReader("Zwischen")
            Rechts(l) = dataReader("Rechts")
            Oben(l) = dataReader("Oben")
        Loop
        dataReader.Close()
        For i = 0 To l
            ' Each margin is multiplied by 100, so an Oben value of 2 becomes 200; the label name
            ' is passed as a parameter.
            command.CommandText = "UPDATE Labeldat set Oben = " & Oben(i) * 100 & ", " _
                & "Rechts = " & Rechts(i) * 100 & ", " _
                & "Zwischen = " & Zwischen(i) * 100 _
                & " WHERE Labelname = ?"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@Labelname", Labelname(i))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        Next i

        ' Stamping the version last keeps the check at the top from skipping a run that stopped
        ' part-way.
        command.CommandText = "UPDATE AnzeigeDat set Version = 5210 WHERE Version > 0"
        command.ExecuteNonQuery()
        Erfolg = True
        Exit Sub

10:
    End Sub


End Class
