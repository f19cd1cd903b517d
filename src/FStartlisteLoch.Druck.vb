' Builds the start-list header text file, prints the start grid page by page, and handles dragging
' players between the names grid and the start grid. Schreibe_Txt reads the first record of
' Datum.dat and every record of PlatzOrd.dat, joins them into one header string split by VBTrenn,
' and writes it over Ü.txt. The PrintPage handler walks GridStart rows from LetzterEintrag to
' LetzterGridEintrag; m_CurrentPage and LetzterEintrag carry state between page events, and the
' first-page header is drawn only when m_CurrentPage reaches 1. For dragging, MouseDown records a
' drag box, MouseMove sets NDrag/SDrag and the cursor, and MouseUp acts only when the drop cursor
' is showing, then clears the flags.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Partial Friend Class FStartlisteLoch
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Index of the last GridStart row the print loop handles.
    ''' </summary>
    Private LetzterGridEintrag As Short
    ''' <summary>
    ''' True while a drag started in GridNamen is over GridStart, so a drop assigns the selected
    ''' name to a start row.
    ''' </summary>
    Private NDrag As Boolean
    ''' <summary>
    ''' True while a drag started in GridStart is over a drop area, so a drop moves or removes a
    ''' flight entry.
    ''' </summary>
    Private SDrag As Boolean
    ''' <summary>
    ''' Box of the system drag size centred on the mouse-down point; Rectangle.Empty means no drag
    ''' is pending.
    ''' </summary>
    Private dragBoxFromMouseDown As Rectangle
    Private MyDragCursor, MyDropCursor As Cursor
    Private GridColordone As Boolean
    ''' <summary>
    ''' Start-type text that Schreibe_Txt puts into the header line labelled with res("415").
    ''' </summary>
    Private DStartArt As String
    Private D_vw As String
    ''' <summary>
    ''' First GridStart row to print in the next PrintPage event; set to P + 1 when a page break
    ''' happens.
    ''' </summary>
    Dim LetzterEintrag As Short
    ''' <summary>
    ''' Page counter raised once per PrintPage event; value 1 selects the full header.
    ''' </summary>
    Private m_CurrentPage As Short
    Private ApPfad As String
    Private AzPfad As String

    Public Sub Schreibe_Txt()
        Dim T_Datei As Short
        Dim D_Datum As DatumTyp
        Dim Z_PlatzOrd As PlatzZuordnungsTyp
        Dim Dim_Name As String
        Dim Sex As String
        Dim Z_Text() As Short
        ReDim Z_Text(0)
        Dim D_Farbe As String
        Dim Dim_Ort As Short
        Dim Ueberschrift As String

        ' Five spaces used as the gap between the fields of each course line.
        Dim_Name = "     "

        '-------------------------- DatumTyp lesen

        T_Datei = CShort(FreeFile())
        ' Random mode with a record length of Len(D_Datum), so record 1 reads the whole structure
        ' in one FileGet.
        FileOpen(T_Datei, "Datum.dat", OpenMode.Random, , , Len(D_Datum))
        FileGet(T_Datei, D_Datum, 1)
        FileClose(T_Datei)
        Ueberschrift = TurnierName() & " - " & RTrim(D_Datum.Turnier) & VBTrenn
        Ueberschrift = Ueberschrift & res("443") & " " & SchreibDat(D_Datum.Datum) & VBTrenn
        ' Match play writes only res("447"); otherwise the tournament type and the game mode from
        ' Startlist_Spielart are joined with "·".
        Ueberschrift = Ueberschrift & CStr(IIf(D_Datum.Lochspiel = True, res("447"), Turnierart(D_Datum.Turnierart) & " · " & Startlist_Spielart(D_Datum))) & " · " & D_vw & VBTrenn
        Ueberschrift = Ueberschrift & res("415") & ": " & DStartArt & VBTrenn
        Ueberschrift = Ueberschrift & "" & VBTrenn

        '-------------------------- PlatzZuordnung laden
        FileOpen(T_Datei, "PlatzOrd.dat", OpenMode.Random, , , Len(Z_PlatzOrd))
        ' Record count is file length divided by record length, e.g. a 300-byte file of 100-byte
        ' records gives 3 courses.
        Dim PlatzOrdAnzahl As Short = CShort(LOF(T_Datei) / Len(Z_PlatzOrd))
        For Dim_Ort = 1 To PlatzOrdAnzahl
            FileGet(T_Datei, Z_PlatzOrd, Dim_Ort)
            ' AbschlagGeschlecht 0 picks res("171"), any other value res("170").
            Sex = CStr(IIf(Z_PlatzOrd.AbschlagGeschlecht = 0, res("171") & ":", res("170") & ":"))
            D_Farbe = Schreib_Farbe(Z_PlatzOrd.Farbe)
            ' Course rating is formatted to one decimal, so 71.46 prints as "71.5".
            Ueberschrift = Ueberschrift & "Platz=" & RTrim(Z_PlatzOrd.Name) & Dim_Name & "Par: " & Z_PlatzOrd.PPar.ToString & Dim_Name & "Slope: " & Z_PlatzOrd.Slope.ToString & Dim_Name & "Course rating: " & String.Format("{0:0.0}", Z_PlatzOrd.CR) & Dim_Name & Sex & " " & D_Farbe & VBTrenn
        Next Dim_Ort
        FileClose(T_Datei)

        '------- Loeschen und PlatzOrd Überschrift ins File "Ü.txt"
        Tod("Ü.txt")
        ' Ü.txt is deleted first so a shorter header cannot leave the tail of an older, longer one
        ' behind.
        FileOpen(T_Datei, "Ü.txt", OpenMode.Binary)
        FilePut(T_Datei, Ueberschrift, 1)
        FileClose(T_Datei)
    End Sub

    Private Sub PD_Druck_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles PD_Druck.PrintPage
        Dim GrID As Bagger
        Dim Offset As Single
        Dim KopfOffset As Single
        Dim Linie As Boolean = True
        Dim AbstandV As Single
        Dim FontArt As New Font("Arial", 10)
        Dim FontSize As New SizeF
        Dim LbxGridIndex As Short
        Dim TextLinie As Boolean
        Dim PlatzOrd As Long
        Dim Z_PlatzOrd As PlatzZuordnungsTyp
        Dim SumSpiel, SumGesSpiel As Short
        Dim MGridWert As Short
        Dim Btext As String
        Dim Start1, Start2 As String
        Dim AbstandB As Single
        Dim TeamTrenn As Single
        Dim Gloop As Short
        Dim P As Short

        AbstandV = 92
        GrID = New Bagger
        ' Vertical shift of the start-time text: 2.25 when UpDown1 is 4, otherwise 0.75.
        TeamTrenn = CSng(IIf(UpDown1.Value = 4, 2.25, 0.75))
        ' Shift used to place the team text back up from the last player line, e.g. 4 players give
        ' (4 - 1) × 0.75 = 2.25.
        Dim LFeldListe As Single = (Tage.Teilnehmer - 1) * 0.75
        PlatzOrd = FreeFile()
        FileOpen(CInt(PlatzOrd), "PlatzOrd.dat", OpenMode.Random, , , Len(Z_PlatzOrd))
        FileGet(CInt(PlatzOrd), Z_PlatzOrd, 1)
        FileClose(CInt(PlatzOrd))
        ' All offsets and widths passed to GrID below are in millimetres; TxtB holds the font
        ' height in the same unit.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = FontArt.GetHeight(ev.Graphics) 'in mm
        Dim Orte As Short = CShort(0.254F * ev.MarginBounds.Height / FontArt.GetHeight(ev.Graphics))
        FontArt.Dispose()
        With GridStart
            LbxGridIndex = 0
            Gloop = CShort(Val(GridStart.Rows(LetzterEintrag).Cells(11).Value))
            ' On the first page an empty row is appended to the grid; it is removed again after
            ' the last page is printed.
            If LetzterEintrag = 0 Then
                .Rows.Add()
            End If
            m_CurrentPage += 1

            Btext = res("95")
            For P = LetzterEintrag To LetzterGridEintrag
                ' Offset is 0 only at the top of a page, so the header, column titles and page
                ' number are drawn once per event; only page 1 gets the Ueberschrift2 header,
                ' later pages start KopfOffset at 1.
                If Offset = 0 Then
                    If m_CurrentPage = 1 Then
                        GrID.Ueberschrift2(ev, TxtL, TxtB, AzPfad, ApPfad, AbstandV - 1, KopfOffset)
                    Else
                        KopfOffset = 1
                    End If
                    GrID.LinieQ(ev, True, TxtL, TxtB, KopfOffset - 1, 0, AbstandV - 1)
                    ' Column titles are "#"-separated and paired with the "#"-separated widths in
                    ' the next argument.
                    GrID.DZeile(ev, TxtL, TxtB, (KopfOffset - 0.25), res(1132) & "#" & GridStart.Columns(1).Name & "#Start#" & res("688") & "#", "4.5,7.5,7,38,", "Mitte", True, 0)
                    GrID.DZeile(ev, TxtL, TxtB, (KopfOffset - 0.25), "Name#" & res("189") & "#", "23,40,", "Links", True, 0)
                    GrID.LinieQ(ev, True, TxtL, TxtB, (KopfOffset + 0.5), 0, AbstandV - 1)
                    GrID.Linie(ev, True, TxtL, TxtB, "0,7,7,7,29,11,29,", 1.5, KopfOffset - 1)
                    GrID.DZeile(ev, TxtL, TxtB, KopfOffset - 2, res("331") & " " & m_CurrentPage.ToString & "#", CStr(AbstandV - 1) & ",", "Rechts", False, 0)

                    KopfOffset += 0.5
                    AbstandB = KopfOffset
                End If

                SumSpiel += 1
                MGridWert += 1
                LbxGridIndex += 1
                ' Each row moves Offset down 0.75 here and 0.75 again after the name, 1.5 per row
                ' in all.
                Offset += 0.75

                ' MGridWert counts rows within a flight, so start number, tee and start time are
                ' printed only on a flight's first row.
                If MGridWert = 1 Then
                    ' With AMPM the cell is split: "08:30AM" prints "08:30" and "AM" one line
                    ' lower; without AMPM the whole value is used and Start2 is empty.
                    Start1 = CStr(IIf(AMPM, Microsoft.VisualBasic.Strings.Left(CStr(GridStart.Rows(P).Cells(2).Value), 5), GridStart.Rows(P).Cells(2).Value))
                    Start2 = If(AMPM, Microsoft.VisualBasic.Strings.Right(CStr(GridStart.Rows(P).Cells(2).Value), 2), "")

                    GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset + TeamTrenn, GridStart.Rows(P).Cells(0).Value & "#" & GridStart.Rows(P).Cells(1).Value & "#" & Start1 & "#", "4.5,7.5,7,", "Mitte", False, 0)
                    GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset + TeamTrenn + 1, Start2 & "#", "19,", "Mitte", False, 0)
                End If

                ' LbxGridIndex counts players up to Tage.Teilnehmer; at that count a separator is
                ' drawn and the team text is placed.
                If LbxGridIndex = Tage.Teilnehmer Then
                    LbxGridIndex = 0
                    ' With one player per team SumSpiel alternates, so every second row gets a
                    ' solid line and the others a light one.
                    If Tage.Teilnehmer = 1 Then
                        If SumSpiel = 2 Then
                            SumSpiel = 0
                            Linie = True
                        Else
                            Linie = False

                        End If
                    Else
                        Linie = True
                    End If
                    GrID.LinieQ(ev, Linie, TxtL, TxtB, (KopfOffset + Offset + 0.75), 22, 69)

                    ' Types 0–2 print only column 5 here, types 3, 4, 5 and 7 also print column 4;
                    ' other types print neither.
                    Select Case Tage.Turnierart
                        Case 0, 1, 2
                            GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset - LFeldListe, GrID.MaxT(ev, TxtL, 10, 29, CStr(GridStart.Rows(P).Cells(5).Value), False) & "#", "63,", "Links", False, 0)
                        Case 3, 4, 5, 7
                            GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset - LFeldListe, GrID.MaxT(ev, TxtL, 10, 29, CStr(GridStart.Rows(P).Cells(5).Value), False) & "#", "63,", "Links", False, 0)
                            GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset - LFeldListe, GridStart.Rows(P).Cells(4).Value & "#", "57,", "Mitte", False, 0)
                    End Select
                End If

                ' For types 0–2, column 4 goes on every player row instead of once per team.
                Select Case Tage.Turnierart
                    Case 0, 1, 2
                        GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset, GrID.MaxT(ev, TxtL, 10, 9, CStr(GridStart.Rows(P).Cells(4).Value), False) & "#", "57,", "Mitte", False, 0)
                End Select
                GrID.DZeile(ev, TxtL, TxtB, KopfOffset + Offset, GrID.MaxT(ev, TxtL, 10, 29, CStr(GridStart.Rows(P).Cells(3).Value), False) & "#", "23,", "Links", False, 0)
                Offset += 0.75
                ' DividerHeight 1 marks a flight's last row: a full-width line is drawn and
                ' MGridWert resets so the next row prints its start data.
                If GridStart.Rows(P).DividerHeight = 1 Then
                    GrID.LinieQ(ev, True, TxtL, TxtB, KopfOffset + Offset, 0, AbstandV - 1)
                    MGridWert = 0
                Else
                    Select Case Tage.Turnierart
                        ' For type 0, LbxGridIndex goes back to 0 after each non-final row, so it
                        ' reaches Tage.Teilnehmer only when that value is 1.
                        Case 0
                            LbxGridIndex = 0
                        Case 1, 2
                            GrID.LinieQ(ev, False, TxtL, TxtB, KopfOffset + Offset, 22, 40)
                        Case 3, 4, 5, 7
                            GrID.LinieQ(ev, False, TxtL, TxtB, KopfOffset + Offset, 22, 29)
                    End Select

                End If

                ' And binds tighter than Or: a page break happens only at a flight end when
                ' NächsteSeite reports a full page, or always at the last row.
                If MGridWert = 0 And GrID.NächsteSeite(ev, (Offset + KopfOffset), UpDown1.Value, 1.5) Or P = LetzterGridEintrag Then
                    GrID.Linie(ev, False, TxtL, TxtB, "8,6,7,29,11,", Offset, KopfOffset)
                    GrID.Linie(ev, True, TxtL, TxtB, "0," & (AbstandV - 2).ToString & ",", Offset, KopfOffset)
                    GrID.EndeDokument(ev, TxtL, TxtB, Offset + KopfOffset, 0, 0, False)
                    ' Rows are left, so the page ends here and the next PrintPage event resumes at
                    ' LetzterEintrag.
                    If P < LetzterGridEintrag Then
                        ev.HasMorePages = True
                        Offset = 0
                        LetzterEintrag = CShort(P + 1)
                        Exit Sub
                    End If
                End If
            Next P

            FileClose(1)
            ev.HasMorePages = False
            GrID = Nothing
            ' Removes the row appended on the first page.
            .Rows.RemoveAt(.RowCount - 1)
            Cursor.Current = Cursors.Default
        End With
    End Sub
    Private Sub FStartliste_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 opens help with the form's HelpContextID.
            WinHelp(Me, HelpContextID)
        End If
    End Sub
    Private Sub StartNormal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartNormal.CheckedChanged
        ' GChange marks the start settings as changed.
        GChange = True
    End Sub
    Private Sub StartKanone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartKanone.CheckedChanged
        GChange = True
    End Sub
    Private Sub Start2Tees_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Start2Tees.CheckedChanged
        GChange = True
    End Sub
    Private Sub TFlightzahl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TFlightzahl.Enter
        ' Puts the caret at the end of the text when the box gets focus.
        TFlightzahl.SelectionStart = Len(TFlightzahl.Text)
    End Sub


    Private Sub TIntervall_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIntervall.Enter
        TIntervall.SelectionStart = Len(TIntervall.Text)
        ' Tag keeps the text as it was on entry.
        TIntervall.Tag = TIntervall.Text
    End Sub


    Private Sub TIntervall_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TIntervall.KeyPress
        KeyPressEvents(TIntervall, e)
    End Sub
    Private Sub TTee_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTee.Leave
        ' An empty or zero tee falls back to the tee of the first grid row (column 1).
        If Val(TTee.Text) = 0 Then
            TTee.Text = CStr(GridStart.Rows(0).Cells(1).Value)
        End If
    End Sub
    Private Sub TTee2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTee2.Leave
        Dim Dim_Intervall As Short
        If Val(TTee2.Text) = 0 Then
            If Start2Tees.Checked = True Then
                ' Only for a two-tee start with more than one flight is the second tee looked up
                ' in the grid; otherwise it becomes "10".
                If TFlightzahl.Text > 1 Then
                    ' Finds the first row whose column 0 is 2; with no match the loop ends with
                    ' the index at RowCount.
                    For Dim_Intervall = 0 To GridStart.RowCount - 1
                        If CDbl(GridStart.Rows(Dim_Intervall).Cells(0).Value) = 2 Then
                            Exit For
                        End If
                    Next Dim_Intervall
                    If Dim_Intervall < GridStart.RowCount Then
                        TTee2.Text = CStr(GridStart.Rows(Dim_Intervall).Cells(1).Value)
                    Else
                        TTee2.Text = "10"
                    End If
                Else
                    TTee2.Text = "10"
                End If
            Else
                TTee2.Text = "10"
            End If
        End If
    End Sub


    Private Sub TTee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTee.TextChanged
        GChange = True
    End Sub
    Private Sub TIntervall_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIntervall.TextChanged
        GChange = True
    End Sub
    ' Ein Klick wählt den Flight (BeschrifteNeueReihe: AlteReihe, Zeit, Tee, Flightgröße für die Knöpfe);
    ' gezogen wird erst, wenn die Maus das Rechteck um den Klickpunkt verlässt (MouseMove).
    Private Sub GridStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        Dim hti As DataGridView.HitTestInfo = GridStart.HitTest(e.X, e.Y)
        ' A non-left button or a click outside the rows leaves the drag box empty, so MouseMove
        ' starts no drag.
        If e.Button <> MouseButtons.Left Or hti.RowIndex = -1 Then Exit Sub
        BeschrifteNeueReihe(CShort(hti.RowIndex))
        ' The drag starts only once the mouse leaves this box, which is centred on the press
        ' point.
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub
    Private Sub GridNamen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseDown
        dragBoxFromMouseDown = Rectangle.Empty
        If e.Button <> MouseButtons.Left Or GridNamen.HitTest(e.X, e.Y).RowIndex = -1 Then Exit Sub
        dragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub
    Private Sub GridNamen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseMove
        If e.Button = MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty And Not (dragBoxFromMouseDown.Contains(e.X, e.Y)) Then
                If GridColordone = False Then GridColordone = True
                NDrag = True
                SDrag = False
                ' Mouse position is in GridNamen coordinates, so GridStart's bounds are shifted by
                ' GridNamen's position; only inside them is the drop cursor shown and NDrag kept.
                If e.X < GridStart.Left + GridStart.Width - 6 - GridNamen.Left And e.X > GridStart.Left - GridNamen.Left And e.Y > GridStart.Top - GridNamen.Top And e.Y < GridStart.Height Then
                    Cursor.Current = MyDropCursor
                    NDrag = True
                Else
                    Cursor.Current = MyDragCursor
                    NDrag = False
                End If
            End If
        End If
    End Sub
    Private Sub GridNamen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseUp
        e = MausBeimLoslassen(GridNamen, e)
        Dim XGrid, YGrid As Short
        '-----Loch aussuchen und Name zuordnen
        Dim Gridrahmen As DataGridView.HitTestInfo
        Dim Leer As Short
        ' The cursor set by the last MouseMove decides whether the release counts as a drop.
        If Cursor.Current.Equals(MyDropCursor) Then
            ' Converts the release point into GridStart coordinates for the hit test.
            XGrid = CShort(GridNamen.Left - GridStart.Left + e.X)
            YGrid = CShort(GridNamen.Top - GridStart.Top + e.Y)
            Gridrahmen = GridStart.HitTest(XGrid, YGrid)
            If Gridrahmen.RowIndex = -1 Then
                Exit Sub
            End If
            ' Dropping a start-grid drag on its own row does nothing; AlteReihe is the row chosen
            ' at mouse-down.
            If SDrag = True And Gridrahmen.RowIndex = AlteReihe Then
                Exit Sub
            End If
            If SDrag Then Transfer_StartStart(AlteReihe, CShort(Gridrahmen.RowIndex))
            ' The selected GridNamen row is the name being placed.
            Leer = RowSelected(GridNamen)

            If NDrag Then Transfer_NameStart(Leer, CShort(Gridrahmen.RowIndex))
            ' Relabels the buttons for the target row and marks the settings as changed.
            BeschrifteNeueReihe(CShort(Gridrahmen.RowIndex))
            GChange = True
        End If
        NDrag = False
        SDrag = False


    End Sub
    Private Sub GridNamen_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridNamen.SelectionChanged
        Dim Leer As Short
        Leer = RowSelected(GridNamen)
        ' Keeps the selected names row in LetzteNamenreihe.
        LetzteNamenreihe = CShort(Leer)
    End Sub
    Private Sub GridStart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseMove

        If e.Button = MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty And Not (dragBoxFromMouseDown.Contains(e.X, e.Y)) Then
                ' And binds tighter than Or: the drop cursor shows inside GridStart's own bounds
                ' or in the area tested against GridNamen's position.
                If e.X > 0 And e.X < GridStart.Width - 6 And e.Y > 0 And e.Y < GridStart.Height Or e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12 And e.Y > GridNamen.Top - GridStart.Top And e.Y < GridNamen.Height Then
                    Cursor.Current = MyDropCursor
                    SDrag = True
                Else
                    Cursor.Current = MyDragCursor
                    SDrag = False
                    NDrag = False
                End If
            End If
        Else
            ' Without the left button any pending drag is cancelled.
            dragBoxFromMouseDown = Rectangle.Empty
            SDrag = False
            NDrag = False
        End If
    End Sub
    Private Sub GridStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseUp
        e = MausBeimLoslassen(GridStart, e)
        Dim GraID As Short
        Dim Gridrahmen As DataGridView.HitTestInfo
        Dim NameReihe As Short

        '-----Name aus Loch löschen
        If NDrag = False And SDrag = False Then Exit Sub
        '---------------------Mausposition im Grid ermitteln
        Gridrahmen = GridStart.HitTest(e.X, e.Y)
        GraID = RowSelected(GridStart)
        NameReihe = RowSelected(GridNamen)

        If Cursor.Current.Equals(MyDropCursor) Then
            '--------------------- Die Spieler werden gelöscht und der GridNamen neu beschriftet
            If e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12 And e.Y >= 0 And e.Y < GridNamen.Height Then
                NDrag = True
                Transfer_StartName(GraID)
            Else

                If Gridrahmen.RowIndex = -1 Then GoTo MausOut
                ' A start-grid drag dropped on a row of the same team (column 11 equal to
                ' AltesTeam) does nothing.
                If AltesTeam = Val(GridStart.Rows(Gridrahmen.RowIndex).Cells(11).Value) And SDrag = True Then Exit Sub
                If SDrag Then Transfer_StartStart(AlteReihe, CShort(Gridrahmen.RowIndex))
                If NDrag Then Transfer_NameStart(NameReihe, CShort(Gridrahmen.RowIndex))
                BeschrifteNeueReihe(CShort(Gridrahmen.RowIndex))
            End If

        End If
' Every drop path that reaches here ends with both drag flags cleared.
MausOut:
        NDrag = False
        SDrag = False
    End Sub

End Class
