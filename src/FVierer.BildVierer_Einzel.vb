' Turns per-team results into a ranked DataGridView with one row per team member. Depending on
' FlagP, it then appends the ranking to a random-access file, stops after laying out the grid,
' hands the grid to an HTML writer, or prints it through PD_ViererEinzel. BildVierer_Einzel reads
' settings from the first record of Datum.dat and member numbers from Spiel.dat, and it reorders
' Laufalt so every per-team array is read through it. The grid and the arrG1 or arrG2 cell array
' passed to dgvMergeCol are both sized from Gitter.RowCount. SpArt_OK separately derives the
' shared SpArt code from the checked entries of List3.
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	Private GesDi As Short
	Private List3Items(5) As String
	Private AnzahlD As Short
	Private SOD As String
	Private aD As String
	Private ItemtextD As String
	Private ZKorD As Single
	Private LetzterEintrag As Short
	Private m_CurrentPage As Short
	Private Gitter As System.Windows.Forms.DataGridView
	Private LabelS(5) As System.Windows.Forms.Label

    Public Sub BildVierer_Einzel(ByRef a As String, ByRef SO As String, ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef Nummer() As Short, ByRef Handi() As Single, ByVal ErgebnisNetto() As Single, ByVal Ergebnisbrutto() As Single, ByRef RangPkt() As Short, ByRef GewNPkt() As Short, ByRef FlagP As Short, ByVal Gitter As DataGridView)

        Dim p, j, i As Integer, RangNr As Short, RangS As String, PlatzS As String
        Dim ZKor As Single, PF As Short, RangCell As String
        Dim BF, NF As Font, LF As Long, TNNr As Short, Counter As Short, Satz As Short, ZW As Short = -1
        Dim STN(10) As String
        Dim SR As String
        Dim TS As String, TS1 As String
        Dim Datei As Long, Maxrec As Short
        Dim FRang As Rangtyp, FSieger As SiegerTyp
        Dim zahl As Long
        Dim VName, NName As String
        Dim Abb As Boolean
        Dim Zeile As DatumTyp
        Dim Stamm9 As Short, Zusatz As String

        BF = New Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Bold)
        NF = New Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Regular)
        ' Only record 1 of Datum.dat is read, and file number 1 is fixed, so no other file may be
        ' open under number 1 at this point.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Zeile))
        FileGet(1, Zeile, 1)
        FileClose(1)
        ' Stamm9 stays 0 unless Zeile._9Lochturnier is set and SpArt is "S". In that case 18 is
        ' added to net results in the appended records and shown in brackets beside the net score.
        If Zeile._9Lochturnier And SpArt = "S" Then Stamm9 = 18
        NeueGridzeile(a, Zeile, Gitter)

        ' PF picks the highlighted column: 6 (filled from ErgebnisNetto) when a equals res("188"),
        ' otherwise 5 (filled from Ergebnisbrutto). Only that column among 0 to 7 gets bold Khaki
        ' styling.
        PF = IIf(a = res("188"), 6, 5)
        For i = 0 To 7
            If i = PF Then
                Gitter.Columns(i).HeaderCell.Style.Font = New Font(Gitter.Font, FontStyle.Bold)
                Gitter.Columns(i).DefaultCellStyle.Font = New Font(Gitter.Font, FontStyle.Bold)

                Gitter.Columns(i).HeaderCell.Style.BackColor = Color.Khaki
                Gitter.Columns(i).DefaultCellStyle.BackColor = Color.Khaki
            Else
                Gitter.Columns(i).HeaderCell.Style.Font = New Font(Gitter.Font, FontStyle.Regular)
                Gitter.Columns(i).DefaultCellStyle.Font = New Font(Gitter.Font, FontStyle.Regular)

                Gitter.Columns(i).HeaderCell.Style.BackColor = SystemColors.Control
                ' Column 0 keeps whatever cell back color it had; only its header is reset.
                If i > 0 Then Gitter.Columns(i).DefaultCellStyle.BackColor = SystemColors.Window
            End If
        Next

        ' Example: with 2 members per team ZKor is 0.75, with 4 it is 2.25; it is only kept, in
        ' ZKorD, for the print path.
        ZKor = (Zeile.Teilnehmer - 1) * 0.75

        Datei = FreeFile()
        ' Sorting reorders RangPkt and Laufalt together, so from here on RangPkt(i) holds the
        ' points of the i-th ranked team, Laufalt(i) is that team, and all other per-team arrays
        ' must be read through it.
        Sortiere_Integer(Anzahl, RangPkt, Laufalt)

        Select Case FlagP
            Case 2 'Excel
                ' Nothing is written when there are no teams.
                If Anzahl = 0 Then Exit Sub
                FileOpen(1, "Sieger." & File, OpenMode.Random, , , Len(FSieger))
                ' New records go after the Maxrec already in the file, so each call appends one
                ' record per team instead of overwriting. FSieger.Rang receives the sorted points
                ' value RangPkt(i), not a place number.
                Maxrec = LOF(1) / Len(FSieger)
                Satz = IIf(Anzahl > GesDi, GesDi, Anzahl)
                For i = 1 To Anzahl
                    FSieger.TeamNr = Nummer(Laufalt(i))
                    FSieger.PNr = 1
                    FSieger.Stamm = Handi(Laufalt(i))
                    FSieger.GesStamm = IIf(a = res("188"), ErgebnisNetto(Laufalt(i)) + Stamm9, Ergebnisbrutto(Laufalt(i)))
                    FSieger.Status = Status(Laufalt(i))
                    FSieger.Rang = RangPkt(i)
                    FSieger.SpArt = SpArt
                    FSieger.Wertung = Wertung()
                    FilePut(1, FSieger, Maxrec + i)
                Next
                FileClose(1)
                Exit Sub
        End Select

        ' The grid gets Anzahl times Teilnehmer rows, but at least 2 rounded up to a whole team
        ' block. Example: Teilnehmer 1 and Anzahl 1 give 2 rows, the second being padding;
        ' Teilnehmer 3 and Anzahl 1 give 3 rows.
        Satz = 2
        Gitter.RowCount = 0
        Gitter.RowCount = 0
        If Satz < Anzahl * Zeile.Teilnehmer Then
            Gitter.RowCount = Anzahl * Zeile.Teilnehmer
        Else
            If Satz Mod Zeile.Teilnehmer > 0 Then Satz = Satz + Zeile.Teilnehmer - Satz Mod Zeile.Teilnehmer
            Gitter.RowCount = Satz
        End If
        ' With no teams the grid is emptied here and later gets a single message row.
        If Anzahl = 0 Then Gitter.RowCount = 0

        LF = FreeFile()

        FileOpen(LF, "Spiel.dat", OpenMode.Random, , , Len(FRang))
        Maxrec = LOF(LF) / Len(FRang)
        ' ZW starts at -1 and advances once per member slot, so team i occupies rows
        ' (i-1)*Teilnehmer to i*Teilnehmer-1. The divider set on entry marks the last row of the
        ' previous team.
        For i = 1 To Anzahl
            If i > 1 Then Gitter.Rows(ZW).DividerHeight = 1
            Counter += 1
            If Val(RangS) > 0 Then RangNr = Val(RangS)

            ' Equal points to the previous team count as a tie, shown as "*" instead of a place
            ' number. The next untied team still gets its position i, so a tie between the first
            ' two shows 1, *, 3.
            If i > 1 And RangPkt(i) = RangPkt(i - 1) Then
                RangS = "*"
            Else
                RangS = CStr(i)
                RangNr = Val(RangS)
                STN(TNNr) = RangS
            End If
            PlatzS = ""
            SR = ""
            RangCell = ""
            ' Linear search of Spiel.dat for the record whose NR matches the team number. If none
            ' matches, FRang keeps the last record read, or its earlier contents when the file is
            ' empty.
            For j = 1 To Maxrec
                FileGet(LF, FRang, j)
                If FRang.NR = Nummer(Laufalt(i)) Then Exit For
            Next
            For p = 0 To Zeile.Teilnehmer - 1
                ZW += 1
                ' A member number of zero marks an empty slot, written as "---" with the team
                ' handicap, result strings and number still repeated.
                If FRang.TeamNr(p) > 0 Then
                    ' Status 1 to 3 replace both result columns with a text. Any other status
                    ' shows the gross result in TS and the net result in TS1.
                    Select Case Status(Laufalt(i))
                        Case 1
                            TS = "NR"
                            TS1 = "NR"
                        Case 2
                            TS = "DQ"
                            TS1 = "DQ"
                        Case 3
                            TS = res("510")
                            TS1 = res("510")
                        Case Else
                            ' One decimal place is kept only for SpArt "Z" with Turnierart 3 or 5,
                            ' or 7 when ScrTeamHcpKomma is set; otherwise the format rounds
                            ' results to whole numbers.
                            If (Zeile.Turnierart = 3 Or Zeile.Turnierart = 5 Or (Zeile.Turnierart = 7 And Zeile.ScrTeamHcpKomma)) _
                                    And SpArt = "Z" Then
                                TS = String.Format("{0:0.0}", Ergebnisbrutto(Laufalt(i)))
                                TS1 = String.Format("{0:0.0}", ErgebnisNetto(Laufalt(i)))
                            Else
                                TS1 = String.Format("{0:0}", ErgebnisNetto(Laufalt(i)))
                                TS = String.Format("{0:0}", Ergebnisbrutto(Laufalt(i)))
                            End If
                            If Stamm9 > 0 Then TS1 = TS1 & " (" & (ErgebnisNetto(Laufalt(i)) + 18).ToString & ")"
                    End Select

                    SpielerDetails(FRang.TeamNr(p), VName, NName, Abb)

                    Gitter.Rows(ZW).Cells(0).Value = RangS
                    Gitter.Rows(ZW).Cells(1).Value = VName
                    Gitter.Rows(ZW).Cells(2).Value = NName
                    ' When SpielerDetails returns Abb as true, the member handicap is replaced by
                    ' "Pro".
                    Gitter.Rows(ZW).Cells(3).Value = IIf(Abb, "Pro", SHandi(FRang.TeamHandi(p), False, False))

                    Gitter.Rows(ZW).Cells(4).Value = SHandi(Handi(Laufalt(i)), False, False)
                    Gitter.Rows(ZW).Cells(5).Value = TS
                    Gitter.Rows(ZW).Cells(6).Value = TS1
                    Gitter.Rows(ZW).Cells(11).Value = Nummer(Laufalt(i))
                Else
                    Gitter.Rows(ZW).Cells(0).Value = RangS
                    Gitter.Rows(ZW).Cells(1).Value = "---"
                    Gitter.Rows(ZW).Cells(2).Value = "---"
                    Gitter.Rows(ZW).Cells(3).Value = "---"
                    Gitter.Rows(ZW).Cells(4).Value = SHandi(Handi(Laufalt(i)), False, False)
                    Gitter.Rows(ZW).Cells(5).Value = TS
                    Gitter.Rows(ZW).Cells(6).Value = TS1
                    Gitter.Rows(ZW).Cells(11).Value = Nummer(Laufalt(i))
                End If
            Next
        Next
        FileClose(LF)
        If FlagP = 3 Then
            ' The arrays are one larger than the grid in both directions because VB upper bounds
            ' are inclusive. arrG2 serves FlagP 3 and arrG1 every other mode, and every cell
            ' starts as a new C1 with all six values set to 0.
            ReDim arrG2(Gitter.RowCount, Gitter.ColumnCount)
            For j = 0 To Gitter.RowCount
                For i = 0 To Gitter.ColumnCount
                    arrG2(j, i) = New C1() With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next
            Next
        Else
            ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
            For j = 0 To Gitter.RowCount
                For i = 0 To Gitter.ColumnCount
                    arrG1(j, i) = New C1() With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next
            Next
        End If
        ' RangNr now holds the last untied place plus one, and padding blocks count upward from
        ' it.
        RangNr = RangNr + 1
        ' Lauf is ByRef, so the caller's value is also reset to 0; from here it counts rows within
        ' a padding block.
        Lauf = 0
        If Anzahl > 0 Then
            Gitter.Rows(ZW).DividerHeight = 1
        Else
            ' With no teams the grid shows one row carrying the res("511") text, which the HTML
            ' path checks to skip output.
            Gitter.RowCount = 1
            Gitter.Rows(0).Cells(1).Value = " " & res("511")
        End If
        Maxrec = Gitter.RowCount
        ' Fills every row after the last team row. Each block of Teilnehmer rows gets cells 0, 4,
        ' 5 and 6 set to RangNr spaces, and that length grows by one per block, so neighbouring
        ' padding blocks never hold equal values in the columns given to dgvMergeCol. Example:
        ' Teilnehmer 1 with one team in place 1 gives a single padding row of 2 spaces.
        Do Until ZW = Maxrec - 1
            ZW += 1
            If Lauf = Zeile.Teilnehmer Then
                Lauf = 0
                RangNr += 1
                Gitter.Rows(ZW).DividerHeight = 1
            End If
            Gitter.Rows(ZW).Cells(0).Value = New String(" "c, RangNr)
            Gitter.Rows(ZW).Cells(4).Value = New String(" "c, RangNr)
            Gitter.Rows(ZW).Cells(5).Value = New String(" "c, RangNr)
            Gitter.Rows(ZW).Cells(6).Value = New String(" "c, RangNr)
            Lauf += 1
        Loop

        If FlagP = 3 Then
            dgvMergeCol(Gitter, 0, arrG2)
            dgvMergeCol(Gitter, 4, arrG2)
            dgvMergeCol(Gitter, 5, arrG2)
            dgvMergeCol(Gitter, 6, arrG2)
        Else
            dgvMergeCol(Gitter, 0, arrG1)
            dgvMergeCol(Gitter, 4, arrG1)
            dgvMergeCol(Gitter, 5, arrG1)
            dgvMergeCol(Gitter, 6, arrG1)
        End If

        ' FlagP 0 ends once the grid is built, calling Ini_Pfeil(0) and restoring the default
        ' cursor.
        If FlagP = 0 Then
            Ini_Pfeil(0)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Select Case FlagP
            Case 3
                Exit Sub
            Case Else
                If HTML = True Then
                    If Gitter.Rows(0).Cells(1).Value = " " & res("511") Then Exit Sub

                    Counter = 0
                    ' ItemtextD defaults to the second cell of Grid3's first row and is replaced
                    ' by the first row whose first cell is tagged "C"; ZW is reused here as a
                    ' plain loop index.
                    ItemtextD = Grid3.Item(1, 0).Value
                    For ZW = 0 To Grid3.Rows.Count - 1
                        If Grid3.Item(0, ZW).Tag = "C" Then
                            ItemtextD = Grid3.Item(1, ZW).Value
                            Exit For
                        End If
                    Next
                    Dim Wert As String = AnalysiereWertung(LabelS(5).Text)

                    SR = IIf(Zeile.vw, res("48"), res("49"))

                    Schreibe_Txt(SO)
                    ' The HTML writer receives arrG1, which is the array filled above because
                    ' FlagP is not 3 on this path.
                    FWeb.Vierer_HTML(Me, Gitter, 7, "", Zusatz, Zeile.Teilnehmer, Anzahl, arrG1, Wert, False, False, "", False)
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                If Anzahl <= 0 Then
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                ' Same Grid3 lookup as in the HTML branch.
                ItemtextD = Grid3.Item(1, 0).Value
                For ZW = 0 To Grid3.Rows.Count - 1
                    If Grid3.Item(0, ZW).Tag = "C" Then
                        ItemtextD = Grid3.Item(1, ZW).Value
                        Exit For
                    End If
                Next
                ' Values for the print path are stored in form-level fields, which persist after
                ' this method returns; m_CurrentPage and LetzterEintrag restart at 0 for each
                ' print run.
                AnzahlD = Anzahl
                SOD = SO
                aD = a
                ZKorD = ZKor
                Schreibe_Txt(SO)
                m_CurrentPage = 0
                ' From here any runtime error jumps to label 10, which shows the res("322")
                ' message instead of raising the error.
                On Error GoTo 10

                If PrinterName <> "" Then PD_ViererEinzel.PrinterSettings.PrinterName = PrinterName

                PD_ViererEinzel.DocumentName = res("952")

                LetzterEintrag = 0
                ' When PrinterTrue is set the document goes straight to the printer; otherwise it
                ' is shown modally in the preview control of FDruckertest.
                If PrinterTrue = True Then
                    PD_ViererEinzel.Print()
                Else
                    With FDruckertest
                        .PrintPreviewControl1.Document = PD_ViererEinzel
                        .PrintPreviewControl1.Show()
                        .ShowDialog()
                    End With
                End If
        End Select
        Exit Sub

