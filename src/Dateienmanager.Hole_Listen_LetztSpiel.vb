' Copies one tournament's place assignments and prize rows into working files under a new
' tournament number. Place records come from the random-access file "PlatzOrd." plus File, if it
' exists, and go to PlatzOrd.dat. Prize rows come from the Preise table, filtered by Val(File) and
' TNr, and go to Preise.dat. Each copied record is stamped with TNrNeu.
Partial Class Dateienmanager
    Public Sub Hole_Listen_LetztSpiel(ByRef TNr As Short, ByRef TNrNeu As Short, ByVal Lochspiel As Boolean)

        Dim DsPlatz As PlatzZuordnungsTyp
        Dim DsPreis As PreisTyp
        Dim i, frei As Short
        Dim DsNrück As Short = 0
        Dim Kommando As String

        If Exists("PlatzOrd." & File) Then
            Kommando = "PlatzOrd.dat"
            Tod(Kommando)
            FileOpen(1, "PlatzOrd." & File, OpenMode.Random, , , Len(DsPlatz))
            FileOpen(2, "PlatzOrd.dat", OpenMode.Random, , , Len(DsPlatz))

            ' The record count is file length divided by record size, so 600 bytes of 60-byte
            ' records gives 10.
            frei = LOF(1) / Len(DsPlatz)
            For i = 1 To frei
                FileGet(1, DsPlatz, i)
                If DsPlatz.TurnierNr = TNr Then
                    DsPlatz.TurnierNr = TNrNeu
                    ' Matches are written from record 1 onward without gaps, so PlatzOrd.dat holds
                    ' only the renumbered records.
                    DsNrück += 1
                    FilePut(2, DsPlatz, DsNrück)
                End If
            Next

            FileClose(1)
            FileClose(2)

        End If

        holeAlterklassen(TNrNeu)
        i = 0
        Kommando = "Preise.dat"
        Tod(Kommando)

        FileOpen(1, "Preise.dat", OpenMode.Random, , , Len(DsPreis))

        command.CommandText = "Select * FROM Preise WHERE FileNr = " & Val(File) & " and TurnierNr = " & TNr & ""
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            DsPreis.TurnierNr = TNrNeu
            DsPreis.BruttovorNetto = CBool(dataReader("BruttovorNetto"))
            DsPreis.Anzahl = CShort(dataReader("Anzahl"))
            DsPreis.Klasse = CShort(dataReader("Klasse"))
            DsPreis.Geschlecht = CShort(dataReader("Geschlecht"))
            DsPreis.Spielgroup = CShort(dataReader("Spielgroup"))
            DsPreis.Altersklassen = CStr(dataReader("Altersklassen"))
            DsPreis.NettoKlassen = CStr(dataReader("NettoKlassen"))
            DsPreis.Plazierung = CInt(dataReader("Plazierung"))
            DsPreis.Dionys = CBool(dataReader("Dionys"))

            ' i counts the prize records written and also serves as each one's 1-based record
            ' number.
            i += 1
            FilePut(1, DsPreis, i)
        Loop
        dataReader.Close()

        FileClose(1)
        ' If no rows matched, the empty Preise.dat is deleted rather than kept.
        If i = 0 Then Kill("Preise.dat")

    End Sub
End Class
