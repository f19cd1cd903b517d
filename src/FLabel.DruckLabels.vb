' Prints start labels for the groups selected in GridStart onto an A4 sheet divided into a grid of
' label cells set by the Spinn* controls. Each call of the PD_Labels page handler walks the cells
' row by row and column by column. For each cell it finds the next selected group of Teilnehmer
' rows and builds the label's text lines. It then lets MaxiText, DruckerbereitL and MaxPlatzName
' size the text before DZeile1 draws it. The form fields ErstDL and StartDL carry the grid
' position from one page to the next, and m_CurrentPage is reset when the grid is exhausted. The
' same form also handles a calibration page, forces A4 page settings, re-parents and resizes the
' grid when tabs change, fills course details from PlatzOrd.dat, and handles help, closing and
' painting.
Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' When True, Tabstrip1_SelectedIndexChanged returns at once without touching the grid or the
	''' labels.
	''' </summary>
	Private TabstripStop As Boolean
	''' <summary>
	''' Set on page 1 only, so just the first label of a print job starts at row Zeil-1 and column
	''' Spalt; it is cleared after that first cell.
	''' </summary>
	Private ErstDL As Boolean 'Erste bedruckte Zeile auf einer Seite
	''' <summary>
	''' Row index in GridStart of the next group to examine; it is kept between PrintPage calls so
	''' each page continues where the previous page stopped, and it is reset to 0 on page 1.
	''' </summary>
	Private StartDL As Integer 'Zeilenposition der Spieler
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents _Label1_8 As System.Windows.Forms.Label
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Fills one page of label cells and sets HasMorePages to True when the page is full, or jumps
    ''' to ende when GridStart runs out, which also resets m_CurrentPage.
    ''' </summary>
    Private Sub PD_Labels_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Labels.PrintPage
        Dim TextMax, MaxPlatzNam As String
        Dim MTFontBold As Boolean
        Dim xp, yp As Double
        Dim i As Short
        Dim LPla As PlatzZuordnungsTyp
        Dim ZStr, MaxLTextBr As Single
        Dim Xab, Yab As Single
        Dim ChampPos, LLoch As Short
        Dim ZelHoe, ZelBre, Korrfaktor As Single
        Dim Rand As Single
        Dim MaxStartPos As Short
        Dim MaxTStr As Single
        Dim Startplatz As Short
        Dim Turnier As Short
        Dim ZeilPos, SpaltPos As Short
        Dim MaxName(1) As String
        Dim Highlight As Boolean
        Highlight = True
        Dim Versatz As Short
        Versatz = 15
        Dim LBez As String
        Dim MNr, MSTeeFarb, MTBRec, StammNr, LPrCou, LPr As Short
        Dim MBez, MHc, LTeeFarb As String
        Dim MVbl(), MVor(), MStamm(), MS() As String
        Dim MVTeeFarb() As Short
        Dim LhcPos, HcPos As Short 'Holt die Position des Anwärters für die Stammspieler
        'außerhalb des Blocks für die Startliste
        m_CurrentPage += 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        'Bestimmung des Mapping-Modis
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        If m_CurrentPage = 1 Then
            ErstDL = True
            StartDL = 0
        End If
        ' RechteckL is in hundredths of an inch and is converted to millimetres; Xab and Yab are
        ' subtracted from every label position below.
        Xab = RechteckL.Left * Zoll100toMM
        Yab = RechteckL.Top * Zoll100toMM
        Rand = 3
        ' Hole-match play overrides the stored type and group size with 2 and 2, so it follows the
        ' two-name layout.
        If Tage.Lochspiel = True Then
            LLoch = 2
            Turnier = 2
        Else
            LLoch = Tage.Turnierart
            Turnier = Tage.Teilnehmer
        End If
        ' ChampPos is the number of text lines used to centre the label vertically: type 0 has six
        ' (an extra line for HcN), a Nassau team has six (second name plus MBez), all others have
        ' five.
        Select Case LLoch
            Case 0 'Vorgabespiel
                ChampPos = 6
            Case 7 'Nassau
                If Turnier = 2 Then 'Einzel
                    ChampPos = 5
                Else
                    ChampPos = 6
                End If
            Case Else
                ChampPos = 5
        End Select

        ' The sheet is taken as fixed A4 portrait (210 × 297 mm), whatever paper the printer
        ' reports.
        Dim hoehe As Short = 297
        Dim breite As Short = 210.0#
        ' Cell width is the page width minus both side margins and the gaps between columns; e.g.
        ' margin 5, gap 4, 3 columns gives (210 - 10 - 8) / 3 = 64 mm, and MaxTStr is 64 - 6 = 58
        ' mm.
        ZelBre = (breite - 2 * SpinnRechts.Value - SpinnZwischen.Value * (SpinnSpalte.Value - 1)) / SpinnSpalte.Value
        MaxTStr = ZelBre - Rand * 2
        'Bestimmung der Zeilenhöhe aus Seitenhöhe
        ZelHoe = (hoehe - 2 * SpinnOben.Value) / SpinnZeile.Value

        Dim MaxZeile As Short
        ' When Check1 is checked, the last row of cells is left empty.
        MaxZeile = CShort(IIf(Check1.CheckState = CheckState.Checked, SpinnZeile.Value - 1, SpinnZeile.Value))

        'Block zum Sofortdruck einer Seite
        If ErstDL = True Then
            MaxStartPos = Zeil - 1
        Else
            MaxStartPos = 0
        End If
        For ZeilPos = MaxStartPos To MaxZeile - 1
            If ErstDL = True Then
                Startplatz = Spalt
                ErstDL = False
            Else
                Startplatz = 1
            End If
            For SpaltPos = Startplatz To SpinnSpalte.Value
                Do
                    ReDim MVbl(3), MVor(3), MStamm(3), MVTeeFarb(3), MS(6)
                    MHc = ""
                    ' Steps through GridStart a whole group (Teilnehmer rows) at a time until it
                    ' reaches a group whose first row is selected; running past the last row ends
                    ' the print job.
                    Do
                        With GridStart
                            MNr = CShort(Val(.Rows(StartDL).Cells(0).Value))
                            If .Rows(StartDL).Selected = True Then Exit Do
                            StartDL = StartDL + Teilnehmer
                            If StartDL >= GridStart.RowCount Then GoTo ende
                        End With
                    Loop
                    ' -1 means no candidate position has been found.
                    LhcPos = -1
                    HcPos = -1
                    'Bestimmung Startpos. des Anwärters = HcnrPos
                    If ((LLoch = 0) And (Trim(CStr(GridStart.Rows(StartDL).Cells(3).Value)) <> "")) Then
                        For i = 0 To GridStart.RowCount - 1
                            If Val(GridStart.Rows(i).Cells(0).Value) = MNr Then
                                If Trim(CStr(GridStart.Rows(i).Cells(3).Value)) <> "" Then
                                    LhcPos = LhcPos + 1 'Zeigt auf nächsten Koordinate
                                    MStamm(LhcPos) = Trim(CStr(GridStart.Rows(i).Cells(3).Value))
                                    If Trim(CStr(GridStart.Rows(StartDL).Cells(3).Value)) = MStamm(LhcPos) Then
                                        HcPos = LhcPos
                                    End If
                                End If
                            End If
                        Next i
                    End If
                    'Zählt die Namen im Block
                    MTBRec = 0

                    ' Copies the group's rows into the buffers; types 1, 2, 6 and 8 also take
                    ' column 4 and, when present, a tee colour from column 10. StammNr ends as the
                    ' group's last row.
                    For LPrCou = StartDL To (StartDL + Teilnehmer - 1)

                        'Die Farbe des ersten Teilnehmer sichern
                        If MTBRec = 0 Then LTeeFarb = CStr(GridStart.Rows(LPrCou).Cells(9).Value)

                        MVbl(MTBRec) = CStr(GridStart.Rows(LPrCou).Cells(3).Value)
                        Select Case LLoch
                            Case 1, 2, 6, 8
                                MVor(MTBRec) = CStr(GridStart.Rows(LPrCou).Cells(4).Value)
                                If GridStart.Rows(LPrCou).Cells(10).Value.ToString <> "" Then
                                    MVTeeFarb(MTBRec) = GridStart.Rows(LPrCou).Cells(10).Value
                                End If
                        End Select
                        MTBRec = MTBRec + 1
                        StammNr = LPrCou
                    Next LPrCou

                    ' On exit the For variable equals StartDL + Teilnehmer, which is the first row
                    ' of the next group; LPrCou keeps this value and is used below to reach the
                    ' group's first and last rows.
                    StartDL = LPrCou
                    Select Case LLoch
                        Case 1, 2, 6, 8
                            ' Type 6 builds one or two team lines with MaxNameProAm; the other
                            ' types build up to two names with Vor_Nachname, skipping entries that
                            ' are empty or start with "-".
                            If LLoch = 6 Then 'Das ist Matchplay
                                MaxName(0) = MaxNameProAm(1, MVbl, MVor, False)
                                If Teilnehmer > 2 Then
                                    MaxName(1) = MaxNameProAm(2, MVbl, MVor, False)
                                End If
                            Else
                                MBez = ""
                                For LPr = 0 To 1
                                    MaxName(LPr) = ""
                                    If Not Strings.Left(MVbl(LPr), 1) = "" And Not Strings.Left(MVbl(LPr), 1) = "-" Then
                                        MaxName(LPr) = Vor_Nachname(MVbl(LPr), MVor(LPr), False, False)
                                    End If
                                Next LPr
                            End If

                            ' An empty first name skips this group and the outer Do repeats the
                            ' search; a usable name leaves the Do with the label data complete.
                            If MaxName(0) = "" Then
                                If (StartDL >= GridStart.RowCount) Then GoTo ende
                            Else
                                For LPr = 0 To MTBRec - 1
                                    ' Joins the Platzfarbe result of each player with "/" and then
                                    ' drops the trailing slash, e.g. "A/B/" becomes "A/B".
                                    MHc = MHc & Platzfarbe(MVbl(LPr), MSTeeFarb, True) & "/"
                                Next LPr
                                If Not MHc = "" Then MHc = Strings.Left(MHc, Len(MHc) - 1)
                                HolePlatzDat(MSTeeFarb, LPla) 'Name aus PlatzOrd
                                Exit Do
                            End If
                        Case Else
                            ' Other types read MBez from the group's last row; groups of two or
                            ' fewer print one name line that includes MBez, larger groups print
                            ' two lines with MBez passed only to the second.
                            MBez = Trim(CStr(GridStart.Rows(StammNr).Cells(4).Value))
                            If Teilnehmer <= 2 Then
                                MaxName(0) = MaxNameLabel(1, MVbl, MBez)
                            Else
                                MaxName(0) = MaxNameLabel(1, MVbl, "")
                                MaxName(1) = MaxNameLabel(2, MVbl, MBez)
                            End If
                            If MaxName(0) = "" Then
                                If (StartDL >= GridStart.RowCount) Then GoTo ende
                            Else
                                For LPr = 0 To MTBRec - 1
                                    MHc = MHc & Platzfarbe(MVbl(LPr), MSTeeFarb, True) & "/"
                                Next LPr
                                If Not MHc = "" Then MHc = Strings.Left(MHc, Len(MHc) - 1)
                                ' The tee colour of the group's last row selects the course record
                                ' loaded into LPla.
                                MSTeeFarb = CShort(Val(GridStart.Rows(StammNr).Cells(10).Value))
                                HolePlatzDat(MSTeeFarb, LPla) 'Name aus PlatzOrd

                                ' Unless MBez is "Pro", it gets the res("445") prefix; type 0 adds
                                ' a further res("444") prefix with the StammVonName of the first
                                ' name.
                                If MBez <> "Pro" Then
                                    MBez = res("445") & " " & MBez 'vs
                                    Select Case LLoch
                                        Case 0 'Vorgab
                                            MBez = res("444") & " " & StammVonName(MaxName(0)) & " · " & MBez  'Pro
                                    End Select
                                End If
                                Exit Do
                            End If
                    End Select

                Loop

                'Bestimmung des nächsten HC-Spielers rückw.
                Dim HcN As String = ""
                ' Picks the MStamm entry after the current one and wraps around; e.g. with three
                ' entries (LhcPos 2), HcPos 0 gives MStamm(1) and HcPos 2 gives MStamm(0).
                If ((LLoch = 0) And (HcPos > -1) And (LhcPos > -1)) Then
                    If HcPos < LhcPos Then
                        HcN = MStamm(HcPos + 1)
                    Else
                        HcN = MStamm(0)
                    End If
                End If

                ' The tee colour is re-read from the group's first row, LPrCou - Teilnehmer.
                LTeeFarb = CStr(GridStart.Rows(LPrCou - Teilnehmer).Cells(9).Value)
                ' MS mirrors the lines drawn below and is only used by MaxiText to find the widest
                ' line; MS(1) is filled after sizing because the shortened course name depends on
                ' the font size.
                MS(2) = "Start: " & SchreibDat(Tage.Datum, True) & " · " & GridStart.Rows(LPrCou - 1).Cells(2).Value & " · " & res("214") & " " & KorrigiereTee(LPla.NR, Val(GridStart.Rows(LPrCou - 1).Cells(1).Value))
                MS(3) = MaxName(0)
                Select Case LLoch
                    Case 0, 3, 4, 5
                        MS(4) = MBez
                        If LLoch = 0 Then
                            'Der nächste Stammspieler hat Vorgabespiel
                            MS(6) = res("479") & " " & HcN
                        End If
                    Case 7 'Nassau
                        If Turnier = 2 Then
                            MS(4) = MBez
                        Else
                            MS(4) = MaxName(1)
                            MS(5) = MBez
                        End If
                    Case Else
                        MS(4) = MaxName(1)
                End Select
                'Bestimmung der Schrifthöhe'
                MaxiText(ev, TextMax, MTFontBold, MS)
                DruckerbereitL(ev, ZelHoe, ChampPos, ZStr, MaxTStr, MaxLTextBr, Korrfaktor, TextMax, MTFontBold)
                ' The course name is shortened so that the name, "·Tee " and the colour list
                ' together fit in MaxLTextBr.
                MaxPlatzNam = MaxPlatzName(ev, RTrim(LPla.Name), MHc, ZStr, MaxLTextBr)

                'Damit die Creditcard mit Teename passt...
                MS(1) = MaxPlatzNam & "·Tee " & MHc

                Dim AbstHor As Single
                Dim AbstVer As Single
                ' Centres the text block inside the cell; e.g. cell 64 mm wide with 50 mm of text
                ' gives 7 mm, and cell 34.625 mm high with 5 lines of 5 mm gives about 4.81 mm.
                AbstHor = 0.5 * (ZelBre - MaxLTextBr)
                AbstVer = 0.5 * (ZelHoe - Korrfaktor * ChampPos)
                ' x is the left margin plus the widths and gaps of the preceding columns plus the
                ' centring offset, e.g. column 2 gives 5 - Xab + 64 + 4 + 7.
                xp = CSng(SpinnRechts.Value) - Xab + ZelBre * (SpaltPos - 1) + CSng(SpinnZwischen.Value * (SpaltPos - 1)) + AbstHor
                yp = CSng(SpinnOben.Value) - Yab + ZelHoe * ZeilPos + AbstVer
                ' Line order: course and tee, start details, first name in bold, then the
                ' type-specific lines; ZeFarb shifts the final lines down by one when a Nassau
                ' team adds its second name.
                DZeile1(ev, ZStr, xp, yp, MaxPlatzNam & "·Tee " & MHc, "Links", False)
                Dim ZeFarb As Short
                DZeile1(ev, ZStr, xp, yp + Korrfaktor, "Start: " & SchreibDat(Tage.Datum, True) & " · " & GridStart.Rows(LPrCou - 1).Cells(2).Value & " · " & res("214") & " " & KorrigiereTee(LPla.NR, Val(GridStart.Rows(LPrCou - 1).Cells(1).Value)), "Links", False)
                DZeile1(ev, ZStr, xp, yp + Korrfaktor * 2, MaxName(0), "Links", True)
                ZeFarb = 0
                Select Case LLoch
                    Case 0, 3, 4, 5
                        DZeile1(ev, ZStr, xp, yp + Korrfaktor * 3, MBez, "Links", False)
                    Case 7 'Nassau
                        If Turnier = 2 Then
                            DZeile1(ev, ZStr, xp, yp + Korrfaktor * 3, MBez, "Links", False)
                        Else
                            ZeFarb = 1
                            DZeile1(ev, ZStr, xp, yp + Korrfaktor * 3, MaxName(1), "Links", True)
                            DZeile1(ev, ZStr, xp, yp + Korrfaktor * 4, MBez, "Links", False)
                        End If
                    Case Else
                        DZeile1(ev, ZStr, xp, yp + Korrfaktor * 3, MaxName(1), "Links", True)
                End Select
                ' Hole-match labels show res("447"); other labels show the type name and the Art
                ' of the first player's tee colour.
                LBez = CStr(IIf(Tage.Lochspiel, res("447"), Turnierart(LLoch, Nothing) & " · " & Art(LTeeFarb)))
                DZeile1(ev, ZStr, xp, yp + Korrfaktor * (4 + ZeFarb), LBez, "Links", False)
                If LLoch = 0 Then
                    'Aktueller Stammspieler für Vorgab
                    DZeile1(ev, ZStr, xp, yp + Korrfaktor * (5 + ZeFarb), res("479") & " " & HcN, "Links", False)
                End If
                ' The last group has been printed, so the job ends even when cells remain empty.
                If LPrCou >= GridStart.RowCount Then GoTo ende

            Next SpaltPos
        Next ZeilPos
        ' The page is full; StartDL keeps the next group for the following page.
        ev.HasMorePages = True
        Exit Sub