10:
        zahl = MsgBox(res("322"), CStr(16), "Master of Tournaments©")
    End Sub

    ''' <summary>
    ''' Derives SpArt from seven entries of List3, each judged by the single character after its
    ''' first "(", or its first character when there is none, since InStr then returns 0. All
    ''' checked entries must share that character, otherwise SpArt becomes empty. Example: checked
    ''' codes S and S give "S"; S and Z give "".
    ''' </summary>
    Public Sub SpArt_OK()
        Dim Item, z As Short, Alles, Beide As Boolean, Text, SpAr2, SpAr3 As String
        SpArt = ""
        Beide = True
        Text = "" : SpAr2 = "" : Dim sg As Boolean
        z = InStr(List3.Items(0), "(")
        ' The reference code is read from the field List3Items(0), using the "(" position found in
        ' List3.Items(0).
        SpAr3 = Mid(List3Items(0), z + 1, 1)
        Alles = (True)
        ' Alles stays true only when entries 1 to 6 all carry the reference code.
        For Item = 1 To 6
            z = InStr(List3.Items(Item), "(")
            If Mid(List3.Items(Item), z + 1, 1) <> SpAr3 Then Alles = False
        Next

        For Item = 0 To 6
            z = InStr(List3.Items(Item), "(")
            SpAr2 = Mid(List3.Items(Item), z + 1, 1)

            If List3.GetItemChecked(Item) Then
                If Beide Then
                    Beide = False
                    sg = True
                    Text = SpAr2
                Else
                    If SpAr2 <> Text Then
                        SpArt = ""
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' With nothing checked, the code of entry 6, the last one read, is used only when all
        ' entries agree; otherwise SpArt stays empty.
        If Not sg And Alles Then Text = SpAr2

        SpArt = Text

        ' A checked entry 6 keeps the result only when it matches the reference code.
        If List3.GetItemChecked(6) Then
            If SpArt <> SpAr3 Then SpArt = ""
        End If
    End Sub
End Class
