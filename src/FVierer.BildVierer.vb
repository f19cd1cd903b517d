' Builds the result list for teams of several players in a DataGridView. Depending on the
' form-level FlagP, it then appends the teams to a winners file, stops after the screen display,
' or hands the filled grid on to HTML export or printing. BildVierer reads the tournament settings
' from record 1 of Datum.dat and orders the teams through Sortiere1. It writes one block of
' DM.Teilnehmer rows per team, one row per player slot. Rank, score and team handicap cells are
' then merged column by column with dgvMergeCol, using arrG2 when FlagP is 3 and arrG1 otherwise.
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

#Region "Member"
#Region "Declarations"

#End Region

#Region "Bildschirm-Ausgabe"
    ''' <summary>
    ''' Parameter a selects the highlighted score column: res(188) marks column 6, whose cells hold
    ''' net scores, and also makes the winners file get net values; anything else marks column 5.
    ''' Team arrays are indexed by team index, while SpNr, SpHandi and ProAm take the player slot (0
    ''' to DM.Teilnehmer - 1) first and the team index second.
    ''' </summary>
    Private Sub BildVierer(ByRef a As String, ByRef SO As String, ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt As Short(),
                           ByRef Status As Short(), ByRef AK As Short(), ByRef SpNr(,) As Short, ByRef SpHandi(,) As Single, ByRef TeamHandi() As Single,
                           ByVal ErgebnisNetto() As Single, ByVal Ergebnisbrutto() As Single, ByRef RangPkt As Short(),
                           ByRef Nummer As Short(), ByRef ProAm(,) As Short, ByVal Gitter As DataGridView)
        Dim Fett As Drawing.Font
        Dim Normal As Drawing.Font
        Dim Spalte As Short
        Dim ST As SiegerTyp
        Dim DocNr As Integer
        Dim Lz As Short
        Dim Sek As Boolean = True
        Dim i As Integer
        Dim j As Integer
        Dim Erghoch As String()
        Dim GesDiS As Short
        Dim AnzDi As Short
        Dim T As String
        Dim SpZ As Short
        Dim k As Short
        Dim l As Short
        Dim Id As Short
        Dim m As Short
        Dim Aus As Short
        Dim Zaehl As Short
        Dim DM As DatumTyp
        Dim Rang As Single
        Dim Sp As String
        Dim S As String
        Dim SpInfo As String
        Dim S1 As String
        Dim P As Single
        Dim StammU As Single
        Dim StammK As Single
        Dim ZaehlerSp As Short = -1
        Dim HcpN As String
        Dim NettoN As String = vbNullString
        Dim Pfeil As String
        Dim arrSort() As Short
        Dim SO0 As Boolean
        Dim TN As String
        Dim TNr0 As String
        Dim WertungText As String
        Dim Dummy As Long


        Fett = New Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily,
                                Gitter.DefaultCellStyle.Font.Size,
                                System.Drawing.FontStyle.Bold)

        Normal = New Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily,
                                  Gitter.DefaultCellStyle.Font.Size,
                                  System.Drawing.FontStyle.Regular)


        ' Datum.dat is opened in random mode with the record length of DatumTyp, so record 1 holds
        ' the whole tournament setup; the file is closed again at once.
        DocNr = FreeFile()
        FileOpen(DocNr, "Datum.dat", OpenMode.Random, , ,
                          Len(DM))

        FileGet(DocNr, DM, 1)
        FileClose(DocNr)

        ' GesDiS stays 0 except for nine-hole tournaments with SpArt "S", where 18 is added to the
        ' net result written to the winners file and shown beside the net score.
        If DM._9Lochturnier And SpArt = "S" Then
            GesDiS = 18
        End If

        Call NeueGridzeile(a, DM, Gitter)

        Spalte = CShort(IIf(a = res(188), 6, 5))

        ' Only the chosen score column becomes bold on khaki, and all other columns from 0 to 7
        ' are set back to regular, so a highlight from an earlier call does not remain; column 0
        ' keeps its cell background.
        For k = 0 To 7
            If k = Spalte Then
                Gitter.Columns(k).HeaderCell.Style.Font = New System.Drawing.Font(Gitter.Font,
                                                                                  System.Drawing.FontStyle.Bold)
                Gitter.Columns(k).DefaultCellStyle.Font = New System.Drawing.Font(Gitter.Font,
                                                                                  System.Drawing.FontStyle.Bold)
                Gitter.Columns(k).HeaderCell.Style.BackColor = System.Drawing.Color.Khaki
                Gitter.Columns(k).DefaultCellStyle.BackColor = Color.Khaki
            Else
                Gitter.Columns(k).HeaderCell.Style.Font = New System.Drawing.Font(Gitter.Font,
                                                                                  System.Drawing.FontStyle.Regular)
                Gitter.Columns(k).DefaultCellStyle.Font = New System.Drawing.Font(Gitter.Font,
                                                                                  System.Drawing.FontStyle.Regular)
                Gitter.Columns(k).HeaderCell.Style.BackColor = System.Drawing.SystemColors.Control
                If k > 0 Then Gitter.Columns(k).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
            End If
        Next

        ' Column 3 gets the res(444) name for the same Turnierart values that later fill column 4
        ' from ProAm.
        If DM.Turnierart = 6 Or DM.Turnierart = 1 Or DM.Turnierart = 8 Then
            Gitter.Columns(3).Name = res(444)
        End If


        ' Rang is three quarters of one less than the team size, e.g. 4 slots give 3 * 3 / 4 =
        ' 2.25; it is only passed on as ZKorD for printing.
        Rang = CSng((DM.Teilnehmer - 1) * 3 / 4)

        ReDim Erghoch(Anzahl)
        ReDim arrSort(Anzahl)
        ' After this call arrSort(1 To Anzahl) holds team indices in display order; every later
        ' array access goes through arrSort(k), so k is the list position, not the team index.
        Call Sortiere1(1, Anzahl, Laufalt, RangPkt, arrSort, 1)
        ' Lz is the number of records already in the winners file, so team k goes to record Lz + k
        ' and the teams are appended after earlier entries, e.g. 10 existing records and 3 teams
        ' fill records 11 to 13; nothing is drawn in this mode.
        If FlagP = 2 Then
            FileOpen(1, "Sieger." & File, OpenMode.Random, , , Len(ST))
            Lz = CShort(LOF(1) / Len(ST))
            AnzDi = CShort(IIf(Anzahl > GesDi, GesDi, Anzahl))


            For k = 1 To Anzahl

                ST.TeamNr = CShort(Nummer(arrSort(k)))
                ST.PNr = 1
                ST.Stamm = CSng(TeamHandi(arrSort(k)))
                ST.GesStamm = CSng(IIf(a = res(188),
                                       ErgebnisNetto(arrSort(k)) + GesDiS, Ergebnisbrutto(arrSort(k))))
                ST.Status = Status(arrSort(k))
                ST.Rang = RangPkt(arrSort(k))
                ST.SpArt = SpArt
                ST.Wertung = Wertung()

                FilePut(1, ST, CShort(Lz + k))


            Next
            FileClose(1)

            Exit Sub

        End If

        ' The grid gets Anzahl * DM.Teilnehmer rows, and only when that product is 2 or less does
        ' it get 2 rows rounded up to a multiple of DM.Teilnehmer, e.g. 1 team with 1 slot gives 2
        ' rows, the second of them padding.
        SpZ = 2
        Gitter.RowCount() = 0
        Gitter.RowCount = 0
        If SpZ < CShort(Anzahl * DM.Teilnehmer) Then
            Gitter.RowCount = CShort(Anzahl * DM.Teilnehmer)

        Else
            If SpZ Mod DM.Teilnehmer > 0 Then
                SpZ = CShort(SpZ + DM.Teilnehmer - SpZ Mod DM.Teilnehmer)
            End If
            Gitter.RowCount = SpZ
        End If
        If Anzahl = 0 Then Gitter.RowCount = 0

        For k = 1 To Anzahl
            ' ZaehlerSp still points at the last row of the previous team here, so a divider line
            ' separates the team blocks.
            If k > 1 Then Gitter.Rows.Item(ZaehlerSp).DividerHeight = 1
            Aus = CShort(Aus + 1)
            ' Status 1, 2 and 3 put the same status text into both score texts; any other status
            ' shows the numbers.
            Select Case Status(arrSort(k))
                Case 2
                    S = "DQ"
                    Sp = "DQ"
                Case 3
                    S = res(510)
                    Sp = res(510)
                Case 1
                    S = "NR"
                    Sp = "NR"

                Case Else

                    ' In these modes net scores are shown with one decimal, e.g. 63.5; otherwise
                    ' the default Single formatting is used.
                    If DM.Turnierart = 7 And DM.ScrTeamHcpKomma Or
                    DM.Turnierart = 3 And SpArt = "Z" Or
                        DM.Turnierart = 5 And SpArt = "Z" Then

                        Sp = CStr(String.Format("{0:0.0}",
                                    ErgebnisNetto(arrSort(k))))


                    Else

                        P = ErgebnisNetto(arrSort(k))
                        Sp = P.ToString

                    End If

                    ' For nine-hole single play the net score is followed by net plus 18 in
                    ' brackets, e.g. 34 becomes "34 (52)".
                    If GesDiS > 0 Then

                        Sp = Sp & " (" & (ErgebnisNetto(arrSort(k)) + 18).ToString & ")"

                    End If

                    P = Ergebnisbrutto(arrSort(k))

                    S = P.ToString

            End Select ' Status

            ' T still holds the previous team's rank text here, and a numeric value is kept in m.
            If Val(T) > 0 Then


                m = CShort(Val(T))

            End If


            ' A team whose RangPkt equals that of the team above gets "*" instead of a position,
            ' e.g. 1, 2, * when the third ties with the second; the next team without a tie shows
            ' its list position k again.
            If k > 1 And RangPkt(arrSort(k)) = RangPkt(arrSort(k - 1)) Then
                T = "*"

            Else
                T = k.ToString
                m = CShort(Val(T))
                Erghoch(Id) = T
            End If


            ' Each team fills DM.Teilnehmer consecutive rows, and ZaehlerSp counts the rows across
            ' all teams.
            For l = 0 To DM.Teilnehmer - 1

                S1 = ""
                HcpN = "" : NettoN = ""
                StammU = TeamHandi(arrSort(k))
                ZaehlerSp = CShort(ZaehlerSp + 1)

                ' A positive SpNr is an entered player; otherwise the row is a placeholder showing
                ' dashes.
                If SpNr(l, arrSort(k)) > 0 Then


                    Gitter.Rows.Item(ZaehlerSp).Cells(0).Value = T
                    ' NameVonNr returns the name and fills SpInfo and SO0 through its arguments;
                    ' SO0 marks a Pro, who shows "Pro" instead of a handicap.
                    Gitter.Rows.Item(ZaehlerSp).Cells(1).Value = NameVonNr(SpNr(l, arrSort(k)), SpInfo, 0.0, 0,
                                                                      SO0, 0, True)
                    Gitter.Rows.Item(ZaehlerSp).Cells(2).Value = SpInfo

                    If SO0 Then
                        Gitter.Rows.Item(ZaehlerSp).Cells(3).Value = "Pro"

                    Else
                        Gitter.Rows.Item(ZaehlerSp).Cells(3).Value = SHandi(SpHandi(l, arrSort(k)), False, False)
                        ' StammK is only updated for players who are not Pro and then fills column
                        ' 4 of later empty slots in the Case Else branch.
                        StammK = StammU
                    End If

                    If DM.Turnierart = 6 Or DM.Turnierart = 1 Or DM.Turnierart = 8 Then
                        Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SHandi(ProAm(l, arrSort(k)), False, False)
                    Else
                        If DM.Turnierart = 3 And SpArt = "Z" Or DM.Turnierart = 7 And DM.ScrTeamHcpKomma Then
                            Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SStamm(StammU, False)
                        Else

                            Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SHandi(TeamHandi(arrSort(k)), False, False)
                        End If

                    End If
                    Gitter.Rows.Item(ZaehlerSp).Cells(5).Value = S
                    Gitter.Rows.Item(ZaehlerSp).Cells(6).Value = Sp
                    ' When AK is positive, the res(1169) text replaces the net score if a =
                    ' res(187), otherwise the gross score.
                    If AK(arrSort(k)) > 0 Then
                        If a = res(187) Then
                            Gitter.Rows.Item(ZaehlerSp).Cells(6).Value = res(1169)

                        Else
                            Gitter.Rows.Item(ZaehlerSp).Cells(5).Value = res(1169)
                        End If

                    End If
                    ' Every row of the block keeps the team number in column 11.
                    Gitter.Rows.Item(ZaehlerSp).Cells(11).Value = Nummer(arrSort(k))


                Else
                    Gitter.Rows.Item(ZaehlerSp).Cells(0).Value = T
                    Gitter.Rows.Item(ZaehlerSp).Cells(1).Value = "---" 'Team
                    Gitter.Rows.Item(ZaehlerSp).Cells(2).Value = "---"
                    Gitter.Rows.Item(ZaehlerSp).Cells(3).Value = "---"

                    Select Case DM.Turnierart

                        Case 1, 6, 8
                            Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = "---"

                        Case 3

                            If SpArt = "Z" Or DM.ScrTeamHcpKomma Then
                                Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SStamm(StammU, False) 'Stamm
                            Else
                                Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SHandi(StammU, False, False) 'Stamm
                            End If

                        Case Else
                            If DM.Turnierart = 3 And SpArt = "Z" Or DM.Turnierart = 7 And DM.ScrTeamHcpKomma Then
                                Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SStamm(StammK, False)
                            Else
                                Gitter.Rows.Item(ZaehlerSp).Cells(4).Value = SHandi(StammK, False, False)
                            End If

                    End Select

                    Gitter.Rows.Item(ZaehlerSp).Cells(5).Value = S
                    Gitter.Rows.Item(ZaehlerSp).Cells(6).Value = Sp
                    If AK(arrSort(k)) > 0 Then
                        If a = res(187) Then
                            Gitter.Rows.Item(ZaehlerSp).Cells(6).Value = res(1169)

                        Else
                            Gitter.Rows.Item(ZaehlerSp).Cells(5).Value = res(1169)


                        End If

                    End If
                    Gitter.Rows.Item(ZaehlerSp).Cells(11).Value = Nummer(arrSort(k))


                End If ' TNr

            Next l ' Team-Spieler

        Next k ' Team

        ' m is the first space count used for padding rows, e.g. with one team of one slot m goes
        ' from 1 to 2 and padding row 1 gets two spaces.
        m = CShort(m + 1)
        Zaehl = 0
        If Anzahl > 0 Then

            Gitter.Rows.Item(ZaehlerSp).DividerHeight = 1
        Else
            ' With no teams a single row shows the res(511) message in column 1, which the HTML
            ' path checks to skip export.
            Gitter.RowCount = 1
            Gitter.Rows(0).Cells(1).Value = " " & res(511)
        End If
        k = ZaehlerSp
        If FlagP = 3 Then
            ' The merge arrays are sized RowCount + 1 by ColumnCount + 1 because ReDim takes upper
            ' bounds, and every entry starts as a C1 with all fields zero.
            ReDim arrG2(Gitter.RowCount, Gitter.ColumnCount)
            For i = 0 To Gitter.RowCount
                For j = 0 To Gitter.ColumnCount
                    arrG2(i, j) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0,
                                               .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next j
            Next i
        Else
            ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
            For i = 0 To Gitter.RowCount
                For j = 0 To Gitter.ColumnCount
                    arrG1(i, j) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0,
                                               .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next j
            Next i
        End If

        Lz = CShort(Gitter.RowCount)

        ' Rows after the last team row get strings of m spaces in columns 0, 5 and 6; m grows
        ' after every DM.Teilnehmer rows, so each padding group holds a different text from the
        ' group before it.
        Do Until k = Lz - 1

            k = CShort(k + 1)

            If Zaehl = DM.Teilnehmer Then

                Zaehl = 0
                m = CShort(m + 1)
                Gitter.Rows.Item(k).DividerHeight = 1
            End If

            Gitter.Rows.Item(k).Cells(0).Value = New String(CChar(" "), m)

            Gitter.Rows.Item(k).Cells(5).Value = New String(CChar(" "), m)

            Gitter.Rows.Item(k).Cells(6).Value = New String(CChar(" "), m)

            Zaehl = CShort(Zaehl + 1)

        Loop
        m = 0

        ' Columns 0, 5 and 6 are always merged; column 4 stays unmerged for Turnierart 1, 6 and 8,
        ' where it holds per-player ProAm values, and for Turnierart 3 with SpArt "Z".
        If FlagP = 3 Then
            dgvMergeCol(Gitter, 0, arrG2)
            dgvMergeCol(Gitter, 5, arrG2)
            dgvMergeCol(Gitter, 6, arrG2)
            Select Case DM.Turnierart
                Case 1, 6, 8
                Case 3
                    If SpArt <> "Z" Then dgvMergeCol(Gitter, 4, arrG2)
                Case Else
                    dgvMergeCol(Gitter, 4, arrG2)
            End Select
        Else
            dgvMergeCol(Gitter, 0, arrG1)
            dgvMergeCol(Gitter, 5, arrG1)
            dgvMergeCol(Gitter, 6, arrG1)
            Select Case DM.Turnierart
                Case 1, 6, 8
                Case 3
                    If SpArt <> "Z" Then dgvMergeCol(Gitter, 4, arrG1)
                Case Else
                    dgvMergeCol(Gitter, 4, arrG1)
            End Select
        End If


        ' FlagP 0 ends after the screen display and resets the arrows and cursor, FlagP 3 ends
        ' without touching them, and any other value goes on to HTML or print output.
        If FlagP = 0 Then

            Call Ini_Pfeil(0)

            Cursor.Current = Cursors.Default
            Exit Sub
        ElseIf FlagP = 3 Then
            Exit Sub
        End If

        If HTML Then
            If Gitter.Rows.Item(0).Cells(1).Value = " " & res(511) Then Exit Sub
            Aus = 0
            ' ItemtextD takes column 1 of the first Grid3 row tagged "C", or of row 0 if no row is
            ' tagged.
            ItemtextD = CStr(Grid3.Item(1, 0).Value)

            For k = 0 To Grid3.Rows.Count - 1
                If Grid3.Item(0, k).Tag = "C" Then
                    ItemtextD = CStr(Grid3.Item(1, k).Value)
                    Exit For
                End If
            Next k

            Pfeil = AnalysiereWertung(LabelS(5).Text)

            WertungText = CStr(IIf(DM.vw, res(48), res(49)))
            Call Schreibe_Txt(SO)

            ' The export gets Grid1 and arrG1, and this method only fills arrG1 when FlagP is not
            ' 3.
            FWeb.Vierer_HTML(Me, Grid1, 7, TN, TNr0, DM.Teilnehmer,
                            Anzahl, arrG1, Pfeil, False, False, "", False)

        Else

            If Anzahl > 0 Then
                ItemtextD = CStr(Grid3.Item(1, 0).Value)

                For k = 0 To Grid3.Rows.Count - 1
                    If Grid3.Item(0, k).Tag = "C" Then
                        ItemtextD = CStr(Grid3.Item(1, k).Value)
                        Exit For
                    End If
                Next k

                Call Schreibe_Txt(SO)

                ' Printing runs through PD_Vierer's page events, which don't receive this method's
                ' arguments, so the values they need are copied into form fields and the page
                ' counters are reset before each run.
                AnzahlD = Anzahl
                SOD = SO
                aD = a
                ZKorD = Rang
                PD_Vierer.DocumentName = res(952)

                If Not PrinterName = "" Then PD_Vierer.PrinterSettings.PrinterName = PrinterName
                LetzterEintrag = 0
                m_CurrentPage = 0
                ' From here any runtime error while printing or previewing jumps to label 10,
                ' which shows the res(322) message; successful runs leave through Exit Sub before
                ' the label.
                On Error GoTo 10
                If Not PrinterName = "" Then PD_Vierer.PrinterSettings.PrinterName = PrinterName
                ' When PrinterTrue is set the document is printed at once; otherwise it is shown
                ' in the FDruckertest preview dialog.
                If PrinterTrue Then
                    Me.PD_Vierer.Print()


                Else
                    With FDruckertest

                        .PrintPreviewControl1.Document = PD_Vierer
                        .PrintPreviewControl1.Show()

                        .ShowDialog()
                    End With


                End If

                Exit Sub

            End If


        End If

        ' Reached after HTML export or when there were no teams to print.
        Cursor.Current = Cursors.Default
        Exit Sub
10:     Dummy = MsgBox(res(322), 16 + 0, "Master of Tournaments©")


    End Sub
#End Region

#End Region

End Class
