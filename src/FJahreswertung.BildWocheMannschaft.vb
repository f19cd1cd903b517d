' Builds the team standings in the grid Gitter and then shows them on screen, writes them as HTML
' or prints them. BildWocheMannschaft sums each team's entries and ranks the teams. Under each
' team it adds one block per tournament, filled from the individual records in EinzelM.dat. Cells
' 8 to 11 of each row carry grouping codes, which the dgvMerge helpers read afterwards to merge
' cells. The fields keep values that the print and HTML paths read after the grid is built: the
' handicap-mode flag, the number of distinct teams and the print documents.
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Copy of the local flag k, so later code can tell whether the current grid holds
	''' handicap-adjusted results.
	''' </summary>
	Private crAusgleichD As Boolean '12-03-25

    ''' <summary>
    ''' Number of distinct teams in the last grid built, set just before the HTML or print output.
    ''' </summary>
    Private AnzahlMannIdD As Short
    ''' <summary>
    ''' Passed through unchanged to FWeb.Vierer_HTML.
    ''' </summary>
    Private XSO As String '16-12-06
    Public WithEvents List2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents PD_Mannschaftshort As System.Drawing.Printing.PrintDocument
    Friend WithEvents PD_Mannschaft As System.Drawing.Printing.PrintDocument
    Friend WithEvents Mnu_DVollständig As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' M_MannNr, M_Ergebnis and M_crErgebnis are parallel arrays, read from index 1 up to
    ''' AnzahlMannschaft. Each index is one team entry with its raw and adjusted result. M_TurnierNr
    ''' is not read here. The argument a names the result column and, when it equals res(187),
    ''' switches on handicap ranking.
    ''' </summary>
    Private Sub BildWocheMannschaft(ByRef a As String, ByRef AnzahlMannschaft As Short, ByRef M_TurnierNr() As Short, ByRef M_MannNr() As Short, ByRef M_Ergebnis() As Single, ByRef M_crErgebnis() As Single)
        Dim Mann_crErgebnis() As Single
        Dim DatumE As DatumTyp
        Dim E_Kopf As E_MannschaftTyp
        Dim ResultEV() As Single
        Dim M_Kopf As MannschaftTyp
        Dim RangNr() As Short
        Dim StammEV() As Single
        Dim StatusEV() As Short
        Dim MatchErg, MatchErgDQNR As String
        Dim Reply As Long
        Dim NewGruppeM0 As Short = 1
        Dim i, j As Integer
        Dim k As Boolean
        Dim TurnierSort() As Short
        Dim ff1, ff2, FFE As Integer 'Turnierdatei, Mannschaftsdatei, Einzeldatei
        Dim fb As System.Drawing.Font
        Dim hddP As System.Drawing.Font
        Dim fd As System.Drawing.Font 'für gestrichene Turniereinträge
        Dim FFS As Short
        Dim HandiEV(0) As Single
        Dim R As Short
        Dim FINT As Integer
        Dim MannSatz As Short
        Dim rg As Short
        Dim Teilereinheit As Boolean
        Dim MrfP() As Single
        Dim RKE() As Short
        Dim Rang As Integer
        Dim FFSort As Short ' nur Mannschaftsverspielter
        Dim IndexStamm(1) As Short
        Dim MrfM(), Mannsort() As Single
        Dim Msg As String
        Dim Part As Boolean 'Teilnehmer bereits eingetragen
        Dim LabelP As Printing.PrintDocument
        Dim T As Short
        Dim Druckzeile As Short
        Dim RPD As Integer
        Dim arrEV(3, 0) As Short
        Dim arrfEV(3, 0) As Single
        ' Integer division of the date file's length by its record length gives the number of
        ' tournament records, so TurnierSort has one slot per record; index 0 is not used.
        Dim TurnierSort0 As Integer = CInt(FileLen(DatumFile) / Len(DatumE))
        ReDim TurnierSort(TurnierSort0)
        fb = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, 10, System.Drawing.FontStyle.Bold)
        fd = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, System.Drawing.FontStyle.Strikeout)
        hddP = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, System.Drawing.FontStyle.Regular)
        Rang = 1

        ' Adjusted (cr) ranking applies only when the day's settings have CrAusgleich above 0 and
        ' the requested column is res(187). Every branch below reads k to pick between raw and
        ' adjusted values.
        k = IIf(Tage.CrAusgleich > 0 And a = res(187), True, False)
        crAusgleichD = k 'TF-M

        ' No team entries means no grid work and no files opened.
        If AnzahlMannschaft = 0 Then
            Exit Sub
        End If

        Dim Style As String
        Dim SortT, SortT1 As Single
        Dim Title As String
        Dim Groupindex As Short '12-01-15
        Dim FV As Boolean
        Dim Spalt As Short
        Dim FFOR As Integer
        Dim HTMLResult As String

        With Gitter
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            ' The full view shows player and handicap columns, so its result column sits two
            ' places further right (4 rather than 2).
            RPD = IIf(Mnu_DVollständig.Checked, 4, 2)
            .Columns(RPD).Name = a
            .RowCount = 0 '14-02-12
        End With

        ' Fills TurnierSort with record numbers of the date file in display order; the tournament
        ' loop below stops at the first 0.
        Call Turnierreihenfolge(DatumFile, TurnierSort, Nothing)
        ' Turniereigenschaften

        ff1 = FreeFile()
        FileOpen(ff1, DatumFile, OpenMode.Random, , , Len(DatumE))

        ff2 = FreeFile()
        FileOpen(ff2, "Mannschaft." & File, OpenMode.Random, , , Len(M_Kopf))

        ' Datum-File Anfang
        IndexStamm(1) = M_MannNr(1)
        For R = 2 To AnzahlMannschaft 'ohne Mannschaftsnr=0
            FV = False
            For rg = 1 To NewGruppeM0
                If IndexStamm(rg) = M_MannNr(R) Then
                    FV = True 'vorhanden
                End If
            Next rg
            If Not FV Then
                NewGruppeM0 = NewGruppeM0 + 1
                ReDim Preserve IndexStamm(NewGruppeM0)
                IndexStamm(NewGruppeM0) = M_MannNr(R)
            End If
        Next R
        ReDim MrfM(NewGruppeM0)
        ReDim Mannsort(NewGruppeM0)
        For R = 1 To NewGruppeM0
            For rg = 1 To AnzahlMannschaft
                If M_MannNr(rg) = IndexStamm(R) Then
                    ' Results with magnitude 1000 or more mark struck entries. Outside SpArt_0
                    ' "S", one struck entry sets both team totals to the fixed 10000 marker and
                    ' stops adding for that team. Under "S" the entry is just skipped. Example:
                    ' entries 72 and 75 give a total of 147.
                    If Math.Abs(M_Ergebnis(rg)) < 1000 Then 'nicht gestrichen
                        MrfM(R) = MrfM(R) + M_Ergebnis(rg)
                        Mannsort(R) = Mannsort(R) + M_crErgebnis(rg)
                    Else
                        If Tage.SpArt_0 <> "S" Then
                            MrfM(R) = 10000 * Multi(Tage.SpArt_0) 'wg. DQ Strich & alte Anzeige bis 06-07-28
                            Mannsort(R) = 10000 * Multi(Tage.SpArt_0) 'wg. DQ Strich & alte Anzeige bis 06-07-28
                            Exit For
                        End If
                    End If
                End If
            Next rg
        Next R

        ReDim MrfP(NewGruppeM0)
        Dim PosM(NewGruppeM0) As Short
        ' IndexStamm is overwritten in place below, so the original order is kept in IndexAlt and
        ' read through the permutation.
        Dim IndexAlt() As Short = CType(IndexStamm.Clone(), Short())
        For FINT = 1 To NewGruppeM0
            PosM(FINT) = CShort(FINT)
        Next FINT
        ' Sicherung SortE mit Stammidentifikation
        If k Then ' Ausgleich - zusätzliche Sortierung
            Sortiere_SingleM(1, NewGruppeM0, Mannsort, PosM, Multi(Tage.SpArt_0))
            For FINT = 1 To NewGruppeM0
                MrfP(FINT) = MrfM(PosM(FINT))
                IndexStamm(FINT) = IndexAlt(PosM(FINT))
            Next FINT
            ' MrfM and Mannsort may now share one array with MrfP. That is harmless only because
            ' MrfP is re-created with ReDim before it is used again.
            MrfM = MrfP
        Else
            Sortiere_SingleM(1, NewGruppeM0, MrfM, PosM, Multi(Tage.SpArt_0))
            For FINT = 1 To NewGruppeM0
                MrfP(FINT) = Mannsort(PosM(FINT))
                IndexStamm(FINT) = IndexAlt(PosM(FINT))
            Next FINT
            Mannsort = MrfP
        End If

        ' Einzeldatei Anfang

        FFE = FreeFile()
        FileOpen(FFE, "EinzelM.dat", OpenMode.Random, , , Len(E_Kopf))

        For Druckzeile = 1 To NewGruppeM0 ' Mannschaftsdruck Anfang
            Gitter.Rows.Add()
            With Gitter.Rows(Gitter.RowCount - 1)
                .DefaultCellStyle.Font = fb
                ' Dense ranking on the key that was sorted: the rank goes up by one only when the
                ' total differs from the row above. Totals 140, 140, 150 give ranks 1, 1, 2.
                If Druckzeile > 1 Then
                    If k Then 'ausgeglichene Einzelergebnisse 14-02-12
                        If Mannsort(Druckzeile) <> Mannsort(Druckzeile - 1) Then
                            Rang = Rang + 1
                        End If
                    Else
                        If MrfM(Druckzeile) <> MrfM(Druckzeile - 1) Then
                            Rang = Rang + 1
                        End If
                    End If
                End If
                .Cells(0).Value = Rang
                ' Linear scan of the team file for each team. If several records carry the same
                ' number, the last match sets the name.
                For MannSatz = 1 To CShort(LOF(ff2) / Len(M_Kopf))
                    FileGet(ff2, M_Kopf, MannSatz)
                    If M_Kopf.MannNR = IndexStamm(Druckzeile) Then
                        'Mannschaftsname
                        .Cells(1).Value = RTrim(M_Kopf.Mannschaftsname)
                    End If
                Next MannSatz
                RPD = IIf(Mnu_DVollständig.Checked, 4, 2)
                If k Then
                    ' The 10000 marker set for struck entries is shown as "DQ" instead of a
                    ' number.
                    .Cells(RPD + 1).Value = IIf(Math.Abs(Mannsort(Druckzeile)) = 10000, "DQ", Vorz(Mannsort(Druckzeile)))
                Else
                    .Cells(RPD + 1).Value = IIf(Math.Abs(MrfM(Druckzeile)) = 10000, "DQ", MrfM(Druckzeile)) '14-02-07
                End If
                ' The code in cell 8 tells the later row merge what kind of line this is: full or
                ' short view, adjusted or raw, for team rows. Tournament header rows use 111 and
                ' 113.
                If Mnu_DVollständig.Checked Then
                    If k Then
                        .Cells(8).Value = 113
                    Else
                        .Cells(8).Value = 114
                    End If
                Else
                    If k Then
                        .Cells(8).Value = 111 '10-02-11
                    Else
                        .Cells(8).Value = 112 '10-02-11
                    End If
                End If
                .DividerHeight = 1
                .Cells(9).Value = 0 'Zeilengruppierung 12-01-18
                .Cells(10).Value = 0 'Spaltengruppierung 12-01-18
            End With

            'Einzelwochenergebnisse
            For T = 1 To CShort(LOF(ff1) / Len(DatumE))
                ' Record 0 in TurnierSort ends the list of tournaments in use.
                If TurnierSort(T) = 0 Then
                    Exit For
                End If

                FileGet(ff1, DatumE, TurnierSort(T))

                ' erster Eintrag einer Woche mit Initialisierung der Spieler und Mannschaften
                FFSort = 0
                ReDim RKE(0)
                ReDim arrEV(3, 0)
                ReDim arrfEV(3, 0)

                For FFS = 1 To CShort(LOF(FFE) / Len(E_Kopf))
                    FileGet(FFE, E_Kopf, FFS)
                    ' An individual entry belongs to this block only if both its tournament number
                    ' and its team number match. RKE records its original position 1..FFSort.
                    If E_Kopf.TurnierNr = DatumE.TurnierNr And E_Kopf.MannNr = IndexStamm(Druckzeile) Then
                        FFSort = FFSort + 1
                        ReDim Preserve RKE(FFSort)
                        ReDim Preserve ResultEV(FFSort)
                        ReDim Preserve Mann_crErgebnis(FFSort)
                        ReDim Preserve HandiEV(FFSort)
                        ReDim Preserve StammEV(FFSort)
                        ReDim Preserve arrEV(3, FFSort)
                        ReDim Preserve arrfEV(3, FFSort)
                        ReDim Preserve RangNr(FFSort)
                        ReDim Preserve StatusEV(FFSort)

                        RKE(FFSort) = FFSort
                        StatusEV(FFSort) = E_Kopf.Status
                        ResultEV(FFSort) = E_Kopf.Ergebnis
                        Mann_crErgebnis(FFSort) = E_Kopf.ErgebnisCr
                        StammEV(FFSort) = E_Kopf.Stamm 'Spielerstamm
                        For R = 0 To 3
                            arrEV(R, FFSort) = E_Kopf.TeamNr(R)
                            arrfEV(R, FFSort) = E_Kopf.TeamHandi(R) '26-04-20
                            HandiEV(FFSort) = E_Kopf.Handi '31-07-0x ohne Vorzeichen
                        Next R
                        RangNr(FFSort) = E_Kopf.RangNr
                    End If
                Next FFS

                ' Per-tournament sort like the team sort above. Afterwards ResultEV and
                ' Mann_crErgebnis are in sorted order and indexed directly by FFS. StatusEV,
                ' StammEV, HandiEV, arrEV and arrfEV stay in file order and must be reached
                ' through RKE(FFS).
                ReDim MrfP(FFSort)
                If k Then ' Ausgleich - zusätzliche Sortierung
                    Sortiere_SingleM(1, FFSort, Mann_crErgebnis, RKE, Multi(DatumE.SpArt_0))
                    For FFOR = 1 To FFSort
                        MrfP(FFOR) = ResultEV(RKE(FFOR))
                    Next FFOR
                    ResultEV = MrfP
                Else
                    Sortiere_SingleM(1, FFSort, ResultEV, RKE, Multi(DatumE.SpArt_0))
                    For FFOR = 1 To FFSort
                        MrfP(FFOR) = Mann_crErgebnis(RKE(FFOR))
                    Next FFOR
                    Mann_crErgebnis = MrfP
                End If

                Gitter.Rows.Add()

                ' Header row for the tournament. Groupindex keeps its position so the tournament
                ' total can be written into it once the entries have been added.
                With Gitter.Rows(Gitter.RowCount - 1)
                    .Cells(1).Value = RTrim(DatumE.Turnier) & " - " & SchreibDat(DatumE.Datum, False) & "   " & Turnierart(DatumE.Turnierart, Nothing)
                    .DefaultCellStyle.Font = hddP
                    .DividerHeight = 1
                    RPD = IIf(Mnu_DVollständig.Checked, 113, 111) '10-02-11
                    .Cells(7).Value = DatumE.Teilnehmer
                    .Cells(8).Value = RPD
                    .Cells(9).Value = 1 'Zeilengruppierung 12-02-04
                    .Cells(10).Value = 0 'Spaltengruppierung 12-01-18
                    Groupindex = Gitter.RowCount - 1 '16-12-11
                End With

                SortT = 0
                SortT1 = 0
                Part = False
                Gitter.Rows(Gitter.RowCount - 1).DividerHeight = 1

                If Mnu_DVollständig.Checked Then
                    For FFS = 1 To FFSort
                        ' Full view: one row per participant slot of each entry. For pairs or
                        ' larger units, cell 8, and for Turnierart 2, 3, 4, 5 and 7 also cell 11,
                        ' is 1 on inner slots and 2 on the last one, marking where a merge group
                        ' ends.
                        For Spalt = 0 To DatumE.Teilnehmer - 1
                            Gitter.Rows.Add()
                            With Gitter.Rows(Gitter.RowCount - 1)
                                .Cells(7).Value = DatumE.Teilnehmer
                                .Cells(9).Value = 1
                                .Cells(10).Value = 1
                                Part = True
                                If DatumE.Teilnehmer = 1 Then
                                    .Cells(8).Value = 0
                                Else
                                    .Cells(8).Value = IIf(Spalt = DatumE.Teilnehmer - 1, 2, 1)
                                End If
                                Select Case DatumE.Turnierart
                                    Case 2, 3, 4, 5, 7
                                        .Cells(11).Value = IIf(Spalt = DatumE.Teilnehmer - 1, 2, 1)
                                    Case Else
                                        .Cells(11).Value = 0
                                End Select
                                ' Only the first MannGrösse - MannStreich entries in sorted order
                                ' count for the team; the rest are shown in parentheses. Example:
                                ' with size 4 and 1 struck, entries 1 to 3 count and entry 4 is
                                ' shown as "(x)".
                                Teilereinheit = IIf(FFS <= DatumE.MannGrösse - DatumE.MannStreich, False, True)
                                .DefaultCellStyle.Font = hddP
                                .Cells(2).Value = RTrim(SpielerName(arrEV(Spalt, RKE(FFS)), True, False))
                                ' Single players show their own handicap. Turnierart 3, 4, 5 and 7
                                ' show the entry's Stamm value. Other team types show each
                                ' player's own team handicap from arrfEV.
                                If DatumE.Teilnehmer = 1 Then
                                    .Cells(3).Value = SHandi(HandiEV(RKE(FFS)), False, False)
                                Else
                                    Select Case DatumE.Turnierart
                                        Case 3, 4, 5, 7
                                            .Cells(3).Value = SStamm(StammEV(RKE(FFS)), True)
                                        Case Else
                                            .Cells(11).Value = 0
                                            .Cells(3).Value = SStamm(arrfEV(Spalt, RKE(FFS)), True)
                                    End Select
                                End If
                                ' The total is added only on slot 0, so each entry counts once
                                ' however many players it has. A non-zero status sets both totals
                                ' to the 10000 marker.
                                If Spalt = 0 Then
                                    If Not FFS > DatumE.MannGrösse - DatumE.MannStreich Then
                                        If StatusEV(RKE(FFS)) <> 0 Then
                                            SortT = 10000
                                            SortT1 = 10000
                                        Else
                                            SortT = SortT + ResultEV(FFS)
                                            SortT1 = SortT1 + Mann_crErgebnis(FFS)
                                        End If
                                    End If
                                End If
                                ' Status 0 shows the number; 3, 1 and 2 show res("510"), "NR" and
                                ' "DQ" in both the raw and the adjusted column.
                                Select Case StatusEV(RKE(FFS))
                                    Case 0
                                        MatchErg = ResultEV(FFS).ToString()
                                        MatchErgDQNR = Vorz(CSng(Mann_crErgebnis(FFS).ToString()))
                                    Case 3
                                        MatchErg = res("510") '"-"
                                        MatchErgDQNR = res("510") '"-"
                                    Case 1
                                        MatchErg = "NR"
                                        MatchErgDQNR = "NR"
                                    Case 2
                                        MatchErg = "DQ"
                                        MatchErgDQNR = "DQ"
                                End Select

                                If k Then
                                    .Cells(5).Value = IIf(Teilereinheit, "(" & MatchErgDQNR & ")", MatchErgDQNR)
                                    .Cells(4).Value = MatchErg
                                Else
                                    .Cells(4).Value = IIf(Teilereinheit, "(" & MatchErg & ")", MatchErg)
                                End If
                            End With
                        Next Spalt
                        If DatumE.Teilnehmer > 1 Then
                            Gitter.Rows(Gitter.RowCount - 1).DividerHeight = 1
                        End If
                    Next FFS
                    ' The tournament total goes back into the header row: res("510") when the team
                    ' had no entry there. Otherwise "DQ" when the sum still equals the marker,
                    ' else the sum; column 5 is used for adjusted ranking and column 4 for raw.
                    If k Then
                        If FFSort = 0 Then
                            Gitter.Rows(Groupindex).Cells(5).Value = res("510")
                        Else
                            Gitter.Rows(Groupindex).Cells(5).Value = IIf(SortT1 = 10000, "DQ", Vorz(SortT1))
                        End If
                    Else
                        If FFSort = 0 Then
                            Gitter.Rows(Groupindex).Cells(4).Value = res("510")
                        Else
                            Gitter.Rows(Groupindex).Cells(4).Value = IIf(SortT = 10000, "DQ", SortT)
                        End If
                    End If
                    With Gitter.Rows(Gitter.RowCount - 1)
                        .DividerHeight = 1
                    End With
                    ' Value 2 closes the column group on the last entry row; 0 when the tournament
                    ' added no entry rows.
                    Gitter.Rows(Gitter.RowCount - 1).Cells(10).Value = IIf(Part, 2, 0)
                Else
                    ' Short view: no entry rows are added, and only the counted entries are summed
                    ' into the header row. Column 2 holds the raw total and column 3 the adjusted
                    ' one.
                    For FFS = 1 To FFSort
                        For Spalt = 0 To DatumE.Teilnehmer - 1
                            Part = True
                            If Spalt = 0 Then
                                If Not FFS > DatumE.MannGrösse - DatumE.MannStreich Then
                                    If StatusEV(RKE(FFS)) <> 0 Then
                                        SortT = 10000
                                        SortT1 = 10000
                                    Else
                                        SortT = SortT + ResultEV(FFS)
                                        SortT1 = SortT1 + Mann_crErgebnis(FFS)
                                    End If
                                End If
                            End If
                        Next Spalt
                    Next FFS
                    If FFSort = 0 Then
                        Gitter.Rows(Groupindex).Cells(2).Value = res("510")
                    Else
                        Gitter.Rows(Groupindex).Cells(2).Value = IIf(SortT = 10000, "DQ", SortT)
                        If k Then
                            Gitter.Rows(Groupindex).Cells(3).Value = IIf(SortT = 10000, "DQ", Vorz(SortT1))
                        End If
                    End If
                End If
            Next T

            ' Value 2 in cell 9 ends the row group of this team on its last row.
            Gitter.Rows(Gitter.RowCount - 1).Cells(9).Value = 2
            Gitter.Rows(Gitter.RowCount - 1).DividerHeight = 1

        Next Druckzeile

        FileClose(FFE)
        FileClose(ff1)
        FileClose(ff2)

        ' Allocates one zeroed C1 per grid cell, one larger than the grid in each direction, as
        ' working space for the merge helpers.
        ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
        For j = 0 To Gitter.RowCount
            For i = 0 To Gitter.ColumnCount
                arrG1(j, i) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
            Next i
        Next j

        ' Each call pairs a grid column with the flag column (9, 10, 11 or 8) that decides where
        ' merge groups start and end there.
        Call dgvMergeCol_extend(Gitter, 0, arrG1, 9) 'Zeilengruppierung 11-01-23
        Call dgvMergeCol_extend(Gitter, 1, arrG1, 10) 'Spaltengruppierung 11-01-23
        Call dgvMergeCol_extend(Gitter, 3, arrG1, 11) 'Spaltengruppierung 11-01-23
        Call dgvMergeCol_extend(Gitter, 4, arrG1, 8) 'Spaltengruppierung 12-06-16
        RPD = IIf(Mnu_DVollständig.Checked, 5, 3) ' 16-12-02 ' 12-04-16

        ' Without handicap ranking, the result columns are merged too; the column number depends
        ' on the view.
        If Not k Then
            Call dgvMergeCol_extend(Gitter, 5, arrG1, 10) 'Spaltengruppierung 12-01-24
            Call dgvMergeCol_extend(Gitter, RPD, arrG1, 9) 'Spaltengruppierung 11-01-23
        End If

        ' Reihengruppierung
        Call dgvMergeRow_extend(Gitter, arrG1, 8) ' Reihengruppierung 12-01-19

        List2.Enabled = False : List3.Enabled = False

        ' FlagP 0 means screen output only. Otherwise the text output is written first, then
        ' either the grid is printed (when it has rows) or HTML is made with 6 or 4 columns for
        ' full or short view.
        If FlagP = 0 Then
            Call Ini_Pfeil(0)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            SchreibTxt("M")
            If HTML = False Then
                If Gitter.RowCount > 0 Then GoTo 11
            Else
                AnzahlMannIdD = NewGruppeM0
                HTMLResult = AnalysiereWertung(Me.LabelS(5).Text) '16-12-03
                If Mnu_DVollständig.Checked Then
                    FWeb.Vierer_HTML(Me, Gitter, 6, "", XSO, 1, Gitter.RowCount, arrG1,
                               HTMLResult, False, True, "", False)
                Else
                    FWeb.Vierer_HTML(Me, Gitter, 4, "", XSO, 1, Gitter.RowCount, arrG1,
                               HTMLResult, False, True, "", True)
                End If

            End If
            '16-12-06
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
        Exit Sub

        'Ende Auswertung
11:
        ' Paging state is reset before printing starts: the row count, the team count, the last
        ' printed entry and the page counter.
        LabelP = IIf(Mnu_DVollständig.Checked, PD_Mannschaft, PD_Mannschaftshort)
        AnzahlD = Gitter.RowCount
        AnzahlMannIdD = NewGruppeM0
        LabelP.DocumentName = res("948")
        LetzterEintrag = 0 'out of range
        m_CurrentPage = 0

        ' Errors while setting the printer, printing or previewing jump to the message at label 10
        ' and end the method there.
        On Error GoTo 10

        If PrinterName <> "" Then '02-03-08
            LabelP.PrinterSettings.PrinterName = PrinterName
        End If

        ' PrinterTrue prints straight to the printer; otherwise the document opens in the preview
        ' dialog.
        If PrinterTrue Then
            LabelP.Print()
        Else
            With FDruckertest
                .PrintPreviewControl1.Document = LabelP
                .PrintPreviewControl1.Show()
                .ShowDialog()
            End With
        End If

        Exit Sub


10:
        Msg = res("322")
        Title = "Master of Tournaments©"
        Reply = MsgBox(Msg, Style, Title)
    End Sub
End Class