' Resetting m_CurrentPage makes the next print job start again at Zeil and Spalt.
ende:
        ev.HasMorePages = False
        m_CurrentPage = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Measures the name plus the tee suffix in Arial at Fontsize and removes one trailing
    ''' character per pass until the text fits MaxLänge; the returned name does not include the
    ''' suffix.
    ''' </summary>
    Public Function MaxPlatzName(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, _
   ByVal PlatzName As String, ByVal Teefarbe As String, ByVal Fontsize As Single, ByVal MaxLänge As Single) As String
        Dim CheckStr As String
        Dim TextFont As System.Drawing.Font
        Dim TextSize As New SizeF
        CheckStr = "·Tee " & Teefarbe
        TextFont = New Font("Arial", Fontsize)
        Do
            TextSize = DruckMass(ev.Graphics, PlatzName & CheckStr, TextFont)
            If TextSize.Width > MaxLänge Then
                PlatzName = Strings.Left(PlatzName, Len(PlatzName) - 1)
            Else
                Exit Do
            End If
        Loop
        MaxPlatzName = PlatzName
    End Function

    ''' <summary>
    ''' Measures MS entries 2–6 in Arial 10 and returns the widest string and whether it was
    ''' measured in bold. Because And binds tighter than Or, entry 3 is always bold and entry 4 only
    ''' when Turni is set. If every entry has zero width, TextMax and MTFontBold are left unchanged.
    ''' MS(1) is never considered.
    ''' </summary>
    Public Sub MaxiText(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TextMax As String, ByRef MTFontBold As Boolean, ByVal Zeile() As String)
        Dim LiPos As Short
        Dim TextSize As New SizeF
        Dim MaxLänge As Single = 0
        Dim Turni As Boolean
        Turni = False
        Dim Fett, Norma As Font
        Fett = New Drawing.Font("Arial", 10, FontStyle.Bold)
        Norma = New Drawing.Font("Arial", 10)
        Dim TextFont As Font
        With Tage
            Select Case .Turnierart
                Case 0, 3, 4, 5
                    Turni = False 'Text standard
                Case 7 'Nassau
                    If .Teilnehmer > 3 Then Turni = True 'Text Fett in Zeile 3
                Case Else
                    Turni = True 'Text Fett in Zeile 3 und 4
            End Select
            'Bestimmung des Textes mit max. Länge
            For LiPos = 2 To 6
                TextFont = Norma
                If LiPos = 3 Or LiPos = 4 And Turni = True Then TextFont = Fett
                TextSize = DruckMass(ev.Graphics, Zeile(LiPos), TextFont)
                If TextSize.Width > MaxLänge Then
                    MaxLänge = TextSize.Width
                    TextMax = Zeile(LiPos)
                    MTFontBold = IIf(TextFont Is Fett, True, False)
                End If
            Next LiPos
        End With
    End Sub

    ''' <summary>
    ''' Draws a 20 × 20 pixel square at the top-left margin corner with a measuring instruction
    ''' below it, so the printer's top and left offsets can be measured; only one page is produced.
    ''' </summary>
    Private Sub PD_Eichen_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim Pege As Integer
        Dim xp As Single
        Dim yp As Single
        Dim PrintLine As String
        Dim vLinesPerPage As Single
        Dim vNextLine As Short
        Dim p1 As New Pen(Color.Black, 0.2)
        Dim TextFont As New Font("Arial", 10)
        With ev
            vLinesPerPage = 0
            yp = 0
            Pege = 0
            xp = CSng(.MarginBounds.Left)
            yp = CSng(.MarginBounds.Top)
            PrintLine = Nothing
            .Graphics.PageUnit = GraphicsUnit.Pixel
            vLinesPerPage = .MarginBounds.Height / TextFont.GetHeight(.Graphics)
            yp = CSng(yp)
            .Graphics.DrawRectangle(p1, xp, yp, 20, 20)
            .Graphics.DrawString _
            ("Messen Sie den oberen Abstand und den Seitenabstand links in Millimeter.", _
             TextFont, Brushes.Black, xp, yp + 22, New StringFormat)
            Pege = Pege + 1
            vNextLine = .PageBounds.Height
        End With
    End Sub

    ''' <summary>
    ''' Forces portrait, picks the first A4 size in the PD_Labels printer's list, and zeroes the
    ''' left and top margins; if no A4 size is listed, the paper size stays as it was.
    ''' </summary>
    Private Sub PD_Eichen_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        Dim i As Short
        Dim seite As Drawing.Printing.PaperSize
        e.PageSettings.Landscape = False
        For i = 0 To Me.PD_Labels.PrinterSettings.PaperSizes.Count - 1
            seite = PD_Labels.PrinterSettings.PaperSizes.Item(i)
            If seite.Kind = Drawing.Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Labels.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With
    End Sub

    ''' <summary>
    ''' Chooses the layout by comparing the selected tab's caption with resource strings or a fixed
    ''' caption.
    ''' </summary>
    Private Sub Tabstrip1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Tabstrip1.SelectedIndexChanged
        If TabstripStop = True Then Exit Sub
        With Me.Tabstrip1
            ' Moves the grid to the first tab, sets Erst, starts Timer1, fits the grid above
            ' Frame1 and scrolls it to the top.
            If .SelectedTab.Text = res("450") Then
                GridStart.Parent = .TabPages(0)
                Erst = True
                Timer1.Start()
                With GridStart
                    .Height = Frame1.Top - .Top - 5
                    .FirstDisplayedScrollingRowIndex = 0
                End With
            ElseIf .SelectedTab.Text = res("451") Then
                'Strecke
                If Tage.Lochspiel = True Then
                    ' In hole-match play the grid stays on the first tab; otherwise it moves to
                    ' the second.
                    GridStart.Parent = .TabPages(0)
                Else
                    GridStart.Parent = .TabPages(1)
                End If
                With GridStart
                    .Height = Command11.Top - .Top - 7
                    ' Aligns Frame5's right edge with the grid's right edge.
                    Me.Frame5.Left = .Left + .Width - Me.Frame5.Width
                    .FirstDisplayedScrollingRowIndex = 0
                End With
                ' Only X and Y are applied, so _Label1_8 keeps its size and moves to _Label1_7's
                ' position.
                _Label1_8.SetBounds(_Label1_7.Left, _Label1_7.Top, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            ElseIf .SelectedTab.Text = "Erfassungsbogen" Then
                Dim LTx, SRec As String
                Dim LFile As Short
                Dim LPlatz As PlatzZuordnungsTyp
                LTx = Strings.Space(3)
                LFile = FreeFile()
                Label7.Text = ""
                Label11.Text = ""

                ' PlatzOrd.dat is read as fixed-length records of the size of PlatzZuordnungsTyp.
                FileOpen(LFile, "PlatzOrd.dat", OpenMode.Random, , , Len(LPlatz))
                Dim LPR, MaXR As Integer
                ' The record count is the file length divided by the record length.
                MaXR = LOF(LFile) / Len(LPlatz)
                For LPR = 1 To MaXR
                    FileGet(LFile, LPlatz, LPR)
                    ' Gender code 0 selects res("171"); any other code selects res("170").
                    SRec = IIf(LPlatz.AbschlagGeschlecht = 0, res("171") & ":", res("170") & ":")

                    Dim Farbber As String = Schreib_Farbe(LPlatz.Farbe, False)
                    With Label7
                        .Text = Label7.Text & RTrim(LPlatz.Name) & LTx & "Par: " & LPlatz.PPar.ToString & LTx & "Slope: " & LPlatz.Slope.ToString & LTx & "Course rating: " & String.Format("{0:0.0}", LPlatz.CR) & VBTrenn
                    End With
                    With Label11
                        .Text = .Text & SRec & " " & Farbber & VBTrenn
                    End With
                    ' Codes 0, 1 and 2 add the matching entry to ComboBox2 and to LV_List2 with
                    ' PNr as the image key; other codes add nothing.
                    Select Case LPlatz.AbschlagGeschlecht
                        Case 0
                            'has masc
                            ComboBox2.Items.Add("männlich")
                            LV_List2.Items.Add("männlich", LPlatz.PNr.ToString)
                        Case 1
                            'has fem
                            ComboBox2.Items.Add("weiblich")
                            LV_List2.Items.Add("weiblich", LPlatz.PNr.ToString)
                        Case 2
                            'uni sex
                            ComboBox2.Items.Add("alle")
                            LV_List2.Items.Add("alle", LPlatz.PNr.ToString)
                    End Select
                Next LPR
                Dim Dateinummern(0) As Integer
                Dateinummern(0) = LFile
                ' FileClose takes an array of file numbers, so the single number is wrapped in a
                ' one-element array.
                FileClose(Dateinummern)
                ' Selects the first entry only when the file supplied at least one record with a
                ' recognised code.
                If Me.ComboBox2.Items.Count > 0 Then
                    Me.ComboBox2.SelectedIndex = 0
                End If
            End If
        End With
    End Sub

    Private Sub FLabel_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' F1 opens help for this form's HelpContextID.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            WinHelp(Me, HelpContextID)
        End If
    End Sub

    Private Sub FLabel_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.FormClosed
        ' FStart disposes the form next; the rows its grid then drops must not run GridStart_SelectionChanged.
        gesperrt = True
    End Sub

    ''' <summary>
    ''' Clears FStart's TopMost state, then disposes FStartliste and this form.
    ''' </summary>
    Private Sub FLabel_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        FStart.TopMost = False

        FStartliste.Dispose()

        Me.Dispose()
        Exit Sub
    End Sub

    Private Sub Picture1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Every repaint redraws the label preview through ZeichneLabels.
    ''' </summary>
    Private Sub FLabel_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs)
        ZeichneLabels()
    End Sub
End Class
