' Prints scorecards for the flights selected in GridStart through the PD_Score print document.
' QueryPageSettings picks A4 landscape or A5 portrait from RB_A4 and stores the printable area in
' millimetres. PrintPage then draws in millimetres, walking GridStart in blocks of Teilnehmer rows
' starting at the field StartSC, which carries over from one page event to the next. Each block
' yields names, tee colours, course data and a playing handicap, which go to one Zeichne routine
' chosen by tournament type, 9-hole setting, analysis mode and whether course lengths exist. A4
' pages hold two cards and A5 pages one; at the end the counters are reset so the next print job
' starts again at row 0.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, and Spielanalyse is False, the course line of each card is prefixed with the
    ''' start text from column 2 of the flight's last row.
    ''' </summary>
    Public WithEvents Check2 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Selects the analysis layout (ZeichneAnalyse/ZeichneAnalyse9) instead of a scorecard, and a
    ''' plain course line instead of one built by Platzzeile.
    ''' </summary>
    Dim Spielanalyse As Boolean
    Dim TeilnehmerFarbe As Short
    Dim ErstSC As Boolean
    ''' <summary>
    ''' Row index in GridStart of the next flight to print; it is kept between PrintPage calls, so
    ''' each page continues where the previous one stopped.
    ''' </summary>
    Dim StartSC As Integer

    ''' <summary>
    ''' Each pass of the outer loop prints one card; the inner loop searches for the next selected
    ''' flight that has a printable name and leaves either through Exit Do, through GoTo Weiter for
    ''' tournament types 1, 2, 6 and 8, or through GoTo do_loopend once the grid is used up.
    ''' </summary>
    Private Sub PD_Score_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles PD_Score.PrintPage
        Dim Bahn(4) As Short
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' All coordinates used by the drawing routines are millimetres, matching the millimetre
        ' sizes computed in QueryPageSettings.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        m_CurrentPage = m_CurrentPage + 1
        Dim Seite As Short = 1
        Dim ZSatz, Halfen, Start, Zeile, i, g, j As Short
        ' Page 1 of a job restarts the walk at row 0; m_CurrentPage is set back to 0 at do_loopend
        ' so this also holds for the next job.
        If m_CurrentPage = 1 Then
            ErstSC = True
            StartSC = 0
        End If
        Dim TurnierTyp As Short
        Dim Info1, InfoT, InfoS, InfoP As String
        If Tage.Lochspiel Then
            TurnierTyp = 2
        Else
            TurnierTyp = Tage.Turnierart
        End If
        Dim Name, ScoreTee, Spiel1, Code, ofen, PlatzText, Turnier As String
        Dim ScoreName(), Vors(), HaveName(), HavePro() As String
        Dim HcpPlus(), HcpTyp() As Short
        Dim Platz, Platz2 As PlatzZuordnungsTyp
        Dim tZugriff, RaFlight As Boolean
        Dim HcpSpiel As Short
        Dim Trenner As String = ", "
        Do
            Do
                'Leeren der arrays
                ReDim ScoreName(3) : ReDim HcpPlus(17) : ReDim Vors(3) : ReDim HaveName(3) : ReDim HavePro(3) : ReDim HcpTyp(3)
                ReDim Bahn(4) 'wird in Platzfarbe ausgewertet
                ofen = "" 'wird um Platzfarbe ergaenzt
Nextstart:
                With GridStart
                    Start = Val(.Rows(StartSC).Cells(0).Value)
                    ' A flight is printed only when its first row is selected; otherwise StartSC
                    ' jumps a whole block, e.g. with Teilnehmer = 4 from row 0 to row 4, until a
                    ' selected row is found or the grid ends.
                    If .Rows(StartSC).Selected = False Then
                        StartSC = StartSC + Teilnehmer
                        If StartSC >= GridStart.RowCount Then GoTo do_loopend
                        GoTo Nextstart
                    End If
                End With
                ' -1 means no entries; after the collection loop ZSatz is the last filled index of
                ' HaveName/HavePro, and Halfen is the index of the current row's player.
                ZSatz = -1 : Halfen = -1
                ' For type 0, every row in the whole grid sharing this start number and carrying a
                ' name is gathered, not only the rows of this block.
                If TurnierTyp = 0 And Trim(GridStart.Rows(StartSC).Cells(3).Value) <> "" Then
                    For Zeile = 0 To GridStart.RowCount - 1
                        If Val(GridStart.Rows(Zeile).Cells(0).Value) = Start Then ''gleiche Startnummer
                            If Trim(GridStart.Rows(Zeile).Cells(3).Value) <> "" Then
                                ZSatz = ZSatz + 1
                                HaveName(ZSatz) = Trim(GridStart.Rows(Zeile).Cells(3).Value)
                                HavePro(ZSatz) = GridStart.Rows(Zeile).Cells(9).Value
                                'und wenn es dieser user ist 
                                If Trim(GridStart.Rows(StartSC).Cells(3).Value) = HaveName(ZSatz) Then Halfen = ZSatz
                            End If
                        End If
                    Next
                End If
                j = 0
                For Zeile = StartSC To StartSC + Teilnehmer - 1 'Teilnehmer
                    ScoreName(j) = RTrim(GridStart.Rows(Zeile).Cells(3).Value)
                    ' Names equal to "---" are placeholders and are not counted.
                    If ScoreName(j) <> "---" Then TeilnehmerFarbe = TeilnehmerFarbe + 1
                    Select Case TurnierTyp
                        Case 1, 2, 6, 8
                            Vors(j) = GridStart.Rows(Zeile).Cells(4).Value
                            HcpTyp(j) = Val(GridStart.Rows(Zeile).Cells(10).Value)
                    End Select
                    j = j + 1
                Next
                ' After the loop Zeile equals StartSC + Teilnehmer, so the next flight starts
                ' right after this block, and Zeile - 1 addresses this block's last row below.
                StartSC = Zeile

                If Check2.CheckState = CheckState.Checked And Spielanalyse = False Then
                    Spiel1 = "Start: " & GridStart.Rows(Zeile - 1).Cells(2).Value & " " & res("481") & " · "
                End If

                Select Case TurnierTyp
                    Case 1, 2, 6, 8
                        If TurnierTyp = 6 Then
                            InfoS = MaxNameProAm(1, ScoreName, Vors, False)
                            InfoP = MaxNameProAm(2, ScoreName, Vors, False)
                        Else
                            'wenn es ein einzelspieler ist 
                            InfoS = ""
                            ' The first-character test rejects both empty names and "---"
                            ' placeholders.
                            If VB.Left(ScoreName(0), 1) <> "" And VB.Left(ScoreName(0), 1) <> "-" Then
                                If Tage.Lochspiel Then
                                    ' Under Tage.Lochspiel the Vors value is not passed on to the
                                    ' name formatting.
                                    InfoS = Vor_Nachname(ScoreName(0), "", False, False)
                                Else
                                    InfoS = Vor_Nachname(ScoreName(0), Vors(0), False, False)
                                End If
                            End If
                            InfoP = ""
                            If VB.Left(ScoreName(1), 1) <> "" And VB.Left(ScoreName(1), 1) <> "-" Then
                                If Tage.Lochspiel Then
                                    InfoP = Vor_Nachname(ScoreName(1), "", False, False)
                                Else
                                    InfoP = Vor_Nachname(ScoreName(1), Vors(1), False, False)
                                End If
                            End If
                        End If
                        ' A flight with no usable first player is skipped; Continue Do restarts
                        ' the inner loop, which reinitialises the arrays and reads the next block,
                        ' as StartSC has already advanced.
                        If InfoS = "" Then
                            'wenn zwei gleiche startnummern und die erste spieler keine
                            If StartSC >= GridStart.RowCount Then GoTo do_loopend
                            Continue Do
                        Else
                            If InfoP <> "" Then
                                'kurz
                                InfoT = InfoS & ", " & InfoP
                            Else
                                InfoT = InfoS
                            End If
                        End If
                        ' One tee colour per row read (j), joined with "/"; Bahn(i) is handed to
                        ' Platzfarbe, and Bahn(0) then selects the course data.
                        For i = 0 To j - 1
                            ofen = ofen & Platzfarbe(ScoreName(i), Bahn(i), False) & "/"
                        Next
                        If ofen <> "" Then ofen = VB.Left(ofen, Len(ofen) - 1)
                        HolePlatzDat(Bahn(0), Platz)
                        Name = RTrim(Platz.Name)
                        ' CR and Slope appear only on a card for a single participant; "{0:0.0}"
                        ' prints a CR of 72 as "72.0".
                        Code = IIf(Teilnehmer > 1, "", " · CR " & String.Format("{0:0.0}", Platz.CR) & " · Slope " & Platz.Slope.ToString)
                        PlatzText = Platzzeile(ev, Spiel1 & res("214") & " " & KorrigiereTee(Platz.NR, GridStart.Rows(Zeile - 1).Cells(1).Value) & " · ", _
                                                 Name, " · Tee: " & ofen & Code, 8, 130)
                        ' This jump bypasses the separator trimming further down, which this
                        ' branch does not need because InfoT is built without a trailing ", ".
                        GoTo Weiter
                    Case Else
                        InfoT = ""
                        ' Each name gets Trenner appended, short format for up to two players and
                        ' long format otherwise; the trailing separator is cut off after the loop.
                        For i = 0 To Teilnehmer - 1
                            If VB.Left(ScoreName(i), 1) <> "" And VB.Left(ScoreName(i), 1) <> "-" Then
                                If Teilnehmer <= 2 Then
                                    'kurz
                                    InfoT = InfoT & Vor_Nachname(ScoreName(i), "", False, False) & Trenner
                                Else
                                    'lang
                                    InfoT = InfoT & Vor_Nachname(ScoreName(i), "", True, False) & Trenner
                                End If
                                'für den fall das farben unterschiedl hcp bekommen
                                ofen = ofen & Platzfarbe(ScoreName(i), Bahn(i), False) & "/"
                            End If
                        Next
                End Select
                If ofen <> "" Then ofen = VB.Left(ofen, Len(ofen) - 1)
                ' An empty InfoT with rows left simply loops on to the next block.
                If InfoT = "" Then
                    'wenn zwei gleiche startnummern und die erste spieler keine
                    If StartSC >= GridStart.RowCount Then GoTo do_loopend
                Else
                    Exit Do
                End If
            Loop
            ' Removes the final Trenner, e.g. "A, B, " becomes "A, B".
            InfoT = VB.Left(InfoT, Len(InfoT) - Len(Trenner))

            ' The handicap text is read from column 4 of the flight's last row.
            ScoreTee = Trim(GridStart.Rows(Zeile - 1).Cells(4).Value)
            HolePlatzDat(Bahn(0), Platz)
            Name = RTrim(Platz.Name)
            Code = IIf(Teilnehmer > 1, "", " · CR " & String.Format("{0:0.0}", Platz.CR) & " · Slope " & Platz.Slope.ToString)
            If Spielanalyse = False Then
                PlatzText = Platzzeile(ev, Spiel1 & res("214") & " " & KorrigiereTee(Platz.NR, GridStart.Rows(Zeile - 1).Cells(1).Value) & " · ", _
                                         Name, " · Tee: " & ofen & Code, 8, 130)
            Else
                PlatzText = Name & " · Tee: " & ofen & Code
            End If
Weiter:
            ' tZugriff becomes True when the first flight entry with a positive Bahn has a course
            ' with Laenge(0) > 0; it selects the _D drawing variants, which also receive Bahn.
            tZugriff = False
            'für jeden platz im flight 
            For i = 0 To Teilnehmer - 1
                If Bahn(i) > 0 Then
                    HolePlatzDat(Bahn(i), Platz2)
                    If Platz2.Laenge(0) > 0 Then tZugriff = True
                    Exit For
                End If
            Next
            Dim Hcpea As String
            ' The value in column 9 of the flight's first row drives the Art text and the "Z"
            ' handicap exception.
            Hcpea = GridStart.Rows(Zeile - Teilnehmer).Cells(9).Value
            'Turnierart
            Turnier = IIf(Tage.Lochspiel, res("447"), Turnierart(TurnierTyp, Nothing) & " · " & Art(Hcpea))
            Info1 = SchreibDat(Tage.Datum, False) & " · " & Turnier
            Dim Spieler As String = InfoT
            ' And binds tighter than Or, so the handicap is skipped only for Hcpea = "Z" with type
            ' 3, type 5, or type 7 when Tage.ScrTeamHcpKomma is set; in that case HcpPlus stays
            ' all zeros from the ReDim.
            If Not ((TurnierTyp = 3 Or TurnierTyp = 5 Or TurnierTyp = 7 And Tage.ScrTeamHcpKomma) And Hcpea = "Z") Then
                If ScoreTee = "Pro" Then
                    HcpSpiel = 0
                Else
                    HcpSpiel = Val(ScoreTee)
                End If
                ' Val ignores the sign handling wanted here, so a leading "+" negates the value:
                ' "+2" gives -2, "Pro" gives 0.
                If VB.Left(ScoreTee, 1) = "+" Then HcpSpiel = HcpSpiel * -1
                Handicap(HcpSpiel, Platz.Vor, HcpPlus)
            End If

            'Score
            Select Case TurnierTyp
                Case 6
                    Call ZeichneScoreProAm(ev, Seite, Info1, Spieler, Name, PlatzText, _
                       Platz.Par, Platz.Vor, Platz.NR, ScoreName, Vors, HcpTyp, _
                       PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                       Bahn, tZugriff, Hcpea)
                Case 1, 2, 8
                    If Tage._9Lochturnier Then
                        Call ZeichneScoreAggregat9(ev, Seite, Teilnehmer, Info1, Spieler, Name, PlatzText, _
                        Platz.Par, Platz.Vor, Platz.NR, ScoreName, Vors, HcpTyp, _
                        PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                        Bahn, tZugriff, Hcpea)
                    Else
                        Call ZeichneScoreAggregat(ev, Seite, Teilnehmer, Info1, Spieler, Name, PlatzText, _
                       Platz.Par, Platz.Vor, Platz.NR, ScoreName, Vors, HcpTyp, _
                       PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                       Bahn, tZugriff, Hcpea)
                    End If
                Case Else
                    ' For type 0 the text gains res("444") and StammVonName of the first player;
                    ' "Pro" stays without a label.
                    If ScoreTee = "Pro" Then ScoreTee = " · " & ScoreTee Else ScoreTee = " · " & res("445") & " " & ScoreTee
                    Select Case TurnierTyp
                        Case 0, 1, 2, 8
                            If ScoreTee <> " · Pro" Then ScoreTee = " · " & res("444") & " " & StammVonName(ScoreName(0)) & ScoreTee
                    End Select
                    ' Only type 0 passes Automatik = True to the single-card routines.
                    Dim Automatik As Boolean = IIf(TurnierTyp = 0, True, False)
                    If Tage._9Lochturnier Then
                        If Spielanalyse = False Then
                            'score automatisch ?
                            If tZugriff = False Then
                                Call ZeichneScore9(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                                 Platz.Par, Platz.Vor, Platz.NR, Platz.Laenge, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                                 HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Hcpea)
                            Else
                                Call ZeichneScore9_D(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                                 Platz.Par, Platz.Vor, Platz.NR, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                                 HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Bahn, Hcpea)
                            End If
                        Else
                            Call ZeichneAnalyse9(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                             Platz.Par, Platz.Vor, Platz.NR, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                             HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Hcpea)
                        End If
                    Else
                        If Spielanalyse = False Then
                            'score automatisch ?
                            If tZugriff = False Then
                                Call ZeichneScore(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                               Platz.Par, Platz.Vor, Platz.NR, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                               HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Hcpea)
                            Else
                                Call ZeichneScore_D(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                               Platz.Par, Platz.Vor, Platz.NR, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                               HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Bahn, Hcpea)
                            End If
                        Else
                            Call ZeichneAnalyse(ev, Seite, Info1, Spieler, ScoreTee, Name, PlatzText, _
                               Platz.Par, Platz.Vor, Platz.NR, PlatzNameNeun(1, Platz.Platzfolge), PlatzNameNeun(2, Platz.Platzfolge), _
                               HcpPlus, ZSatz, HaveName, HavePro, Halfen, Automatik, Hcpea)
                        End If
                    End If
            End Select
            ' LaufSc counts cards printed in this job and is compared with ScoreTreffer when
            ' ScoreChoose is set.
            LaufSc = LaufSc + 1
            RaFlight = False
            ' Printing ends when no row from StartSC onward still has a name, even if unnamed rows
            ' remain.
            For g = StartSC To GridStart.RowCount - 1
                If Trim(GridStart.Rows(g).Cells(3).Value) <> "" Then RaFlight = True
            Next
            If RaFlight = False Then GoTo do_loopend
            If Zeile >= GridStart.RowCount Then GoTo do_loopend

            If ScoreChoose = True And LaufSc = ScoreTreffer Then GoTo do_loopend

            ' On A4 the first card is drawn as Seite 1 and the loop continues on the same page
            ' with Seite 2; after the second card a new page is requested. On A5 each card gets
            ' its own page.
            If RB_A4.Checked = True Then
                If Seite = 2 Then
                    ev.HasMorePages = True
                    Exit Sub
                End If
                Seite = Seite + 1
            Else
                ev.HasMorePages = True
                Exit Sub
            End If
        Loop
' Reached when the grid is exhausted or the chosen count is printed; resetting LaufSc and
' m_CurrentPage lets the next job start from the first row.
do_loopend:
        ev.HasMorePages = False
        LaufSc = 0
        m_CurrentPage = 0
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs before each page so paper size and orientation follow RB_A4 throughout the job.
    ''' </summary>
    Private Sub PD_Score_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles PD_Score.QueryPageSettings
        Dim k As Short
        Dim Kind As System.Drawing.Printing.PaperKind
        Dim Gr As System.Drawing.Printing.PaperSize
        If RB_A4.Checked = True Then
            Kind = PaperKind.A4
            e.PageSettings.Landscape = True
        Else
            Kind = PaperKind.A5
            e.PageSettings.Landscape = False
        End If
        ' Takes the first paper size of the printer whose Kind matches; if none matches, the page
        ' keeps its current size.
        For k = 0 To PD_Score.PrinterSettings.PaperSizes.Count - 1
            Gr = PD_Score.PrinterSettings.PaperSizes.Item(k)
            If Gr.Kind = Kind Then
                e.PageSettings.PaperSize = PD_Score.PrinterSettings.PaperSizes.Item(k)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch, so Zoll100toMM turns it into the millimetre
        ' width and height used with the millimetre page unit.
        RechteckL = e.PageSettings.PrintableArea
        DinA4Breite = RechteckL.Width * Zoll100toMM
        DinA4Höhe = RechteckL.Height * Zoll100toMM
        With e.PageSettings.Margins
            .Left = 0.0
            .Top = 0.0
        End With
    End Sub

End Class
