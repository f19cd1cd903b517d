' Builds a multi-line header text for a yearly ranking report and writes it to "Ü.txt". The mode
' string passed in picks the layout. Most modes first read tournament numbers and dates from the
' Datum table for the current File. They then search the random-access file "PlatzOrd." & File,
' which holds PlatzZuordnungsTyp records, and add one "Platz=" line with a date and name for each
' tournament that has a record. Lines are joined with VBTrenn, and the header text comes from
' LabelS, the combo boxes, the status bar, Tage and the res resources.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SO picks the layout: "M", "GT", "GTE", "E" or "EB". Any other value runs no branch, so
    ''' KopfZeile stays unassigned when the output file is written.
    ''' </summary>
    Private Sub SchreibTxt(ByVal SO As String)
        Dim TurnierTitel As String
        Dim KopfZeile As String
        Dim Platz As PlatzZuordnungsTyp
        Dim AnzTurniere As Short
        ' TN and DatFeld are used from index 1 upward, and index 0 is never filled. Both grow by
        ' ReDim Preserve for each row that is kept, so TN(k) and DatFeld(k) always describe the
        ' same tournament.
        Dim TN(0) As Short
        Dim AnzMannschaften As Short
        Dim AnzGefunden As Short
        Dim ZeilenText As String
        Dim DatFeld(0) As String
        Dim Vfree As Short
        Dim k2 As Short
        Dim barr As String = Nothing
        Dim JS As String
        Dim zwArt As String
        Dim j As Short

        ' FreeFile gives a file number that is not in use. It serves for PlatzOrd and is fetched
        ' again for the output file after PlatzOrd has been closed.
        Vfree = FreeFile()

        ' The query is set once here and run only by the branches that call ExecuteReader. File
        ' goes through Val, so the statement gets a number, and ORDER BY Datum fixes the order in
        ' which tournaments enter TN.
        command.CommandText = "SELECT Datum, TurnierNr FROM Datum where FileNr = " & Val(File) & " ORDER BY Datum ASC;"
        If SO = "M" Then
            ZeilenText = TurnierName() & "#" & res("520") & UCase(AnalysiereWertung((LabelS(5).Text))) & "#" & LabelS(3).Text & "#" & res("617") & " " & AnzahlMannIdD.ToString & " " & barr & "#"

            dataReader = command.ExecuteReader
            While dataReader.Read
                ' Rows whose Datum is "00.00.00" are skipped. They get no index in TN or DatFeld,
                ' so they never produce a Platz line and are not counted in AnzTurniere.
                If dataReader("Datum") <> "00.00.00" Then
                    AnzTurniere = AnzTurniere + 1
                    ReDim Preserve TN(AnzTurniere)
                    TN(AnzTurniere) = dataReader("TurnierNr")
                    ReDim Preserve DatFeld(AnzTurniere)
                    DatFeld(AnzTurniere) = dataReader("Datum")
                End If
            End While
            dataReader.Close()

            KopfZeile = TurnierName() & " - " & res("570") & VBTrenn
            KopfZeile = KopfZeile & res("546") & ": " & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            KopfZeile = KopfZeile & LabelS(3).Text & VBTrenn

            ' Chooses between two resource texts by count. With 1 tournament res("577") follows
            ' the number, and with 3 the line reads res("617") & " 3 " & res("576").
            barr = IIf(AnzTurniere = 1, res("577"), res("576"))
            KopfZeile = KopfZeile & res("617") & " " & AnzTurniere.ToString & " " & barr & VBTrenn
            KopfZeile = KopfZeile & "" & VBTrenn
            KopfZeile = KopfZeile & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            KopfZeile = KopfZeile & LabelS(3).Text & VBTrenn
            ' Random mode with record length Len(Platz) lets FileGet read record j directly. LOF /
            ' Len(Platz) is the record count, so a 480-byte file with 40-byte records holds
            ' records 1 to 10.
            FileOpen(Vfree, "PlatzOrd." & File, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Platz))
            AnzMannschaften = LOF(Vfree) / Len(Platz)

            ' Counts how many tournaments have at least one PlatzOrd record. Exit For stops at the
            ' first match, so each tournament adds at most 1 to AnzGefunden.
            For k2 = 1 To AnzTurniere
                ' The upper bound LOF(Vfree) / Len(Platz) is evaluated once when the inner loop
                ' starts, and each tournament rescans the file from record 1.
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        AnzGefunden = AnzGefunden + 1
                        Exit For
                    End If
                Next
            Next
            ' This loop walks TN(1) to TN(AnzTurniere) in date order. For each it writes one
            ' "Platz=" line using the first matching record, with trailing spaces trimmed from the
            ' name.
            For k2 = 1 To AnzTurniere
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        JS = "Platz=" & res("211") & ": " & SchreibDat(DatFeld(k2), False) & " - " & RTrim(Platz.Name)
                        KopfZeile = KopfZeile & JS & VBTrenn
                        Exit For
                    End If
                Next
            Next
            FileClose(Vfree)
        ElseIf (SO = "GT") Then
            dataReader = command.ExecuteReader
            While dataReader.Read
                If dataReader("Datum") <> "00.00.00" Then
                    AnzTurniere = AnzTurniere + 1
                    ReDim Preserve TN(AnzTurniere)
                    TN(AnzTurniere) = dataReader("TurnierNr")
                    ReDim Preserve DatFeld(AnzTurniere)
                    DatFeld(AnzTurniere) = dataReader("Datum")
                End If
            End While
            dataReader.Close()

            ' The GT and GTE headers take the ranking name from Combo1 and the class from
            ' ComboKlasse, not from LabelS(5) as the M branch does.
            KopfZeile = TurnierName() & " - " & Combo1.Text & VBTrenn
            KopfZeile = KopfZeile & res("520") & " " & ComboKlasse.Text & VBTrenn
            ' JS is still unassigned here, so the result is only " - 9 " or " - 18 " followed by
            ' res("214"), chosen by Tage._9Lochturnier. This suffix is appended to the count line
            ' below.
            JS = IIf(Tage._9Lochturnier = True, JS & " - 9 " & res("214"), JS & " - 18 " & res("214"))

            KopfZeile = KopfZeile & AnzTurniere.ToString & " " & res("567") & " - " & Turnierart(Tage.Turnierart, Nothing) & JS & VBTrenn
            KopfZeile = KopfZeile & Art(Tage.SpArt_0) & VBTrenn
            KopfZeile = KopfZeile & res("619") & ": " & Tage.GewerteteErgebnisse.ToString & VBTrenn
            KopfZeile = KopfZeile & ComboKlasse.Text & VBTrenn
            KopfZeile = KopfZeile & "" & VBTrenn
            FileOpen(Vfree, "PlatzOrd." & File, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Platz))
            AnzMannschaften = LOF(Vfree) / Len(Platz)
            For k2 = 1 To AnzTurniere
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        AnzGefunden = AnzGefunden + 1
                        Exit For
                    End If
                Next
            Next
            ' This loop runs only up to AnzGefunden, not AnzTurniere. With 5 tournaments of which
            ' 3 were found, only TN(1) to TN(3) are searched.
            For k2 = 1 To AnzGefunden
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        JS = "Platz=" & SchreibDat(DatFeld(k2), False) & " - " & RTrim(Platz.Name)
                        KopfZeile = KopfZeile & JS & VBTrenn
                        Exit For
                    End If
                Next
            Next
            FileClose(Vfree)
        ElseIf (SO = "GTE") Then
            dataReader = command.ExecuteReader
            While dataReader.Read
                If dataReader("Datum") <> "00.00.00" Then
                    AnzTurniere = AnzTurniere + 1
                    ReDim Preserve TN(AnzTurniere)
                    TN(AnzTurniere) = dataReader("TurnierNr")
                    ReDim Preserve DatFeld(AnzTurniere)
                    DatFeld(AnzTurniere) = dataReader("Datum")
                End If
            End While
            dataReader.Close()

            KopfZeile = TurnierName() & " - " & Combo1.Text & VBTrenn
            KopfZeile = KopfZeile & res("520") & " " & ComboKlasse.Text & VBTrenn
            JS = IIf(Tage._9Lochturnier = True, JS & " - 9 " & res("214"), JS & " - 18 " & res("214"))

            KopfZeile = KopfZeile & AnzTurniere.ToString & " " & res("576") & " - " & Turnierart(Tage.Turnierart, Nothing) & JS & VBTrenn
            KopfZeile = KopfZeile & Art(Tage.SpArt_0) & VBTrenn
            ' The first set Stech flag decides the text. If none is set, JS keeps the 9/18-hole
            ' suffix from the line above.
            If Stech0_Checked Then
                JS = res("618")
            ElseIf Stech1_Checked Then
                JS = res("620")
            ElseIf Stech2_Checked Then
                JS = res("621")
            ElseIf Stech3_Checked Then
                JS = res("622")
            End If

            KopfZeile = KopfZeile & res("51") & ": " & JS & VBTrenn
            KopfZeile = KopfZeile & LabelS(5).Text & VBTrenn
            ' If SelectedIndex is outside 0 to 2, JS keeps the Stech text. zwArt saves the chosen
            ' text so the same line can be repeated after the Platz lines.
            Select Case ComboGeschlecht.SelectedIndex
                Case 0
                    JS = res("142")
                Case 1
                    JS = res("143")
                Case 2
                    JS = res("1442")
            End Select
            zwArt = JS
            KopfZeile = KopfZeile & res("151") & " " & JS & " - " & res("145") & ": " & LabelS(4).Text & VBTrenn
            KopfZeile = KopfZeile & "" & VBTrenn
            FileOpen(Vfree, "PlatzOrd." & File, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Platz))

            AnzMannschaften = LOF(Vfree) / Len(Platz)
            For k2 = 1 To AnzTurniere
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        AnzGefunden = AnzGefunden + 1
                        Exit For
                    End If
                Next
            Next
            ' Same bound as in the GT branch, so only the first AnzGefunden entries of TN are
            ' searched.
            For k2 = 1 To AnzGefunden
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        JS = "Platz=" & SchreibDat(DatFeld(k2), False) & " - " & RTrim(Platz.Name)
                        KopfZeile = KopfZeile & JS & VBTrenn
                        Exit For
                    End If
                Next
            Next
            ' GTE closes with res("187"), then repeats the class and age line built earlier from
            ' zwArt and LabelS(4).
            KopfZeile = KopfZeile & res("187") & VBTrenn
            KopfZeile = KopfZeile & res("151") & " " & zwArt & " - " & res("145") & ": " & LabelS(4).Text & VBTrenn
            FileClose(Vfree)
        ElseIf SO = "E" Then
            ' The E branch reads nothing from the database and does not open PlatzOrd. Its only
            ' "Platz=" line is the text of the first status bar item.
            KopfZeile = TurnierName() & " - " & res("570") & VBTrenn
            zwArt = ""
            ' The suffix is added only while Combo1 is visible. Index 0 gives " Team", and any
            ' other index gives res("40").
            If (Combo1.Visible) Then
                zwArt = IIf(Combo1.SelectedIndex = 0, " Team", " " & res("40"))
            End If
            ' The order of the tests matters. Einzelwertung wins first, then Tage.Mannschaft with
            ' TageMannschaft unset adds the club as Teams, and a club is named as Golfclub only
            ' when ComboClub has an index above 0.
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & res("623") & ":" & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            ElseIf Tage.Mannschaft = True And Not TageMannschaft = True Then
                KopfZeile = KopfZeile & res(512) & zwArt & ": " & AnalysiereWertung((LabelS(5).Text)) & " - Teams: " & ComboClub.Text & VBTrenn
            ElseIf Not TageMannschaft = True And ComboClub.SelectedIndex > 0 Then
                KopfZeile = KopfZeile & res(512) & zwArt & ": " & AnalysiereWertung((LabelS(5).Text)) & " - Golfclub: " & ComboClub.Text & VBTrenn
            Else
                KopfZeile = KopfZeile & res(512) & zwArt & ": " & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            End If
            KopfZeile = KopfZeile & LabelS(2).Text & VBTrenn
            ' When RBStechenOhne is not checked, res("1113") is appended to the LabelS(3) text.
            zwArt = IIf(FRunden.RBStechenOhne.Checked, LabelS(3).Text, LabelS(3).Text & " - " & res("1113"))
            ' When the Tag of SpinRundenMin is above 1 it is added to the line. A Tag of 3 gives "
            ' - " & res(1136) & " 3".
            If FRunden.SpinRundenMin.Tag > 1 Then zwArt = zwArt + (" - " & res(1136) & " " & FRunden.SpinRundenMin.Tag)

            KopfZeile = KopfZeile & zwArt & VBTrenn
            KopfZeile = KopfZeile & "DQ: " & res("494") & ", NR: No Return, Ø: " & res("605") & VBTrenn
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & ComboKlasse.Text & " " & Wertung() & VBTrenn
            Else
                KopfZeile = KopfZeile & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            End If
            ' Uses the same test as the second case above, so the team layout shows LabelS(3) in
            ' place of the class and age line.
            If Tage.Mannschaft = True And Not TageMannschaft = True Then
                KopfZeile = KopfZeile & LabelS(3).Text & VBTrenn
            Else
                Select Case ComboGeschlecht.SelectedIndex
                    Case 0
                        zwArt = res("142")
                    Case 1
                        zwArt = res("143")
                    Case 2
                        zwArt = res("144")
                End Select
                KopfZeile = KopfZeile & res("151") & ": " & zwArt & " - " & WertungAK(RTrim(LabelS(4).Text)) & VBTrenn
            End If
            KopfZeile = KopfZeile & "Platz=" & StatusBar1.Items(0).Text & VBTrenn
        ElseIf SO = "EB" Then
            dataReader = command.ExecuteReader
            While dataReader.Read
                If dataReader("Datum") <> "00.00.00" Then
                    AnzTurniere = AnzTurniere + 1
                    ReDim Preserve TN(AnzTurniere)
                    TN(AnzTurniere) = dataReader("TurnierNr")
                    ReDim Preserve DatFeld(AnzTurniere)
                    DatFeld(AnzTurniere) = dataReader("Datum")
                End If
            End While
            dataReader.Close()
            ' XSO gets the analysed ranking text when DruckerAktiv is False, and otherwise the
            ' mode string itself.
            XSO = IIf(DruckerAktiv = False, AnalysiereWertung((LabelS(5).Text)), SO)
            barr = IIf(Check1_CheckState = 1, " " & res("591"), "")
            JS = barr & " · " & res("145") & ": " & LabelS(4).Text
            TurnierTitel = TurnierName() & "#TOURNAMENT: " & res("624") & " " & UCase((AnalysiereWertung((LabelS(5).Text)))) & "#" & StatusBar1.Items(0).Text & "#" & LabelS(2).Text & " - " & LabelS(3).Text & "#" & JS

            KopfZeile = TurnierName() & " - " & res("570") & VBTrenn
            zwArt = ""
            ' The first header line uses res("623") for individual results and a fixed German
            ' label for team results.
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & res("623") & ": " & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            Else
                KopfZeile = KopfZeile & "Mannschaftsergebnisse: " & AnalysiereWertung((LabelS(5).Text)) & VBTrenn
            End If
            zwArt = IIf(Check1_CheckState = 1, " " & res("591"), "")
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & LabelS(2).Text & " - " & StatusBar1.Items(0).Text & VBTrenn
            Else
                KopfZeile = KopfZeile & StatusBar1.Items(0).Text & VBTrenn
            End If

            KopfZeile = KopfZeile & LabelS(3).Text & VBTrenn
            KopfZeile = KopfZeile & "" & VBTrenn
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & ComboKlasse.Text & " " & Wertung() & VBTrenn
            Else
                KopfZeile = KopfZeile & ComboKlasse.Text & VBTrenn
            End If

            Select Case ComboGeschlecht.SelectedIndex
                Case 0
                    zwArt = res("142")
                Case 1
                    zwArt = res("143")
                Case 2
                    zwArt = res("144")
            End Select

            ' In team mode only an empty line is added, in place of the class, age and status bar
            ' lines.
            If Einzelwertung = True Then
                KopfZeile = KopfZeile & res("151") & ": " & zwArt & " - " & res("145") & ": " & LabelS(4).Text & VBTrenn
                KopfZeile = KopfZeile & StatusBar1.Items(0).Text & VBTrenn
            Else
                KopfZeile = KopfZeile & VBTrenn
            End If

            FileOpen(Vfree, "PlatzOrd." & File, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Platz))

            AnzMannschaften = LOF(Vfree) / Len(Platz)
            For k2 = 1 To AnzTurniere
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        AnzGefunden = AnzGefunden + 1
                        Exit For
                    End If
                Next
            Next
            ' Unlike GT and GTE, EB searches every tournament up to AnzTurniere, so an unmatched
            ' tournament in the middle does not hide later ones.
            For k2 = 1 To AnzTurniere
                For j = 1 To LOF(Vfree) / Len(Platz)
                    FileGet(Vfree, Platz, j)
                    If Platz.TurnierNr = TN(k2) Then
                        JS = "Platz=" & SchreibDat(DatFeld(k2), False) & " - " & RTrim(Platz.Name)
                        KopfZeile = KopfZeile & JS & VBTrenn
                        Exit For
                    End If
                Next
            Next
            FileClose(Vfree)

        End If
        ' Tod is called on Ü.txt before the file is reopened. Binary mode does not truncate an
        ' existing file, so the old content is fully replaced only if the file is gone before
        ' FileOpen.
        Tod("Ü.txt")
        Vfree = FreeFile()
        FileOpen(Vfree, "Ü.txt", OpenMode.Binary)
        ' Writing starts at byte position 1, so the header begins at the start of the file.
        FilePut(Vfree, KopfZeile, 1, False)
        FileClose(Vfree)

    End Sub
End Class
