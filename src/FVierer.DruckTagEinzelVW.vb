' Prints the rows of Grid2 as a ruled table of pages, on A4 portrait where the printer offers that
' size. QueryPageSettings sets paper, orientation, TxtL and the left margin before a page, and
' PrintPage draws one page per call. PrintPage keeps its place between calls through
' LetzterEintrag (the next row index), m_CurrentPage and cRAbbruch, and asks for further pages
' through ev.HasMorePages. Vertical positions are counted in multiples of TxtB from PageCount, and
' all drawing goes through the Bagger helper.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Two header texts: they are passed to Ueberschrift2 on page one and printed on every page in
	''' the lower header band; this file only reads them.
	''' </summary>
	Dim be As String
	Dim bj As String

    Private Sub PD_TagEinzelVW_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_TagEinzelVW.PrintPage

        'http://msdn.microsoft.com/library/default.asp?url=/library/en-us/dv_vstechart/html/vbtchPrintingSupportVBNET.asp

        ' im ev.Marginbounds.Height (Y-Richtung) sind die eigentlich verfügbaren Teile (ohne ungedruckten
        'Rand von knapp 1cm) nun ist die Textbox aber kleiner (1 und 3/4 Zeilen) => möglichst oft im EV Bereich
        'unterbringen, also auf die Textblockgröße normieren

        Dim breite, AbstandH As Single

        'Bagger berechnet TXTB ! => um den Output in CMasch zu verwenden wird es in 
        'Modul1 gelegt, der Wert nach txth (=Fontgröße) in mm und damit relativ zu EV Bereich
        ' bei 10 punkt:
        ' relativ zu evBereich
        Dim txth As Single = 10 '10 Punkt Schrift
        Dim DruckFont As New Font("Arial", txth)
        Dim Bagger As New Bagger
        ' The page unit must be millimetres before GetHeight, so that TxtB holds the font height
        ' in millimetres, the row unit that every later Bagger call uses.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = DruckFont.GetHeight(ev.Graphics)

        Dim DruckZeilen As Short = 0.254F * ev.MarginBounds.Height / DruckFont.GetHeight(ev.Graphics) - 1
        DruckFont.Dispose()
        'entspricht Anzahl der Musterzeilen des Blattes beim Druck

        Dim Grid2 As DataGridView
        Grid2 = Me.Grid2   'Setzten der Grit-Referenz

        Dim P1, LeerString, BaseString, StringAusRadio As String, Y As Single
        Dim DHD1 As DatumTyp
        Dim TempDHD As DatumTyp
        ' Reads record 1 of Datum.dat through file number 1, using the structure's own length as
        ' the record length, and closes the file at once.
        Microsoft.VisualBasic.FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DHD1))
        FileGet(1, DHD1, 1)
        Microsoft.VisualBasic.FileClose(1)

        Dim Kopfzeile As String
        Dim PageCount As Single
        Dim cR As Single
        Dim Pagebreak As Short
        Dim CrAusg As Short
        Dim I As Short
        Dim bold As Boolean
        ' CrAusg stays 0 unless CrAusgleich is positive and the class combo shows res("187"); for
        ' SpArt "Z", values 1 and 2 give 1 and 3 gives 2, and any other SpArt gives 2.
        If ((DHD1.CrAusgleich > 0) And (ComboKlasse.Text = res("187"))) Then
            Select Case SpArt
                Case "Z"
                    If DHD1.CrAusgleich = 1 Or DHD1.CrAusgleich = 2 Then
                        CrAusg = 1
                    End If

                    If DHD1.CrAusgleich = 3 Then
                        CrAusg = 2
                    End If
                Case Else
                    CrAusg = 2
            End Select
        End If
        ' Carried over between PrintPage calls; this handler only advances it, and the header
        ' compares it with 1 and prints it as the page number.
        m_CurrentPage += 1 'zeigt, welche seite gedruckt wird

        ' Each call resumes at LetzterEintrag; if that is already at or past AnzahlD, or AnzahlD
        ' is 0, nothing is drawn and printing ends at the last line.
        For I = LetzterEintrag To AnzahlD - 1

            ' cR is local and therefore 0 on the first pass of every call, so each page starts by
            ' drawing the header block.
            If cR = 0 Then
                Pagebreak = 0
                BaseString = IIf(Not DruckerAktiv, LabelS(5).Text, SOD)
                StringAusRadio = IIf(DHD1.vw, res("48"), res("49"))

                'setzen der Überschrift
                breite = 97 'gesammtbreite der rechten Box
                If m_CurrentPage = 1 Then
                    ' Only page one gets the Ueberschrift2 title; other pages start the header at
                    ' PageCount 1.
                    Bagger.Ueberschrift2(ev, TxtL, TxtB, bj, be, breite - 1, PageCount, "")
                Else
                    PageCount = 1
                End If
                ' Remembers the header top so that the outer frame drawn at the page break can
                ' start just above it.
                AbstandH = PageCount

                Bagger.LinieQ(ev, True, TxtL, TxtB, PageCount - 1, 0, breite - 1)

                Bagger.DZeile(ev, TxtL, TxtB, PageCount - 0.25, Grid2.Columns(1).Name & "#" & Grid2.Columns(2).Name & "#", "8,28,", "Links", False, 0, False, False)

        Bagger.DZeile(ev, TxtL, TxtB, PageCount - 0.25, Grid2.Columns(0).Name & "#" & Grid2.Columns(3).Name & "#", "4,56,", "Mitte", False, 0, False, False)
        ' Columns 4 to 6 are printed bold whenever their grid header font is bold, both in the
        ' header and in every data row.
        bold = Grid2.Columns(4).HeaderCell.Style.Font.Bold
        Bagger.DZeile(ev, TxtL, TxtB, PageCount - 0.25, Grid2.Columns(4).Name & "#", "70.5,", "Mitte", bold, 0, False, False)
        bold = Grid2.Columns(5).HeaderCell.Style.Font.Bold
        Bagger.DZeile(ev, TxtL, TxtB, PageCount - 0.25, Grid2.Columns(5).Name & "#", "80.5,", "Mitte", bold, 0, False, False)
        bold = Grid2.Columns(6).HeaderCell.Style.Font.Bold
        Bagger.DZeile(ev, TxtL, TxtB, PageCount - 0.25, Grid2.Columns(6).Name & "#", "91,", "Mitte", bold, 0, False, False)

                'obere Querstriche
                Bagger.LinieQ(ev, False, TxtL, TxtB, PageCount + 0.5, 0, breite - 1)

                'Senkrechte Linien in der Kopfzeile
                Bagger.Linie(ev, False, TxtL, TxtB, "0,6,28,19,11,10,10,11,", 1.5, PageCount - 1)

                'Untere Zeile
                Bagger.DZeile(ev, TxtL, TxtB, PageCount + 1.1, bj + "#", "1,", "Links", False, 13, False, False)
                Bagger.DZeile(ev, TxtL, TxtB, PageCount + 2.3, be + "#", "1,", "Links", False, 8, False, False)

                Bagger.DZeile(ev, TxtL, TxtB, PageCount + 2.2, res("331") + " " + m_CurrentPage.ToString + "#", CStr(breite - 1) + ",", "Rechts", False, 0, False, False)
                'Seitenzahl
                Bagger.LinieQ(ev, False, TxtL, TxtB, PageCount + 2.8, 0, breite - 1)
                ' Rows start below the 2.8-unit header block; on pages after the first, PageCount
                ' becomes 3.8.
                PageCount = PageCount + 2.8

                '----------------------------------------------------------
                'Wenn Abbruch dann Ende
                If cRAbbruch Then
                    ' Set by the previous page when the closing block did not fit; this page then
                    ' prints only the header and that block and stops without printing rows.
                    cRAbbruch = False
                    Bagger.EndeDokument(ev, TxtL, TxtB, (cR + PageCount), CrAusg, breite, cRAbbruch, False)
                    Bagger.Linie(ev, True, TxtL, TxtB, "0," & (breite - 2).ToString & ",", 2.5, PageCount - 2.5)

                    Exit For
                End If
            End If

            ' Each row takes 1.5 units: text at +0.75 and a rule at +1.5; with PageCount 3.8, the
            ' first row's text sits at 4.55 and its rule at 5.3.
            cR = cR + 0.75

            ' Cells 1 and 2 are shortened by MaxT to widths of 27.5 and 18.5 so that they stay
            ' within their columns.
            Bagger.DZeile(ev, TxtL, TxtB, PageCount + cR, Bagger.MaxT(ev, TxtL, 10, 27.5, Grid2.Rows(I).Cells(1).Value, False) & "#" & Bagger.MaxT(ev, TxtL, 10, 18.5, Grid2.Rows(I).Cells(2).Value, False) & "#", "8,28,", "Links", False, 0, False, False)

            Bagger.DZeile(ev, TxtL, TxtB, PageCount + cR, Grid2.Rows(I).Cells(0).Value & "#" & Grid2.Rows(I).Cells(3).Value & "#", "4,56,", "Mitte", False, 0, False, False)
            bold = Grid2.Columns(4).HeaderCell.Style.Font.Bold
            Bagger.DZeile(ev, TxtL, TxtB, PageCount + cR, Grid2.Rows(I).Cells(4).Value & "#", "70.5,", "Mitte", bold, 0, False, False)
            bold = Grid2.Columns(5).HeaderCell.Style.Font.Bold
            Bagger.DZeile(ev, TxtL, TxtB, PageCount + cR, Grid2.Rows(I).Cells(5).Value & "#", "80.5,", "Mitte", bold, 0, False, False)
            bold = Grid2.Columns(6).HeaderCell.Style.Font.Bold
            Bagger.DZeile(ev, TxtL, TxtB, PageCount + cR, Grid2.Rows(I).Cells(6).Value & "#", "91,", "Mitte", bold, 0, False, False)

            cR = cR + 0.75
            Bagger.LinieQ(ev, False, TxtL, TxtB, cR + PageCount, 0, breite - 1)

            'dUmbruch wenn nächste zeile hier nicht ganz einppasst

            If Bagger.NächsteSeite(ev, cR + PageCount, 1, 1.5) Or I = AnzahlD - 1 Then
                ' On the last row, if the page still has room and the whole-page option is
                ' checked, empty 1.5-unit ruled rows fill the page until NächsteSeite reports that
                ' it is full.
                If Not Bagger.NächsteSeite(ev, cR + PageCount, 1, 1.5) And I = AnzahlD - 1 And FHTMFrage.OptionGanzeSeite.Checked Then

                    While Not (Bagger.NächsteSeite(ev, cR + PageCount, 1, 1.5))
                        cR = cR + 1.5
                        Bagger.LinieQ(ev, False, TxtL, TxtB, cR + PageCount, 0, breite - 1)
                    End While
                End If

                ' Closes the page: a bottom rule, the column dividers from PageCount down by cR,
                ' and an outer frame from AbstandH - 1 that is cR + 3.8 units tall.
                Bagger.LinieQ(ev, True, TxtL, TxtB, cR + PageCount, 0, breite - 1)
                Bagger.Linie(ev, False, TxtL, TxtB, "0,6,28,19,11,10,10,11,", cR, PageCount)
                Bagger.Linie(ev, True, TxtL, TxtB, "0," & (breite - 2).ToString & ",", cR + 3.8, AbstandH - 1)

                'werte anpassen, falls nächste Seite


                Select Case I
                    Case AnzahlD - 1
                        ' The closing block with CrAusg is drawn only after the final row; if the
                        ' call leaves cRAbbruch set, the block continues on a new page.
                        If CrAusg > 0 Then
                            cRAbbruch = False
                            Bagger.EndeDokument(ev, TxtL, TxtB, (cR + PageCount), CrAusg, breite, cRAbbruch, False)
                            If cRAbbruch Then 'dient um heruaszufinden, ob weiter gedruckt wird oder nicht
                                ev.HasMorePages = True
                                cR = 0 'neue Seite eingeläutet
                                ' Sets the resume point to the last row, so that the next call
                                ' enters the loop, draws its header and takes the cRAbbruch
                                ' branch.
                                LetzterEintrag = AnzahlD - 1

                                Exit Sub
                            End If

                        Else
                            Bagger.EndeDokument(ev, TxtL, TxtB, (cR + PageCount), 0, 0, False, False)
                        End If

                    Case Else
                        ' Pages that end before the last row get EndeDokument with zero for both
                        ' CrAusg and breite.
                        Bagger.EndeDokument(ev, TxtL, TxtB, (cR + PageCount), 0, 0, False, False)

                End Select

                '-----------------------------------------------------------
                If I = AnzahlD - 1 Then
                    ' Stops printing after the last row; otherwise another PrintPage call follows
                    ' and resumes at I + 1.
                    ev.HasMorePages = False
                Else
                    ev.HasMorePages = True 'dadurch wird eine neue Seite (Print) ausglöst
                End If
                cR = 0
                LetzterEintrag = I + 1


                Exit Sub

            End If

        Next I
        ' Reached when the loop finishes without a page break, including the Exit For after a
        ' continued closing block.
        ev.HasMorePages = False 'dadurch wird dem Printer angezeigt, dass es gedruckt wurde
        Bagger = Nothing
    End Sub


    ''' <summary>
    ''' Runs before each page and fixes the layout that PrintPage relies on: portrait A4, a TxtL of
    ''' 2 and the page margins.
    ''' </summary>
    Private Sub PD_TagEinzelVW_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_TagEinzelVW.QueryPageSettings
        '2.Durchgang mit relativer Y-Größenzuweisung

        Dim RightMar As Single
        Dim BreiteDin4 As Single
        Dim DHD1 As DatumTyp
        Microsoft.VisualBasic.FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DHD1))
        FileGet(1, DHD1, 1)
        Microsoft.VisualBasic.FileClose(1)
        Dim PapSize As Printing.PaperSize
        RightMar = 97 '100-3(Satz)
        ' TxtL scales the table width; with 97 units of width, the table takes 97 * 2 = 194
        ' millimetres.
        TxtL = 2
        e.PageSettings.Landscape = False
        'Ausserdem müssen die Querformat Seiten auf 210x297 angepasst werden !! mit e.Pagesettings

        For li As Short = 0 To PD_TagEinzelVW.PrinterSettings.PaperSizes.Count - 1
            PapSize = PD_TagEinzelVW.PrinterSettings.PaperSizes.Item(li)

            ' Uses the first A4 entry the printer lists; without one, the paper size stays as it
            ' was.
            If PapSize.Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_TagEinzelVW.PrinterSettings.PaperSizes.Item(li)
                Exit For
            End If

        Next

        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch, and 0.254 turns it into millimetres, e.g. 826
        ' becomes about 209.8.
        BreiteDin4 = e.PageSettings.PrintableArea.Width * 0.254F '100 Hundertstel Inch = 2,54cm
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
        ' Sets the left margin to half of what remains after the table width; with 209.8 and 194,
        ' that is about 7.9.
        e.PageSettings.Margins.Left = (BreiteDin4 - RightMar * TxtL) / 2
        e.PageSettings.Margins.Top = 10
    End Sub

End Class
