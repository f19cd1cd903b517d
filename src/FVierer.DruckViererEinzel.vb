' Prints the rows of Grid2 as a ruled table, page by page, and keeps two list-box filters in step
' with the evaluation. Each PrintPage call draws one page, starting at LetzterEintrag. It counts
' pages in m_CurrentPage and stores the next row for the following call. The tournament data comes
' from the first record of Datum.dat. QueryPageSettings runs before each page: it asks for
' portrait A4 and centres the table, whose width (97 units times TxtL) matches the print routine.
' On mouse-up, each list rebuilds its selection string, and only a changed string clears Grid1 and
' reruns Spielauswertung.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page per call and sets HasMorePages, so the print framework calls it again for
    ''' each further page. Page state survives between calls only through m_CurrentPage and
    ''' LetzterEintrag.
    ''' </summary>
    Private Sub PD_ViererEinzel_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) _
           Handles PD_ViererEinzel.PrintPage
        Static TxtB2, TxtB3 As String
        Dim Linie As Single
        Dim Head As String
        Dim Head1 As String
        Dim ZeilenZaehl As Short
        Dim SeitenZeilen As Short
        Dim Bag As Bagger
        Dim DatumT, Datum1 As DatumTyp
        Dim i, DSeitenL, LinienEnde As Single
        Dim MaxZeilen As Short
        Dim GrobesRaster As Boolean
        Dim Schrift As New Font("Arial", 10)
        Dim aGrid As DataGridView
        Dim i_loop As Short

        ' Table width in TxtL units, the same 97 that QueryPageSettings uses to compute the left
        ' margin.
        DSeitenL = 97
        Bag = New Bagger
        ' Selects which of the two score columns (x 77 or x 90) gets the highlight flag; the other
        ' column gets the opposite value.
        GrobesRaster = IIf(aD = res("187"), True, False)
' .. Set the unit of measure to millimeters.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter

        TxtB = Schrift.GetHeight(ev.Graphics)
        ' MarginBounds is in hundredths of an inch, so times 0.254 it becomes millimetres,
        ' matching the millimetre line height. Example: height 1000 gives 254 mm; with a 5 mm
        ' line, 50.8 - 1 rounds to 50.
        MaxZeilen = 0.254F * ev.MarginBounds.Height / Schrift.GetHeight(ev.Graphics) - 1

' .. Datum Lesen 
        aGrid = Grid2
        ' File number 1 is fixed and must be free here. Only the first record is read, and it
        ' supplies Mannschaft, Turnier, Datum, Turnierart and Teilnehmer.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(DatumT))

        FileGet(1, DatumT, 1)
        FileClose(1)

        ' The title block is drawn only when this reaches 1, so the counter has to be zero when a
        ' print job starts.
        m_CurrentPage = m_CurrentPage + 1

        ' Resumes at the row stored by the previous page; on the first page this is wherever
        ' LetzterEintrag was left before printing.
        For i_loop = LetzterEintrag To aGrid.RowCount - 1
            ' LinienEnde is local and starts at zero on each call, so the column header is drawn
            ' once per page, before the first row.
            If LinienEnde = 0 Then
                SeitenZeilen = 0
                Head1 = IIf(DruckerAktiv = False, LabelS(5).Text, SOD)
                If m_CurrentPage = 1 Then
                    If DatumT.Mannschaft = True Then
                        Head = TurnierName() & " - " & RTrim(DatumT.Turnier) & "#" & Trim(ComboGeschlecht.Text) & " " & res("512") & " " & AnalysiereWertung(LabelS(5).Text) & ": " & SchreibDat(DatumT.Datum, False) & "#Turnierart: " & Turnierart(DatumT.Turnierart, Nothing) & " " & Art(SpArt) & "#Golfplatz: " & ItemtextD & "#"
                    Else
                        Head = TurnierName() & " - " & RTrim(DatumT.Turnier) & "#" & res("512") & " " & UCase(AnalysiereWertung(LabelS(5).Text)) & ": " & SchreibDat(DatumT.Datum, False) & "#Turnierart: " & Turnierart(DatumT.Turnierart, Nothing) & " " & Art(SpArt) & "#Golfplatz: " & ItemtextD & "#"
                    End If
                    Bag.Ueberschrift2(ev, TxtL, TxtB, TxtB2, TxtB3, DSeitenL - 1, Linie, "")
                Else
                    Linie = 1
                End If
                ' Keeps the header's top line so the outer frame can be drawn from it when the
                ' page closes.
                i = Linie
                Bag.LinieQ(ev, True, TxtL, TxtB, Linie - 1, 0, DSeitenL - 1)
                ' The column widths 6+28+19+8+8+13+13 add up to 95 units; the same string is
                ' reused to extend the vertical lines over the body.
                Bag.Linie(ev, False, TxtL, TxtB, "0,6,28,19,8,8,13,13,", 1.5, Linie - 1)
                Bag.DZeile(ev, TxtL, TxtB, Linie - 0.25, Grid1.Columns(0).Name & "#" & Grid1.Columns(3).Name & "#" & Grid1.Columns(4).Name & "#", "4,54.5,8,", "Mitte", False, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie - 0.25, res("187") & "#", "77,", "Mitte", GrobesRaster, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie - 0.25, res("188") & "#", "90,", "Mitte", Not GrobesRaster, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie - 0.25, res("92") & "#Club#", "8,29,", "Links", False, 0, False, False)
                Bag.LinieQ(ev, False, TxtL, TxtB, Linie + 0.5, 0, DSeitenL - 1)
                Bag.DZeile(ev, TxtL, TxtB, Linie + 1.1, TxtB2 & "#", "1,", "Links", False, 13, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie + 2.3, TxtB3 & "#", "1,", "Links", False, 8, False, False)
                ' The page number is right-aligned at unit 96 (DSeitenL - 1).
                Bag.DZeile(ev, TxtL, TxtB, Linie + 2.2, res("331") & " " & m_CurrentPage.ToString() & "#", DSeitenL - 1 & ",", "Rechts", False, 0, False, False)
                Bag.LinieQ(ev, False, TxtL, TxtB, Linie + 2.8, 0, DSeitenL - 1)
                Linie = Linie + 2.8
            End If
            ' ZeilenZaehl counts rows within the current group. Each row moves down 0.75 line.
            ZeilenZaehl = ZeilenZaehl + 1
            LinienEnde = LinienEnde + 0.75
            Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde, Bag.MaxT(ev, TxtL, 10, 28, aGrid.Rows(i_loop).Cells(1).Value, False) & "#" & Bag.MaxT(ev, TxtL, 10, 18.5, aGrid.Rows(i_loop).Cells(2).Value, False) & "#", "8,28,", "Links", False, 0, False, False)

            ' Column 0 appears only on a group's first row, shifted by ZKorD.
            If ZeilenZaehl = 1 Then Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde + ZKorD, aGrid.Rows(i_loop).Cells(0).Value & "#", "4.25,", "Mitte", False, 0, False, False)
            Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde, aGrid.Rows(i_loop).Cells(3).Value & "#", "58.5,", "Mitte", False, 0, False, False)

            ' Columns 4 to 6 appear only on the row whose count equals Teilnehmer, shifted up by
            ' ZKorD. Other rows get a short rule from 7 to 55 and another 0.75 step. Example: with
            ' Teilnehmer = 2, row 1 adds the rule and 1.5 lines, and row 2 prints the totals.
            If ZeilenZaehl = DatumT.Teilnehmer Then
                Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde - ZKorD, aGrid.Rows(i_loop).Cells(4).Value & "#", "66.5,", "Mitte", False, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde - ZKorD, aGrid.Rows(i_loop).Cells(5).Value & "#", "77,", "Mitte", GrobesRaster, 0, False, False)
                Bag.DZeile(ev, TxtL, TxtB, Linie + LinienEnde - ZKorD, aGrid.Rows(i_loop).Cells(6).Value & "#", "90,", "Mitte", Not GrobesRaster, 0, False, False)
            Else
                LinienEnde = LinienEnde + 0.75
                Bag.LinieQ(ev, False, TxtL, TxtB, Linie + LinienEnde, 7, 55)
            End If
            ' A grid row with DividerHeight 1 ends a group: it draws a full-width rule and
            ' restarts the row count.
            If aGrid.Rows(i_loop).DividerHeight = 1 Then
                LinienEnde = LinienEnde + 0.75
                Bag.LinieQ(ev, False, TxtL, TxtB, Linie + LinienEnde, 0, 96)
                ZeilenZaehl = 0
            End If

            ' The page-break test runs only at a group boundary, so a group is never split across
            ' pages.
            If ZeilenZaehl = 0 And NächsteSeite(ev, Bag, aGrid, i_loop, LinienEnde + Linie, MaxZeilen, DatumT.Teilnehmer) Then

                ' On the last row, with the whole-page option checked, control jumps to LinieX.
                ' From there it adds empty ruled rows with the same separators until
                ' Bag.NächsteSeite reports the page full at a group boundary.
                If i_loop >= aGrid.RowCount - 1 And LinienEnde <= MaxZeilen And FHTMFrage.OptionGanzeSeite.Checked = True Then
                    GoTo LinieX
Linie1:
                    ZeilenZaehl = ZeilenZaehl + 1
                    LinienEnde = LinienEnde + 0.75
                    If ZeilenZaehl < DatumT.Teilnehmer Then
                        LinienEnde = LinienEnde + 0.75
                        Bag.LinieQ(ev, False, TxtL, TxtB, Linie + LinienEnde, 7, 55)
                    Else
                        ZeilenZaehl = 0
                        LinienEnde = LinienEnde + 0.75
                        Bag.LinieQ(ev, False, TxtL, TxtB, Linie + LinienEnde, 0, 96)
                    End If
LinieX:
                    If Not (Bag.NächsteSeite(ev, LinienEnde + Linie, DatumT.Teilnehmer, 1.5) And ZeilenZaehl = 0) Then GoTo Linie1
                End If

                ' Closes the page: it extends the column lines down to LinienEnde and draws the
                ' outer frame from the header top (i - 1).
                Bag.Linie(ev, False, TxtL, TxtB, "0,6,28,19,8,8,13,13,", LinienEnde, Linie)
                Bag.Linie(ev, True, TxtL, TxtB, "0," & (DSeitenL - 2).ToString() & ",", LinienEnde + 3.8, i - 1)
                Bag.LinieQ(ev, True, TxtL, TxtB, Linie + LinienEnde, 0, 96)

                Bag.EndeDokument(ev, TxtL, TxtB, LinienEnde + Linie, 0, 0, False, False)
                ' The job ends at the last grid row, or when the next row has an empty column 1.
                If i_loop >= aGrid.RowCount - 1 Then GoTo LinieZ
                If aGrid.Rows(i_loop + 1).Cells(1).Value = "" Then GoTo LinieZ

                ev.HasMorePages = True
                ' Stores the next row and resets LinienEnde, so the next call starts with a fresh
                ' header.
                LetzterEintrag = i_loop + 1
                LinienEnde = 0
                Schrift.Dispose()
                Exit Sub
            End If

        Next i_loop
LinieZ:
        ev.HasMorePages = False
        Bag = Nothing
        Schrift.Dispose()
    End Sub

    Private Sub PD_ViererEinzel_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_ViererEinzel.QueryPageSettings
        ' This local shadows the form's LetzterEintrag, so scanning the paper sizes cannot move
        ' the print position.
        Dim LetzterEintrag As Short
        Dim SeitenBreit, DSeitenL As Single
        Dim TestPSize As System.Drawing.Printing.PaperSize

        DSeitenL = 97
        TxtL = 2
        e.PageSettings.Landscape = False

        ' Takes the first A4 entry from PD_Vierer's paper list; if there is none, the current
        ' paper size stays.
        For LetzterEintrag = 0 To PD_Vierer.PrinterSettings.PaperSizes.Count - 1
            TestPSize = PD_Vierer.PrinterSettings.PaperSizes.Item(LetzterEintrag)
            If (TestPSize.Kind = Printing.PaperKind.A4) Then
                e.PageSettings.PaperSize = PD_Vierer.PrinterSettings.PaperSizes.Item(LetzterEintrag)
                Exit For
            End If
        Next

        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch, so times 0.254 it is in millimetres. Example:
        ' 827 gives about 210 mm, and the left margin becomes (210 - 97*2)/2 = 8.
        SeitenBreit = e.PageSettings.PrintableArea.Width * 0.254F
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
        With e.PageSettings.Margins
            .Left = (SeitenBreit - DSeitenL * TxtL) / 2
            .Top = 10
        End With
    End Sub

    Private Sub List2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List2.MouseDown
        Erstelle_Listliste()
    End Sub

    Private Sub List2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List2.MouseUp
        Dim AlteKlasse As String
        Dim i_loop As Short

        ' Does nothing while ErsterStart is set, which avoids rerunning the evaluation during form
        ' setup.
        If ErsterStart = True Then Exit Sub

        List2.Refresh()

        ' The old class string is kept so the grid is rebuilt only when the resulting set of
        ' classes changes.
        AlteKlasse = AltKlasse
        AltKlasse = ""
        For i_loop = 0 To List2.Items.Count - 1

            If List2.GetItemCheckState(i_loop) = CheckState.Checked Then
                ' Langform is passed as a parameter; FileNr and TurnierNr are built into the SQL
                ' text.
                command.CommandText = "SELECT Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and Langform = ?"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("Langform", List2.Items(i_loop).ToString())
                dataReader = command.ExecuteReader()

                While dataReader.Read()
                    ' Each match adds " Klasse, ". Example: classes A and B give " A,  B, ".
                    AltKlasse = AltKlasse & " " & dataReader("Klasse") & ", "
                End While

                dataReader.Close()
                command.Parameters.Clear()
            End If

        Next

        ' An unchanged string leaves the grid as it is; otherwise Grid1 is emptied before
        ' Spielauswertung refills it.
        If AlteKlasse = AltKlasse Then Exit Sub
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        With Grid1
            .RowCount = 0
            .Refresh()
        End With

        Spielauswertung("")
    End Sub

    Private Sub List3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List3.MouseDown
        Erstelle_Listliste()
    End Sub

    Private Sub List3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List3.MouseUp
        Dim i_loop As Short
        Dim NetKlasseAlt As String

        If ErsterStart = True Then Exit Sub
        List3.Refresh()
        NetKlasseAlt = NetKlasse
        NetKlasse = ""
        For i_loop = 0 To List3.Items.Count - 1

            If List3.GetItemChecked(i_loop) = True Then
                ' Stores 1-based item positions. Example: items 0 and 2 checked give " 1,  3, ".
                NetKlasse = NetKlasse & " " & (i_loop + 1).ToString() & ", "
            End If

        Next
        If NetKlasseAlt = NetKlasse Then Exit Sub
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        With Grid1
            .RowCount = 0
            .Refresh()
        End With

        Spielauswertung("")
    End Sub


    Private Sub FVierer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens the help topic set in HelpContextID.
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            WinHelp(Me, HelpContextID)
        End If
    End Sub

End Class
