' Prints a single portrait A4 profile sheet from values read out of a temporary data file. The
' QueryPageSettings handler runs first for each page: it picks A4, stores the printable area in
' RechteckL and records the page size in millimetres. PrintPage then uses RechteckL to shift every
' drawing so that the 148 mm wide block stays centred on the physical sheet. PrintPage reads every
' field from the file in one fixed order and draws, from top to bottom, a title band, a date box,
' a number box, an 18-cell grid, a four-row table, two more 18-cell grids and two footer lines.
Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
#Region "Deklarationen"

    ''' <summary>
    ''' Print document that raises the two handlers below; QueryPageSettings fills RechteckL before
    ''' PrintPage reads it.
    ''' </summary>
    Friend WithEvents PD_PlatzprofilSW As System.Drawing.Printing.PrintDocument

#End Region
    ''' <summary>
    ''' Lays out the whole page in millimetres. ProfilL is the top of the block, and maxk serves as
    ''' a running vertical cursor that each section advances past its own height before the next
    ''' section is drawn.
    ''' </summary>
    Private Sub PD_PlatzprofilSW_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim schwarz, blau, weiß, gelb, grau As SolidBrush
        Dim X0Profil, Y0Profil, ZeileH As Single
        Dim PFad As String
        Dim PBeleg, PGW0 As String
        Dim PJahr, PMonat, PGastgeberKND, PGastgeberMDE, PName, PAdresse, PPLZ, PNationa As String
        Dim Piep As String
        Dim PLText2(), PLText3(), PPLText0(), PPLText1() As String
        Dim PPLHpt1(17), PPLHpt2() As String
        Dim PItemz, PIteml, PItemr As String
        Dim dw As Single
        Dim i As Short
        Dim Si As Integer
        Dim Seite As Single

        ReDim PPLHpt2(17)
        ReDim PPLText0(17)
        Dim PLText1(17) As String
        ReDim PLText2(17)
        ReDim PLText3(17)
        ReDim PPLText1(17)

        ' PrintableArea is given in hundredths of an inch, so multiplying by 0.254 gives
        ' millimetres to match the page unit set below. For example, a Left of 25 becomes 6.35 mm.
        X0Profil = RechteckL.Left * 0.254F
        Y0Profil = RechteckL.Top * 0.254F
        Seite = 297

        'Grundposition festlegen
        Dim y0Seite, XmaxDoku, Line1, Line2 As Single
        y0Seite = 210
        XmaxDoku = 148
        ' The drawing origin is the printable area's corner, so the printer's left offset is
        ' subtracted from the 31 mm side margin, (210 - 148) / 2. With X0Profil = 6.35 this gives
        ' Xzentrum = 24.65.
        Dim Xzentrum As Single = (y0Seite - XmaxDoku) / 2 - X0Profil
        Dim ProfilL, DSurplusmarg1 As Single
        Dim DFontsurplusB0, DFontsurplusB1, DFontsurplusB2 As Single
        DSurplusmarg1 = 2
        DFontsurplusB0 = 10
        DFontsurplusB1 = 13
        DFontsurplusB2 = 212
        ' The bands add up to 10 + 13 + 212 = 235 mm, so (297 - 235) / 2 = 31 mm centres the block
        ' vertically before the top offset is removed.
        ProfilL = (Seite - DFontsurplusB0 - DFontsurplusB1 - DFontsurplusB2) / 2 - Y0Profil

        PFad = TempO & "\Profil\SProfil1.dat"
        Cursor.Current = Cursors.WaitCursor

        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim PF As Integer = FreeFile()
        ' Sequential Input reads one field per call, so the order below must match the file's
        ' layout exactly: five header values, 18 triples, eight table values, another 18 triples,
        ' and then 18 single values.
        FileOpen(PF, PFad, OpenMode.Input)
        Dim maxk, mink, maxk2 As Single
        Input(PF, PItemz)
        Input(PF, PIteml)
        Input(PF, PItemr)
        Input(PF, Piep)
        Input(PF, PBeleg)
        ' Each pass reads the three values of one cell interleaved, not three separate lists.
        For i = 0 To 17
            Input(PF, PPLHpt1(i))
            Input(PF, PPLHpt2(i))
            Input(PF, PPLText0(i))
        Next i
        Input(PF, PJahr)
        Input(PF, PMonat)
        Input(PF, PGastgeberKND)
        Input(PF, PGastgeberMDE)
        Input(PF, PName)
        Input(PF, PPLZ)
        Input(PF, PAdresse)
        Input(PF, PNationa)
        For i = 0 To 17
            Input(PF, PLText1(i))
            Input(PF, PLText2(i))
            Input(PF, PLText3(i))
        Next i
        For i = 0 To 17
            Input(PF, PPLText1(i))
        Next i
        FileClose(PF)
        schwarz = New SolidBrush(Color.Black)
        blau = New SolidBrush(Color.Blue)
        weiß = New SolidBrush(Color.White)
        gelb = New SolidBrush(Color.LightYellow)
        grau = New SolidBrush(Color.LightGray)
        ' Dark title band 10 mm high with white text, followed by a 13 mm light-gray band holding
        ' two lines of text.
        ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(Xzentrum, ProfilL, XmaxDoku, DFontsurplusB0))
        DZeile(ev, weiß, PItemz, Xzentrum + DSurplusmarg1, ProfilL + 2.0, 16, True, "L")
        ev.Graphics.FillRectangle(grau, New RectangleF(Xzentrum, ProfilL + DFontsurplusB0, XmaxDoku, DFontsurplusB1))
        DZeile(ev, schwarz, PIteml, Xzentrum + DSurplusmarg1, ProfilL + DFontsurplusB0 + 2.0, 12, True, "L")
        DZeile(ev, schwarz, PItemr, Xzentrum + DSurplusmarg1, ProfilL + DFontsurplusB0 + 7.0, 11, False, "L")
        Dim PenProfil0 As Pen
        Dim PenProfil1 As Pen
        PenProfil0 = New Pen(Color.Black, 0.2) 'Print Profile block
        PenProfil1 = New Pen(Color.Black, 0.1)
        ' The frame spans the full 235 mm height from ProfilL, whatever the sections below
        ' actually occupy.
        ev.Graphics.DrawRectangle(PenProfil0, Xzentrum, ProfilL, XmaxDoku, DFontsurplusB0 + DFontsurplusB1 + DFontsurplusB2)
        Dim DcBreit, DcHoehe, DcHoehe2, DcZeilenA, DcZeilenAA, DcZeilenB, DcZeilenBB, DcZeilenC, DcZeilenCC As Single
        DcBreit = 100 ' Datum
        DcHoehe = 32
        DcHoehe2 = 14
        DcZeilenAA = 7
        DcZeilenA = 5
        DcZeilenB = 9
        DcZeilenBB = 8
        DcZeilenC = 10
        DcZeilenCC = 15
        Dim lachs As New SolidBrush(Color.DarkSalmon)
        Dim braun As New SolidBrush(Color.SandyBrown)
        Dim penbraun As Pen
        penbraun = New Pen(Color.Sienna, 0.3)
        ' The 100 mm date box is centred (Xzentrum + 24) and starts 7 mm below the two title
        ' bands.
        mink = Xzentrum + (XmaxDoku - DcBreit) / 2
        maxk = ProfilL + DFontsurplusB0 + DFontsurplusB1 + DcZeilenAA
        ev.Graphics.FillRectangle(grau, New RectangleF(mink, maxk, DcBreit, DcZeilenBB))
        ev.Graphics.DrawRectangle(PenProfil1, mink, maxk, DcBreit, DcZeilenBB) ' Print Dokumentdatum
        DZeile(ev, schwarz, Piep, mink + DcBreit / 2, maxk + 2.0, 11, True, "M")
        ' The 32 mm number box sits 5 mm below the 8 mm date box and carries two centred lines.
        mink = Xzentrum + (XmaxDoku - DcHoehe) / 2
        maxk = ProfilL + DFontsurplusB0 + DFontsurplusB1 + DcZeilenAA + DcZeilenBB + DcZeilenA
        ev.Graphics.FillRectangle(grau, New RectangleF(mink, maxk, DcHoehe, DcZeilenC)) 'Print N° Document
        ev.Graphics.DrawRectangle(PenProfil1, mink, maxk, DcHoehe, DcZeilenC)
        DZeile(ev, schwarz, PBeleg, mink + DcHoehe / 2, maxk + 1, 11, True, "M")
        DZeile(ev, schwarz, res(701), mink + DcHoehe / 2, maxk + 5.0, 11, True, "M")
        Dim DcPlatzB, DcSpaceZ, DcZeilenD, DcRahmenU, DcRahmenH As Single
        DcPlatzB = 2
        ' This is the width of one row of nine 14 mm cells with 2 mm gaps: 9 * 14 + 8 * 2 = 142
        ' mm. Centring it puts mink at Xzentrum + 3.
        DcSpaceZ = 9 * DcHoehe2 + 8 * DcPlatzB
        Dim grün As New SolidBrush(Color.DarkSeaGreen)
        DcZeilenD = 8
        DcRahmenU = 0
        PGW0 = PJahr
        PenProfil0.Dispose()
        PenProfil0 = New Pen(Color.Yellow, 0.1)
        mink = Xzentrum + (XmaxDoku - DcSpaceZ) / 2
        ' The first grid starts at ProfilL + 62, which leaves room above it for the 4.5 mm label
        ' drawn 5.5 mm higher.
        maxk = ProfilL + DFontsurplusB0 + DFontsurplusB1 + DcZeilenAA + DcZeilenBB + DcZeilenA + DcZeilenC + DcZeilenB
        maxk2 = 0
        Si = 0
        ' Cells 0 to 8 form the first row and cells 9 to 17 the second. At cell 9 the column index
        ' maxk2 resets and DcRahmenU drops the row by 23 mm (a 15 mm cell plus an 8 mm gap for the
        ' month label). For example, Si = 10 lands at mink + 16, maxk + 23.
        Do While Si <= 17
            If Si = 9 Then
                DcRahmenU = DcZeilenCC + DcZeilenD
                maxk2 = 0
            End If
            ' A label sits over the first cell of each row. PGW0 starts as the year and is
            ' switched to the month before the second row's label is drawn.
            If Si = 0 Or Si = 9 Then
                ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(mink, maxk + DcRahmenU - 5.5, DcHoehe2, 4.5))
                If Si = 9 Then PGW0 = PMonat
                DZeile(ev, weiß, PGW0, mink + DcHoehe2 / 2, maxk + DcRahmenU - 4.5, 8, True, "M")
            End If
            ' Inside each cell, a left-aligned prefix line sits at +1 mm, the centred main value
            ' at +6 mm, and the bottom caption at +12 mm.
            ev.Graphics.FillRectangle(grau, New RectangleF(mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC))
            ev.Graphics.DrawRectangle(PenProfil1, mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC)
            DZeile(ev, schwarz, "PAR " & PPLHpt1(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + 1, maxk + DcRahmenU + 1, 7, False, "L")
            DZeile(ev, schwarz, res("712") & "  " & PPLText0(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + 1, maxk + DcRahmenU + 12, 7, False, "L")
            DZeile(ev, schwarz, PPLHpt2(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + DcHoehe2 / 2, maxk + DcRahmenU + 6, 10, True, "M")
            maxk2 += 1
            Si += 1
        Loop
        DcZeilenBB = 5
        dw = 78
        DcRahmenH = 5
        ZeileH = 17
        PenProfil0.Dispose()
        PenProfil0 = New Pen(Color.Aquamarine, 0.2)
        mink = Xzentrum + (XmaxDoku - dw) / 2
        ' Steps past the second grid row (23 + 15 mm) plus a 5 mm gap before the table.
        maxk = maxk + DcRahmenU + DcZeilenCC + DcZeilenBB
        ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(mink, maxk, dw, DcRahmenH))
        ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(mink, maxk + DcRahmenH, dw, DcRahmenH * 3))
        ' Silver covers rows 1 and 2 to the right of a 17 mm label column. The row labels
        ' therefore stay on gray, while row 3 stays fully gray for its centred caption.
        ev.Graphics.FillRectangle(Drawing.Brushes.Silver, New RectangleF(mink + ZeileH, maxk + DcRahmenH, dw - ZeileH, DcRahmenH * 2))
        ev.Graphics.DrawRectangle(PenProfil1, mink, maxk, dw, DcRahmenH * 4)
        Si = 1
        ' Lines at 5, 10 and 15 mm split the 20 mm frame into four 5 mm rows.
        Do While Si <= 3
            ev.Graphics.DrawLine(PenProfil1, mink, maxk + DcRahmenH * Si, mink + dw, maxk + DcRahmenH * Si)
            Si += 1
        Loop
        ' Column centres sit 26, 46 and 67 mm from the table's left edge, all to the right of the
        ' 17 mm label column.
        Line1 = 26 ' Print form headings
        Line2 = 46
        Dim Lin3 As Single = 67
        DZeile(ev, weiß, PJahr, mink + Line1, maxk + 0.4, 11, True, "M")
        DZeile(ev, weiß, PMonat, mink + Line2, maxk + 0.4, 11, True, "M")
        DZeile(ev, weiß, "Total", mink + Lin3, maxk + 0.4, 11, True, "M")
        DZeile(ev, weiß, res("187"), mink + 1, maxk + DcRahmenH + 0.5, 11, True, "L")
        DZeile(ev, Drawing.Brushes.Black, PGastgeberKND, mink + Line1, maxk + DcRahmenH + 0.5, 11, False, "M")
        DZeile(ev, Drawing.Brushes.Black, PGastgeberMDE, mink + Line2, maxk + DcRahmenH + 0.5, 11, False, "M")
        DZeile(ev, Drawing.Brushes.Black, PName, mink + Lin3, maxk + DcRahmenH + 0.5, 11, True, "M")
        DZeile(ev, weiß, res("188"), mink + 1, maxk + DcRahmenH * 2 + 0.5, 11, True, "L")
        DZeile(ev, Drawing.Brushes.Black, PPLZ, mink + Line1, maxk + DcRahmenH * 2 + 0.5, 11, False, "M")
        DZeile(ev, Drawing.Brushes.Black, PAdresse, mink + Line2, maxk + DcRahmenH * 2 + 0.5, 11, False, "M")
        DZeile(ev, Drawing.Brushes.Black, PNationa, mink + Lin3, maxk + DcRahmenH * 2 + 0.5, 11, True, "M")
        DZeile(ev, weiß, res("520"), mink + dw / 2, maxk + DcRahmenH * 3 + 0.3, 11, True, "M")
        Dim DcAbstand, DcZeilenE, DcWert, DcPlatzY As Single
        DcAbstand = 6
        DcWert = DcSpaceZ
        DcZeilenE = 6.5
        ' The heading bar is as wide as a grid row (142 mm) and starts 6 mm below the table.
        mink = Xzentrum + (XmaxDoku - DcWert) / 2
        maxk = maxk + DcRahmenH * 4 + DcAbstand
        ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(mink, maxk, DcWert, DcZeilenE))
        DZeile(ev, weiß, res("717"), mink + DcWert / 2, maxk + 1, 11, True, "M")
        DcPlatzY = 3
        DcRahmenH = 5
        ' The grid begins 3 mm below the 6.5 mm heading bar.
        maxk = maxk + DcPlatzY + DcZeilenE
        mink = Xzentrum + (XmaxDoku - DcSpaceZ) / 2
        DcRahmenU = 0
        maxk2 = 0
        Si = 0
        ' Same cell layout as the first grid, but without row labels, so the second row drops only
        ' 15 + 5 = 20 mm.
        Do While Si <= 17
            If Si = 9 Then
                DcRahmenU = DcZeilenCC + DcRahmenH
                maxk2 = 0
            End If
            ev.Graphics.FillRectangle(Drawing.Brushes.Silver, New RectangleF(mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC))
            ev.Graphics.DrawRectangle(PenProfil1, mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC)
            DZeile(ev, schwarz, "PAR " & PLText1(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + 1, maxk + DcRahmenU + 1, 7, False, "L")
            DZeile(ev, schwarz, res("712") & "  " & PLText3(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + 1, maxk + DcRahmenU + 12, 7, False, "L")
            DZeile(ev, schwarz, PLText2(Si), mink + maxk2 * (DcPlatzB + DcHoehe2) + DcHoehe2 / 2, maxk + DcRahmenU + 6, 10, True, "M")
            maxk2 += 1
            Si += 1
        Loop
        mink = Xzentrum + (XmaxDoku - DcWert) / 2
        ' The next heading starts 5 mm below the second row: + 20 + 15 + 5 from the grid's top.
        maxk = maxk + DcRahmenU + DcZeilenCC + DcRahmenH
        DcZeilenE = 6.5
        ev.Graphics.FillRectangle(Drawing.Brushes.Gray, New RectangleF(mink, maxk, DcWert, DcZeilenE))
        DZeile(ev, weiß, res("772"), mink + DcWert / 2, maxk + 1, 11, True, "M")
        maxk = maxk + DcPlatzY + DcZeilenE
        mink = Xzentrum + (XmaxDoku - DcSpaceZ) / 2
        DcRahmenU = 0
        PenProfil0.Dispose()
        PenProfil0 = New Pen(Color.OrangeRed, 0.1)
        maxk2 = 0
        Si = 0
        Do While Si <= 17
            If Si = 9 Then
                DcRahmenU = DcZeilenCC + DcRahmenH
                maxk2 = 0
            End If
            ev.Graphics.FillRectangle(Drawing.Brushes.Silver, New RectangleF(mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC))
            ev.Graphics.DrawRectangle(PenProfil1, mink + maxk2 * (DcPlatzB + DcHoehe2), maxk + DcRahmenU, DcHoehe2, DcZeilenCC)
            ' Cells in this grid are numbered 1 to 18 from the loop counter, not from the file.
            ' Their main value gets a trailing period.
            DZeile(ev, schwarz, res("770") & " " & (Si + 1).ToString, mink + maxk2 * (DcPlatzB + DcHoehe2) + DcHoehe2 / 2, maxk + DcRahmenU + 1, 7, False, "M")
            DZeile(ev, schwarz, res("712"), mink + maxk2 * (DcPlatzB + DcHoehe2) + DcHoehe2 / 2, maxk + DcRahmenU + 12, 7, False, "M")
            DZeile(ev, schwarz, PPLText1(Si) & ".", mink + maxk2 * (DcPlatzB + DcHoehe2) + DcHoehe2 / 2, maxk + DcRahmenU + 6, 10, True, "M")
            maxk2 += 1
            Si += 1
        Loop
        DcZeilenBB = 2
        ' The footer lines start 2 mm below the last row, with 3 mm between them.
        maxk = maxk + DcRahmenU + DcZeilenCC + DcZeilenBB
        DZeile(ev, schwarz, EndeDokument1, mink, maxk, 8, False, "L")
        DZeile(ev, schwarz, EndeDokument2, mink, maxk + 3, 8, False, "L")
        ' Everything fits on one page, so the job ends after this page.
        ev.HasMorePages = False
        schwarz.Dispose() : blau.Dispose() : weiß.Dispose() : gelb.Dispose() : grau.Dispose() : lachs.Dispose() : braun.Dispose() : grün.Dispose()
        PenProfil0.Dispose() : PenProfil1.Dispose() : penbraun.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' PrintDocument raises this before each PrintPage, so RechteckL and the page size are current
    ''' when the layout uses them.
    ''' </summary>
    Private Sub PD_PlatzprofilSW_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        e.PageSettings.Landscape = False
        ' The first A4 entry the printer offers is taken; if it lists none, the paper size is left
        ' as it was.
        For I As Short = 0 To PD_PlatzprofilSW.PrinterSettings.PaperSizes.Count - 1
            If PD_PlatzprofilSW.PrinterSettings.PaperSizes(I).Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_PlatzprofilSW.PrinterSettings.PaperSizes(I)
                Exit For
            End If
        Next I
        ' Druckbereich gets the settings before PrintableArea is read, so RechteckL reflects
        ' whatever it sets.
        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        ' Hundredths of an inch to millimetres, as in PrintPage.
        DinA4Breite = RechteckL.Width * 0.254F
        DinA4Höhe = RechteckL.Height * 0.254F
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With
    End Sub

End Class
