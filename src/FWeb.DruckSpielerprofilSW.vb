' Prints player profiles on A4 portrait paper, one page per numbered file SProfil<n>.dat in the
' Profil folder under TempO. Before each page, QueryPageSettings selects A4 and stores the
' printable area in RechteckL. PrintPage converts that area's offsets to millimetres and reads the
' file for the current ProfilNr. It then draws a centred 148 mm column from top to bottom: header,
' caption boxes, two grids of 18 fields, a score table, a text block and a footnote. ProfilNr is
' the state the two handlers share: each page increments it, and printing continues only while a
' file with the next number exists.
Imports System.Drawing.Printing
Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
#Region "Spielerprofil drucken"

    ''' <summary>
    ''' Print document behind this printout; QueryPageSettings reads the paper sizes its printer
    ''' offers.
    ''' </summary>
    Friend WithEvents PD_SpielerprofilSW As PrintDocument

    ''' <summary>
    ''' Draws one profile page in millimetres, taking its data from the file selected by ProfilNr,
    ''' and sets HasMorePages from whether the next numbered file exists.
    ''' </summary>
    Private Sub PD_SpielerprofilSW_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        Dim ZeileZ As Single
        Dim FeldAbstand As Single
        Dim PunkteHeim As String
        Dim PunkteGast As String
        Dim Hintergrundfarbe As SolidBrush
        Dim LeereFarbeNeu As SolidBrush
        Dim SchrägeFarbeGelb2 As SolidBrush
        Dim SchriftfarbeGrün As SolidBrush
        Dim SchrägeFarbe As SolidBrush
        Dim ViereckschrägeFarbe As SolidBrush
        Dim GrauhellFarbe As SolidBrush
        Dim FarbeWeiß As SolidBrush
        Dim Feldzeile As Single
        Dim ArbeitStr As String
        Dim RandL As Single
        Dim RandO As Single
        Dim ÜberschriftHoehe As Single
        Dim Datei As Integer
        Dim Ergebnis As String
        Dim KopfBreite As Single
        Dim ErgebnisS As String
        Dim DrStr2 As String
        Dim I As Short
        Dim Nu1 As Short
        Dim SatzPSH As String
        Dim SatzPAw As String
        Dim Zeile As String
        Dim SpielerBreite As Single
        Dim PenHellGrauArbein As Pen
        Dim PenHellGrauNeu As Pen
        Dim PenGrauNeu As Pen
        Dim PenViereckschräge As Pen
        Dim PenViereckschrägeGelb As Pen
        Dim BlattHöhe As Short
        Dim Spielerzeile As String
        Dim Heim As String
        Dim Gast As String
        Dim LinksAbstand As Single
        Dim RechtsAbstand As Single
        Dim Zwischenraum As Single
        Dim RueckNr As String
        Dim Rand As Single
        Dim LzHöhe As Single
        Dim Ueberschrift3Höhe As Single
        Dim FeldHöhe As Single
        Dim RechtRaster As Single
        Dim KastenAbstand As Single
        Dim SpielerParameterH As Single
        Dim PunktZeilenhöhe As Single
        Dim SummeAbstand As Single
        Dim BlockAbstand As Single
        Dim BlockZeile As Single
        Dim FontKHoehe As Single
        Dim Bemerkung As Single
        Dim DrStr1 As String
        Dim Titel As String
        Dim BlockBreite As Single
        Dim ÜberschriftSpielerHoehe As Single
        Dim Ueberschrift3 As Single
        Dim FeldBreite As Single
        Dim X As Single
        Dim LzH As Single
        Dim BlockHöhe As Single
        Dim Y As Single

        ' Eighteen entries each (indices 0 to 17), shown as two rows of nine fields; the arrays
        ' ending in 2 feed the second grid.
        Dim Par(17) As String
        Dim ParWert(17) As String
        Dim Amt(17) As String
        Dim Par2(17) As String
        Dim ParWert2(17) As String
        Dim Amt2(17) As String

        ' PrintableArea is in hundredths of an inch, so multiplying by 0.254 gives millimetres.
        ' For example, 25 hundredths becomes 6.35 mm.
        RandL = RechteckL.Left * 0.254F
        RandO = RechteckL.Top * 0.254F
        BlattHöhe = 297
        Dim BlattBreite As Short = 210
        KopfBreite = 148
        ' Centres the 148 mm column on the 210 mm sheet: (210 - 148) / 2 = 31 mm. RandL is
        ' subtracted because drawing is measured from the printable area's corner, not from the
        ' paper edge.
        Dim DreieckX As Single = (BlattBreite - KopfBreite) / 2 - RandL
        Dim ber_Rand As Single = 2
        Dim HL As Single = 10
        Dim HI As Single = 13
        Dim Amtbreite As Single = 188
        ' The framed column is HL + HI + Amtbreite = 211 mm tall, so (297 - 211) / 2 = 43 mm minus
        ' the top offset centres it vertically.
        Rand = (BlattHöhe - HL - HI - Amtbreite) / 2 - RandO

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter

        'Lesen
        RueckNr = TempO + "\Profil\SProfil" & CStr(ProfilNr) & ".dat"
        Datei = FreeFile()
        ' Input reads fields in sequence, so the reads below must follow the order the file was
        ' written in: five header strings, 18 triples, seven score strings, 18 more triples, then
        ' two text lines.
        FileOpen(Datei, RueckNr, OpenMode.Input)
        Input(Datei, Titel)
        Dim SpName As String
        Input(Datei, SpName)
        Dim SpVerein As String
        Input(Datei, SpVerein)
        Input(Datei, DrStr1)
        Input(Datei, DrStr2)
        For I = 0 To 17
            Input(Datei, Par(I))
            Input(Datei, ParWert(I))
            Input(Datei, Amt(I))
        Next
        Input(Datei, Heim)
        Input(Datei, Gast)
        Input(Datei, PunkteHeim)
        Input(Datei, PunkteGast)
        Input(Datei, Ergebnis)
        Input(Datei, SatzPSH)
        Input(Datei, SatzPAw)
        Input(Datei, ErgebnisS)
        For I = 0 To 17
            Input(Datei, Par2(I))
            Input(Datei, ParWert2(I))
            Input(Datei, Amt2(I))
        Next
        Input(Datei, ArbeitStr)
        Input(Datei, Zeile)
        FileClose(Datei)

        LeereFarbeNeu = New SolidBrush(Color.Black)
        Hintergrundfarbe = New SolidBrush(Color.Blue)
        FarbeWeiß = New SolidBrush(Color.White)
        SchriftfarbeGrün = New SolidBrush(Color.LightYellow)
        GrauhellFarbe = New SolidBrush(Color.LightGray)

        ' Gray title band HL (10 mm) high, with a light gray band HI (13 mm) high below it for the
        ' player name and club.
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(DreieckX, Rand, KopfBreite, HL))
        DZeile(ev, FarbeWeiß, Titel, DreieckX + ber_Rand, Rand + 2.0, 16, True, "L")

        ev.Graphics.FillRectangle(GrauhellFarbe, New RectangleF(DreieckX, Rand + HL, KopfBreite, HI))
        DZeile(ev, LeereFarbeNeu, SpName, DreieckX + ber_Rand, Rand + HL + 2.0, 12, True, "L")

        DZeile(ev, LeereFarbeNeu, SpVerein, DreieckX + ber_Rand, Rand + HL + 7.0, 11, False, "L")

        PenGrauNeu = New Pen(Color.Black, 0.2)
        PenHellGrauNeu = New Pen(Color.Black, 0.1)

        ' Frame around the whole column, matching the 211 mm height used to compute Rand.
        ev.Graphics.DrawRectangle(PenGrauNeu, DreieckX, Rand, KopfBreite, HL + HI + Amtbreite)

        LzH = 100
        Ueberschrift3 = 32
        FeldBreite = 14
        RechtRaster = 7
        KastenAbstand = 5
        SpielerParameterH = 9
        LzHöhe = 8
        Ueberschrift3Höhe = 10
        FeldHöhe = 15

        SchrägeFarbe = New SolidBrush(Color.DarkSalmon)
        ViereckschrägeFarbe = New SolidBrush(Color.SandyBrown)
        PenViereckschräge = New Pen(Color.Sienna, 0.3)

        ' Centres the 100 mm wide box in the column: (148 - 100) / 2 = 24 mm from its left edge.
        X = DreieckX + (KopfBreite - LzH) / 2
        Y = Rand + HL + HI + RechtRaster

        ev.Graphics.FillRectangle(GrauhellFarbe, New RectangleF(X, Y, LzH, LzHöhe))
        ev.Graphics.DrawRectangle(PenHellGrauNeu, X, Y, LzH, LzHöhe)
        DZeile(ev, LeereFarbeNeu, DrStr1, X + LzH / 2, Y + 2.0, 12, True, "M")

        X = DreieckX + (KopfBreite - Ueberschrift3) / 2
        Y = Rand + HL + HI + RechtRaster + LzHöhe + KastenAbstand

        ev.Graphics.FillRectangle(GrauhellFarbe, New RectangleF(X, Y, Ueberschrift3, Ueberschrift3Höhe))
        ev.Graphics.DrawRectangle(PenHellGrauNeu, X, Y, Ueberschrift3, Ueberschrift3Höhe)
        DZeile(ev, LeereFarbeNeu, DrStr2, X + Ueberschrift3 / 2, Y + 1, 11, True, "M")
        DZeile(ev, LeereFarbeNeu, res(1133), X + Ueberschrift3 / 2, Y + 5.0, 11, True, "M")

        FeldAbstand = 2
        ' Nine 14 mm fields with eight 2 mm gaps give 142 mm, leaving 3 mm on each side of the 148
        ' mm column.
        SpielerBreite = 9 * FeldBreite + 8 * FeldAbstand
        SchrägeFarbeGelb2 = New SolidBrush(Color.DarkSeaGreen)
        PunktZeilenhöhe = 8

        ZeileZ = 0

        Spielerzeile = Heim
        PenViereckschrägeGelb = New Pen(Color.Yellow, 0.1)

        X = DreieckX + (KopfBreite - SpielerBreite) / 2
        ' SpielerParameterH leaves room for the gray label tab that the loop draws 5.5 mm above
        ' each row.
        Y = Rand + HL + HI + RechtRaster + LzHöhe + KastenAbstand + Ueberschrift3Höhe + SpielerParameterH
        Nu1 = 0

        ' Indices 0 to 8 fill the first row. At index 9, ZeileZ moves down by 15 + 8 = 23 mm and
        ' Nu1 restarts the column count. For example, I = 12 gives Nu1 = 3, an x offset of 3 * 16
        ' = 48 mm.
        For I = 0 To 17
            If I = 9 Then
                ZeileZ = FeldHöhe + PunktZeilenhöhe
                Nu1 = 0
            End If

            ' Only the first field of each row gets a tab: the home name on row one and the guest
            ' name from index 9 on.
            If I = 0 Or I = 9 Then
                ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(X, Y + ZeileZ - 5.5, FeldBreite, 4.5))
                If I = 9 Then Spielerzeile = Gast
                DZeile(ev, FarbeWeiß, Spielerzeile, X + FeldBreite / 2, Y + ZeileZ - 4.5, 8, True, "M")
            End If

            ' Each 14 x 15 mm field has the PAR label at the top, the value centred 6 mm down and
            ' the res("712") line at 12 mm.
            ev.Graphics.FillRectangle(GrauhellFarbe, New RectangleF(X + Nu1 * (FeldAbstand + FeldBreite), Y + ZeileZ, FeldBreite, FeldHöhe))
            ev.Graphics.DrawRectangle(PenHellGrauNeu, X + Nu1 * (FeldAbstand + FeldBreite), Y + ZeileZ, FeldBreite, FeldHöhe)
            DZeile(ev, LeereFarbeNeu, "PAR" & " " & Par(I), X + Nu1 * (FeldAbstand + FeldBreite) + 1, Y + ZeileZ + 1, 7, False, "L")
            DZeile(ev, LeereFarbeNeu, res("712") & "  " & Amt(I), X + Nu1 * (FeldAbstand + FeldBreite) + 1, Y + ZeileZ + 12, 7, False, "L")
            DZeile(ev, LeereFarbeNeu, ParWert(I), X + Nu1 * (FeldAbstand + FeldBreite) + FeldBreite / 2, Y + ZeileZ + 6, 10, True, "M")

            Nu1 = Nu1 + 1
        Next

        'Punkte und Sätze
        SummeAbstand = 5
        ÜberschriftSpielerHoehe = 78
        ÜberschriftHoehe = 5
        Feldzeile = 17

        PenHellGrauArbein = New Pen(Color.Aquamarine, 0.2)
        X = DreieckX + (KopfBreite - ÜberschriftSpielerHoehe) / 2
        ' Y still lacks the second row's offset, so ZeileZ (23) plus the field height plus 5 mm
        ' puts the table below the grid.
        Y = Y + ZeileZ + FeldHöhe + SummeAbstand

        ' Score table 78 mm wide with four 5 mm rows. The first two fills colour the header row
        ' and the three rows below it gray.
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(X, Y, ÜberschriftSpielerHoehe, ÜberschriftHoehe))
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(X, Y + ÜberschriftHoehe, ÜberschriftSpielerHoehe, ÜberschriftHoehe * 3))

        ' Silver covers the point and set rows right of the 17 mm label column, so the labels stay
        ' on gray.
        ev.Graphics.FillRectangle(Brushes.Silver, New RectangleF(X + Feldzeile, Y + ÜberschriftHoehe, ÜberschriftSpielerHoehe - Feldzeile, ÜberschriftHoehe * 2))

        ev.Graphics.DrawRectangle(PenHellGrauNeu, X, Y, ÜberschriftSpielerHoehe, ÜberschriftHoehe * 4)
        For I = 1 To 3
            ev.Graphics.DrawLine(PenHellGrauNeu, X, Y + ÜberschriftHoehe * I, X + ÜberschriftSpielerHoehe, Y + ÜberschriftHoehe * I)
        Next

        ' Horizontal centres, measured from the table's left edge, for the home, guest and total
        ' columns.
        LinksAbstand = 26
        RechtsAbstand = 46
        Zwischenraum = 67
        DZeile(ev, FarbeWeiß, Heim, X + LinksAbstand, Y + 0.4, 11, True, "M")
        DZeile(ev, FarbeWeiß, Gast, X + RechtsAbstand, Y + 0.4, 11, True, "M")
        DZeile(ev, FarbeWeiß, "Total", X + Zwischenraum, Y + 0.4, 11, True, "M")

        DZeile(ev, FarbeWeiß, res("187"), X + 1, Y + ÜberschriftHoehe + 0.5, 11, True, "L")
        DZeile(ev, Brushes.Black, PunkteHeim, X + LinksAbstand, Y + ÜberschriftHoehe + 0.5, 11, False, "M")
        DZeile(ev, Brushes.Black, PunkteGast, X + RechtsAbstand, Y + ÜberschriftHoehe + 0.5, 11, False, "M")
        DZeile(ev, Brushes.Black, Ergebnis, X + Zwischenraum, Y + ÜberschriftHoehe + 0.5, 11, True, "M")

        DZeile(ev, FarbeWeiß, res("188"), X + 1, Y + ÜberschriftHoehe * 2 + 0.5, 11, True, "L")
        DZeile(ev, Brushes.Black, SatzPSH, X + LinksAbstand, Y + ÜberschriftHoehe * 2 + 0.5, 11, False, "M")
        DZeile(ev, Brushes.Black, SatzPAw, X + RechtsAbstand, Y + ÜberschriftHoehe * 2 + 0.5, 11, False, "M")
        DZeile(ev, Brushes.Black, ErgebnisS, X + Zwischenraum, Y + ÜberschriftHoehe * 2 + 0.5, 11, True, "M")

        ' The fourth row holds only one centred text.
        DZeile(ev, FarbeWeiß, res("520"), X + ÜberschriftSpielerHoehe / 2, Y + ÜberschriftHoehe * 3 + 0.3, 11, True, "M")

        BlockAbstand = 6
        BlockBreite = SpielerBreite
        BlockHöhe = 6.5
        X = DreieckX + (KopfBreite - BlockBreite) / 2
        ' Moves below the table's 20 mm height plus a 6 mm gap.
        Y = Y + ÜberschriftHoehe * 4 + BlockAbstand

        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(X, Y, BlockBreite, BlockHöhe))
        DZeile(ev, FarbeWeiß, res("717"), X + BlockBreite / 2, Y + 1, 11, True, "M")

        BlockZeile = 3
        FontKHoehe = 5
        ' The second grid starts 3 mm below the 6.5 mm heading bar. It has no label tabs, and its
        ' rows are 15 + 5 = 20 mm apart instead of 23.
        Y = Y + BlockZeile + BlockHöhe
        X = DreieckX + (KopfBreite - SpielerBreite) / 2

        ZeileZ = 0
        Nu1 = 0

        For I = 0 To 17
            If I = 9 Then
                ZeileZ = FeldHöhe + FontKHoehe
                Nu1 = 0
            End If

            ev.Graphics.FillRectangle(Brushes.Silver, New RectangleF(X + Nu1 * (FeldAbstand + FeldBreite), Y + ZeileZ, FeldBreite, FeldHöhe))
            ev.Graphics.DrawRectangle(PenHellGrauNeu, X + Nu1 * (FeldAbstand + FeldBreite), Y + ZeileZ, FeldBreite, FeldHöhe)

            DZeile(ev, LeereFarbeNeu, "PAR" & " " & Par2(I), X + Nu1 * (FeldAbstand + FeldBreite) + 1, Y + ZeileZ + 1, 7, False, "L")
            DZeile(ev, LeereFarbeNeu, res("712") & "  " & Amt2(I), X + Nu1 * (FeldAbstand + FeldBreite) + 1, Y + ZeileZ + 12, 7, False, "L")
            DZeile(ev, LeereFarbeNeu, ParWert2(I), X + Nu1 * (FeldAbstand + FeldBreite) + FeldBreite / 2, Y + ZeileZ + 6, 10, True, "M")

            Nu1 = Nu1 + 1
        Next

        X = DreieckX + (KopfBreite - BlockBreite) / 2
        ' Moves past the second row (ZeileZ = 20) and its 15 mm fields, plus a 5 mm gap.
        Y = Y + ZeileZ + FeldHöhe + FontKHoehe
        ' A 19 mm gray block holds three text lines at 2, 7 and 13 mm.
        BlockHöhe = 19
        ev.Graphics.FillRectangle(Brushes.Gray, New RectangleF(X, Y, BlockBreite, BlockHöhe))
        DZeile(ev, FarbeWeiß, ArbeitStr, X + 2, Y + 2, 11, True, "L")
        DZeile(ev, FarbeWeiß, Zeile, X + 2, Y + 7, 11, True, "L")
        DZeile(ev, FarbeWeiß, res("716"), X + 2, Y + 13, 9, True, "L")

        'Fußnote
        Bemerkung = 2
        Y = Y + BlockHöhe + Bemerkung
        DZeile(ev, LeereFarbeNeu, EndeDokument1, X, Y, 8, False, "L")
        DZeile(ev, LeereFarbeNeu, EndeDokument2, X, Y + 3, 8, False, "L")

        ' The next page reads the following file number. If that file exists, HasMorePages makes
        ' PrintDocument raise QueryPageSettings and PrintPage again; after the last page, ProfilNr
        ' is one past the last existing file.
        ProfilNr = ProfilNr + 1
        If Exists(TempO + "\Profil\SProfil" & CStr(ProfilNr) & ".dat") Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
        ' Releases only the brushes and pens created here; Brushes.Gray, Silver and Black are
        ' shared system brushes and are not disposed.
        LeereFarbeNeu.Dispose() : Hintergrundfarbe.Dispose() : FarbeWeiß.Dispose() : SchriftfarbeGrün.Dispose()
        GrauhellFarbe.Dispose() : SchrägeFarbe.Dispose() : ViereckschrägeFarbe.Dispose() : SchrägeFarbeGelb2.Dispose()
        PenGrauNeu.Dispose() : PenHellGrauNeu.Dispose() : PenViereckschräge.Dispose() : PenViereckschrägeGelb.Dispose() : PenHellGrauArbein.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Forces portrait and takes the first A4 entry the printer lists; if there is none, the
    ''' current paper size stays. RechteckL is then captured for PrintPage to derive its offsets,
    ''' and DinA4Breite and DinA4Höhe hold the printable size in millimetres.
    ''' </summary>
    Private Sub PD_SpielerprofilSW_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        Dim I As Short
        Dim PS As PaperSize
        Dim RL As Margins
        e.PageSettings.Landscape = False
        For I = 0 To PD_SpielerprofilSW.PrinterSettings.PaperSizes.Count - 1
            PS = PD_SpielerprofilSW.PrinterSettings.PaperSizes(I)
            If PS.Kind = PaperKind.A4 Then e.PageSettings.PaperSize = PD_SpielerprofilSW.PrinterSettings.PaperSizes(I) : Exit For
        Next
        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        DinA4Breite = RechteckL.Width * 0.254F
        DinA4Höhe = RechteckL.Height * 0.254F
        RL = e.PageSettings.Margins
        RL.Left = 0 : RL.Top = 0
        RL = Nothing
    End Sub
#End Region

End Class
