' Builds a season's team results by walking the tournaments of the date file in the order that
' Turnierreihenfolge gives. For each tournament it scans the whole team file and appends matching
' teams to four parallel arrays supplied by the caller. It then queries the database table named
' by JahrFile for the same tournament and writes each row accepted by PrüfeM as a record to
' EinzelM.dat. FlagA chooses gross (0) or net results in both places.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' AnzahlMannschaft is incremented from whatever value the caller passes, so the arrays should
    ''' already hold that many elements; new entries start at that count plus one. Returns True once
    ''' all files are closed.
    ''' </summary>
    Private Function HoleJahrMannschaft(ByRef FlagA As Short, ByRef AnzahlMannschaft As Short, ByRef M_TurnierNr() As Short, ByRef M_MannNr() As Short, ByRef M_Ergebnis() As Single, ByRef crErgebnis() As Single) As Boolean
        Dim Datum As DatumTyp
        Dim Mannschaft As MannschaftTyp
        Dim File1 As Short
        Dim File2 As Short
        Dim File3 As Short
        ' Sized to the number of records in the date file, so indices 1 through the record count
        ' fit the loop below.
        Dim Reihenfolge(CInt(FileLen(DatumFile) / Len(Datum))) As Short
        Dim MannschaftLen As Short
        Dim Srec As E_MannschaftTyp
        Dim i As Short
        Dim s As Short
        Dim M As Short
        Dim T As Short
        Const EinzelM As String = "EinzelM.dat"
        '1. Schritt: Datum lesen und Reihenfolge ermitteln
        Tod(EinzelM)
        Turnierreihenfolge(DatumFile, Reihenfolge, Nothing)
        File1 = FreeFile()
        FileOpen(File1, DatumFile, OpenMode.Random, , , Len(Datum))
        File2 = FreeFile()
        FileOpen(File2, "Mannschaft." & File, OpenMode.Random, , , Len(Mannschaft))
        File3 = FreeFile()
        FileOpen(File3, EinzelM, OpenMode.Random, , , Len(Srec))
        ' s numbers the records written to EinzelM.dat; the first record written is number 1.
        s = 0
        M = 0
        For T = 1 To LOF(File1) / Len(Datum)
            ' A zero entry ends the walk, so any tournaments listed after the first zero are
            ' skipped.
            If Reihenfolge(T) = 0 Then Exit For
            FileGet(File1, Datum, Reihenfolge(T))
            ' The whole team file is read again for every tournament, so the cost grows with
            ' tournaments times teams.
            For MannschaftLen = 1 To LOF(File2) / Len(Mannschaft)
                FileGet(File2, Mannschaft, MannschaftLen)
                If Mannschaft.TurnierNr = Datum.TurnierNr Then
                    AnzahlMannschaft = AnzahlMannschaft + 1
                    ReDim Preserve M_TurnierNr(AnzahlMannschaft)
                    ReDim Preserve M_MannNr(AnzahlMannschaft)
                    ReDim Preserve M_Ergebnis(AnzahlMannschaft)
                    ReDim Preserve crErgebnis(AnzahlMannschaft)
                    M_TurnierNr(AnzahlMannschaft) = Mannschaft.TurnierNr
                    M_MannNr(AnzahlMannschaft) = Mannschaft.MannNR
                    ' A gross total of zero or less counts as no result and gets the fixed value
                    ' 1020 times Multi(SpArt); with a multiplier of 2 that is 2040, converted by
                    ' CShort.
                    If Mannschaft.GesBrutto > 0 Then
                        M_Ergebnis(AnzahlMannschaft) = IIf(FlagA = 0, Mannschaft.GesBrutto, Mannschaft.GesNettostamm)
                        crErgebnis(AnzahlMannschaft) = Mannschaft.crErgebnis
                    Else
                        M_Ergebnis(AnzahlMannschaft) = CShort(1020 * Multi(SpArt))
                        crErgebnis(AnzahlMannschaft) = CShort(1020 * Multi(SpArt))
                    End If
                End If
            Next MannschaftLen
            command.CommandText = "Select * FROM " & JahrFile & " Where FileNr = " & Val(File) & " AND TurnierNr = " & Datum.TurnierNr & ""
            dataReader = command.ExecuteReader
            While dataReader.Read
                ' Rows that PrüfeM rejects are neither counted nor written.
                If PrüfeM(dataReader("NR"), dataReader("TurnierNr"), Datum.TurnierNr, Datum.Turnierart) = True Then
                    ' Gives four slots, 0 to 3, matching the loop that fills them.
                    ReDim Srec.TeamNr(3)
                    ReDim Srec.TeamHandi(3)
                    Srec.TurnierNr = dataReader("TurnierNr")
                    Srec.MannNr = dataReader("MannNr")
                    Srec.Stamm = dataReader("Stamm")
                    ' Handi repeats the first team handicap, TeamHandi_0.
                    Srec.Handi = dataReader("TeamHandi_0")
                    Srec.RangNr = dataReader("NR")
                    Srec.Teilnehmer = Datum.Teilnehmer
                    For i = 0 To 3
                        Srec.TeamNr(i) = dataReader("TeamNr_" & i)
                        Srec.TeamHandi(i) = dataReader("TeamHandi_" & i)
                    Next i
                    Srec.Status = dataReader("Status")
                    ' Statuses 1, 2 and 3 replace both results with the fixed values 1000, 1010
                    ' and 1020 times Multi(SpArt); any other status takes the stored score.
                    Select Case dataReader("Status")
                        Case 1
                            Srec.Ergebnis = CShort(1000 * Multi(SpArt))
                            Srec.ErgebnisCr = CShort(1000 * Multi(SpArt))
                        Case 2
                            Srec.Ergebnis = CShort(1010 * Multi(SpArt))
                            Srec.ErgebnisCr = CShort(1010 * Multi(SpArt))
                        Case 3
                            Srec.Ergebnis = CShort(1020 * Multi(SpArt))
                            Srec.ErgebnisCr = CShort(1020 * Multi(SpArt))
                        Case Else
                            If FlagA = 0 Then
                                ' Sport type "Z" reads GesBrutto, other types read the point total
                                ' GesPktBrutto.
                                Select Case dataReader("SpArt")
                                    Case "Z"
                                        Srec.Ergebnis = dataReader("GesBrutto")
                                    Case Else
                                        Srec.Ergebnis = dataReader("GesPktBrutto")
                                End Select
                            Else
                                Select Case dataReader("SpArt")
                                    Case "Z"
                                        Srec.Ergebnis = dataReader("GesNettostamm")
                                    Case Else
                                        Srec.Ergebnis = dataReader("GesPktNetto")
                                End Select
                            End If
                            ' The stored cr result is read only for real scores, never for
                            ' statuses 1 to 3.
                            Srec.ErgebnisCr = dataReader("crErgebnis")
                    End Select
                    s = s + 1
                    FilePut(File3, Srec, s)
                End If
            End While
            ' Closed here because the same command opens a new reader for the next tournament.
            dataReader.Close()
        Next T
        'Dateien schliessen
        FileClose(File1)
        FileClose(File2)
        FileClose(File3)
        HoleJahrMannschaft = True
    End Function
End Class
