Partial Friend Class Dateienmanager

    Sub Speicher_Team()

        Dim g, p As TeamNeutyp

        Dim X, Z As Short
        ' Four player slots (0 to 3) must exist before Len(g) fixes the record length.
        ReDim g.SpNr(3)
        Z = 0

        ' Removes only this file's rows for the current tournament before reinserting.
        Call Tod_DBank("TeamFile", False, True)

        If Exists("TeamFile.dat") Then
            FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(g))
            ' Records are numbered from 1; a 480-byte file of 24-byte records gives 24.
            For X = 1 To LOF(1) / Len(g)
                FileGet(1, g, X)

                ' LaufId keeps the file order, starting at 1.
                Z = Z + 1

                command.CommandText = "INSERT INTO TeamFile (FileNr, TurnierNr, TeamNr, SpNr_1, SpNr_2, SpNr_3, SpNr_4, LaufId) VALUES (" & Val(File) & ", " & g.TurnierNr & ", " & g.TeamNr & ", " & g.SpNr(0) & ", " & g.SpNr(1) & ", " & g.SpNr(2) & ", " & g.SpNr(3) & ", " & Z & ")"
                command.ExecuteNonQuery()

            Next X
            FileClose(1)
        End If

    End Sub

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


End Class
