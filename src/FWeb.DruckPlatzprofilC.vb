' Prints a single A4 portrait sheet from a temporary data file. The sheet has a title banner, two
' name fields, three grids of 18 cells and a small summary table, all laid out in millimetres. The
' QueryPageSettings handler runs before each page: it picks portrait A4 and stores the printable
' area in RechteckL. The PrintPage handler reads RechteckL to shift its centred layout by the
' printable area's offset, then reads every field of the file in a fixed order, closes it, and
' draws. Drawing carries a running Y position from block to block, so each section starts at an
' offset below the end of the previous one. All text is drawn through DZeile.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The Handles clauses on both handlers below attach to this document's events, which is why it
    ''' is declared WithEvents.
    ''' </summary>
    Friend WithEvents PD_PlatzprofilC As System.Drawing.Printing.PrintDocument
    '--- Faktoren für DIN A4-Ausdrucke
    Private Sub PD_PlatzprofilC_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_PlatzprofilC.PrintPage
        ' Each array holds 18 entries (0 to 17), one per grid cell. ZeileZ, ZeileZZ and ZeileZZZ
        ' fill the first grid, ZeileX, ZeileXX and Zeile6 the second, and Zeile4 the third.
        Dim ZeileZ(17), ZeileZZ(17), ZeileZZZ(17) As String
        Dim ZeileX(17), ZeileXX(17), Zeile6(17) As String
        Dim Zeile4(17) As String
        Dim Kopfzeile1, Kopfzeile2, Kopfzeile3 As String
        Dim Kopf1A, Kopf1B, Kopf1C, Kopf2A, Kopf2B, Kopf2C As String
        Dim PD_NameGastA, PD_NameGastB As String
        Dim PD_ImpulseTitelX, PD_ImpulseX, PlatzN As String
        Dim BrushWeiss, Brush1, BrushLG, BrushGelbL, BrushSB As System.Drawing.SolidBrush
        Dim BrushSalmon, BrushSandy, BrushGrün As System.Drawing.SolidBrush
        Dim PenGelb, PenGelbL, PenStarkGelb, PenRot As System.Drawing.Pen
        Dim PositionX, PositionY, Abstand, Platz As Single
        Dim ZeichenTemp, i As Short
        Dim LiesDatei As String
        Dim BuchDatei As Integer
        Dim RandLinks, RandOben, TitelBreite, Organisation1AY As Single
        Dim SeitenHöhe As Short
        Dim PlatzY, PlatzAHöhe, PlatzHöhe, AbstandPlatzHöhe, AbstandZeile, Balkendicke1, Balkendicke2 As Single
        Dim BalkendickeA, AbstandBalkentitel As Single
        Dim PP1X, PP2X, PP3X As Single
        Dim ZwischenraumA, ZwischenraumB, ZwischenraumC, ZwischenraumF As Single
        Dim Profil2HöheA, Profil2Bmng1 As Single
        Dim Profil3Y1, Profil3Bmng1, Profil3Bschrift, Profil3HöheZ As Single
        Dim EndeY, EndeHöheA As Single
        ' RechteckL is set in QueryPageSettings in hundredths of an inch, and multiplying by 0.254
        ' gives millimetres; for example, 25 becomes 6.35 mm.
        RandLinks = RechteckL.Left * 0.254F
        RandOben = RechteckL.Top * 0.254F
        SeitenHöhe = 297
        Dim SeitenBreite As Short = 210
        TitelBreite = 148
        ' Centres the 148 mm block on the 210 mm sheet ((210 - 148) / 2 = 31). The printable
        ' area's left offset is subtracted because drawing coordinates start at that area's
        ' corner, not the paper edge.
        Dim Organisation1AX As Single = (SeitenBreite - TitelBreite) / 2 - RandLinks
        Dim Einzug As Single = 2
        Dim TitelY1 As Single = 10
        Dim TitelY2 As Single = 13
        Dim TitelHöhe As Single = 212
        ' The block is 10 + 13 + 212 = 235 mm tall, so (297 - 235) / 2 = 31 mm, less the top
        ' offset, centres it vertically.
        Organisation1AY = (SeitenHöhe - TitelY1 - TitelY2 - TitelHöhe) / 2 - RandOben
        LiesDatei = MODULE1.TempO & "\Profil\SProfil1.dat"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Every coordinate, size and pen width from here on is in millimetres.
        ev.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        BuchDatei = FreeFile()
        '--- Datei öffnen und einlesen
        FileOpen(BuchDatei, LiesDatei, OpenMode.Input)
        Input(BuchDatei, Kopfzeile1)
        Input(BuchDatei, Kopfzeile2)
        Input(BuchDatei, Kopfzeile3)
        Input(BuchDatei, PD_NameGastA)
        Input(BuchDatei, PD_NameGastB)
        For ZeichenTemp = 0 To 17
            Input(BuchDatei, ZeileZ(ZeichenTemp))
            Input(BuchDatei, ZeileZZ(ZeichenTemp))
            Input(BuchDatei, ZeileZZZ(ZeichenTemp))
        Next ZeichenTemp
        Input(BuchDatei, PD_ImpulseTitelX)
        Input(BuchDatei, PD_ImpulseX)
        Input(BuchDatei, Kopf1A)
        Input(BuchDatei, Kopf1B)
        Input(BuchDatei, Kopf1C)
        Input(BuchDatei, Kopf2A)
        Input(BuchDatei, Kopf2B)
        Input(BuchDatei, Kopf2C)
        For ZeichenTemp = 0 To 17
            Input(BuchDatei, ZeileX(ZeichenTemp))
            Input(BuchDatei, ZeileXX(ZeichenTemp))
            Input(BuchDatei, Zeile6(ZeichenTemp))
        Next ZeichenTemp
        For ZeichenTemp = 0 To 17
            Input(BuchDatei, Zeile4(ZeichenTemp))
        Next ZeichenTemp
        ' The file is closed before any drawing, so all layout below works only from the variables
        ' just read.
        FileClose(BuchDatei)
        '--- Farben und Pens definieren
        Brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        BrushLG = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
        BrushWeiss = New System.Drawing.SolidBrush(System.Drawing.Color.White)
        BrushGelbL = New System.Drawing.SolidBrush(System.Drawing.Color.LightYellow)
        BrushSB = New System.Drawing.SolidBrush(System.Drawing.Color.LightGray)
        '--- Kopfdaten
        ev.Graphics.FillRectangle(BrushLG, New RectangleF(Organisation1AX, Organisation1AY, TitelBreite, TitelY1))
        DZeile(ev, BrushWeiss, Kopfzeile1, Organisation1AX + Einzug, Organisation1AY + 2.0, 16, True, "L")
        ev.Graphics.FillRectangle(BrushGelbL, New RectangleF(Organisation1AX, Organisation1AY + TitelY1, TitelBreite, TitelY2))
        DZeile(ev, Brush1, Kopfzeile2, Organisation1AX + Einzug, Organisation1AY + TitelY1 + 2.0, 12, True, "L")
        DZeile(ev, Brush1, Kopfzeile3, Organisation1AX + Einzug, Organisation1AY + TitelY1 + 7.0, 11, False, "L")
        ' Gray background panel 212 mm high that all of the following sections sit on.
        ev.Graphics.FillRectangle(BrushSB, New RectangleF(Organisation1AX, Organisation1AY + TitelY1 + TitelY2, TitelBreite, TitelHöhe))
        '--- Profil 1 - 3 aufbereiten
        Balkendicke1 = 100
        PlatzAHöhe = 32
        PlatzHöhe = 14
        PlatzY = 7 '--- Abstand vom oberen Rand
        AbstandZeile = 5
        AbstandPlatzHöhe = 9
        BalkendickeA = 8
        Abstand = 10
        Platz = 15
        BrushSalmon = New System.Drawing.SolidBrush(System.Drawing.Color.DarkSalmon)
        BrushSandy = New System.Drawing.SolidBrush(System.Drawing.Color.SandyBrown)
        PenGelbL = New System.Drawing.Pen(System.Drawing.Color.Sienna, 0.3)
        '--- Profil 1 aufbereiten
        PositionX = Organisation1AX + (TitelBreite - Balkendicke1) / 2
        PositionY = Organisation1AY + TitelY1 + TitelY2 + PlatzY

        ev.Graphics.FillRectangle(Brushes.DarkGray, New RectangleF(PositionX, PositionY, Balkendicke1, BalkendickeA))
        ev.Graphics.DrawRectangle(PenGelbL, PositionX, PositionY, Balkendicke1, BalkendickeA)
        ' With "M", the X passed is the horizontal centre of the shape, here half the bar width in
        ' from its left edge.
        DZeile(ev, Brush1, PD_NameGastA, PositionX + Balkendicke1 / 2, PositionY + 2, 11, True, "M")
        ' A 32 mm wide box placed 5 mm below the 8 mm bar; Abstand (10) serves as the box height.
        PositionX = Organisation1AX + (TitelBreite - PlatzAHöhe) / 2
        PositionY = Organisation1AY + TitelY1 + TitelY2 + PlatzY + BalkendickeA + AbstandZeile
        ev.Graphics.FillRectangle(Brushes.DarkGray, New RectangleF(PositionX, PositionY, PlatzAHöhe, Abstand))
        ev.Graphics.DrawRectangle(PenGelbL, PositionX, PositionY, PlatzAHöhe, Abstand)
        DZeile(ev, Brush1, PD_NameGastB, PositionX + PlatzAHöhe / 2, PositionY + 1, 11, True, "M")
        DZeile(ev, Brush1, MODULE1.res("701"), PositionX + PlatzAHöhe / 2, PositionY + 5.0, 11, True, "M")
        '--- Profil 2 aufbereiten
        Balkendicke2 = 2
        ' One grid row is 9 cells of 14 mm plus 8 gaps of 2 mm, which is 142 mm, so its left edge
        ' is (148 - 142) / 2 = 3 mm inside the panel.
        Profil2HöheA = 9 * PlatzHöhe + 8 * Balkendicke2
        BrushGrün = New System.Drawing.SolidBrush(System.Drawing.Color.DarkSeaGreen)
        AbstandBalkentitel = 8
        ZwischenraumA = 0
        PlatzN = PD_ImpulseTitelX

        PenStarkGelb = New System.Drawing.Pen(System.Drawing.Color.Yellow, 0.1)
        PositionX = Organisation1AX + (TitelBreite - Profil2HöheA) / 2
        ' The first grid row starts 10 + 13 + 7 + 8 + 5 + 10 + 9 = 62 mm below the top of the
        ' block.
        PositionY = Organisation1AY + TitelY1 + TitelY2 + PlatzY + BalkendickeA + AbstandZeile + Abstand + AbstandPlatzHöhe
        i = 0
        For ZeichenTemp = 0 To 17
            ' Cells 9 to 17 form a second row 15 + 8 = 23 mm lower, and i restarts so the columns
            ' repeat. For example, cell 12 gets i = 3 and an X offset of 3 × 16 = 48 mm.
            If ZeichenTemp = 9 Then
                ZwischenraumA = Platz + AbstandBalkentitel
                i = 0
            End If
            ' A gray label 4.5 mm high sits above the first cell of each row and ends 1 mm above
            ' it. It shows PD_ImpulseTitelX over the first row and PD_ImpulseX over the second.
            If ZeichenTemp = 0 Or ZeichenTemp = 9 Then
                ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(PositionX, PositionY + ZwischenraumA - 5.5, PlatzHöhe, 4.5))
                If ZeichenTemp = 9 Then PlatzN = PD_ImpulseX
                DZeile(ev, BrushWeiss, PlatzN, PositionX + PlatzHöhe / 2, PositionY + ZwischenraumA - 4.5, 8, True, "M")
            End If

            ' Each cell is 14 mm wide and 15 mm high, and cells step 16 mm apart because of the 2
            ' mm gap.
            ev.Graphics.FillRectangle(BrushGrün, New System.Drawing.RectangleF(PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz))
            ev.Graphics.DrawRectangle(PenStarkGelb, PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz)
            '--- die eigentlichen Platzdaten
            DZeile(ev, Brush1, "PAR " & ZeileZ(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + 1, PositionY + ZwischenraumA + 1, 7, False, "L")
            DZeile(ev, Brush1, MODULE1.res("712") & "  " & ZeileZZZ(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + 1, PositionY + ZwischenraumA + 12, 7, False, "L")
            '--- der Name noch in die Mitte und größer
            DZeile(ev, Brush1, ZeileZZ(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + PlatzHöhe / 2, PositionY + ZwischenraumA + 6, 10, True, "M")
            i = i + 1
        Next ZeichenTemp
        '--- Profil 3 aufbereiten
        Profil3Y1 = 5
        Profil3Bmng1 = 78
        Profil3Bschrift = 5
        Profil3HöheZ = 17
        PenGelb = New System.Drawing.Pen(System.Drawing.Color.Aquamarine, 0.2)
        PositionX = Organisation1AX + (TitelBreite - Profil3Bmng1) / 2
        ' This depends on ZwischenraumA still holding 23 from the loop's last pass, so the table
        ' starts 15 + 5 mm below the top of the second row.
        PositionY = PositionY + ZwischenraumA + Platz + Profil3Y1
        ' The 78 mm table has four rows of 5 mm (20 mm in all). The sea-green fill covers rows two
        ' and three from 17 mm inward, leaving a blue label column on the left.
        ev.Graphics.FillRectangle(Brushes.Blue, New RectangleF(PositionX, PositionY, Profil3Bmng1, Profil3Bschrift * 4))
        ev.Graphics.FillRectangle(Brushes.LightSeaGreen, New RectangleF(PositionX + Profil3HöheZ, PositionY + Profil3Bschrift, Profil3Bmng1 - Profil3HöheZ, Profil3Bschrift * 2))
        ev.Graphics.DrawRectangle(PenGelb, PositionX, PositionY, Profil3Bmng1, Profil3Bschrift * 4)
        ' Lines at 5, 10 and 15 mm divide the four rows.
        For ZeichenTemp = 1 To 3
            ev.Graphics.DrawLine(PenGelb, PositionX, PositionY + Profil3Bschrift * ZeichenTemp, PositionX + Profil3Bmng1, PositionY + Profil3Bschrift * ZeichenTemp)
        Next ZeichenTemp
        '--- jetzt die Kopfzeile
        PP1X = 26
        PP2X = 46
        PP3X = 67
        '--- die Kopfzeile
        DZeile(ev, BrushWeiss, PD_ImpulseTitelX, PositionX + PP1X, PositionY + 0.4, 11, True, "M")
        DZeile(ev, BrushWeiss, PD_ImpulseX, PositionX + PP2X, PositionY + 0.4, 11, True, "M")
        DZeile(ev, BrushWeiss, "Total", PositionX + PP3X, PositionY + 0.4, 11, True, "M")
        DZeile(ev, BrushWeiss, MODULE1.res("187"), PositionX + 1, PositionY + Profil3Bschrift + 0.5, 11, True, "L")
        '--- Kopfdaten Zeile 1
        DZeile(ev, BrushWeiss, Kopf1A, PositionX + PP1X, PositionY + Profil3Bschrift + 0.5, 11, False, "M")
        DZeile(ev, BrushWeiss, Kopf1B, PositionX + PP2X, PositionY + Profil3Bschrift + 0.5, 11, False, "M")
        DZeile(ev, BrushWeiss, Kopf1C, PositionX + PP3X, PositionY + Profil3Bschrift + 0.5, 11, True, "M")
        DZeile(ev, BrushWeiss, MODULE1.res("188"), PositionX + 1, PositionY + Profil3Bschrift * 2 + 0.5, 11, True, "L")
        '--- Kopfdaten Zeile 2
        DZeile(ev, BrushWeiss, Kopf2A, PositionX + PP1X, PositionY + Profil3Bschrift * 2 + 0.5, 11, False, "M")
        DZeile(ev, BrushWeiss, Kopf2B, PositionX + PP2X, PositionY + Profil3Bschrift * 2 + 0.5, 11, False, "M")
        DZeile(ev, BrushWeiss, Kopf2C, PositionX + PP3X, PositionY + Profil3Bschrift * 2 + 0.5, 11, True, "M")
        ' The fourth row carries a single text centred across the whole table width.
        DZeile(ev, BrushWeiss, MODULE1.res("520"), PositionX + Profil3Bmng1 / 2, PositionY + Profil3Bschrift * 3 + 0.3, 11, True, "M")
        '--- jetzt Tabelle D aufbereiten
        ZwischenraumB = 6
        ' This header uses the same 142 mm width as the grid rows, so it lines up with the cells
        ' below it.
        Profil2Bmng1 = Profil2HöheA
        EndeHöheA = 6.5
        PositionX = Organisation1AX + (TitelBreite - Profil2Bmng1) / 2
        ' The header starts 6 mm below the bottom of the 20 mm summary table.
        PositionY = PositionY + Profil3Bschrift * 4 + ZwischenraumB
        '--- die Überschrift
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(PositionX, PositionY, Profil2Bmng1, EndeHöheA))
        DZeile(ev, BrushWeiss, MODULE1.res("717"), PositionX + Profil2Bmng1 / 2, PositionY + 1, 11, True, "M")
        ZwischenraumC = 3
        ZwischenraumF = 5
        ' Cells begin 3 mm below the 6.5 mm header.
        PositionY = PositionY + ZwischenraumC + EndeHöheA
        PositionX = Organisation1AX + (TitelBreite - Profil2HöheA) / 2
        ZwischenraumA = 0
        i = 0
        For ZeichenTemp = 0 To 17
            If ZeichenTemp = 9 Then
                ' Here the second row is only 15 + 5 = 20 mm lower, because this grid has no label
                ' strips between rows.
                ZwischenraumA = Platz + ZwischenraumF
                i = 0
            End If
            ev.Graphics.FillRectangle(BrushGrün, New RectangleF(PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz))
            ev.Graphics.DrawRectangle(PenStarkGelb, PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz)
            DZeile(ev, Brush1, "PAR " & ZeileX(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + 1, PositionY + ZwischenraumA + 1, 7, False, "L")
            DZeile(ev, Brush1, MODULE1.res("712") & "  " & Zeile6(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + 1, PositionY + ZwischenraumA + 12, 7, False, "L")
            DZeile(ev, Brush1, ZeileXX(ZeichenTemp), PositionX + i * (Balkendicke2 + PlatzHöhe) + PlatzHöhe / 2, PositionY + ZwischenraumA + 6, 10, True, "M")
            i = i + 1
        Next ZeichenTemp
        '--- Tabelle F wird aufbereitet
        '--- die Überschrift
        PositionX = Organisation1AX + (TitelBreite - Profil2Bmng1) / 2
        ' After the loop ZwischenraumA is 20, so the next header starts 20 + 15 + 5 = 40 mm below
        ' the first row of the previous grid.
        PositionY = PositionY + ZwischenraumA + Platz + ZwischenraumF
        EndeHöheA = 6.5
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(PositionX, PositionY, Profil2Bmng1, EndeHöheA))
        DZeile(ev, BrushWeiss, MODULE1.res("772"), PositionX + Profil2Bmng1 / 2, PositionY + 1, 11, True, "M")
        PositionY = PositionY + ZwischenraumC + EndeHöheA
        PositionX = Organisation1AX + (TitelBreite - Profil2HöheA) / 2
        ZwischenraumA = 0
        PenRot = New System.Drawing.Pen(System.Drawing.Color.OrangeRed, 0.1)
        i = 0
        For ZeichenTemp = 0 To 17
            If ZeichenTemp = 9 Then
                ZwischenraumA = Platz + ZwischenraumF
                i = 0
            End If
            ev.Graphics.FillRectangle(Brushes.NavajoWhite, New RectangleF(PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz))
            ev.Graphics.DrawRectangle(PenRot, PositionX + i * (Balkendicke2 + PlatzHöhe), PositionY + ZwischenraumA, PlatzHöhe, Platz)
            ' Cell numbers 1 to 18 come from the loop index, not from the file; only the centre
            ' value comes from Zeile4.
            DZeile(ev, Brush1, MODULE1.res("770") & " " & (ZeichenTemp + 1).ToString, PositionX + i * (Balkendicke2 + PlatzHöhe) + PlatzHöhe / 2, PositionY + ZwischenraumA + 1, 7, False, "M")
            DZeile(ev, Brush1, MODULE1.res("712"), PositionX + i * (Balkendicke2 + PlatzHöhe) + PlatzHöhe / 2, PositionY + ZwischenraumA + 12, 7, False, "M")
            DZeile(ev, Brush1, Zeile4(ZeichenTemp) & ".", PositionX + i * (Balkendicke2 + PlatzHöhe) + PlatzHöhe / 2, PositionY + ZwischenraumA + 6, 10, True, "M")
            i = i + 1
        Next ZeichenTemp
        EndeY = 2
        ' The two footer lines start 2 mm below the second row of the last grid (20 + 15 + 2 mm
        ' below its first row) and are 3 mm apart.
        PositionY = PositionY + ZwischenraumA + Platz + EndeY
        DZeile(ev, Brush1, EndeDokument1, PositionX, PositionY, 8, False, "L")
        DZeile(ev, Brush1, EndeDokument2, PositionX, PositionY + 3, 8, False, "L")
        ' The whole layout fits one page, so printing always stops after this call.
        ev.HasMorePages = False
        ' Only the brushes and pens created with New are disposed here; the shared Brushes members
        ' used above belong to the library.
        Brush1.Dispose() : BrushLG.Dispose() : BrushWeiss.Dispose() : BrushGelbL.Dispose()
        BrushSB.Dispose() : BrushSalmon.Dispose() : BrushSandy.Dispose() : BrushGrün.Dispose()
        PenGelb.Dispose() : PenGelbL.Dispose() : PenStarkGelb.Dispose() : PenRot.Dispose()
        ' Restores the cursor that was switched to the wait cursor before the file was read.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs before each PrintPage call, so RechteckL is already current when the layout above reads
    ''' it.
    ''' </summary>
    Private Sub PD_PlatzprofilC_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_PlatzprofilC.QueryPageSettings
        Dim Papergröße As System.Drawing.Printing.PaperSize
        e.PageSettings.Landscape = False
        ' Takes the first A4 entry the printer lists; if there is none, the page keeps its
        ' existing paper size.
        For i As Short = 0 To PD_PlatzprofilC.PrinterSettings.PaperSizes.Count - 1
            Papergröße = PD_PlatzprofilC.PrinterSettings.PaperSizes(i)
            If Papergröße.Kind = System.Drawing.Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_PlatzprofilC.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        ' PrintableArea is read after Druckbereich has been called with these page settings, and
        ' is in hundredths of an inch.
        RechteckL = e.PageSettings.PrintableArea
        ' Converted to millimetres: a width of 800 gives 800 × 0.254 = 203.2 mm.
        DinA4Breite = RechteckL.Width * 0.254F
        DinA4Höhe = RechteckL.Height * 0.254F
        ' Left and top margins are set to zero on the page settings.
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With
    End Sub
End Class
