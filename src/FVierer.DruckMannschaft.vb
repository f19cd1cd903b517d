' Prints the team results table held in Grid2 as a multi-page A4 document. Before each page,
' QueryPageSettings selects A4 portrait, sets the column unit TxtL and centres the table
' horizontally. PrintPage then reads the tournament record from Datum.dat and draws the heading
' and frame. It prints rows from LetzterEintrag until the page is full, using UmbruchText to wrap
' the two long text columns. LetzterEintrag and m_CurrentPage persist between PrintPage calls, so
' each call resumes at the first row the previous page did not print.
Imports System.Drawing
Imports System.Drawing.Printing

Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

#Region " DllD-Deklarationen "

    Private RechteckL As RectangleF
    Private DinA4Breite As Single
    Private DinA4Höhe As Single
    Private bd As String
    Private bi As String

#End Region

    Private Sub ComboItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Erstelle_Listliste()
    End Sub
    Private Sub PD_Mannschaft_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Mannschaft.PrintPage
        Dim SchriftartR As New Font("Arial", 10)
        Dim T As Single
        Dim YGrund As Single
        Dim Bagger As New Bagger
        Dim ZeilenH As Single
        Dim Balken As Single
        Dim DatT As DatumTyp
        Dim Art As String
        Dim Dat As String
        Dim Ueberschrift3 As String
        Dim alineaObj2(0) As String
        Dim ZahlUmbruch As Short
        Dim DG As DataGridView
        Dim SpaltenBreiten() As Single
        Dim SeitenwechselY As Short
        Dim Zeile As Single
        Dim ZeileS As Single
        Dim i, j As Short
        Dim ii As Short
        Dim Breite As Single


        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = SchriftartR.GetHeight(ev.Graphics)

        ' Converts the margin height from hundredths of an inch to millimetres and divides by the
        ' font height, giving the page depth in text lines. For example, a 1000 margin height is
        ' 254 mm, and with a 5 mm font height that gives 50.8, which rounds to 51 lines.
        SeitenwechselY = CShort(0.254F * ev.MarginBounds.Height / SchriftartR.GetHeight(ev.Graphics))
        DG = Grid2

        ' Reads record 1 of Datum.dat into DatT using the fixed file number 1, which is closed
        ' again before any drawing starts.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatT))
        FileGet(1, DatT, 1)
        FileClose(1)
        ' Counts pages across calls; only page 1 gets the full heading below.
        m_CurrentPage += 1
        ' Resumes at the row after the last one printed on the previous page.
        For i = LetzterEintrag To AnzahlD - 1
            ' T is 0 only at the start of a page, so the table heading and frame are drawn once
            ' per page.
            If T = 0 Then
                j = 0
                Dat = IIf(DruckerAktiv = False, LabelS(5).Text, SOD)
                Art = IIf(DatT.vw, res("48"), res("49"))
                ZeilenH = 93
                Ueberschrift3 = TurnierName() & " - " & RTrim(DatT.Turnier) _
                    & "#Mannschaftsergebnisse " & UCase(AnalysiereWertung(LabelS(5).Text)) _
                    & ": " & SchreibDat(DatT.Datum, False) & "#Turnierart: " _
                    & Turnierart(DatT.Turnierart, Nothing) & " " & MODULE1.Art(SpArt) & " - " & Art & "#Golfplatz: " _
                    & ItemtextD & "##"
                If m_CurrentPage = 1 Then
                    Bagger.Ueberschrift2(ev, TxtL, TxtB, bi, bd, ZeilenH - 1, YGrund, "")
                Else
                    YGrund = 1
                End If
                ' Keeps the table's top position so the outer frame drawn at the page end can span
                ' from here to the last row.
                Balken = YGrund
                'Linien
                Bagger.LinieQ(ev, True, TxtL, TxtB, YGrund - 1, 0, ZeilenH - 1)
                Bagger.Linie(ev, True, TxtL, TxtB, "0,6,25,36,15.5,8.5,", 1.5, YGrund - 1)
                'Titel:
                Bagger.DZeile(ev, TxtL, TxtB, YGrund, "Rang#", "4,", "Mitte", True, 0, False, False)
                Bagger.DZeile(ev, TxtL, TxtB, YGrund, aD & "#", "88.5,", "Mitte", True, 0, False, False)
                Bagger.DZeile(ev, TxtL, TxtB, YGrund, "Mannschaften#Einzelergebnisse#Streichergebn.#", _
                    "8,25,36,", "Links", True, 0, False, False)

                Bagger.LinieQ(ev, True, TxtL, TxtB, YGrund + 0.5, 0, ZeilenH - 1)
                'ItemText
                Bagger.DZeile(ev, TxtL, TxtB, YGrund + 1.1, bi & "#", "1,", "Links", False, 13, False, False)
                Bagger.DZeile(ev, TxtL, TxtB, YGrund + 2.3, bd & "#", "1,", "Links", False, 8, False, False)
                'Seitennummer:
                Bagger.DZeile(ev, TxtL, TxtB, YGrund + 2.2, res("331") & " " & m_CurrentPage.ToString & "#", _
                        CStr(ZeilenH - 1) & ",", "Rechts", False, 0, False, False)
                Bagger.LinieQ(ev, True, TxtL, TxtB, YGrund + 2.8, 0, ZeilenH - 1)
                YGrund += 2.8
            End If
            ' T is the running height of the printed rows in text lines, measured below YGrund.
            T += 0.75

            ' Wraps column 3 into lines of at most 15 column units.
            UmbruchText(ev, TxtL, 15, DG.Rows(i).Cells(3).Value, ZahlUmbruch, alineaObj2)
            Zeile = 0
            For ii = 1 To ZahlUmbruch
                Bagger.DZeile(ev, TxtL, TxtB, YGrund + T + Zeile, alineaObj2(ii) & "#", "69,", "Links", False, 0, False, False)
                Zeile += 0.75
            Next
            ' The row height is the larger of both columns' wrap heights, because Zeile is reset
            ' here and ZeileS keeps the first column's value.
            ZeileS = Zeile
            UmbruchText(ev, TxtL, 37, DG.Rows(i).Cells(2).Value, ZahlUmbruch, alineaObj2)
            Zeile = 0
            For ii = 1 To ZahlUmbruch
                Bagger.DZeile(ev, TxtL, TxtB, YGrund + T + Zeile, alineaObj2(ii) & "#", "33,", "Links", False, 0, False, False)
                Zeile += 0.75
            Next
            ' Offsets the single-line cells to the vertical middle of a wrapped row, using the
            ' second column's line count. For example, 3 wrapped lines give an offset of
            ' (3-1)*0.75/2 = 0.75.
            Breite = (ZahlUmbruch - 1) * 0.75 / 2
            Bagger.DZeile(ev, TxtL, TxtB, YGrund + T + Breite, Bagger.MaxT(ev, TxtL, SchriftartR.Size, 6, DG.Rows(i).Cells(0).Value, False) & "#" _
                & Bagger.MaxT(ev, TxtL, SchriftartR.Size, 6.5, DG.Rows(i).Cells(4).Value, False) & "#", "4,84.5,", "Mitte", False, 0, False, False)
            Bagger.DZeile(ev, TxtL, TxtB, YGrund + T + Breite, Bagger.MaxT(ev, TxtL, SchriftartR.Size, 10, DG.Rows(i).Cells(1).Value, False) & "#", "8,", _
                "Links", False, 0, False, False)
            T += Math.Max(Zeile, ZeileS)


            Bagger.LinieQ(ev, False, TxtL, TxtB, T + YGrund, 0, ZeilenH - 1)
            ' Closes the page when the next row could cross the computed page depth, or when the
            ' last row has been printed.
            If T + YGrund + 1 >= SeitenwechselY Or i = AnzahlD - 1 Then
                Bagger.Linie(ev, False, TxtL, TxtB, "0,6,25,36,15.5,8.5,", T, YGrund)
                Bagger.Linie(ev, True, TxtL, TxtB, "0," & (ZeilenH - 2).ToString & ",", T + 3.8, Balken - 1)
                Bagger.LinieQ(ev, True, TxtL, TxtB, YGrund + T, 0, ZeilenH - 1)
                Bagger.EndeDokument(ev, TxtL, TxtB, T + YGrund, 0, 0, False, False)
                If i = AnzahlD - 1 Then
                    ev.HasMorePages = False
                Else
                    ev.HasMorePages = True
                End If
                ' Resets T and stores the next row index so the following PrintPage call starts
                ' with a fresh heading at the correct row.
                T = 0
                LetzterEintrag = i + 1
                SchriftartR.Dispose()
                Exit Sub
            End If
        Next
        ' Reached only when no rows remain, that is, when LetzterEintrag is already at or beyond
        ' AnzahlD.
        ev.HasMorePages = False
        Bagger = Nothing
        SchriftartR.Dispose()
    End Sub
    ''' <summary>
    ''' Splits SpBreite at spaces into the 1-based array AKL and returns the line count in
    ''' ZahlUmbruch. Each word, including its trailing space, is measured in Arial 11 in the current
    ''' page unit. A new line starts once the running width exceeds ZeilenLänge*TxtL-1. For example,
    ''' with ZeilenLänge 15 and TxtL 2, the limit is 29.
    ''' </summary>
    Public Sub UmbruchText(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal TxtL As Single, _
            ByVal ZeilenLänge As Short, ByVal SpBreite As String, ByRef ZahlUmbruch As Short, ByRef AKL() As String)

        Dim Stelle As Short
        Dim Zeile As String = ""
        Dim StartP As Int16
        Dim myFont As Font
        Dim ZeichenG As SizeF
        Dim ZeilenP As Single = 0

        ' AKL(0) is never filled, and blank input returns one line whose entry stays empty.
        ZahlUmbruch = 1
        ReDim AKL(0)
        ReDim Preserve AKL(ZahlUmbruch)

        If Trim(SpBreite) = "" Then Exit Sub
        myFont = New Font("Arial", 11)
        StartP = 1
        ZeilenP = 0
        ' A trailing space makes the loop below flush the final word.
        If Strings.Right(SpBreite, 1) <> " " Then SpBreite = SpBreite & " "
        For Stelle = 1 To Len(SpBreite)
            If Mid(SpBreite, Stelle, 1) = " " Then
                Zeile = Mid(SpBreite, StartP, Stelle - StartP + 1)
                ZeichenG = ev.Graphics.MeasureString(Zeile, myFont)
                ZeilenP = ZeilenP + ZeichenG.Width
                If ZeilenP > ZeilenLänge * TxtL - 1 Then
                    ZahlUmbruch += 1
                    ReDim Preserve AKL(ZahlUmbruch)
                    AKL(ZahlUmbruch) = AKL(ZahlUmbruch) & Zeile
                    ' The new line's width starts with the word that caused the break.
                    ZeilenP = ZeichenG.Width
                Else
                    AKL(ZahlUmbruch) = AKL(ZahlUmbruch) & Zeile
                End If
                Zeile = ""
                StartP = Stelle + 1
            End If
        Next
        myFont.Dispose()
    End Sub
    Private Sub PD_Mannschaft_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Mannschaft.QueryPageSettings
        Dim DatT As DatumTyp
        Dim ZeilenH As Single
        Dim Counti As Short
        Dim ppkthl As PaperSize
        Dim Rand As Margins

        ' Same record as read by PrintPage; this handler runs before each page is printed.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatT))
        FileGet(1, DatT, 1)
        FileClose(1)

        ZeilenH = 93
        ' TxtL is set here and used by PrintPage as the width of one column unit.
        TxtL = 2
        e.PageSettings.Landscape = False

        ' If the printer offers no A4 size, the paper size is left unchanged.
        For Counti = 0 To PD_Mannschaft.PrinterSettings.PaperSizes.Count - 1
            ppkthl = PD_Mannschaft.PrinterSettings.PaperSizes(Counti)
            If ppkthl.Kind = PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Mannschaft.PrinterSettings.PaperSizes(Counti)
                Exit For
            End If
        Next

        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        ' PrintableArea is in hundredths of an inch, so the factor 0.254 converts it to
        ' millimetres.
        DinA4Breite = RechteckL.Width * 0.254F
        DinA4Höhe = RechteckL.Height * 0.254F
        Rand = e.PageSettings.Margins
        ' Centres a table ZeilenH*TxtL wide, here 186. For example, a width of 827 becomes 210.06
        ' mm, and (210.06-186)/2 = 12.
        Rand.Left = CInt(((DinA4Breite - ZeilenH * TxtL) / 2))
        Rand.Top = 10
        Rand = Nothing
    End Sub
End Class
