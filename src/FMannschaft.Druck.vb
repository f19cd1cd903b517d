' Prints the rows of GridStart page by page, writes a plain-text summary of the tournament
' settings and courses, and moves entries between GridNamen and GridStart by dragging.
' PD_Druck_PrintPage is called once per page and picks up from LaufCombo (the ComboBox1 item) and
' LetzterEintrag (the grid row), so pages break only where a group ends. The mouse handlers share
' NDrag, SDrag and dragBoxFromMouseDown: MouseDown arms the drag box, MouseMove sets the flags and
' the drop cursor once the pointer leaves the box, and MouseUp does the transfer and clears both
' flags.
Imports ValteVio.MODULE1
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing

Partial Friend Class FMannschaft
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NDrag marks a drag that moves an entry from GridNamen into GridStart, and SDrag marks a drag
    ''' that starts in GridStart. Every MouseUp path resets both to False.
    ''' </summary>
    Dim NDrag, SDrag As Boolean
    ''' <summary>
    ''' Rectangle.Empty means no drag is armed; a drag only counts once the pointer leaves this box.
    ''' </summary>
    Dim dragBoxFromMouseDown As Rectangle
    Dim GridColordone As Boolean
    ''' <summary>
    ''' Group number of the rows now being printed; a group ends when column 0 of the next row
    ''' differs from it.
    ''' </summary>
    Private NrGrid As Short

    Private Sub PD_Druck_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Druck.PrintPage
        Dim Schrift As New Drawing.Font("Arial", 10)
        Dim Size As New SizeF, SchriftB, limit, UL, SpaltenBreite As Single, neueSeite, KeineGefunden As Boolean
        SpaltenBreite = 85
        Dim drucken As Bagger, LL As Single, Zeile, gefulltrandoben As Single, Spalten As Short
        Dim Ausgabe, Ausgabe1, Ausgabe2, Aktion As String, akleer As Boolean, io, Pos, WP2 As Single
        Dim DatumT As DatumTyp, GridAnz, WzeileS0, WzeileS1, WP As Short
        drucken = New Bagger

        ' The first record of Datum.dat gives Turnierart, Teilnehmer and the other settings that
        ' shape the layout below.
        Dim tntf As Long = FreeFile()
        FileOpen(tntf, "Datum.dat", OpenMode.Random, , , Len(DatumT))
        FileGet(tntf, DatumT, 1)
        FileClose(tntf)

        ' The page unit is set before any measuring, so the font height and every position below
        ' are in millimetres.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = Schrift.GetHeight(ev.Graphics)
        ' MarginBounds is in hundredths of an inch, and 0.254 turns it into millimetres, so
        ' GridAnz is the number of text lines that fit. For example, a height of 900 gives 228.6
        ' mm, and with a 4 mm font that is 57 lines.
        GridAnz = 0.254F * ev.MarginBounds.Height / Schrift.GetHeight(ev.Graphics)
        Dim DV As DataGridView = GridStart
        Spalten = Val(DV(11, LetzterEintrag).Value)
        Dim tntc As Short
        Aktion = "-1,8,7,26,8,8,26,"
        ' m_CurrentPage and LaufCombo only ever count up here, so they must be reset before each
        ' new print job.
        m_CurrentPage += 1
        ' Each pass handles one ComboBox1 item, whose Text is used as the heading for its rows.
        While LaufCombo <> ComboBox1.Items.Count
            ComboBox1.SelectedIndex = LaufCombo
            WzeileS0 = 0

            For tntc = LetzterEintrag To DV.RowCount - 1
                ' At the start of an item, one empty row is added so that DV.Rows(tntc + 1) stays
                ' in range for the last real row. It is removed again after Naechste.
                If tntc = 0 Then
                    DV.Rows.Add()
                    NrGrid = 1
                    ' When an earlier item already printed on this page, the new item's heading
                    ' goes inline. Otherwise the page header below prints it.
                    If ComboBox1.SelectedIndex > 0 And LL > 0 Then
                        LL += 1
                        drucken.DZeile(ev, TxtL, TxtB, Zeile + LL, ComboBox1.Text & "#", "1,", "Links", False, 13, False, False)
                        LL += 1
                        drucken.LinieQ(ev, False, TxtL, TxtB, Zeile + LL, 0, SpaltenBreite - 1)
                        WP2 = LL + Zeile
                    End If
                End If

                ' LL = 0 means nothing has been printed on this page yet, so the column header is
                ' drawn first.
                If LL = 0 Then
                    If m_CurrentPage = 1 Then
                        drucken.Ueberschrift2(ev, TxtL, TxtB, ComboBox1.Text, "", SpaltenBreite - 1, Zeile, "")
                        Zeile -= 0.5
                    Else

                        Zeile = 1
                    End If
                    ' Stores the top of the frame so that the closing Linie call at the page end
                    ' can start from it.
                    gefulltrandoben = Zeile
                    drucken.LinieQ(ev, True, TxtL, TxtB, Zeile - 1, 0, SpaltenBreite - 1)
                    ' For Turnierart 0, akleer stops the separator lines between changing column 9
                    ' values.
                    If DatumT.Turnierart = 0 Then akleer = True
                    drucken.DZeile(ev, TxtL, TxtB, Zeile - 0.25, drucken.MaxT(ev, TxtL, TxtB, 7, GridStart.Columns.Item(0).Name, False) & "#" & drucken.MaxT(ev, TxtL, TxtB, 6, GridStart.Columns.Item(1).Name, False) & "#" & drucken.MaxT(ev, TxtL, TxtB, 9, GridStart.Columns.Item(2).Name, False) & "#" & drucken.MaxT(ev, TxtL, TxtB, 9, GridStart.Columns.Item(3).Name, False) & "#", "4.5,7.5,34.5,7,", "Mitte", False, 0, False, False)
                    drucken.LinieQ(ev, False, TxtL, TxtB, Zeile + 0.5, 0, SpaltenBreite - 1)
                    drucken.Linie(ev, False, TxtL, TxtB, "0,7,34,8,34,", 1.5, Zeile - 1)
                    drucken.DZeile(ev, TxtL, TxtB, Zeile + 1.5, ComboBox1.Text & "#", "1,", "Links", False, 13, False, False)
                    drucken.DZeile(ev, TxtL, TxtB, Zeile + 2.2, res("331") + " " + m_CurrentPage.ToString + "#", SpaltenBreite - 1 & ",", "Rechts", False, 0, False, False)
                    drucken.LinieQ(ev, False, TxtL, TxtB, Zeile + 2.8, 0, SpaltenBreite - 1)
                    Zeile += 2.8


                    WP2 = Zeile


                End If
                WzeileS0 += 1
                LL += 1
                drucken.DZeile(ev, TxtL, TxtB, Zeile + LL, drucken.MaxT(ev, TxtL, TxtB, 13, DV(1, tntc).Value, False) & "#" & drucken.MaxT(ev, TxtL, TxtB, 13, DV(3, tntc).Value, False) & "#", "9,42,", "Links", False, 0, False, False)
                ' In these cases column 2 is printed on every row. Otherwise it is printed once
                ' per group, beside the group number.
                If DatumT.Turnierart = 0 Or Team_Einzel(DatumT.Turnierart) Then
                    drucken.DZeile(ev, TxtL, TxtB, Zeile + LL, DV.Rows.Item(tntc).Cells(2).Value & "#", "46.5,", "Mitte", False, 0, False, False)
                End If
                ' The group ends here because the next row, possibly the added empty row, carries
                ' a different number in column 0.
                If Val(DV.Rows(tntc + 1).Cells(0).Value) <> NrGrid Then
                    UL = LL + Zeile + 1
                    drucken.Linie(ev, False, TxtL, TxtB, "0,7,34,8,34,", UL - WP2, WP2)
                    ' WP keeps the height of the group just closed, which the page-fit test uses
                    ' as an estimate for the next group.
                    WP = UL - WP2
                    LL += 1
                    WP2 = LL + Zeile
                    drucken.LinieQ(ev, False, TxtL, TxtB, Zeile + LL, 0, SpaltenBreite - 1)
                    ' Centres the group number over its rows. With Teilnehmer 4 and rows printed
                    ' at LL 6 to 9, LL is now 10, so the text goes at Zeile + 7.5.
                    drucken.DZeile(ev, TxtL, TxtB, Zeile + LL - 0.5 - DatumT.Teilnehmer / 2, drucken.MaxT(ev, TxtL, TxtB, 7, DV.Rows.Item(tntc).Cells(0).Value, False) & "#", "4.75,", "Mitte", False, 0, False, False)
                    If Team_Einzel(DatumT.Turnierart) = False Then
                        drucken.DZeile(ev, TxtL, TxtB, Zeile + LL - 0.5 - DatumT.Teilnehmer / 2, DV.Rows.Item(tntc).Cells(2).Value & "#", "46.5,", "Mitte", False, 0, False, False)
                    End If
                    NrGrid += 1
                    WzeileS0 = 0
                Else
                    If tntc < DV.RowCount - 1 Then
                        Spalten = Val(DV.Rows.Item(tntc).Cells(9).Value)
                        Dim Spalten2 As Short = Val(DV.Rows.Item(tntc + 1).Cells(9).Value)
                        If Spalten <> Spalten2 And akleer = False Then
                            LL += 1
                            drucken.LinieQ(ev, False, TxtL, TxtB, LL + Zeile, 15, 69)
                        End If
                    End If
                End If

                ' Page breaks are tested only right after a group ends. For example, with GridAnz
                ' 57, Zeile 3.8, LL 45 and WP 8, the sum 56.8 reaches 56, so the page closes.
                If WzeileS0 = 0 And (tntc >= DV.RowCount - 2 Or LL + Zeile + WP >= GridAnz - 1 Or KeineEinträge(tntc, DV.RowCount)) Then
                    ' The height LL + 3.8 from gefulltrandoben - 1 ends at Zeile + LL, because
                    ' Zeile was raised by 2.8 after the header.
                    drucken.Linie(ev, True, TxtL, TxtB, "0," & (SpaltenBreite - 2).ToString & ",", LL + 3.8, gefulltrandoben - 1)
                    If LaufCombo = (ComboBox1.Items.Count() - 1) Then
                        drucken.EndeDokument(ev, TxtL, TxtB, LL + Zeile, 0, 0, False, False)
                    End If
                    ' When the item's rows are used up, printing moves on to the next item on the
                    ' same page. LL stays above 0, so that item gets an inline heading.
                    If tntc >= DV.RowCount - 2 Or KeineEinträge(tntc, DV.RowCount) Then
                        GoTo Naechste
                    Else
                        ev.HasMorePages = True
                        LL = 0
                        ' The next page resumes at the first row of the next group, and LL = 0
                        ' makes it print the header again.
                        LetzterEintrag = tntc + 1
                        Schrift.Dispose()
                        Exit Sub
                    End If

                End If


            Next tntc
Naechste:
            LetzterEintrag = 0
            LaufCombo += 1
            ' Removes the empty row that was added when this item began.
            DV.Rows.RemoveAt(DV.RowCount - 1)
        End While
        ' Reached only after every ComboBox1 item is printed, which ends the job.
        ev.HasMorePages = False
        drucken = Nothing
        Schrift.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub Schreibe_Txt()
        Dim s0, s1, s2, sp As String
        Dim Zeilenrest As String = "     ", DatumT As DatumTyp, PlatzZuo As PlatzZuordnungsTyp
        Dim i, FNr, GrFeld As Short
        Dim Grund(0) As Short
        FNr = FreeFile()
        FileOpen(FNr, "Datum.dat", OpenMode.Random, , , Len(DatumT))
        FileGet(FNr, DatumT, 1)
        FileClose(FNr)
        ' Each part of the summary ends with VBTrenn: name and tournament, date, type with the 9
        ' or 18 hole count, play type, and the vw text.
        s0 = TurnierName() + " - " + RTrim(DatumT.Turnier) + VBTrenn
        s0 += res("650") & " " & SchreibDat(DatumT.Datum, False) + VBTrenn
        s1 = IIf(DatumT._9Lochturnier, "9", "18")
        s0 += Turnierart(DatumT.Turnierart, Nothing) + " - " + s1 + " " + res("548") + VBTrenn 'Loch
        ' Types 1, 2, 6 and 8 take their play type from SpArtE_0; every other type takes it from
        ' SpArt_0.
        Select Case DatumT.Turnierart
            Case 1, 2, 6, 8
                sp = DatumT.SpArtE_0
            Case Else
                sp = DatumT.SpArt_0
        End Select
        s1 = Art(sp)
        s0 += s1 + VBTrenn
        s1 = IIf(DatumT.vw, res("549"), res("550"))
        s0 += s1 + VBTrenn
        Dim TaCa As String = ""
        s0 = s0 + TaCa + VBTrenn
        FileOpen(FNr, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzZuo))
        ' Each fixed-length record of PlatzOrd.dat adds one course line; an empty file adds none.
        For i = 1 To LOF(FNr) / Len(PlatzZuo)
            FileGet(FNr, PlatzZuo, i)
            ' AbschlagGeschlecht 0 selects text 171; any other value selects text 170.
            s2 = IIf(PlatzZuo.AbschlagGeschlecht = 0, res("171") + ":", res("170") + ":")
            s1 = "Platz=" + RTrim(PlatzZuo.Name) + Zeilenrest + "Par: " + PlatzZuo.PPar.ToString + Zeilenrest + "Slope: " + PlatzZuo.Slope.ToString + Zeilenrest + "Course rating: " + String.Format("{0:0.0}", PlatzZuo.CR) + Zeilenrest + s2 + " " + Schreib_Farbe(PlatzZuo.Farbe, False)
            s0 += s1 + VBTrenn
        Next i
        FileClose(FNr)
        Tod("Ü.txt")

        ' The text is written in binary mode from byte 1, directly after Tod("Ü.txt") is called.
        FileOpen(FNr, "Ü.txt", OpenMode.Binary)
        FilePut(FNr, s0, 1)
        FileClose(FNr)
    End Sub
    Private Sub FMannschaft_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 opens help at this form's HelpContextID.
            WinHelp(Me, HelpContextID)
        End If
    End Sub

    ' As in FStartliste: a click picks the row (BeschrifteNeueReihe sets AlteReihe and AltesTeam), and the drag
    ' box starts the drag that MouseMove and MouseUp handle once the pointer leaves it.
    Private Sub GridStart_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridStart.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(e.X, e.Y)
        If e.Button <> MouseButtons.Left Or hti.RowIndex = -1 Then Exit Sub
        BeschrifteNeueReihe(CShort(hti.RowIndex))
        ' The box is DragSize wide and centred on the press point. For a 4×4 size and a press at
        ' (100,50), it is (98,48,4,4).
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub
    Private Sub GridNamen_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridNamen.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        If e.Button <> MouseButtons.Left Or GridNamen.HitTest(e.X, e.Y).RowIndex = -1 Then Exit Sub
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub

    Private Sub GridNamen_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridNamen.MouseMove
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                If GridColordone = False Then
                    GridColordone = True
                End If
                NDrag = True
                SDrag = False
                ' The pointer position is relative to GridNamen, so GridStart's bounds are shifted
                ' by GridNamen's offsets. The right 6 pixels of GridStart are excluded.
                If (e.X < GridStart.Left + GridStart.Width - 6 - GridNamen.Left And e.X > GridStart.Left - GridNamen.Left And e.Y > GridStart.Top - GridNamen.Top) And e.Y < GridStart.Height Then
                    Cursor.Current = MyDropCursor
                    NDrag = True
                Else
                    Cursor.Current = MyDragCursor
                    NDrag = False
                End If
            End If
        End If

    End Sub

    Private Sub GridNamen_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridNamen.MouseUp
        e = MausBeimLoslassen(GridNamen, e)
        ' A drop happens only if the last MouseMove set the drop cursor.
        If Cursor.Current.Equals(MyDropCursor) Then
            ' Turns the GridNamen point into GridStart coordinates. With GridNamen.Left 400,
            ' GridStart.Left 10 and e.X 20, the result is 410.
            Dim PosTrefferX As Short = GridNamen.Left - GridStart.Left + e.X
            Dim PosTrefferY As Short = GridNamen.Top - GridStart.Top + e.Y
            Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(PosTrefferX, PosTrefferY)
            If hti.RowIndex = -1 Then GoTo Ende
            If SDrag And hti.RowIndex = AlteReihe Then GoTo Ende
            If SDrag Then Transfer_StartStart(AlteReihe, hti.RowIndex)
            Dim RowSelected As Short = MODULE1.RowSelected(GridNamen)
            If NDrag Then
                ' Rows whose column 10 holds 1 do not accept a name.
                If Val(GridStart.Rows(hti.RowIndex).Cells(10).Value) = 1 Then GoTo Ende
                Transfer_NameStart(RowSelected, hti.RowIndex)
            End If
            BeschrifteNeueReihe(hti.RowIndex)
        End If
Ende:
        NDrag = False
        SDrag = False
    End Sub

    Private Sub GridNamen_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseWheel
    End Sub

    Private Sub GridNamen_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridNamen.SelectionChanged
        ' Records the last selected name row in LetzteNamenreihe.
        Dim ZeileSelectiert As Short = RowSelected(GridNamen)
        LetzteNamenreihe = ZeileSelectiert
    End Sub

    Private Sub GridStart_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridStart.MouseMove
        ' Releasing the left button or using another button cancels any pending drag.
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            dragBoxFromMouseDown = Rectangle.Empty
            SDrag = False
            NDrag = False
            Exit Sub
        End If

        If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
            ' And binds tighter than Or, so the drop cursor shows over GridStart itself or over
            ' the area of GridNamen.
            If e.X > 0 And e.X < GridStart.Width - 6 And e.Y > 0 And e.Y < GridStart.Height Or e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12 And e.Y > GridNamen.Top - GridStart.Top And e.Y < GridNamen.Height Then
                Cursor.Current = MyDropCursor
                SDrag = True
            Else
                Cursor.Current = MyDragCursor
                SDrag = False
                NDrag = False
            End If
        End If

    End Sub

    Private Sub GridStart_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridStart.MouseUp
        e = MausBeimLoslassen(GridStart, e)
        ' Nothing is done unless MouseMove marked a drag.
        If NDrag = False And SDrag = False Then Exit Sub
        Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(e.X, e.Y)
        Dim RowSelectedS As Short = RowSelected(GridStart), RowSelectedN As Short = RowSelected(GridNamen)
        If Cursor.Current.Equals(MyDropCursor) Then
            ' A drop over GridNamen moves the selected start row back to the names, unless column
            ' 10 of that row holds 1.
            If e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12 And e.Y >= 0 And e.Y < GridNamen.Height Then 'Name in grid fallen lassen
                If Val(GridStart.Rows(RowSelectedS).Cells(10).Value) = 1 Then GoTo Ende
                NDrag = True
                Transfer_StartName(RowSelectedS)
                SortiereNamen()
            Else
                If hti.RowIndex = -1 Then GoTo Ende
                ' Dropping onto a row with the same column 9 value as AltesTeam does nothing.
                If AltesTeam = Val(GridStart.Rows(hti.RowIndex).Cells(9).Value) And SDrag Then GoTo Ende
                If SDrag Then
                    ' A start-to-start move is refused if either the source row or the target row
                    ' has 1 in column 10.
                    If Val(GridStart.Rows(RowSelectedS).Cells(10).Value) = 1 Or Val(GridStart.Rows(hti.RowIndex).Cells(10).Value) = 1 Then GoTo Ende
                    Transfer_StartStart(AlteReihe, hti.RowIndex)
                    SortiereNamen()
                End If
                If NDrag Then
                    Transfer_NameStart(RowSelectedN, hti.RowIndex)
                End If
                BeschrifteNeueReihe(hti.RowIndex)
            End If
        End If
Ende:
        NDrag = False
        SDrag = False

    End Sub

End Class
