' Prints the start list held in GridStart page by page, and handles the form's start-mode inputs
' and drag-and-drop of entries between GridNamen and GridStart. Printing spans several PrintPage
' calls: LetzterEintrag and m_CurrentPage carry the position from one page to the next, and pages
' end only after the last row of a flight. Drag-and-drop runs in three steps: MouseDown records a
' drag box, MouseMove picks the cursor and sets NDrag or SDrag, and MouseUp uses those flags to
' choose the transfer routine and then clears them.
Imports System.IO
Imports System.Drawing.Printing

Partial Friend Class FStartliste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while a drag that started in GridNamen is over GridStart and would drop a name into the
    ''' start list.
    ''' </summary>
    Dim NDrag As Boolean
    ''' <summary>
    ''' True while a drag of a start-list row is over GridStart or GridNamen, so a drop moves or
    ''' removes that entry.
    ''' </summary>
    Dim SDrag As Boolean
    ''' <summary>
    ''' Compared in GridStart_MouseUp with column 11 of the target row, so a drop onto a row holding
    ''' the same value is ignored.
    ''' </summary>
    Dim AltesTeam As Short
    ''' <summary>
    ''' Rectangle of SystemInformation.DragSize centred on the left-click point; Rectangle.Empty
    ''' means no drag is pending.
    ''' </summary>
    Dim dragBoxFromMouseDown As Rectangle
    Dim MyDragCursor, MyDropCursor As Cursor
    Dim GridColordone As Boolean
    ''' <summary>
    ''' Grid row where the next printed page resumes; PrintPage sets it to the row after the last
    ''' one printed.
    ''' </summary>
    Dim LetzterEintrag As Short
    ''' <summary>
    ''' Page counter shown in each page's footer; page 1 is the only page that gets the full
    ''' heading.
    ''' </summary>
    Dim m_CurrentPage As Short
    Dim au, aw As String

