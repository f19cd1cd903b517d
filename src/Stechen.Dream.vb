' Gathers one player's per-hole gross and net scores over the chosen rounds into the random-access
' file Dream.dat, one record per matching row of the Jahr table. Dream takes the round order from
' Turnierreihenfolge, reads each round's Datum record, queries the database, and lets SpeziPlatz2
' fill AltePl, which supplies par, colour, name and hole numbering. Holes without a gross score
' get an estimate built from Handicap. Rdn returns the record count, and XPL.dat receives the
' AltePl of the last written row. ProAufNull turns -100 into zero.
Partial Friend Class Stechen

    Sub Dream(selectedRounds() As Integer, ByRef SpNr As Short, ByVal List As ListBox, ByRef Rdn As Short)

        Dim SpI As EinzelTyp
        Dim SpI3() As Short
        Dim SpIII() As Short
        Dim RIII, RI As Boolean
        Dim RDNR() As Short
        Dim Handi() As Short
        Dim I As Short
        Dim J, Z, K, NL As Integer
        Dim T As Short
        Dim Reihe(1) As Integer
        Dim NeuerPl, AltePl As PlatzZuordnungsTyp
        Dim Platz As PlatzZuordnungsTyp
        Dim NA, A As Long
        Dim Datum As DatumTyp
        Dim HandiWertNINE(1) As Integer
        Dim Handi_Flag, Range0_9 As Boolean
        Dim NameString As String
        Dim SpielerName As String
        Dim HandiHilf, HandiLou As Integer
        Dim sp, Sch As Integer

        HandiWertNINE(0) = 0
        HandiWertNINE(1) = 9
        ' RDNR gets one slot per Datum record, plus index 0; Turnierreihenfolge fills it with
        ' record numbers, and a zero entry ends the list.
        ReDim RDNR(FileLen("Datum." & File) / Len(Datum))

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Tod("Dream.dat")
        ' Rdn is ByRef and doubles as the next record number, so the caller receives the number of
        ' records written.
        Rdn = 0

        Sch = FreeFile()
        ' Only record 1 of PP.dat is read; its Laenge values decide which stored half of the card
        ' maps to which half of SpI.
        FileOpen(Sch, "PP.dat", OpenMode.Random, , , Len(Platz))
        FileGet(Sch, Platz, 1)
        FileClose(Sch)

        Turnierreihenfolge("Datum." & File, RDNR, selectedRounds)

        NA = FreeFile()
        FileOpen(NA, "Datum." & File, OpenMode.Random, , , Len(Datum))
        A = FreeFile()
        FileOpen(A, "Dream.dat", OpenMode.Random, , , Len(SpI))

        ' The loop stops at the first zero in RDNR, so unselected rounds are never read.
        For I = 1 To LOF(NA) / Len(Datum)
            If RDNR(I) = 0 Then Exit For
            FileGet(NA, Datum, RDNR(I))

            ' Status is filtered to 0 here and checked again before a record is built.
            command.CommandText = "Select * from Jahr where FileNr = " & Val(File) & " and TurnierNr = " &
                Datum.TurnierNr & " and Nr = " & SpNr & " and Status = " & 0

            dataReader = command.ExecuteReader()
            While dataReader.Read

                ' Rows for which SpeziPlatz2 returns False produce no record; a True result leaves
                ' AltePl filled for this row.
                If SpeziPlatz2(Datum.TurnierNr, dataReader("PNr"), List, AltePl) And dataReader("Status") = 0 Then

                    NeuerPl = AltePl
                    SpI.Brutto = New Short(17) {}
                    SpI.Netto = New Short(17) {}
                    SpI.TeamNr = New Short(3) {}
                    SpI.Turnier = Datum.Turnier
                    SpI.Turnierart = Datum.Turnierart
                    SpI.TurnierNr = Datum.TurnierNr
                    SpI.SpNr = dataReader("NR")
                    SpI.Farbe = AltePl.Farbe
                    SpI.PNr = dataReader("PNr")
                    SpI.Datum = Datum.Datum
                    SpI.SpArt = IIf(NameString <> "", NameString, dataReader("SpArt"))
                    SpI.GesBrutto = dataReader("GesBrutto")
                    SpI.GesNetto = dataReader("GesNettostamm")
                    SpI.GesPktBrutto = dataReader("GesPktBrutto")
                    SpI.GesPktNetto = dataReader("GesPktNetto")
                    SpI.Status = dataReader("Status")
                    SpI.Stamm = dataReader("Stamm")
                    SpielerName = AltePl.Name
                    ' Player numbers of 5000 and above take their handicap from the Stamm column,
                    ' lower ones from TeamHandi_0.
                    If dataReader("NR") >= 5000 Then
                        SpI.Handi = dataReader("Stamm")
                    Else
                        SpI.Handi = dataReader("TeamHandi_0")
                    End If
                    ReDim Handi(17)

                    Reihe(0) = AltePl.NR(0)
                    Reihe(1) = AltePl.NR(9)
                    ' Resetting the flag per row means Handicap runs at most once per row, and
                    ' only when some hole lacks a gross score.
                    Handi_Flag = True

                    For Z = 0 To 1
                        Range0_9 = False
                        ReDim SpI3(8), SpIII(8)
                        RI = False
                        RIII = False
                        For J = 0 To 1
                            ' Z picks the target half and J the source columns: if Platz.Laenge(1)
                            ' equals AltePl.NR(0), then HandiLou is 9 and HandiHilf is 0, so
                            ' Brutto_0 to Brutto_8 land in SpI.Brutto(9) to SpI.Brutto(17).
                            ' Without a match that half stays zero.
                            If Platz.Laenge(Z) = Reihe(J) Then
                                Range0_9 = True
                                Select Case Z
                                    Case 0
                                        RI = True
                                        HandiLou = 0
                                    Case 1
                                        RIII = True
                                        HandiLou = 9
                                End Select
                                Select Case J
                                    Case 0
                                        HandiHilf = 0
                                    Case 1
                                        HandiHilf = 9
                                End Select
                                Exit For
                            End If
                        Next

                        If Range0_9 = True Then
                            For K = 0 To 8
                                NL = K + HandiHilf
                                SpI3(K) = dataReader("Brutto_" & NL.ToString)
                                SpIII(K) = dataReader("Netto_" & NL.ToString)
                                ' A zero gross score counts as unplayed and is replaced by par
                                ' plus handicap strokes plus 2, with net removing the strokes
                                ' again: par 4 with 1 stroke gives gross 7, net 6.
                                If dataReader("Brutto_" & CStr(NL)) = 0 Then
                                    If Handi_Flag Then
                                        Handi_Flag = False
                                        Handicap(SpI.Handi, AltePl.Vor, Handi)
                                    End If
                                    SpI3(K) = AltePl.Par(K + HandiHilf) + Handi(K + HandiHilf) + 2
                                    SpIII(K) = SpI3(K) - Handi(K + HandiHilf)
                                End If
                                ' Holes flagged in Datum.ShortHoles and non-positive scores stay
                                ' zero in the record.
                                If SpI3(K) > 0 And Datum.ShortHoles(K + HandiHilf) = 0 Then
                                    SpI.Brutto(K + HandiLou) = SpI3(K)
                                    SpI.Netto(K + HandiLou) = SpIII(K)
                                End If
                            Next
                        End If
                    Next

                    For T = 0 To 3
                        SpI.TeamNr(T) = dataReader("TeamNr_" & T.ToString)
                    Next

                    ' Records are numbered from 1 without gaps, in the round order given by RDNR.
                    Rdn += 1
                    FilePut(A, SpI, Rdn)


                End If

            End While
            dataReader.Close()
        Next

        FileClose(NA)
        FileClose(A)

        ' A run that wrote nothing deletes Dream.dat; otherwise record 1 of XPL.dat is replaced by
        ' the AltePl of the last written row.
        If Rdn = 0 Then
            Kill("Dream.dat")
        Else
            Tod("XPL.dat")
            sp = FreeFile()
            FileOpen(sp, "XPL.dat", OpenMode.Random, , , Len(AltePl))
            FilePut(sp, NeuerPl, 1)
            FileClose(sp)
        End If

    End Sub
    ''' <summary>
    ''' Returns 0 when the argument is exactly -100 and the argument unchanged otherwise.
    ''' </summary>
    Function ProAufNull(ByVal SpVg As Single) As Single
        ProAufNull = IIf(SpVg = -100, 0, SpVg)

    End Function

End Class
