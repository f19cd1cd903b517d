' Prints a series of one-page player profiles, one for each numbered data file in a Profil folder,
' as portrait A4 sheets laid out in millimetres. QueryPageSettings runs before each page, picks
' portrait A4 and stores the printable area in RechteckL. PrintPage uses that area to offset its
' layout, reads all text for the current ProfilNr from a sequential file, and draws through DZeile
' a header, two 2×9 field grids, a points table and a totals bar. It then advances the shared
' ProfilNr and asks for another page only while the next numbered file exists, so ProfilNr must
' hold the first profile number before printing starts.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its PrintPage and QueryPageSettings events drive the whole printout; WithEvents lets the
    ''' Handles clauses below attach to them.
    ''' </summary>
    Friend WithEvents PD_SpielerprofilC As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Printable area in hundredths of an inch, written by QueryPageSettings and read by PrintPage
    ''' for the left and top offsets.
    ''' </summary>
    Private RechteckL As RectangleF
    Private DinA4Breite, DinA4Höhe As Single

    ''' <summary>
    ''' Draws one profile page at absolute millimetre positions measured from the printable origin,
    ''' so the printer's hard margins are subtracted to centre the layout on a 210 × 297 mm sheet.
    ''' </summary>
    Private Sub PD_SpielerprofilC_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_SpielerprofilC.PrintPage
        Dim RandLinks, RandOben, Breite, XPos, YPos, XAkt, YAkt As Single
        Dim Seitenhoehe, Seitenbreite, y1, Spaltennr As Short
        Dim schwarz, blau, weiss, hliga, dunkelHliga, hellgrün, dunkelgrün As SolidBrush
        Dim mannschaft, dunkelH, linieH, dunkelHoch, Spielsystem, heimvor, heimnach, Zeile As String
        Dim pktVor1, pktNach1, pktTotal1, pktVor2, pktNach2, pktTotal2, totOspnachHeim, totPkt As String
        Dim aGSpielerPAR(17), aGSpieler(17), aGSpielerN(17), oGSpielerPAR(17), oGSpieler(17), oGSpielerN(17) As String
        Dim Abstand, KopfHoehe, Strecke, Strecke2 As Single
        Dim Box1Breite, Box2Breite, FeldBreite, Luecke1, Luecke2, Luecke3, Box1Hoehe, Box2Hoehe, FeldHoehe As Single
        Dim Spalt, Reihenbreite, Reihenabstand, Reihenabstand2, Zeilenversatz As Single
        Dim Luecke4, TabBreite, TabZeile, TabSpalte1, SpalteVor, SpalteNach, SpalteTotal As Single
        Dim Luecke5, Luecke6, Luecke7, Balkenbreite, Balkenhoehe As Single
        Dim RahmenStift, FeldStift, TabStift As Pen

        ' Hundredths of an inch times 0.254 gives millimetres, e.g. an edge at 25 becomes 6.35 mm.
        RandLinks = RechteckL.Left * 0.254! : RandOben = RechteckL.Top * 0.254!
        ' Centres the 148 mm wide block: (210 − 148) / 2 = 31 mm from the sheet edge, less the
        ' left hard margin.
        Seitenhoehe = 297 : Seitenbreite = 210 : Breite = 148.0! : XPos = (Seitenbreite - Breite) / 2 - RandLinks
        ' Centres header plus both bands vertically: (297 − 10 − 13 − 188) / 2 = 43 mm, less the
        ' top hard margin.
        Abstand = 2 : KopfHoehe = 10.0! : Strecke = 13 : Strecke2 = 188 : YPos = (Seitenhoehe - KopfHoehe - Strecke - Strecke2) / 2 - RandOben
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' From here on, coordinates, pen widths and measured string sizes are in millimetres,
        ' while font sizes stay in points.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter

        Dim Dateiname As String = TempO & "\Profil\SProfil" & ProfilNr & ".dat"
        Dim Dateinummer As Integer = FreeFile()
        FileOpen(Dateinummer, Dateiname, OpenMode.Input)
        ' Values are read in the order the file stores them: five header strings, 18 triples for
        ' the first grid, two row labels, six points values, 18 triples for the second grid and
        ' two totals, 123 in all. One missing field shifts every later value.
        Input(Dateinummer, mannschaft)
        Input(Dateinummer, dunkelH)
        Input(Dateinummer, linieH)
        Input(Dateinummer, dunkelHoch)
        Input(Dateinummer, Spielsystem)
        ' Each grid entry is stored as PAR text, name and number, in that order.
        For y1 = 0 To 17
            Input(Dateinummer, aGSpielerPAR(y1))
            Input(Dateinummer, aGSpieler(y1))
            Input(Dateinummer, aGSpielerN(y1))
        Next y1
        Input(Dateinummer, heimvor)
        Input(Dateinummer, heimnach)
        Input(Dateinummer, pktVor1) : Input(Dateinummer, pktNach1) : Input(Dateinummer, pktTotal1)
        Input(Dateinummer, pktVor2) : Input(Dateinummer, pktNach2) : Input(Dateinummer, pktTotal2)
        For y1 = 0 To 17
            Input(Dateinummer, oGSpielerPAR(y1))
            Input(Dateinummer, oGSpieler(y1))
            Input(Dateinummer, oGSpielerN(y1))
        Next y1
        Input(Dateinummer, totOspnachHeim) : Input(Dateinummer, totPkt)
        FileClose(Dateinummer)

        schwarz = New SolidBrush(Color.Black) : blau = New SolidBrush(Color.Blue) : weiss = New SolidBrush(Color.White)
        dunkelHliga = New SolidBrush(Color.LightYellow) : hliga = New SolidBrush(Color.LightGray)
        ev.Graphics.FillRectangle(blau, XPos, YPos, Breite, KopfHoehe)
        DZeile(ev, weiss, mannschaft, XPos + Abstand, YPos + 2.0, 16, True, "L")
        ev.Graphics.FillRectangle(dunkelHliga, XPos, YPos + KopfHoehe, Breite, Strecke)
        DZeile(ev, schwarz, dunkelH, XPos + Abstand, YPos + KopfHoehe + 2.0, 12, True, "L")
        DZeile(ev, schwarz, linieH, XPos + Abstand, YPos + KopfHoehe + 7.0, 11, False, "L")

        ' Light grey 188 mm band that holds every box, grid and table below.
        ev.Graphics.FillRectangle(hliga, XPos, YPos + KopfHoehe + Strecke, Breite, Strecke2)
        Box1Breite = 100 : Box2Breite = 32 : FeldBreite = 14.0! : Luecke1 = 7 : Luecke2 = 5 : Luecke3 = 9.0! : Box1Hoehe = 8 : Box2Hoehe = 10.0! : FeldHoehe = 15 : hellgrün = New SolidBrush(Color.DarkSalmon) : dunkelgrün = New SolidBrush(Color.SandyBrown)
        RahmenStift = New Pen(Color.Sienna, 0.3)
        ' Boxes are centred in the 148 mm block; for the first box the inset is (148 − 100) / 2 =
        ' 24 mm.
        XAkt = XPos + (Breite - Box1Breite) / 2
        YAkt = YPos + KopfHoehe + Strecke + Luecke1 : ev.Graphics.FillRectangle(Brushes.DarkGray, XAkt, YAkt, Box1Breite, Box1Hoehe) : ev.Graphics.DrawRectangle(RahmenStift, XAkt, YAkt, Box1Breite, Box1Hoehe)
        DZeile(ev, schwarz, dunkelHoch, XAkt + Box1Breite / 2, YAkt + 1.5, 12, True, "M")

        ' Second box sits 5 mm below the first and is inset by (148 − 32) / 2 = 58 mm.
        XAkt = XPos + (Breite - Box2Breite) / 2 : YAkt = YPos + KopfHoehe + Strecke + Luecke1 + Box1Hoehe + Luecke2 : ev.Graphics.FillRectangle(Brushes.DarkGray, XAkt, YAkt, Box2Breite, Box2Hoehe) : ev.Graphics.DrawRectangle(RahmenStift, XAkt, YAkt, Box2Breite, Box2Hoehe)
        DZeile(ev, schwarz, Spielsystem, XAkt + Box2Breite / 2, YAkt + 1, 11, True, "M")
        DZeile(ev, schwarz, res(1133), XAkt + Box2Breite / 2, YAkt + 5.0, 11, True, "M")
        ' A row holds nine 14 mm fields and eight 2 mm gaps: 9 × 14 + 8 × 2 = 142 mm, leaving 3 mm
        ' on each side. The swapped brush gives both grids the same fill.
        Spalt = 2 : Reihenbreite = 9 * FeldBreite + 8 * Spalt : hellgrün.Dispose() : hellgrün = New SolidBrush(Color.DarkSeaGreen)

        Reihenabstand = 8 : Zeilenversatz = 0 : Zeile = heimvor : FeldStift = New Pen(Color.Yellow, 0.1)
        XAkt = XPos + (Breite - Reihenbreite) / 2 : YAkt = YPos + KopfHoehe + Strecke + Luecke1 + Box1Hoehe + Luecke2 + Box2Hoehe + Luecke3 : Spaltennr = 0
        For y1 = 0 To 17
            ' Entries 0–8 fill the top row and 9–17 the bottom one; at 9 the row drops by 15 + 8 =
            ' 23 mm and the column restarts at 0.
            If y1 = 9 Then
                Zeilenversatz = FeldHoehe + Reihenabstand
                Spaltennr = 0
            End If
            ' Grey label above the first field of each row shows heimvor on the top row and
            ' heimnach on the bottom one.
            If y1 = 0 Or y1 = 9 Then
                ev.Graphics.FillRectangle(Brushes.Gray, XAkt, YAkt + Zeilenversatz - 5.5!, FeldBreite, 4.5!)
                If y1 = 9 Then Zeile = heimnach
                DZeile(ev, weiss, Zeile, XAkt + FeldBreite / 2, YAkt + Zeilenversatz - 4.5, 8, True, "M")
            End If

            ' Field x is XAkt plus Spaltennr × 16 mm, e.g. column 4 starts 64 mm right of the row
            ' start.
            ev.Graphics.FillRectangle(hellgrün, XAkt + Spaltennr * (Spalt + FeldBreite), YAkt + Zeilenversatz, FeldBreite, FeldHoehe) : ev.Graphics.DrawRectangle(FeldStift, XAkt + Spaltennr * (Spalt + FeldBreite), YAkt + Zeilenversatz, FeldBreite, FeldHoehe)

            ' Each field shows the PAR text top-left, the number line near the bottom and the name
            ' centred in the middle.
            DZeile(ev, schwarz, "PAR " & aGSpielerPAR(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + 1, YAkt + Zeilenversatz + 1, 7, False, "L")
            DZeile(ev, schwarz, res("712") & "  " & aGSpielerN(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + 1, YAkt + Zeilenversatz + 12, 7, False, "L")
            DZeile(ev, schwarz, aGSpieler(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + FeldBreite / 2, YAkt + Zeilenversatz + 6, 10, True, "M")
            Spaltennr = Spaltennr + 1
        Next y1

        ' Points table of four 5 mm rows across 78 mm: a header row, two points rows and a caption
        ' row.
        Luecke4 = 5 : TabBreite = 78 : TabZeile = 5 : TabSpalte1 = 17.0! : TabStift = New Pen(Color.Aquamarine, 0.2)
        ' Zeilenversatz still holds the 23 mm second-row offset, so the table starts 5 mm below
        ' the bottom grid row.
        XAkt = XPos + (Breite - TabBreite) / 2 : YAkt = YAkt + Zeilenversatz + FeldHoehe + Luecke4
        ' Lighter fill covers only the two points rows, right of the 17 mm label column.
        ev.Graphics.FillRectangle(Brushes.Blue, XAkt, YAkt, TabBreite, TabZeile * 4) : ev.Graphics.FillRectangle(Brushes.LightSeaGreen, XAkt + TabSpalte1, YAkt + TabZeile, TabBreite - TabSpalte1, TabZeile * 2)

        ev.Graphics.DrawRectangle(TabStift, XAkt, YAkt, TabBreite, TabZeile * 4)
        For y1 = 1 To 3
            ev.Graphics.DrawLine(TabStift, XAkt, YAkt + TabZeile * y1, XAkt + TabBreite, YAkt + TabZeile * y1)
        Next y1
        ' Column centres measured from the table's left edge; "M" alignment centres each value on
        ' them.
        SpalteVor = 26.0! : SpalteNach = 46.0! : SpalteTotal = 67.0!
        DZeile(ev, weiss, heimvor, XAkt + SpalteVor, YAkt + 0.4, 11, True, "M") : DZeile(ev, weiss, heimnach, XAkt + SpalteNach, YAkt + 0.4, 11, True, "M") : DZeile(ev, weiss, "Total", XAkt + SpalteTotal, YAkt + 0.4, 11, True, "M")
        DZeile(ev, weiss, res("187"), XAkt + 1, YAkt + TabZeile + 0.5, 11, True, "L") : DZeile(ev, weiss, pktVor1, XAkt + SpalteVor, YAkt + TabZeile + 0.5, 11, False, "M") : DZeile(ev, weiss, pktNach1, XAkt + SpalteNach, YAkt + TabZeile + 0.5, 11, False, "M") : DZeile(ev, weiss, pktTotal1, XAkt + SpalteTotal, YAkt + TabZeile + 0.5, 11, True, "M")

        DZeile(ev, weiss, res("188"), XAkt + 1, YAkt + TabZeile * 2 + 0.5, 11, True, "L") : DZeile(ev, weiss, pktVor2, XAkt + SpalteVor, YAkt + TabZeile * 2 + 0.5, 11, False, "M") : DZeile(ev, weiss, pktNach2, XAkt + SpalteNach, YAkt + TabZeile * 2 + 0.5, 11, False, "M") : DZeile(ev, weiss, pktTotal2, XAkt + SpalteTotal, YAkt + TabZeile * 2 + 0.5, 11, True, "M")
        DZeile(ev, weiss, res("520"), XAkt + TabBreite / 2, YAkt + TabZeile * 3 + 0.3, 11, True, "M")

        ' Bar matches the 142 mm grid width so its edges line up with the fields below.
        Luecke5 = 6 : Balkenbreite = Reihenbreite : Balkenhoehe = 6.5! : XAkt = XPos + (Breite - Balkenbreite) / 2 : YAkt = YAkt + TabZeile * 4 + Luecke5
        ev.Graphics.FillRectangle(Brushes.Gray, XAkt, YAkt, Balkenbreite, Balkenhoehe) : DZeile(ev, weiss, res("717"), XAkt + Balkenbreite / 2, YAkt + 1, 11, True, "M")
        ' Second grid reuses the field geometry with a 5 mm row gap and no row labels.
        Luecke6 = 3 : Reihenabstand2 = 5 : YAkt = YAkt + Luecke6 + Balkenhoehe : XAkt = XPos + (Breite - Reihenbreite) / 2 : Zeilenversatz = 0 : Spaltennr = 0
        For y1 = 0 To 17
            If y1 = 9 Then
                Zeilenversatz = FeldHoehe + Reihenabstand2
                Spaltennr = 0
            End If
            ev.Graphics.FillRectangle(hellgrün, XAkt + Spaltennr * (Spalt + FeldBreite), YAkt + Zeilenversatz, FeldBreite, FeldHoehe) : ev.Graphics.DrawRectangle(FeldStift, XAkt + Spaltennr * (Spalt + FeldBreite), YAkt + Zeilenversatz, FeldBreite, FeldHoehe)
            DZeile(ev, schwarz, "PAR " & oGSpielerPAR(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + 1, YAkt + Zeilenversatz + 1, 7, False, "L")
            DZeile(ev, schwarz, res("712") & "  " & oGSpielerN(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + 1, YAkt + Zeilenversatz + 12, 7, False, "L")
            DZeile(ev, schwarz, oGSpieler(y1), XAkt + Spaltennr * (Spalt + FeldBreite) + FeldBreite / 2, YAkt + Zeilenversatz + 6, 10, True, "M")
            Spaltennr = Spaltennr + 1
        Next y1
        ' Totals bar starts one row gap below the second grid and is 19 mm tall for text lines at
        ' 2, 7 and 13 mm.
        XAkt = XPos + (Breite - Balkenbreite) / 2 : YAkt = YAkt + Zeilenversatz + FeldHoehe + Reihenabstand2 : Balkenhoehe = 19.0!
        ev.Graphics.FillRectangle(Brushes.Gray, XAkt, YAkt, Balkenbreite, Balkenhoehe) : DZeile(ev, weiss, totOspnachHeim, XAkt + 2, YAkt + 2, 11, True, "L")
        DZeile(ev, weiss, totPkt, XAkt + 2, YAkt + 7, 11, True, "L")
        DZeile(ev, weiss, res("716"), XAkt + 2, YAkt + 13, 9, True, "L")
        Luecke7 = 2 : YAkt = YAkt + Balkenhoehe + Luecke7
        DZeile(ev, schwarz, EndeDokument1, XAkt, YAkt, 8, False, "L")
        DZeile(ev, schwarz, EndeDokument2, XAkt, YAkt + 3, 8, False, "L")
        ' Advancing ProfilNr carries the next PrintPage call to the next file; printing stops at
        ' the first gap in numbering, e.g. with files 1, 2 and 4 only two pages print.
        ProfilNr += 1 : Dim NaechsteDatei As String = TempO & "\Profil\SProfil" & ProfilNr & ".dat"
        If Exists(NaechsteDatei) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
        ' Brushes and pens are created for each page and released at its end.
        schwarz.Dispose() : blau.Dispose() : weiss.Dispose() : hliga.Dispose() : dunkelHliga.Dispose() : hellgrün.Dispose() : dunkelgrün.Dispose()
        RahmenStift.Dispose() : FeldStift.Dispose() : TabStift.Dispose()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs before each page and fixes the setup PrintPage relies on.
    ''' </summary>
    Private Sub PD_SpielerprofilC_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_SpielerprofilC.QueryPageSettings
        Dim Index As Short
        e.PageSettings.Landscape = False
        ' Takes the first A4 entry the printer reports; with none, the paper size stays unchanged.
        For Index = 0 To PD_SpielerprofilC.PrinterSettings.PaperSizes.Count - 1
            If PD_SpielerprofilC.PrinterSettings.PaperSizes(Index).Kind = Drawing.Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_SpielerprofilC.PrinterSettings.PaperSizes(Index)
                Exit For
            End If
        Next Index
        Druckbereich(e.PageSettings)
        ' Stored after the Druckbereich call, so PrintPage offsets use the page settings as they
        ' stand at that point.
        RechteckL = e.PageSettings.PrintableArea
        DinA4Breite = RechteckL.Width * 0.254!
        DinA4Höhe = RechteckL.Height * 0.254!
        With e.PageSettings.Margins : .Left = 0 : .Top = 0 : End With
    End Sub

    ''' <summary>
    ''' Draws one line with YPos as its top edge: "L" starts it at XPos, "M" centres it on XPos and
    ''' "R" ends it at XPos. Any other code draws nothing.
    ''' </summary>
    Sub DZeile(ByVal ev As Drawing.Printing.PrintPageEventArgs, ByRef Brush As Brush, ByVal Txt As String, ByRef XPos As Single, ByRef YPos As Single, ByVal Fontsize As Single, ByRef Fett As Boolean, ByRef Ausrichtung As String)
        Dim Schriftart, Schriftart2 As Font
        Dim Schriftposition As PointF
        Dim gr As SizeF
        Schriftart = New Font("Arial", Fontsize)
        Schriftart2 = New Font("Arial", Fontsize, FontStyle.Bold)
        If Fett Then Schriftart.Dispose() : Schriftart = Schriftart2

        Select Case Ausrichtung
            Case "L"
                Schriftposition = New PointF(XPos, YPos)
                ev.Graphics.DrawString(Txt, Schriftart, Brush, Schriftposition)
            Case "M"
                ' Width is measured on the same page graphics, so it is in millimetres and
                ' subtracts directly: a 20 mm wide text centred at 74 starts at 64.
                gr = ev.Graphics.MeasureString(Txt, Schriftart)
                Schriftposition = New PointF(XPos - (gr.Width / 2), YPos)
                ev.Graphics.DrawString(Txt, Schriftart, Brush, Schriftposition)
            Case "R"
                gr = ev.Graphics.MeasureString(Txt, Schriftart)
                Schriftposition = New PointF(XPos - gr.Width, YPos)
                ev.Graphics.DrawString(Txt, Schriftart, Brush, Schriftposition)

        End Select
        Schriftart.Dispose() : Schriftart2.Dispose()
    End Sub
End Class
