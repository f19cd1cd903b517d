' Prints the team and single rankings in Grid2 as portrait A4 pages. Before each page, the
' QueryPageSettings handler picks A4 paper and works out margins. The PrintPage handler then reads
' tournament settings from record 1 of Datum.dat, draws a header and walks the grid rows from
' LetzterEintrag onward, laying out each row by its kind in column 8. LetzterEintrag and
' m_CurrentPage carry progress between calls: when a page fills, the handler stores the row to
' resume at, sets HasMorePages and returns. A page only breaks while j is 0, so a kind-1 row is
' not separated from the kind-2 row that closes it.
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form
#Region "Variablendeklaration"
    Dim bf, bk As String
#End Region

#Region "Drucken"
    Private Sub PD_MannschaftEinzel_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_MannschaftEinzel.PrintPage
        Dim TxtS As Single = 10
        Dim RForm As Font = New Font("Arial", TxtS)
        Dim Bag As New Bagger
        Dim AnPosY, VLP, WL1 As Single
        Dim a, b As String
        Dim c As Single
        Dim ch, cbBold, cr As Boolean
        Dim txth As Short
        Dim DGrid As DataGridView
        Dim i, j, z As Short
        Dim lz As Single
        Dim SSt1, SSt2, SSt3, Status As String
        Dim w As SizeF

        ' The unit must be set before GetHeight on the next line, so that TxtB comes out in
        ' millimetres.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = RForm.GetHeight(ev.Graphics)
        ' Converts the margin height from hundredths of an inch to millimetres and divides it by
        ' the line height, giving the usable line count minus one. For example, 1100 × 0.254 =
        ' 279.4 mm at 4 mm per line gives 69.85 − 1 = 68.85, which rounds to 69 when stored in the
        ' Short.
        txth = ev.MarginBounds.Height * 0.254F / RForm.GetHeight(ev.Graphics) - 1
        ' The font is only needed to measure the line height, so it is released here.
        RForm.Dispose()
        DGrid = Grid2
        Dim Datum As DatumTyp
        ' Reads record 1 of a random-access file whose record length equals the size of DatumTyp.
        ' The file number is closed straight away so that later calls can reuse it.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        FileClose(1)
        m_CurrentPage += 1
        If Datum.Turnierart = 0 Then
            SSt3 = res("444") & "#" & res("445") & "#"
        Else
            SSt3 = res("625") & "#" & res("517") & "#"
        End If

        '1. Schleife - komplette Rangliste
        For i = LetzterEintrag To AnzahlD - 1

            ' lz is 0 at the start of each call, so the header is drawn once per page, before that
            ' page's first row.
            If lz = 0 Then
                Dim SL2 As String
                z = 0
                SSt2 = IIf(DruckerAktiv = False, LabelS(5).Text, SOD)
                SSt1 = IIf(Datum.vw = True, res("48"), res("49"))
                WL1 = 93
                If ComboWertung.Visible = True And ComboWertung.SelectedIndex = 1 Then SL2 = "Einzelwertung "
                ' Only the first page gets the full heading. Later pages start the column header
                ' at vertical position 1.
                If m_CurrentPage = 1 Then
                    Bag.Ueberschrift2(ev, TxtL, TxtB, bk, bf, WL1 - 1, AnPosY, "")
                Else
                    AnPosY = 1
                End If
                VLP = AnPosY - 0.5
                Bag.LinieQ(ev, True, TxtL, TxtB, AnPosY - 1.5, 0, WL1 - 1)
                Bag.DZeile(ev, TxtL, TxtB, AnPosY - 0.5, _
                DGrid.Columns(1).Name & "#" & _
                DGrid.Columns(2).Name & "#", _
                "8,14,", "Links", False, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, AnPosY - 0.5, _
                    DGrid.Columns(0).Name & "#" & _
                    DGrid.Columns(3).Name & "#" & _
                    DGrid.Columns(4).Name & "#" & _
                    DGrid.Columns(5).Name & "#" & _
                    DGrid.Columns(6).Name & "#", _
                    "4,51.5,10,10.5,11,", "Mitte", False, 0, False, False)
                Bag.LinieQ(ev, True, TxtL, TxtB, AnPosY + 0.5, 0, WL1 - 1)
                'Endergebnisse Mannschaft
                Bag.Linie(ev, True, TxtL, TxtB, "0,6,14,29,10,10,11,11,", 2, AnPosY - 1.5)
                Bag.Linie(ev, True, TxtL, TxtB, "0," & (WL1 - 2).ToString & ",", 2.5, AnPosY + 0.5)
                Bag.DZeile(ev, TxtL, TxtB, AnPosY + 1.1, bk & "#", "1,", "Links", False, 13, False, False)   'Mannschaft
                Bag.DZeile(ev, TxtL, TxtB, AnPosY + 2.3, bf & "#", "1,", "Links", False, 8, False, False)  'Ort 
                Bag.DZeile(ev, TxtL, TxtB, AnPosY + 2.2, res("331") & " " & m_CurrentPage.ToString & "#", WL1 - 1 & ",", "Rechts", False, 0, False, False)
                Bag.LinieQ(ev, True, TxtL, TxtB, AnPosY + 2.8, 0, WL1 - 1) 'in Kopf eingebaute Linie
                AnPosY += 2.8
            End If

            '1. Mannschaftsdaten
            If DGrid.Rows(i).Cells(8).Value = 1 Then j += 1
            ' lz grows in steps of 0.75. A plain row uses two steps, and rows of kind 114 or 115
            ' use three.
            lz += 0.75
            ch = DGrid.Rows(i).DefaultCellStyle.Font.Bold
            cr = DGrid.Rows(i).DefaultCellStyle.Font.Strikeout

            Bag.Linie(ev, True, TxtL, TxtB, "0," & (WL1 - 2).ToString & ",", 2.5, AnPosY + lz - 0.75)
            Select Case DGrid.Rows(i).Cells(8).Value
                Case 114, 115 'Satz- oder Fehlpunkte
                    lz += 0.75 : c = 0.35
                    ' The 73-unit span is drawn as 62 + 11 when CrAusgleich is set, which adds one
                    ' extra column boundary.
                    If Datum.CrAusgleich > 0 Then
                        Bag.Linie(ev, True, TxtL, TxtB, "7,62,11,", 2.25, AnPosY + lz - 1.5)
                    Else
                        Bag.Linie(ev, True, TxtL, TxtB, "7,73,", 2.25, AnPosY + lz - 1.5)
                    End If
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz - c, DGrid.Rows(i).Cells(0).Value & "#", _
                        "3,", "Links", ch, , cr, False)
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz - c, DGrid.Rows(i).Cells(1).Value & "#", _
                        "8,", "Links", ch, , cr, False)
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz - c, DGrid.Rows(i).Cells(5).Value & "#" & DGrid.Rows(i).Cells(6).Value & "#", _
                        "76,11,", "Mitte", ch, , cr, False)
                Case 0 'Mannschaftsname
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz, Bag.MaxT(ev, TxtL, TxtS, 28, DGrid.Rows(i).Cells(2).Value, ch) & "#", _
                        "22,", "Links", ch, , cr, False)
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz, DGrid.Rows(i).Cells(3).Value & "#" & DGrid.Rows(i).Cells(4).Value & "#" & _
                         DGrid.Rows(i).Cells(5).Value & "#" & DGrid.Rows(i).Cells(6).Value & "#", _
                        "55.5,10,10.5,11,", "Mitte", ch, , cr, False)
                Case 1, 2 'Einzelspieldaten
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz, Bag.MaxT(ev, TxtL, TxtS, 28, DGrid.Rows(i).Cells(2).Value, ch) & "#", _
                        "22,", "Links", ch, , cr, False)
                    Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz, DGrid.Rows(i).Cells(3).Value & "#", "55.5,", "Mitte", ch, , cr, False)
                    If DGrid.Rows(i).Cells(11).Value > 0 Then
                        ' When j has just reached 2, the offset (j − 1) × 0.75 moves the pair's
                        ' shared values up one half-step, so they sit between the kind-1 row and
                        ' this kind-2 row.
                        If DGrid.Rows(i).Cells(8).Value = 2 Then 'Spielpunkte2
                            j += 1
                            Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz - (j - 1) * 0.75, DGrid.Rows(i).Cells(4).Value & "#" & DGrid.Rows(i).Cells(5).Value & "#", "65.5,10.5,", "Mitte", ch, , cr, False)
                            j = 0
                        End If
                    Else
                        Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz, DGrid.Rows(i).Cells(4).Value & "#", "65.5,", "Mitte", ch, , cr, False)
                        If DGrid.Rows(i).Cells(8).Value = 2 Then 'Spielpunkte2
                            j += 1
                            Bag.DZeile(ev, TxtL, TxtB, AnPosY + lz - (j - 1) * 0.75, DGrid.Rows(i).Cells(5).Value & "#", "76,", "Mitte", ch, , cr, False)
                            j = 0
                            ' cbBold still holds the divider setting of the previous row at this
                            ' point, because it is only updated further down.
                            Bag.LinieQ(ev, cbBold, TxtL, TxtB, AnPosY + lz - 0.75, 60, 10)
                        End If
                    End If
            End Select

            lz += 0.75
            ' A divider height of 1 makes the rule under this row heavy.
            cbBold = IIf(DGrid.Rows(i).DividerHeight = 1, True, False)

            'Tunier- oder Pokal?
            If Datum.Turnierart = 0 Then
                Select Case DGrid.Rows(i).Cells(9).Value
                    Case 1
                        Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 21, 71)
                    Case 0, 2
                        Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 0, WL1 - 1)
                End Select
            Else
                Select Case DGrid.Rows(i).Cells(8).Value
                    Case 0, 114, 115
                        Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 0, WL1 - 1)
                    Case 2
                        Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 21, 60)
                    Case 1
                        Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 21, 39)
                End Select
            End If

            'Ende Status 2 (nicht gewerteter Spieler) und Spiele Ausgleich
            If DGrid.Rows(i).Cells(9).Value > 0 Then
                Bag.Linie(ev, True, TxtL, TxtB, "21,28,10,10,11,", 1.5, AnPosY + lz - 1.5)
                If DGrid.Rows(i).Cells(9).Value = 2 Then
                    Bag.LinieQ(ev, cbBold, TxtL, TxtB, lz + AnPosY, 0, WL1 - 1)
                End If
            End If

            ' Ends the page when the next line would reach the usable height, or when the last row
            ' is drawn. Either way, no kind-1 row may be waiting for its kind-2 partner.
            If j = 0 And (lz + AnPosY + 1 >= txth Or i = AnzahlD - 1) Then
                ' With the whole-page option, the rest of the last page is filled with light
                ' rules, 1.5 units apart.
                If lz + AnPosY + 1 < txth And i = AnzahlD - 1 And FHTMFrage.OptionGanzeSeite.Checked = True Then
                    Do Until lz + AnPosY + 1 >= txth
                        lz += 1.5
                        Bag.LinieQ(ev, False, TxtL, TxtB, lz + AnPosY, 0, WL1 - 1)
                    Loop
                End If
                Bag.LinieQ(ev, True, TxtL, TxtB, AnPosY + lz, 0, WL1 - 1)
                Select Case i
                    Case AnzahlD - 1
                        If Datum.CrAusgleich > 0 Then
                            cRAbbruch = False
                            ' If EndeDokument sets cRAbbruch, the closing block did not fit. The
                            ' next page then starts again at the last row instead of finishing
                            ' here.
                            Bag.EndeDokument(ev, TxtL, TxtB, AnPosY + lz, Datum.CrAusgleich, WL1, cRAbbruch, False)
                            If cRAbbruch = True Then
                                ev.HasMorePages = True
                                lz = 0
                                LetzterEintrag = AnzahlD - 1
                                Exit Sub
                            End If
                        Else
                            Bag.EndeDokument(ev, TxtL, TxtB, AnPosY + lz, 0, 0, False, False)
                        End If
                    Case Else
                        Bag.EndeDokument(ev, TxtL, TxtB, AnPosY + lz, 0, 0, False, False)
                End Select
                If i <> AnzahlD - 1 Then
                    ev.HasMorePages = True
                Else
                    ev.HasMorePages = False
                End If
                lz = 0
                ' The next PrintPage call continues with the row after this one.
                LetzterEintrag = i + 1
                Exit Sub
            End If
        Next i
        ev.HasMorePages = False
        Bag = Nothing
    End Sub

    Private Sub PD_MannschaftEinzel_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_MannschaftEinzel.QueryPageSettings
        Dim MaxZ, TxtS As Single
        ' MaxZ matches WL1 in the PrintPage handler, and TxtL is a shared value that both handlers
        ' use.
        MaxZ = 93 : TxtL = 2
        e.PageSettings.Landscape = False
        Dim j As Short
        ' Takes the first A4 paper size offered by PD_TagEinzelVW's printer. If it offers none,
        ' the current paper size stays.
        For j = 0 To PD_TagEinzelVW.PrinterSettings.PaperSizes.Count - 1
            If PD_TagEinzelVW.PrinterSettings.PaperSizes(j).Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_TagEinzelVW.PrinterSettings.PaperSizes(j)
                Exit For
            End If
        Next j
        Dim Rand As Printing.Margins
        Druckbereich(e.PageSettings)
        ' Converts the printable width from hundredths of an inch to millimetres. For example, 827
        ' gives about 210.06 mm.
        TxtS = e.PageSettings.PrintableArea.Width * 0.254F
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
        Rand = e.PageSettings.Margins
        ' Centres the 93 × 2 = 186-unit text block. With 210.06 mm of width this gives (210.06 −
        ' 186) / 2 ≈ 12.03.
        Rand.Left = (TxtS - MaxZ * TxtL) / 2
        Rand.Top = 10
    End Sub
#End Region
End Class
