' Builds the weekly ranking grid for one form from per-tournament player scores, then shows it,
' writes it out, prints it or exports it as HTML. Each ranked entry's scores are copied into an
' E_MannschaftB record. The best p results are flagged as counted and summed, and the records are
' sorted by that sum. Each entry then becomes one grid row per team member, followed by
' merge-state setup and merging. FlagP and the form's HTML flag decide what happens after the grid
' is built: return at once, write via SchreibTxt, print or preview, or call FWeb.Vierer_HTML.
Imports VB = Microsoft.VisualBasic
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Laufneu maps rank position 1..Anzahl to a row of Einzel, Nummer, Sp and EinzelStamm. Einzel
    ''' holds one column per tournament, indexed from 0. Turnierzahl is ByRef and is incremented
    ''' below, so the caller's variable also grows by one.
    ''' </summary>
    Private Sub BildWocheE(ByRef Turnierzahl As Short, ByRef a As String, ByRef SpArt As String, ByRef Anzahl As Short, ByRef Laufneu() As Short, ByRef Nummer() As Short, ByRef SuP() As Single, ByRef FlagP As Short, ByRef SO As String, ByRef Sp() As Short, ByRef Einzel(,) As Single, ByRef EinzelStamm() As Single, ByRef Rangfolge() As Short)
        Dim ZZeile(10) As String, Vierer(Anzahl) As E_MannschaftB, EZ(Turnierzahl + 1) As Single, MRek(Turnierzahl + 1) As Boolean, ergtext As String
        Dim Z As Short = -1, p As Short, Pl As Short, k As Short, i2 As Short, i3 As Short, Pl2 As Short
        Dim c As New Bagger, SpaltetextS As String, wrek, wrek2 As Single, ername() As String, ZE As Short, rek As Single, rek2 As Single
        Dim HStamm As Boolean, reks As Short, Schl As Short, PUschl As Single, Schl2 As Single, Schl3 As Single, pu As Short
        Dim ErgSp() As Short, Rg As Single, ErgTxt As String, ErgTxt2 As String, Leerzelle As Single, SpaltetextS2 As String
        Dim Srek As String, Srek2 As Single, NamenM As Boolean, EinzelErgebnis As Single
        Dim c2 As Short, einzelspieler As String, einzelspieler1 As String, KK1 As Short, Spieler As String, HS As Boolean
        Dim Zusatz, Nr As String
        ' The incoming value is the last zero-based tournament index; from here on it is a count.
        ' For example, 2 becomes 3 tournaments, read from Einzel columns 0 to 2.
        Turnierzahl = Turnierzahl + 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Both print-mode flags are cleared first, so only the branch further down that actually
        ' prints sets one of them.
        DruckVierer = False
        DruckEinzel = False
        Pl = 10
        ' Spare value handed to the printer as ZKorD; with 4 participants per team it is (4 - 1) *
        ' 0.75 = 2.25.
        Dim Ausfaelle As Single = (Tage.Teilnehmer - 1) * 0.75
        Dim Teilnehmer As Short
        Dim Laufzeile As Short

        ' Any selection after the first item in Combo1 shows single players, one grid row per
        ' entry; otherwise each entry gets Tage.Teilnehmer rows.
        Teilnehmer = IIf(Combo1.SelectedIndex > 0, 1, Tage.Teilnehmer)
        Laufzeile = 1
        Gitter.RowCount = 0
        ' Reserves Anzahl * Teilnehmer rows. Otherwise Laufzeile = 1 is rounded up to a multiple
        ' of Teilnehmer: with Teilnehmer 1, 1 Mod 1 = 0 leaves 1 row.
        If Laufzeile < Anzahl * Teilnehmer Then
            Gitter.RowCount = Anzahl * Teilnehmer
        Else
            If Laufzeile Mod Teilnehmer > 0 Then
                Laufzeile = Laufzeile + Teilnehmer - (Laufzeile Mod Teilnehmer)
            End If
            Gitter.RowCount = Laufzeile
        End If
        ' With no entries one row is still kept, so the placeholder text written into row 0
        ' further down has a cell.
        If Anzahl = 0 Then Gitter.RowCount = 1

        ' p is the number of best results that count toward the total: MFlag when it is set,
        ' otherwise every tournament.
        p = IIf(MFlag > 0, MFlag, Turnierzahl)
        For Pl = 1 To Anzahl
            ' Preloads all ten slots with 1020 * Multi(SpArt). Slots after Turnierzahl keep this
            ' value and are never shown; a played slot that still holds it is displayed as
            ' res("510").
            With Vierer(Pl)
                .Gewertet_1 = False
                .Gewertet_2 = False
                .Gewertet_3 = False
                .Gewertet_4 = False
                .Gewertet_5 = False
                .Gewertet_6 = False
                .Gewertet_7 = False
                .Gewertet_8 = False
                .Gewertet_9 = False
                .Gewertet_10 = False
                .Einzel_1 = 1020 * Multi(SpArt)
                .Einzel_2 = 1020 * Multi(SpArt)
                .Einzel_3 = 1020 * Multi(SpArt)
                .Einzel_4 = 1020 * Multi(SpArt)
                .Einzel_5 = 1020 * Multi(SpArt)
                .Einzel_6 = 1020 * Multi(SpArt)
                .Einzel_7 = 1020 * Multi(SpArt)
                .Einzel_8 = 1020 * Multi(SpArt)
                .Einzel_9 = 1020 * Multi(SpArt)
                .Einzel_10 = 1020 * Multi(SpArt)
            End With
            ' The Einzel_ copies are taken before SortiereSingleE runs on the same Einzel row, so
            ' they stay in tournament order for display.
            With Vierer(Pl)
                .SpNummer = Nummer(Laufneu(Pl))
                .Runden = Sp(Laufneu(Pl))
                .Stamm = EinzelStamm(Laufneu(Pl))
                For Pl2 = 1 To Turnierzahl
                    Select Case Pl2
                        Case 1 : Vierer(Pl).Einzel_1 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 2 : Vierer(Pl).Einzel_2 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 3 : Vierer(Pl).Einzel_3 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 4 : Vierer(Pl).Einzel_4 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 5 : Vierer(Pl).Einzel_5 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 6 : Vierer(Pl).Einzel_6 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 7 : Vierer(Pl).Einzel_7 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 8 : Vierer(Pl).Einzel_8 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 9 : Vierer(Pl).Einzel_9 = Einzel(Laufneu(Pl), Pl2 - 1)
                        Case 10 : Vierer(Pl).Einzel_10 = Einzel(Laufneu(Pl), Pl2 - 1)
                    End Select
                Next
                ' Called on columns 0 to Turnierzahl - 1 of this entry's Einzel row; the loop
                ' below reads the first p values of that row as left by the call.
                SortiereSingleE(0, Turnierzahl - 1, Laufneu(Pl), Einzel, Multi(SpArt))
                ' Each of the first p values flags the first slot with an equal score that is not
                ' yet flagged. Example: slots 72, 70, 72 and row 70, 72, 72 with p = 2 flag slots
                ' 2 and 1, giving Ergebnis 142.
                For i2 = 0 To p - 1
                    For i3 = 1 To Turnierzahl
                        Select Case i3
                            ' Exit For runs only when a slot is flagged, because the single-line
                            ' If carries both statements; duplicate scores therefore flag separate
                            ' slots.
                            Case 1 : If .Einzel_1 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_1 Then Vierer(Pl).Gewertet_1 = True : Exit For
                            Case 2 : If .Einzel_2 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_2 Then Vierer(Pl).Gewertet_2 = True : Exit For
                            Case 3 : If .Einzel_3 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_3 Then Vierer(Pl).Gewertet_3 = True : Exit For
                            Case 4 : If .Einzel_4 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_4 Then Vierer(Pl).Gewertet_4 = True : Exit For
                            Case 5 : If .Einzel_5 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_5 Then Vierer(Pl).Gewertet_5 = True : Exit For
                            Case 6 : If .Einzel_6 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_6 Then Vierer(Pl).Gewertet_6 = True : Exit For
                            Case 7 : If .Einzel_7 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_7 Then Vierer(Pl).Gewertet_7 = True : Exit For
                            Case 8 : If .Einzel_8 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_8 Then Vierer(Pl).Gewertet_8 = True : Exit For
                            Case 9 : If .Einzel_9 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_9 Then Vierer(Pl).Gewertet_9 = True : Exit For
                            Case 10 : If .Einzel_10 = Einzel(Laufneu(Pl), i2) And Not Vierer(Pl).Gewertet_10 Then Vierer(Pl).Gewertet_10 = True : Exit For
                        End Select
                    Next
                    ' Values with magnitude 999 or more are the status codes, not scores. Except
                    ' for SpArt "S", one of them replaces the running total with 1010 *
                    ' Multi(SpArt); later counted scores are still added to it.
                    If Math.Abs(Einzel(Laufneu(Pl), i2)) < 999 Then
                        Vierer(Pl).Ergebnis = Vierer(Pl).Ergebnis + Einzel(Laufneu(Pl), i2)
                    Else
                        If SpArt <> "S" Then Vierer(Pl).Ergebnis = 1010 * Multi(SpArt)
                    End If
                Next
            End With
        Next

        ' Reorders Vierer(1..Anzahl) by Ergebnis. Rank numbers and tie stars below depend on this
        ' order, and index 0 of Vierer is never used.
        Sortiere_SingleME(Anzahl, Vierer, Multi(SpArt))
        Dim Eins As Short = 1
        Dim Test As Short

        ' Test counts entries so the wait form is updated every tenth one, moving from 40 toward
        ' 100 percent as Pl approaches Anzahl.
        For Pl = 1 To Anzahl
            Test = Test + 1
            If Test = 10 Then
                Test = 0
                If FlagP = 0 Then Aktiviere_FWarte(40 + (Pl / Anzahl) * 60, 100)
            End If
            SpaltetextS = Pl.ToString
            ErgTxt = ""
            wrek = 0
            reks = 0
            HStamm = False
            ergtext = ""
            ' Builds the comma-separated result list. Slots not flagged as counted are wrapped in
            ' parentheses, and the codes 1020, 1010 and 1000 are shown as res("510"), DQ and NR.
            For Pl2 = 1 To Turnierzahl
                Select Case Pl2
                    Case 1
                        einzelspieler = IIf(Vierer(Pl).Gewertet_1, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_1, "", ")")
                        ' Math.Abs makes the code comparison work whatever sign Multi(SpArt) gave
                        ' the stored value.
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_1)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_1 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 2
                        einzelspieler = IIf(Vierer(Pl).Gewertet_2, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_2, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_2)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_2 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 3
                        einzelspieler = IIf(Vierer(Pl).Gewertet_3, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_3, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_3)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_3 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 4
                        einzelspieler = IIf(Vierer(Pl).Gewertet_4, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_4, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_4)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_4 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 5
                        einzelspieler = IIf(Vierer(Pl).Gewertet_5, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_5, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_5)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_5 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 6
                        einzelspieler = IIf(Vierer(Pl).Gewertet_6, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_6, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_6)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_6 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 7
                        einzelspieler = IIf(Vierer(Pl).Gewertet_7, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_7, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_7)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_7 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 8
                        einzelspieler = IIf(Vierer(Pl).Gewertet_8, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_8, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_8)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_8 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 9
                        einzelspieler = IIf(Vierer(Pl).Gewertet_9, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_9, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_9)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_9 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                    Case 10
                        einzelspieler = IIf(Vierer(Pl).Gewertet_10, "", "(")
                        einzelspieler1 = IIf(Vierer(Pl).Gewertet_10, "", ")")
                        EinzelErgebnis = Math.Abs(Vierer(Pl).Einzel_10)
                        If EinzelErgebnis = 1020 Then
                            ergtext = ergtext & einzelspieler & res("510") & einzelspieler1 & ", "
                        Else
                            If EinzelErgebnis = 1010 Then
                                ergtext = ergtext & einzelspieler & "DQ" & einzelspieler1 & ", "
                            Else
                                If EinzelErgebnis = 1000 Then
                                    ergtext = ergtext & einzelspieler & "NR" & einzelspieler1 & ", "
                                Else
                                    ergtext = ergtext & einzelspieler & Vierer(Pl).Einzel_10 & einzelspieler1 & ", "
                                End If
                            End If
                        End If
                End Select
            Next
            ' Drops the trailing ", ". With Turnierzahl at least 1 the text always has one, so Len
            ' - 2 is not negative.
            ergtext = VB.Left(ergtext, Len(ergtext) - 2)
            ' A tie with the entry above shows "*" instead of a rank number; for example, entries
            ' 2 and 3 both on 150 display 2 and *.
            If Pl > 1 And Vierer(Pl).Ergebnis = Vierer(Pl - 1).Ergebnis Then SpaltetextS = "*"
            ' SpaltetextS2 still holds the previous entry's result text at this point, because it
            ' is overwritten only in the lines that follow.
            If SpaltetextS2 = res("616") Then SpaltetextS = "*"
            If HStamm And SpArt = "Z" And Check1_CheckState = 0 Then
                SpaltetextS2 = res("616")
                rek = 0.1
            Else
                SpaltetextS2 = Vierer(Pl).Ergebnis.ToString
                rek = Vierer(Pl).Ergebnis.ToString
            End If
            rek2 = rek
            ' ReDim(3) gives four slots (0 to 3) for names, values and flags; HoleTeamNamen fills
            ' them and returns the count in ZE.
            ReDim ername(3)
            ReDim EZ(3)
            ReDim MRek(3)
            HoleTeamNamen(Tage.Turnierart, Tage.Datum, Nummer(Laufneu(Pl)), ername, EZ, EinzelStamm, Vierer(Pl).SpNummer, MRek, ZE, False, Nothing)
            ' z starts at -1 and is incremented before each write, so the first entry lands in
            ' grid row 0 and rows are filled in order across entries.
            For c2 = 0 To ZE - 1
                z = z + 1
                Gitter.Item(0, z).Value = SpaltetextS
                Gitter.Item(1, z).Value = ername(c2)
                ' Column 2 shows the SStamm value when its header equals res("444"), otherwise the
                ' SHandi value, both from the same EZ and MRek slot.
                If Gitter.Columns(2).Name = res("444") Then
                    Gitter.Item(2, z).Value = SStamm(EZ(c2), MRek(c2))
                Else
                    Gitter.Item(2, z).Value = SHandi(EZ(c2), MRek(c2), False)
                End If
                Gitter.Item(3, z).Value = Vierer(Pl).Runden.ToString
                Gitter.Item(4, z).Value = ergtext
                Gitter.Item(5, z).Value = SpaltetextS2
                Gitter.Item(11, z).Value = Vierer(Pl).SpNummer
            Next
            ' c2 equals ZE after the loop above, so rows up to Teilnehmer are padded with "---".
            ' Each entry then takes exactly Teilnehmer rows when ZE does not exceed it.
            For KK1 = c2 To Teilnehmer - 1
                z = z + 1
                Gitter.Item(0, z).Value = SpaltetextS
                Gitter.Item(1, z).Value = "---"
                If Tage.Turnierart = 6 And Combo1.SelectedIndex = 0 Then
                    Gitter.Item(2, z).Value = "---"
                Else
                    ' The padding rows repeat the value of the last filled member, EZ(c2 - 1).
                    Gitter.Item(2, z).Value = SHandi(EZ(c2 - 1), NamenM, False)
                End If
                Gitter.Item(3, z).Value = Vierer(Pl).Runden.ToString
                Gitter.Item(4, z).Value = ergtext
                Gitter.Item(5, z).Value = SpaltetextS2
                Gitter.Item(11, z).Value = Vierer(Pl).SpNummer
            Next
4:
        Next
        ' FlagP 3 uses arrG2, and every other mode uses arrG1. Both are sized one larger than the
        ' row and column counts and are reset to zeroed C1 entries before dgvMergeCol reads them.
        If FlagP = 3 Then
            ReDim arrG2(Gitter.RowCount, Gitter.ColumnCount)
            For k = 0 To Gitter.RowCount
                For pu = 0 To Gitter.ColumnCount
                    arrG2(k, pu) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next
            Next
        Else
            ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
            For k = 0 To Gitter.RowCount
                For pu = 0 To Gitter.ColumnCount
                    arrG1(k, pu) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next
            Next
        End If
        ' Single-player mode merges columns 0 to 5, including the name column.
        If Combo1.SelectedIndex > 0 Then
            ' With no entries, row 0 shows the res("365") text in the name column.
            If Anzahl = 0 Then Gitter.Item(1, 0).Value = res("365")
            With Gitter
                If FlagP = 3 Then
                    dgvMergeCol(Gitter, 0, arrG2)
                    dgvMergeCol(Gitter, 1, arrG2)
                    dgvMergeCol(Gitter, 2, arrG2)
                    dgvMergeCol(Gitter, 3, arrG2)
                    dgvMergeCol(Gitter, 4, arrG2)
                    dgvMergeCol(Gitter, 5, arrG2)
                Else
                    dgvMergeCol(Gitter, 0, arrG1)
                    dgvMergeCol(Gitter, 1, arrG1)
                    dgvMergeCol(Gitter, 2, arrG1)
                    dgvMergeCol(Gitter, 3, arrG1)
                    dgvMergeCol(Gitter, 4, arrG1)
                    dgvMergeCol(Gitter, 5, arrG1)
                End If
            End With
        Else
            ' Eins becomes 2, so the spaces written below never match an empty value. Each further
            ' block adds one space, so neighbouring blocks hold different values.
            Eins = Eins + 1
            PUschl = 0
            If Anzahl > 0 Then
                ' A divider after the last filled row, z, separates the entries from any filler
                ' rows.
                Gitter.Rows(z).DividerHeight = 1
            Else
                With Gitter
                    .Item(1, 0).Value = res("365")
                End With
            End If
            ' Fills every row after z in blocks of Tage.Teilnehmer. For example, with Anzahl 0 the
            ' single row 0 gets two spaces in columns 0 and 2 to 5, and the res("365") text in
            ' column 1 is kept.
            Pl = z
            Schl = Gitter.RowCount
            Do Until Pl = Schl - 1
                Pl = Pl + 1
                ' When a block is full, the next block starts with one more space and a row
                ' divider.
                If PUschl = Tage.Teilnehmer Then
                    PUschl = 0
                    Eins = Eins + 1
                    Gitter.Rows(Pl).DividerHeight = 1
                End If
                Gitter.Item(0, Pl).Value = New String(" "c, Eins)
                Gitter.Item(2, Pl).Value = New String(" "c, Eins)
                Gitter.Item(3, Pl).Value = New String(" "c, Eins)
                Gitter.Item(4, Pl).Value = New String(" "c, Eins)
                Gitter.Item(5, Pl).Value = New String(" "c, Eins)
                PUschl = PUschl + 1
            Loop
            Eins = 0
            If FlagP = 3 Then
                dgvMergeCol(Gitter, 0, arrG2)
                ' Column 2 is left unmerged for tournament type 6 in team view, where the padding
                ' rows hold "---".
                If Tage.Turnierart <> 6 Or Combo1.SelectedIndex <> 0 Then dgvMergeCol(Gitter, 2, arrG2)
                dgvMergeCol(Gitter, 3, arrG2)
                dgvMergeCol(Gitter, 4, arrG2)
                dgvMergeCol(Gitter, 5, arrG2)
            Else
                dgvMergeCol(Gitter, 0, arrG1)
                If Tage.Turnierart <> 6 Or Combo1.SelectedIndex <> 0 Then dgvMergeCol(Gitter, 2, arrG1)
                dgvMergeCol(Gitter, 3, arrG1)
                dgvMergeCol(Gitter, 4, arrG1)
                dgvMergeCol(Gitter, 5, arrG1)
            End If
        End If
        ' Screen display (FlagP 0) ends here after the arrows are initialised, and FlagP 3 ends
        ' after the grid and arrG2 are built.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If FlagP = 0 Then
            Ini_Pfeil(0)
            Return
        End If
        If FlagP = 3 Then Return
        ' Every other FlagP value writes the result through SchreibTxt, with "EB" for
        ' Einzelwertung and "E" otherwise, before printing or exporting.
        If Einzelwertung Then
            SchreibTxt("EB")
        Else
            SchreibTxt("E")
        End If
        ' Printing is skipped when there are no entries. The form-level values set here (flags,
        ' ZKorD, SOD, AnzahlD, page counters) are read while PD_Woche prints.
        If HTML = False Then
            If Anzahl > 0 Then
                ' Marks whether the team layout or the single-player layout is being printed.
                If Combo1.SelectedIndex = 0 Then
                    DruckVierer = True
                Else
                    DruckEinzel = True
                End If
                ZKorD = Ausfaelle
                SOD = SO
                PD_Woche.DocumentName = res("947")
                'Variable für Seitenzahl/Setzen
                AnzahlD = Anzahl - 1
                ' The page counters are reset so each print or preview starts from the first entry
                ' and page one.
                LetzterEintrag = 0
                m_CurrentPage = 0
                'Druckername eintragen
                On Error GoTo 10
                ' An empty PrinterName keeps PD_Woche's current printer.
                If PrinterName = "" Then
                Else
                    PD_Woche.PrinterSettings.PrinterName = PrinterName
                End If
                ' PrinterTrue prints at once; otherwise the document is shown in the FDruckertest
                ' preview dialog, which blocks until it closes.
                If PrinterTrue Then
                    PD_Woche.Print()
                Else
                    Dim fd As FDruckertest = My.Forms.FDruckertest
                    fd.PrintPreviewControl1.Document = PD_Woche
                    fd.PrintPreviewControl1.Show()
                    fd.ShowDialog()
                    fd = Nothing
                End If
                Return
10:
                ' Any error after On Error GoTo 10 ends here with message res("322"); 16 is the
                ' critical-icon MsgBox style.
                Dim myKey As String = res("322")
                Dim myType As String = 16
                Dim myTitle As String = "Master of Tournaments©"
                Dim myAnswer As Long
                myAnswer = MsgBox(myKey, myType, myTitle)
                Exit Sub
            End If
        Else
            ' This changes the shared Tage.Teilnehmer to 1 for the HTML export when the second
            ' Combo1 item is selected.
            If Combo1.Visible And Combo1.SelectedIndex = 1 Then
                Tage.Teilnehmer = 1
                Spieler = "Einzel "
            End If
            If Check1_CheckState <> 0 Then ErgTxt2 = "(" & res("591") & ")"
            If Combo1.SelectedIndex = 0 Then
                Nr = "F"
            Else
                Nr = ""
            End If
            ' Srek takes the label text when DruckerAktiv is False and the SO argument otherwise.
            Srek = IIf(DruckerAktiv = False, LabelS(5).Text, SO)
            Zusatz = IIf(Check1_CheckState = 1, " " & res("591"), "")
            Dim Teams As String = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & res("40") & ")")
            Dim UL As String = Srek & Zusatz & " · " & res("145") & ": " & LabelS(4).Text & "#"
            ' The page header is a single string whose parts are separated by "#": tournament
            ' name, scoring line, status text, date range, and the line built above.
            Dim ut As String = TurnierName() & "#TOURNAMENT: " & res("624") & " " & UCase(AnalysiereWertung(LabelS(5).Text)) & "#" & StatusBar1.Items(0).Text & "#" & LabelS(2).Text & " - " & LabelS(3).Text & "#" & UL
            ' FlagP 3 has returned earlier, so arrG1 is the merge array filled above and is passed
            ' with the grid and Tage.Teilnehmer.
            Call FWeb.Vierer_HTML(Me, Gitter, 6, "", ut, Tage.Teilnehmer, Anzahl, arrG1, True, True, False, "", False)
        End If
        c = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
    End Sub

End Class