#Region "Drucken"
    ''' <summary>
    ''' Draws one page per call and sets HasMorePages, so the printer calls it again until the last
    ''' row is printed. Vertical positions are counted in text lines (zeile plus the offset s2), and
    ''' DZeile turns them into positions with TxtB, the font height in millimetres.
    ''' </summary>
    Private Sub PD_Druck_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Druck.PrintPage
        Dim s1, s2, s3, zeile, ypos As Single
        Dim Überschrift2, TabLinks, ST, STT As String
        Dim PlatzWahl As Boolean
        Dim Sfont As New System.Drawing.Font("Arial", 10)
        Dim g2 As SizeF
        Dim dog As Bagger
        Dim TgaFile As Long
        Dim TgaRecord As PlatzZuordnungsTyp
        Dim g As Single = 92

        g2 = New SizeF()
        dog = New Bagger
        TgaFile = FreeFile()
        FileOpen(TgaFile, "PlatzOrd.dat", OpenMode.Random, , , Len(TgaRecord))
        FileGet(TgaFile, TgaRecord, 1) ' Getting Data from File
        FileClose(TgaFile)

        ' Millimetre units make the column positions passed as strings to DZeile and Linie
        ' millimetre offsets.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = Sfont.GetHeight(ev.Graphics)

        Dim LinesPerPage As Short = 0.254F * ev.MarginBounds.Height / Sfont.GetHeight(ev.Graphics)
        Dim x, t As Integer
        With GridStart
            Dim ZeilenZähler As Short = 0
            Dim E1, E2 As Short
            E1 = Val(GridStart.Rows(LetzterEintrag).Cells(11).Value)

            ' On the first page an empty row is appended to the grid; it is removed again once the
            ' last page is done.
            If LetzterEintrag = 0 Then .Rows.Add()
            TabLinks = "-1,8,7,26,8,8,26,"
            m_CurrentPage += 1
            Überschrift2 = Turnierart(Tage.Turnierart) & " · " & Startlist_Spielart(Tage)

            For p As Short = LetzterEintrag To .RowCount - 1
                If zeile = 0 Then
                    ST = IIf(Tage.Mannschaft, "Team", "Club")
                    ' Only page 1 prints the heading, which sets s2; later pages start the table
                    ' one line from the top.
                    If m_CurrentPage = 1 Then
                        dog.Ueberschrift2(ev, TxtL, TxtB, Me.au, Me.aw, g - 1, s2, "")
                    Else
                        s2 = 1
                    End If
                    dog.LinieQ(ev, False, TxtL, TxtB, s2 - 1, 0, g - 1)
                    ' Turnierart 0 sets PlatzWahl, and this turns off the lines drawn between
                    ' teams further down.
                    If Tage.Turnierart = 0 Then PlatzWahl = True
                    dog.DZeile(ev, TxtL, TxtB, s2 - 0.25, dog.MaxT(ev, TxtL, 10, 7, res(1132) & "#", False) & dog.MaxT(ev, TxtL, 10, 7, "Start#", False) & dog.MaxT(ev, TxtL, 10, 6, GridStart.Columns(1).Name, False) & "#" & dog.MaxT(ev, TxtL, 10, 9, res("444") & "#", False) & dog.MaxT(ev, TxtL, 10, 10, res("445") & "#", False), "4.5,7.5,7.25,34.5,8,", "Mitte", True, 0, False, False)
                    dog.DZeile(ev, TxtL, TxtB, s2 - 0.25, res("92") & "#" & ST & "#", "23.75,42.75,", "Links", True, 0, False, False)
                    dog.LinieQ(ev, False, TxtL, TxtB, s2 + 0.5, 0, g - 1)

                    dog.Linie(ev, False, TxtL, TxtB, "0,7,7,7,27,8,8,26,", 1.5, s2 - 1)
                    dog.DZeile(ev, TxtL, TxtB, s2 - 2, res("331") & " " & m_CurrentPage.ToString & "#", g - 1 & ",", "Rechts", False, 0, False, False)

                    s2 = s2 + 0.5
                    s1 = s2
                End If
                x += 1
                t += 1
                ZeilenZähler += 1
                zeile += 1

                ' Column 3 is printed on every row, cut to fit 25 mm.
                dog.DZeile(ev, TxtL, TxtB, s2 + zeile, dog.MaxT(ev, TxtL, 10, 25, GridStart.Rows(p).Cells(3).Value, False) & "#", "23.75,", "Links", False, 0, False, False)

                ' Turnierart 0 prints column 7 as the fourth column, any other type prints column
                ' 6.
                Dim Spalte As Short = IIf(Tage.Turnierart = 0, 7, 6)
                If GridStart.Rows(p).Cells(Spalte).Value <> Nothing Then dog.DZeile(ev, TxtL, TxtB, s2 + zeile, dog.MaxT(ev, TxtL, 10, 7, SStamm(KiP(GridStart.Rows(p).Cells(Spalte).Value)), False) & "#", "53.5,", "Mitte", False, 0, False, False)

                ' For team formats, column 4 is printed once per group of Tage.Teilnehmer rows,
                ' centred over the group: with 4 players the fourth row at zeile 8 prints at 8 −
                ' 1.5 = 6.5. The counter x is local, so each page starts counting again.
                If Not Team_Einzel(Tage.Turnierart) Then
                    If x = Tage.Teilnehmer Then
                        ' A value of "Pro" is written back into the grid as "0" before printing,
                        ' so the grid itself changes.
                        If GridStart.Rows(p).Cells(4).Value = "Pro" Then GridStart.Rows(p).Cells(4).Value = "0"
                        dog.DZeile(ev, TxtL, TxtB, s2 + zeile - (Tage.Teilnehmer - 1) / 2, dog.MaxT(ev, TxtL, 10, 7, GridStart.Rows(p).Cells(4).Value, False) & "#", "61.5,", "Mitte", False, 0, False, False)
                        x = 0
                    End If
                Else
                    dog.DZeile(ev, TxtL, TxtB, s2 + zeile, dog.MaxT(ev, TxtL, 10, 7, GridStart.Rows(p).Cells(4).Value, False) & "#", "61.5,", "Mitte", False, 0, False, False)
                End If

                ' Column 5 is likewise printed once per group, centred, for team events other than
                ' Turnierart 0, and on every row otherwise.
                If Tage.Mannschaft And Tage.Turnierart <> 0 Then
                    If t = Tage.Teilnehmer Then
                        dog.DZeile(ev, TxtL, TxtB, s2 + zeile - (Tage.Teilnehmer - 1) / 2, dog.MaxT(ev, TxtL, 10, 24, GridStart.Rows(p).Cells(5).Value, False) & "#", "66.5,", "Links", False, 0, False, False)
                        t = 0
                    End If
                Else
                    dog.DZeile(ev, TxtL, TxtB, s2 + zeile, dog.MaxT(ev, TxtL, 10, 24, GridStart.Rows(p).Cells(5).Value, False) & "#", "66.5,", "Links", False, 0, False, False)
                End If

                ' DividerHeight 1 marks the last row of a flight. There the flight number, start
                ' time and tee are printed, raised by half of UpDown1's value so they sit beside
                ' the flight, then a line is drawn and one line of space added.
                If GridStart.Rows(p).DividerHeight = 1 Then
                    ' In AM/PM mode the time text is split: the first five characters go on one
                    ' line and the last two under them, so "08:30 AM" prints as "08:30" and "AM".
                    ST = IIf(AMPM = True, Microsoft.VisualBasic.Left(GridStart.Rows(p).Cells(2).Value, 5), GridStart.Rows(p).Cells(2).Value)
                    STT = If(AMPM = True, Microsoft.VisualBasic.Right(GridStart.Rows(p).Cells(2).Value, 2), "")
                    ZeilenZähler = 0
                    dog.LinieQ(ev, False, TxtL, TxtB, s2 + zeile + 1, 0, g - 1)
                    dog.DZeile(ev, TxtL, TxtB, s2 + zeile - Val(UpDown1.Value) / 2, dog.MaxT(ev, TxtL, 10, 7, GridStart.Rows(p).Cells(0).Value, False) & "#" & dog.MaxT(ev, TxtL, 10, 7, ST & "#", False) & dog.MaxT(ev, TxtL, 10, 7, "Tee#", False), "4.5,7.5,7.0,", "Mitte", False, 0, False, False)

                    dog.DZeile(ev, TxtL, TxtB, s2 + zeile + 1 - Val(UpDown1.Value) / 2, STT & "#" & GridStart.Rows(p).Cells(1).Value & "#", "12,7,", "Mitte", False, 0, False, False)
                    zeile += 1
                End If

                ' When column 11 changes between this row and the next, a short line from 22 to 69
                ' mm marks the border between teams. It is skipped at a flight end, which already
                ' has its own full line.
                If p < (GridStart.RowCount - 1) Then
                    E1 = Val(GridStart.Rows(p).Cells(11).Value)
                    E2 = Val(GridStart.Rows(p + 1).Cells(11).Value)
                    If E1 <> E2 And Not PlatzWahl Then
                        If Not GridStart.Rows(p).DividerHeight = 1 Then
                            dog.LinieQ(ev, False, TxtL, TxtB, zeile + s2 + 1, 22, 69)
                            zeile += 1
                        End If
                    End If
                End If

                ' ZeilenZähler is 0 only right after a flight end, so a page can end only between
                ' flights. It ends when the rows run out, when NächsteSeite finds the next flight
                ' would not fit, or when KeineEinträge reports no further entries.
                If ZeilenZähler = 0 And (p >= .RowCount - 1 Or dog.NächsteSeite(ev, zeile + s2, Val(UpDown1.Value), 1.5) Or KeineEinträge(p, .RowCount)) Then
                    dog.Linie(ev, False, TxtL, TxtB, "0,7,7,7,27,8,8,26,", zeile, s1)
                    dog.EndeDokument(ev, TxtL, TxtB, zeile + s2, 0, 0, False, False)
                    ' On the last row the loop is left for the cleanup below. Otherwise the page
                    ' is closed, the next row is saved and PrintPage returns with HasMorePages
                    ' set.
                    If p >= (.RowCount - 1) Or KeineEinträge(p, .RowCount) Then Exit For
                    ev.HasMorePages = True
                    zeile = 0
                    LetzterEintrag = p + 1
                    Sfont.Dispose()
                    Exit Sub
                End If
            Next p

            FileClose(1)
            Sfont.Dispose()
            ev.HasMorePages = False
            dog = Nothing
            ' Removes the empty row added on the first page.
            .Rows.RemoveAt(.RowCount - 1)
            Cursor.Current = Cursors.Default
        End With
    End Sub
#End Region
#Region "Drag Drop"
    Private Sub FStartliste_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then WinHelp(Me, HelpContextID)
    End Sub

    ''' <summary>
    ''' Each start-mode choice and each tee or interval edit sets GChange.
    ''' </summary>
    Private Sub StartNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartNormal.CheckedChanged
        GChange = True
    End Sub
    Private Sub StartKanone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartKanone.CheckedChanged
        GChange = True
    End Sub
    Private Sub Start2Tees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start2Tees.CheckedChanged
        GChange = True
    End Sub

    Private Sub TFlightzahl_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TFlightzahl.Enter
        ' Puts the caret after the existing text when the box gets focus.
        TFlightzahl.SelectionStart = Len(TFlightzahl.Text)
    End Sub
    Private Sub TIntervall_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIntervall.Enter
        TIntervall.SelectionStart = Len(TIntervall.Text)
        ' Saves the text as it was on entering in Tag, for later comparison with the edited value.
        TIntervall.Tag = TIntervall.Text
    End Sub
    Private Sub TIntervall_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TIntervall.KeyPress
        KeyPressEvents(TIntervall, e)
    End Sub
    Private Sub TTee_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTee.Leave
        ' An empty, non-numeric or zero entry is replaced by the tee in the first grid row.
        If Val(TTee.Text) = 0 Then TTee.Text = GridStart.Rows(0).Cells(1).Value
    End Sub
    Private Sub TTee2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTee2.Leave
        ' A zero second tee is filled from the first row whose flight number is 2, but only with a
        ' two-tee start and more than one flight. In every other case, or if no such row exists,
        ' it becomes "10".
        If Val(TTee2.Text) = 0 Then
            If Start2Tees.Checked Then
                If TFlightzahl.Text > 1 Then
                    Dim i As Short
                    For i = 0 To GridStart.RowCount - 1
                        If CDbl(GridStart.Rows(i).Cells(0).Value) = 2 Then Exit For
                    Next i
                    If i < GridStart.RowCount Then TTee2.Text = GridStart.Rows(i).Cells(1).Value Else TTee2.Text = "10"
                Else
                    TTee2.Text = "10"
                End If
            Else
                TTee2.Text = "10"
            End If
        End If
    End Sub
    Private Sub TTee_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTee.TextChanged
        GChange = True
    End Sub
    Private Sub TIntervall_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIntervall.TextChanged
        GChange = True
    End Sub

    ' Ein Klick wählt den Flight (BeschrifteNeueReihe: AlteReihe, Zeit, Tee, Flightgröße für die Knöpfe);
    ' gezogen wird erst, wenn die Maus das Rechteck um den Klickpunkt verlässt (MouseMove).
    Private Sub GridStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(e.X, e.Y)
        If e.Button <> MouseButtons.Left Or hti.RowIndex = -1 Then Exit Sub
        BeschrifteNeueReihe(CShort(hti.RowIndex))
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub
    ''' <summary>
    ''' The drag box is set only for a left click on a row, so a click elsewhere leaves no drag
    ''' pending.
    ''' </summary>
    Private Sub GridNamen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        If e.Button <> MouseButtons.Left Or GridNamen.HitTest(e.X, e.Y).RowIndex = -1 Then Exit Sub
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub
    Private Sub GridNamen_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseMove
        If e.Button = MouseButtons.Left Then
            ' A drag begins only once the mouse leaves the drag box. e is relative to GridNamen,
            ' so GridStart's bounds are shifted by the difference between the two controls' Left
            ' and Top, and 6 pixels on GridStart's right edge are left out.
            If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                If GridColordone = False Then GridColordone = True
                NDrag = True
                SDrag = False
                If e.X < (GridStart.Left + GridStart.Width - 6 - GridNamen.Left) And e.X > (GridStart.Left - GridNamen.Left) And e.Y > (GridStart.Top - GridNamen.Top) And e.Y < (GridStart.Top + GridStart.Height - GridNamen.Top) Then
                    Cursor.Current = MyDropCursor
                    NDrag = True
                Else
                    Cursor.Current = MyDragCursor
                    NDrag = False
                End If
            End If
        End If
    End Sub
    Private Sub GridNamen_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseUp
        ' MausBeimLoslassen can replace the event data before the drop position is worked out.
        e = MausBeimLoslassen(GridNamen, e)
        If Cursor.Current.Equals(MyDropCursor) Then
            ' Turns the release point from GridNamen coordinates into GridStart coordinates for
            ' the hit test.
            Dim relativePoint As Short = GridNamen.Left - GridStart.Left + e.X
            Dim relativePointY As Short = GridNamen.Top - GridStart.Top + e.Y
            Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(relativePoint, relativePointY)
            Dim AlteReihe2 As Short

            If hti.RowIndex = -1 Then Exit Sub

            ' Dropping a start-list row back onto its own row (AlteReihe) does nothing.
            If SDrag = True And hti.RowIndex = AlteReihe Then Exit Sub 'gleiches Team wird gelöscht und darf dann weiter verwendet werden

            If SDrag Then Transfer_StartStart(AlteReihe, hti.RowIndex)

            AlteReihe2 = RowSelected(GridNamen)
            If NDrag Then Transfer_NameStart(AlteReihe2, hti.RowIndex)

            BeschrifteNeueReihe(hti.RowIndex)
            GChange = True
        End If
        NDrag = False
        SDrag = False
    End Sub
    Private Sub GridNamen_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridNamen.SelectionChanged
        LetzteNamenreihe = RowSelected(GridNamen)
    End Sub

    Private Sub GridStart_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseMove
        If (e.Button = MouseButtons.Left) Then
            If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                ' The drop cursor shows over GridStart itself, less its right 6 pixels, or over
                ' GridNamen's area, given relative to GridStart. Anywhere else both flags are
                ' cleared, so releasing there moves nothing.
                If ((e.X > 0 And e.X < (GridStart.Width - 6) And e.Y > 0 And e.Y < GridStart.Height) Or (e.X > (GridNamen.Left - 6) And e.X < (GridNamen.Left + GridNamen.Width - 12) And e.Y > (GridNamen.Top - GridStart.Top) And e.Y < (GridNamen.Top + GridNamen.Height - GridStart.Top))) Then
                    Cursor.Current = MyDropCursor
                    SDrag = True
                Else
                    Cursor.Current = MyDragCursor
                    SDrag = False
                    NDrag = False
                End If
            End If
        Else
            ' Moving without the left button cancels any pending drag.
            dragBoxFromMouseDown = Rectangle.Empty
            SDrag = False
            NDrag = False
        End If
    End Sub
    Private Sub GridStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseUp
        e = MausBeimLoslassen(GridStart, e)
        ' A release with neither flag set was a plain click, so nothing changes.
        If NDrag = False And SDrag = False Then Exit Sub
        Dim hti As DataGridView.HitTestInfo
        Dim Tle, Tln As Short 'Tln: Reihe Namengrid, Tle: Reihe StartGrid

        hti = GridStart.HitTest(e.X, e.Y)
        Tle = RowSelected(GridStart)
        Tln = RowSelected(GridNamen)
        If Cursor.Current.Equals(MyDropCursor) Then
            ' A drop over GridNamen's area sends the selected start-list row back to the names
            ' list and sorts it.
            If e.X > (GridNamen.Left - 6) And e.X < (GridNamen.Left + GridNamen.Width - 12) And e.Y >= 0 And e.Y < (GridNamen.Top + GridNamen.Height - GridStart.Top) Then
                NDrag = True
                Transfer_StartName(Tle)
                SortiereNamen()
            Else
                If hti.RowIndex <> -1 Then
                    ' A drag within the start list onto a row whose column 11 equals AltesTeam is
                    ' ignored. Otherwise the entry is moved or inserted, and the target row is
                    ' labelled.
                    If AltesTeam = Val(GridStart.Rows(hti.RowIndex).Cells(11).Value) And SDrag = True Then Exit Sub
                    If SDrag Then Transfer_StartStart(AlteReihe, hti.RowIndex)
                    If NDrag Then Transfer_NameStart(Tln, hti.RowIndex)
                    BeschrifteNeueReihe(hti.RowIndex)
                End If
            End If
        End If
        NDrag = False
        SDrag = False
    End Sub
#End Region

End Class
