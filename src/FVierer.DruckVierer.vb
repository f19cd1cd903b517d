' Converts seat-assignment records into list records and prints Grid2 as a paged A4 table.
' Ini_Liste reads PlatzOrd.dat record by record, writes the matching Liste.dat record and fills
' Grid3. PD_Vierer raises QueryPageSettings first, which sets the paper, TxtL and Din4Höhe. It
' then raises PrintPage once per page, starting at row LetzterEintrag of Grid2. m_CurrentPage and
' LetzterEintrag keep their values between PrintPage calls, so a new job continues from whatever
' they hold.
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Strings
Partial Class FVierer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Header texts printed under the column titles on every page and passed to Ueberschrift2 on
    ''' the first page.
    ''' </summary>
    Private bb As String
    Private bg As String
    ''' <summary>
    ''' Record n of PlatzOrd.dat becomes record n of Liste.dat and row n-1 of Grid3. BildNr is Farbe
    ''' minus one and PlatzNr is copied from PNr.
    ''' </summary>
    Public Sub Ini_Liste()
        Dim TN As ListeType
        Dim DS As PlatzZuordnungsTyp
        Dim File1, iFile As Integer, ii2 As Short, Anzahl As Long
        ' Liste.dat is passed to Tod before it is reopened below.
        Tod("Liste.dat")
        File1 = FreeFile()
        FileOpen(File1, "PlatzOrd.dat", OpenMode.Random, , , Len(DS))
        iFile = FreeFile()
        FileOpen(iFile, "Liste.dat", OpenMode.Random, , , Len(TN))
        ' The record count is file length divided by record length. For example, 480 bytes with
        ' 48-byte records gives 10 records, so Grid3 gets rows 0 to 9.
        Anzahl = LOF(File1) / Len(DS)
        Grid3.RowCount = Anzahl
        For ii2 = 1 To LOF(File1) / Len(DS)
            FileGet(File1, DS, ii2)
            TN.BildNr = DS.Farbe - 1
            TN.PlatzNr = DS.PNr
            FilePut(iFile, TN, ii2)
            ' Cell 1 holds the name with trailing blanks removed, followed by the Platzfolge text
            ' from wandlePlatzfolge.
            Grid3.Rows(ii2 - 1).Cells(1).Value = RTrim(DS.Name) & " " & wandlePlatzfolge(DS.Platzfolge, True)
        Next
        FileClose(iFile)
        FileClose(File1)
        ' Clears any selection left after filling the rows, before Erstelle_Listliste runs.
        For ii2 = 0 To Grid3.RowCount - 1
            Grid3.Rows(ii2).Selected = False
        Next
        Erstelle_Listliste()
    End Sub
    Private Sub PD_Vierer_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Vierer.QueryPageSettings
        Dim W As Single = 97
        TxtL = 2
        e.PageSettings.Landscape = False
        ' Takes the first A4 entry the printer reports. If there is none, the default paper size
        ' stays.
        For ii As Short = 0 To PD_Vierer.PrinterSettings.PaperSizes.Count - 1
            Dim ps As PaperSize = PD_Vierer.PrinterSettings.PaperSizes(ii)
            If (ps.Kind = PaperKind.A4) Then
                e.PageSettings.PaperSize = PD_Vierer.PrinterSettings.PaperSizes(ii)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        ' PrintableArea is measured in hundredths of an inch, so multiplying by 0.254 gives
        ' millimetres. For example, 800 gives 203.2 mm.
        Dim Breite As Single = e.PageSettings.PrintableArea.Width * 0.254F
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
        With e.PageSettings.Margins
            ' Centres the table, which is W * TxtL = 194 wide, within the printable width. With
            ' 203.2 the result is (203.2 - 194) / 2 = 4.6.
            .Left = (Breite - W * TxtL) / 2
            .Top = 10
        End With
    End Sub
    Private Sub PD_Vierer_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Vierer.PrintPage
        Dim i, a, Anfang As Single, x, rr, ZZ As Short
        Dim DS As DatumTyp
        Dim myFont As New Font("Arial", 10)
        Dim W As Single = 97
        Dim D As New Bagger
        Dim b, DDD As String, ZZeile As Short, Markiere As Boolean
        Dim ZHD As Short
        Dim Tabelle As DataGridView
        ' Markiere selects which of the two score column headers and values (res 187 or res 188)
        ' gets the true flag in DZeile, according to aD.
        Markiere = IIf(aD = res("187"), True, False)
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = myFont.GetHeight(ev.Graphics)
        ' rr is the usable page height in lines: MarginBounds height converted to millimetres,
        ' divided by the font height in millimetres, minus one.
        rr = 0.254F * ev.MarginBounds.Height / myFont.GetHeight(ev.Graphics) - 1
        Tabelle = Grid2
        ' Only the first record of Datum.dat is read. It supplies Turnierart, Teilnehmer and the
        ' header data.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DS))
        FileGet(1, DS, 1)
        FileClose(1)
        Select Case DS.Turnierart
            ' For these types column 4 is printed on every row at 66.5, so the separator between
            ' rows of a group runs to 63 instead of 55.
            Case 1, 6, 8
                ZHD = 63
            Case Else
                ZHD = 55
        End Select
        m_CurrentPage += 1
        For x = LetzterEintrag To Tabelle.RowCount - 1
            ' a is zero only at the start of a page, so the header block is drawn once per page.
            ' Anfang keeps its top for the vertical lines drawn at the page end.
            If a = 0 Then
                ZZ = 0
                b = IIf(Not DruckerAktiv, LabelS(5).Text, SOD)
                If m_CurrentPage = 1 Then
                    If DS.Mannschaft Then
                        DDD = TurnierName() & " - " & RTrim(DS.Turnier) & "#" & Trim(ComboGeschlecht.Text) & " " &
                              res("512") & " " & AnalysiereWertung(LabelS(5).Text) & _
                               ": " & SchreibDat(DS.Datum) & "#Turnierart: " & Turnierart(DS.Turnierart) & " " & _
                                Art(SpArt) & "#Golfplatz: " & ItemtextD & "#"
                    Else
                        DDD = TurnierName() & " - " & RTrim(DS.Turnier) & "#" & res("512") & " " & _
                               UCase(AnalysiereWertung(LabelS(5).Text)) & _
                               ": " & SchreibDat(DS.Datum) & _
                               "#Turnierart: " & Turnierart(DS.Turnierart) & " " & _
                                Art(SpArt) & "#Golfplatz: " & ItemtextD & "#"
                    End If
                    D.Ueberschrift2(ev, TxtL, TxtB, bg, bb, W - 1, i, "")
                Else
                    i = 1
                End If
                Anfang = i
                D.LinieQ(ev, True, TxtL, TxtB, i - 1, 0, W - 1)
                D.Linie(ev, False, TxtL, TxtB, "0,6,28,19,8,8,13,13,", 1.5, i - 1)
                D.DZeile(ev, TxtL, TxtB, i - 0.25, Grid1.Columns(0).Name & "#" &
                         Grid1.Columns(3).Name & "#" & Grid1.Columns(4).Name & "#", "4,54.5,8,", "Mitte", False, 0, False, False)
                D.DZeile(ev, TxtL, TxtB, i - 0.25, res("187") & "#", "77,", "Mitte", Markiere, 0, False, False)
                D.DZeile(ev, TxtL, TxtB, i - 0.25, res("188") & "#", "90,", "Mitte", Not Markiere, 0, False, False)
                D.DZeile(ev, TxtL, TxtB, i - 0.25, res("92") & "#Club#", "8,29,", "Links", False, 0, False, False)
                D.LinieQ(ev, False, TxtL, TxtB, i + 0.5, 0, W - 1)
                D.DZeile(ev, TxtL, TxtB, i + 1.1, bg & "#", "1,", "Links", False, 13, False, False)
                D.DZeile(ev, TxtL, TxtB, i + 2.3, bb & "#", "1,", "Links", False, 8, False, False)
                D.DZeile(ev, TxtL, TxtB, i + 2.2, res("331") & " " & m_CurrentPage.ToString & "#", CStr(W - 1) & ",", "Rechts", False, 0, False, False)
                D.LinieQ(ev, False, TxtL, TxtB, i + 2.8, 0, W - 1)
                i += 2.8
            End If
            ' ZZeile counts rows within the current group. Each row takes two half-line steps of
            ' 0.75, except the group's last row, which takes one.
            ZZeile += 1
            a += 0.75
            D.DZeile(ev, TxtL, TxtB, i + a,
            D.MaxT(ev, TxtL, 10, 28, CStr(Tabelle.Rows(x).Cells(1).Value), False) & "#" &
            D.MaxT(ev, TxtL, 10, 18.5, CStr(Tabelle.Rows(x).Cells(2).Value), False) & "#", "8,28,", "Links", False, 0, False, False)
            If ZZeile = 1 Then
                ' The row number from cell 0 appears only on a group's first row, shifted by
                ' ZKorD.
                D.DZeile(ev, TxtL, TxtB, i + a + ZKorD, Tabelle.Rows(x).Cells(0).Value & "#", "4.25,", "Mitte", False, 0, False, False)
            End If
            D.DZeile(ev, TxtL, TxtB, i + a, Tabelle.Rows(x).Cells(3).Value & "#", "58.5,", "Mitte", False, 0, False, False)
            If DS.Turnierart = 1 Or DS.Turnierart = 6 Or DS.Turnierart = 8 Then
                D.DZeile(ev, TxtL, TxtB, i + a, Tabelle.Rows(x).Cells(4).Value & "#", "66.5,", "Mitte", False, 0, False, False)
                ' The result columns are printed only on the row whose position equals Teilnehmer,
                ' shifted up by ZKorD.
                If ZZeile = DS.Teilnehmer Then
                    D.DZeile(ev, TxtL, TxtB, i + a - ZKorD, Tabelle.Rows(x).Cells(5).Value & "#", "77,", "Mitte", Markiere, 0, False, False)
                    D.DZeile(ev, TxtL, TxtB, i + a - ZKorD, Tabelle.Rows(x).Cells(6).Value & "#", "90,", "Mitte", Not Markiere, 0, False, False)
                End If
            Else
                If ZZeile = DS.Teilnehmer Then
                    D.DZeile(ev, TxtL, TxtB, i + a - ZKorD, Tabelle.Rows(x).Cells(4).Value & "#", "66.5,", "Mitte", False, 0, False, False)
                    D.DZeile(ev, TxtL, TxtB, i + a - ZKorD, Tabelle.Rows(x).Cells(5).Value & "#", "77,", "Mitte", Markiere, 0, False, False)
                    D.DZeile(ev, TxtL, TxtB, i + a - ZKorD, Tabelle.Rows(x).Cells(6).Value & "#", "90,", "Mitte", Not Markiere, 0, False, False)
                End If
            End If
            If Not ZZeile = DS.Teilnehmer Then
                a += 0.75
                D.LinieQ(ev, False, TxtL, TxtB, i + a, 7, ZHD)
            End If
            ' A DividerHeight of 1 marks the end of a group. It draws a full-width line and resets
            ' ZZeile, which is the only state where a page break is allowed.
            If Tabelle.Rows(x).DividerHeight = 1 Then
                a += 0.75
                D.LinieQ(ev, False, TxtL, TxtB, i + a, 0, 96)
                ZZeile = 0
            End If
            If ZZeile = 0 And NächsteSeite(ev, D, Tabelle, x, a + i, rr, DS.Teilnehmer) Then
                ' On the last row, when whole-page output is chosen, the rest of the page is
                ' padded with empty group rows. With Teilnehmer = 4, each empty group adds 6 to a:
                ' three rows of 1.5 with short lines and one of 1.5 with a full line.
                If x >= Tabelle.RowCount - 1 And a <= rr And FHTMFrage.OptionGanzeSeite.Checked = True Then
                    Do Until D.NächsteSeite(ev, a + i, DS.Teilnehmer, 1.5F) And ZZeile = 0
                        ZZeile += 1
                        a += 0.75
                        If ZZeile < DS.Teilnehmer Then
                            a += 0.75
                            D.LinieQ(ev, False, TxtL, TxtB, i + a, 7, ZHD)
                        Else
                            ZZeile = 0
                            a += 0.75
                            D.LinieQ(ev, False, TxtL, TxtB, i + a, 0, 96)
                        End If
                    Loop
                End If
                D.Linie(ev, False, TxtL, TxtB, "0,6,28,19,8,8,13,13,", a, i)
                ' The outer frame runs from just above Anfang down past the last line. The 3.8
                ' extension covers the header block.
                D.Linie(ev, True, TxtL, TxtB, "0," & (W - 2).ToString & ",", a + 3.8, Anfang - 1)
                D.LinieQ(ev, True, TxtL, TxtB, i + a, 0, 96)
                D.EndeDokument(ev, TxtL, TxtB, a + i, 0, 0, False, False)
                If x >= Tabelle.RowCount - 1 Then Exit For
                ' A row with an empty cell 1 is treated as the end of the data.
                If Tabelle.Rows(x + 1).Cells(1).Value = "" Then Exit For
                ev.HasMorePages = True
                ' Saves where the next PrintPage call resumes.
                LetzterEintrag = x + 1
                a = 0
                myFont.Dispose()
                Exit Sub
            End If
        Next
        ' Reached when the rows run out without a page break, in which case the closing lines
        ' above are not drawn.
        ev.HasMorePages = False
        myFont.Dispose()
        D = Nothing
    End Sub

End Class
