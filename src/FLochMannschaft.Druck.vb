' Prints the two team start lists side by side, handles dragging players from the name grid into
' them, and writes the tournament header to a text file. PD_Druck_PrintPage reads the tournament
' record from Datum.dat, walks GridStart and GridStartB row by row through the Bagger drawing
' helper, and resumes each new page at LetzterEintrag. Schreibe_Txt combines the same record with
' every course record from PlatzOrd.dat and writes the result to Ü.txt. The GridNamen mouse
' handlers share the drag flags: MouseMove decides which start grid is under the pointer, and
' MouseUp performs the transfer and then clears all the flags.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Friend Class FLochMannschaft
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' NDragA and NDragB are set by MouseMove while a name from GridNamen is over GridStart or
	''' GridStartB. The SDrag flags mark a move within one start grid. MouseUp reads all six flags
	''' and then clears them.
	''' </summary>
	Dim NDragA As Boolean
    Dim NDragB As Boolean
    Dim SDragA As Boolean
    Dim SDragB As Boolean
    Dim SDragBA As Boolean
    Dim SDragAB As Boolean
	''' <summary>
	''' Rectangle.Empty means no drag has started; MouseMove only acts once the pointer leaves this
	''' box.
	''' </summary>
	Dim dragBoxFromMouseDown As Rectangle
	
    Dim GridColordone As Boolean
	
	''' <summary>
	''' aa and z are only passed on to the page-one heading.
	''' </summary>
	Private aa As String
	Private z As String

	''' <summary>
	''' Draws one page; the framework calls it again while HasMorePages is True. Each call redraws
	''' the column header and then prints rows from LetzterEintrag on, each row taking two 0.75
	''' steps of AltZähler. LetzterEintrag and m_CurrentPage are form fields that carry over between
	''' calls, so they must hold the first row and zero before printing starts.
	''' </summary>
	Private Sub PD_Druck_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Druck.PrintPage
		Dim AltZähler As Single
		Dim VZähler As Short
		Dim ZZähler As Single
        Dim a As String, e As Single, g As Bagger, i As Single, k As Long
        Dim Grid As DataGridView, j As Integer, s As Short
        Dim NeueSeite As Boolean = True
        Dim Y As Short, Daten As DatumTyp, Zwischenablage As DatumTyp, ExtraZeile As Single
        Dim ehema, ehemb As String, Rand1, rand2, rand3 As String

        Dim font As New Font("Arial", 10)
        Dim size As New SizeF

        ' i is the width basis for the layout: rules and the page-number line use i-1, and the
        ' closing frame uses i-2.
        i = 99

        g = New Bagger
		k = FreeFile
		' Record 1 of Datum.dat supplies Teilnehmer and Turnierart, which drive the grouping and
		' the separators below.
		FileOpen(k, "Datum.dat", OpenMode.Random, , , Len(Daten))
		FileGet(k, Daten, 1)
		FileClose(k)

        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        TxtB = font.GetHeight(ev.Graphics)
        Y = (ev.MarginBounds.Height * (0.254F) / font.GetHeight(ev.Graphics))

        Grid = GridStart
        s = Val(GridStart.Rows(LetzterEintrag).Cells(11).Value)
        a = "-1,8,27,26,8,8,26," 'links Rand3= Name, mitte rand2 = wert
        ' Offset that centres a group's shared cells vertically. A group of Teilnehmer rows is
        ' Teilnehmer*1.5 high, so its middle lies (Teilnehmer-1)*0.75 below the first row; for
        ' example, Teilnehmer 3 gives 1.5, exactly one row lower.
        ExtraZeile = ((Daten.Teilnehmer - 1) * 0.75)
 
        m_CurrentPage += 1

        Y = (ev.MarginBounds.Height * (0.254F) / font.GetHeight(ev.Graphics))

        For j = LetzterEintrag To LetzterGridEintrag
            ' AltZähler is zero only for the first row printed on this page, so the header is
            ' drawn once per page.
            If AltZähler = 0 Then

                ' Only the first page gets the full heading from Ueberschrift2; later pages start
                ' the table at ZZähler 1.
                If m_CurrentPage = 1 Then
                    g.Ueberschrift2(ev, TxtL, TxtB, aa, z, i - 1, ZZähler, "")
                Else
                    ZZähler = 1

                End If

                'Begrenzung_1 Zähler++ oben
                e = ZZähler
                g.LinieQ(ev, False, TxtL, TxtB, ZZähler - 1, 0, i - 1)
                ' An empty or blank team-name box falls back to a default label.
                ehema = IIf(Trim(T_MannschaftA.Text) = "", "Mannschaft A", T_MannschaftA.Text)
                ehemb = IIf(Trim(T_MannschaftB.Text) = "", "Mannschaft B", T_MannschaftB.Text)
                e = ZZähler
                g.DZeile(ev, TxtL, TxtB, ZZähler - 2, res("331") & " " & m_CurrentPage.ToString & "#", CStr(i - 1) & ",", "Rechts", False, 0, False, False)
                g.LinieQ(ev, True, TxtL, TxtB, ZZähler - 1, 0, i - 1)
                ZZähler = ZZähler + 1.5
                g.LinieQ(ev, True, TxtL, TxtB, ZZähler - 1, 0, i - 1)
                g.DZeile(ev, TxtL, TxtB, ZZähler - 1.75, ehema & "#" & ehemb & "#", "7,46,", "Links", True, 0, False, False)
                g.Linie(ev, True, TxtL, TxtB, "0,5,46,46,", 1.5, ZZähler - 2.5)
                ' Column titles come from GridStart for columns 0 and 2-4 and from GridStartB for
                ' columns 2-4, matching the seven widths in the second string.
                g.DZeile(ev, TxtL, TxtB, ZZähler - 0.25, GridStart.Columns(0).Name & "#" & GridStart.Columns(2).Name & "#" & GridStart.Columns(3).Name & "#" & GridStart.Columns(4).Name & "#" & GridStartB.Columns(2).Name & "#" & GridStartB.Columns(3).Name & "#" & GridStartB.Columns(4).Name & "#", "3.5,30,6,8,32,6,8,", "Mitte", True, 0, False, False)
                g.DZeile(ev, TxtL, TxtB, ZZähler - 0.25, g.MaxT(ev, TxtL, 10, 24, res(92), False) & "#" & g.MaxT(ev, TxtL, 10, 24, res(92), False) & "#", "7,46,", "Links", True, 0, False, False)
                g.LinieQ(ev, False, TxtL, TxtB, ZZähler + 0.5, 0, i - 1)
                ZZähler = ZZähler + 0.5

            End If
            ' VZähler counts rows inside the current group and is reset wherever a group ends.
            VZähler = VZähler + 1
            AltZähler = AltZähler + 0.75
            ' Column 0 and column 4 are printed once per group, shifted by ExtraZeile. For
            ' Turnierart 1 and 2, column 4 is instead printed on every row at that row's own
            ' height.
            If VZähler = 1 Or Daten.Turnierart = 1 Or Daten.Turnierart = 2 Then
                If VZähler = 1 Then

                    g.DZeile(ev, TxtL, TxtB, ZZähler + AltZähler + ExtraZeile, GridStart.Rows(j).Cells(0).Value & "#", "3.5,", "Mitte", False, 0, False, False)

                End If

                Select Case Daten.Turnierart

                    Case 0, 1, 2
                        g.DZeile(ev, TxtL, TxtB, ZZähler + AltZähler, GridStart.Rows(j).Cells(4).Value & "#" & GridStartB.Rows(j).Cells(4).Value & "#", "47.5,46,", "Mitte", False, 0, False, False)

                    Case 3, 4, 5, 7
                        g.DZeile(ev, TxtL, TxtB, ZZähler + AltZähler + ExtraZeile, GridStart.Rows(j).Cells(4).Value & "#" & GridStartB.Rows(j).Cells(4).Value & "#", "47.5,46,", "Mitte", False, 0, False, False)

                End Select
            End If
            g.DZeile(ev, TxtL, TxtB, ZZähler + AltZähler, GridStart.Rows(j).Cells(2).Value & "#" & GridStart.Rows(j).Cells(3).Value & "#" & GridStartB.Rows(j).Cells(2).Value & "#" & GridStartB.Rows(j).Cells(3).Value & "#", "33.5,6,40,6,", "Mitte", False, 0, False, False)

            g.DZeile(ev, TxtL, TxtB, ZZähler + AltZähler, g.MaxT(ev, TxtL, 10, 24, CStr(GridStart.Rows(j).Cells(1).Value), False) & "#" & g.MaxT(ev, TxtL, 10, 24, CStr(GridStartB.Rows(j).Cells(1).Value), False) & "#", "7,46,", "Links", False, 0, False, False)

            AltZähler = AltZähler + 0.75

            ' A row with DividerHeight 1, or a group that has reached Teilnehmer rows, ends the
            ' group with a heavy rule across the table.
            If GridStart.Rows(j).DividerHeight = 1 Or (VZähler = Daten.Teilnehmer And Daten.Teilnehmer > 1) Then

                g.LinieQ(ev, True, TxtL, TxtB, ZZähler + AltZähler, 0, i - 1)
                VZähler = 0

            Else

                ' Inside a group, Turnierart 0 treats each row as its own group, types 1 and 2
                ' draw a thin rule starting at offset 6, and the other listed types draw two short
                ' segments at offsets 6 and 52.
                Select Case Daten.Turnierart
                    Case 0

                        VZähler = 0
                        g.LinieQ(ev, False, TxtL, TxtB, ZZähler + AltZähler, 0, i - 1)
                    Case 1, 2
                        g.LinieQ(ev, False, TxtL, TxtB, ZZähler + AltZähler, 6, i - 7)
                    Case 3, 4, 5, 7
                        g.LinieQ(ev, False, TxtL, TxtB, ZZähler + AltZähler, 6, 36)
                        g.LinieQ(ev, False, TxtL, TxtB, ZZähler + AltZähler, 52, 36)

                End Select
            End If

            ' The page is closed when NächsteSeite returns True for the position after this row,
            ' or after the last grid row.
            If g.NächsteSeite(ev, AltZähler + ZZähler + 1, 1, 1.5) Or j = LetzterGridEintrag Then

                ' Column borders and the outer frame are drawn from the header down to the last
                ' row on this page.
                g.Linie(ev, False, TxtL, TxtB, "6,23,6,6,10,24,6,6,", AltZähler + 1.5, ZZähler - 1.5)
                g.Linie(ev, True, TxtL, TxtB, "0," & (i - 2).ToString & ",", AltZähler + 1.5, ZZähler - 1.5)

                g.EndeDokument(ev, TxtL, TxtB, AltZähler + ZZähler, 0, 0, False, False)

                ' Storing j+1 lets the next PrintPage call resume at the following row.
                If j < LetzterGridEintrag Then

                    ev.HasMorePages = True
                    AltZähler = 0
                    LetzterEintrag = j + 1
                    font.Dispose()
                    Exit Sub
                End If
            End If

        Next j

        ' Reached after the last row, or at once when LetzterEintrag is already past
        ' LetzterGridEintrag, in which case the page body stays empty.
        ev.HasMorePages = False

        Cursor.Current = Cursors.Default
        g = Nothing
        font.Dispose()

    End Sub

	''' <summary>
	''' Builds a plain-text summary joined by VBTrenn: tournament name, date, type with 9 or 18
	''' holes, the vw setting, and a blank line. One line per course record follows, giving par,
	''' slope, course rating and tee colour.
	''' </summary>
	Sub Schreibe_Txt()
		
		Dim Ausgabe As String
		Dim FNummer As Short
		Dim Anzahl As Short
		Dim buf As String
		Dim dg As String
        Dim Vorgabe As String
        Dim Daten, Zwischenablage As DatumTyp
        Dim EinTeilnehmer, FegeneinTeilnehmer As PlatzZuordnungsTyp
		Dim IQ As Bagger
        Dim AnzAus(0) As Short
		Dim Start As Date
        Dim Fn As String
        Dim Spielart As String
        Dim MStart As Short
		
		Dim én As Short
        buf = "     "
		
		FNummer = FreeFile
        FileOpen(FNummer, "Datum.dat", OpenMode.Random, , , Len(Daten))
        FileGet(FNummer, Daten, 1)
		FileClose(FNummer)
		
        dg = TurnierName() & VBTrenn
        dg = dg & res("665") & " " & SchreibDat(Daten.Datum, False) & VBTrenn
        ' The _9Lochturnier flag chooses between 9 and 18 holes.
        Vorgabe = IIf(Daten._9Lochturnier = True, "9", "18")

        dg = dg & Turnierart(Daten.Turnierart, Nothing) & " - " & res("95") & " - " & Vorgabe & " " & res("548") & VBTrenn

        Select Case Daten.Turnierart
            Case 1, 2, 6, 8
                Spielart = Daten.SpArtE_0
            Case Else
                Spielart = Daten.SpArt_0
        End Select

        Vorgabe = IIf(Daten.vw = True, res("549"), res("550"))

        dg = dg & Vorgabe & VBTrenn
        dg = dg & "" & VBTrenn
		
		FileOpen(FNummer, "PlatzOrd.dat", OpenMode.Random, , , Len(EinTeilnehmer))
		' The record count is file length divided by record size; for example, 360 bytes of
		' 120-byte records gives 3, and an empty file gives 0 so the loop is skipped.
		Anzahl = LOF(FNummer) / Len(EinTeilnehmer)
		
		For én = 1 To Anzahl
			FileGet(FNummer, EinTeilnehmer, én)
            ' AbschlagGeschlecht 0 picks res 171, and any other value picks res 170.
            Fn = IIf(EinTeilnehmer.AbschlagGeschlecht = 0, res("171") & ":", res("170") & ":")
            Ausgabe = Schreib_Farbe(EinTeilnehmer.Farbe, False)
            ' The course rating is formatted with exactly one decimal.
            dg = dg & "Platz=" & RTrim(EinTeilnehmer.Name) & buf & "Par: " & EinTeilnehmer.PPar.ToString & buf & "Slope: " & EinTeilnehmer.Slope.ToString & buf & "Course rating: " & String.Format("{0:0.0}", EinTeilnehmer.CR) & buf & Fn & " " & Ausgabe & VBTrenn
		Next 

		FileClose(FNummer)
		
		' Binary mode does not shorten an existing file, so Tod is called on Ü.txt before it is
		' reopened.
		Tod("Ü.txt")
        FileOpen(FNummer, "Ü.txt", OpenMode.Binary)
        FilePut(FNummer, dg)
        FileClose(FNummer)
    End Sub
	
	''' <summary>
	''' F1 opens the help topic for HelpContextID.
	''' </summary>
	Private Sub FLochMannschaft_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
			WinHelp(Me, HelpContextID)
		End If
	End Sub
	
    ''' <summary>
    ''' Pointer coordinates are relative to GridNamen, so each target grid's bounds are shifted by
    ''' GridNamen's Left and Top, and the rightmost 6 pixels of each grid are excluded.
    ''' </summary>
    Private Sub GridNamen_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseMove

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then

            ' Nothing happens until the left-button pointer has left the drag box.
            If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(eventArgs.X, eventArgs.Y) Then

                If Not GridColordone Then

                    GridColordone = True

                End If
                ' Each move starts from cleared flags, so only the grid now under the pointer is
                ' marked as the target.
                NDragA = False
                NDragB = False
                SDragA = False
                SDragB = False
                SDragAB = False
                SDragBA = False

                If eventArgs.X < GridStart.Left + GridStart.Width - 6 - GridNamen.Left And eventArgs.X > GridStart.Left - GridNamen.Left And eventArgs.Y > GridStart.Top - GridNamen.Top And eventArgs.Y < GridStart.Height Then
                    System.Windows.Forms.Cursor.Current = MyDropCursor
                    NDragA = True
                ElseIf eventArgs.X < GridStartB.Left + GridStartB.Width - 6 - GridNamen.Left And eventArgs.X > GridStartB.Left - GridNamen.Left And eventArgs.Y > GridStartB.Top - GridNamen.Top And eventArgs.Y < GridStartB.Height Then
                    System.Windows.Forms.Cursor.Current = MyDropCursor
                    NDragB = True
                Else

                    ' Outside both grids the drag cursor is shown and no drop target is set.
                    System.Windows.Forms.Cursor.Current = MyDragCursor
                    NDragA = False
                    NDragB = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Drops onto a start-grid row; the drop cursor is the sign that MouseMove found a target.
    ''' </summary>
    Private Sub GridNamen_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseUp
        eventArgs = MausBeimLoslassen(GridNamen, eventArgs)
        Dim hti As DataGridView.HitTestInfo
        Dim Grid As DataGridView
        Dim SpielA As Short
        Dim X1, Y1 As Short
        Dim WW As Integer

        If System.Windows.Forms.Cursor.Current.Equals(MyDropCursor) Then
            ' The point is converted to GridStart's client coordinates. If it misses a row there,
            ' the same point is tried against GridStartB, and Grid records which grid matched.
            X1 = GridNamen.Left - GridStart.Left + eventArgs.X
            Y1 = GridNamen.Top - GridStart.Top + eventArgs.Y
            hti = GridStart.HitTest(X1, Y1)
            Grid = GridStart

            ' RowIndex -1 means the point is not on a data row of that grid (Mono's HitTest does
            ' not look at the width, so the point is also checked against it).
            If hti.RowIndex = -1 Or X1 < 0 Or X1 >= GridStart.Width Then
                X1 = GridNamen.Left - GridStartB.Left + eventArgs.X
                Y1 = GridNamen.Top - GridStartB.Top + eventArgs.Y
                hti = GridStartB.HitTest(X1, Y1)
                Grid = GridStartB

                If hti.RowIndex = -1 Or X1 < 0 Or X1 >= GridStartB.Width Then
                    GoTo Zuruecksetzen
                End If

            End If

            ' Dropping a row onto itself changes nothing.
            If SDragA And hti.RowIndex = AlteReihe Then
                GoTo Zuruecksetzen
            End If

            If SDragB And hti.RowIndex = AlteReihe Then
                GoTo Zuruecksetzen
            End If
            If SDragA Then
                ' A row with red text blocks the transfer: Warnung is called and nothing moves.
                If GridStart.Rows(AlteReihe).DefaultCellStyle.ForeColor = Color.Red Then
                    Warnung()
                    GoTo Zuruecksetzen
                End If
                Transfer_StartStart(GridStart, GridStart, AlteReihe, hti.RowIndex)
            End If
            If SDragB Then
                If GridStartB.Rows(AlteReihe).DefaultCellStyle.ForeColor = Color.Red Then
                    Warnung()
                    GoTo Zuruecksetzen
                End If
                Transfer_StartStart(GridStartB, GridStartB, AlteReihe, hti.RowIndex)
            End If
            ' SpielA is the row selected in the name grid, which is the player being dropped.
            SpielA = RowSelected(GridNamen)

            If NDragA Or NDragB Then
                If Grid.Rows(hti.RowIndex).DefaultCellStyle.ForeColor = Color.Red Then
                    Warnung()
                    GoTo Zuruecksetzen
                End If
                Transfer_NameStart(SpielA, Grid, hti.RowIndex, "")
            End If
            ' The target row is relabelled after the transfer.
            BeschrifteNeueReihe(Grid, hti.RowIndex)

        End If
' Every exit passes through here, so no flag survives into the next drag.
Zuruecksetzen:
        NDragA = False
        NDragB = False
        SDragA = False
        SDragB = False
        SDragAB = False
        SDragBA = False
    End Sub

    ''' <summary>
    ''' Records the current name row in LetzteNamenreihe each time the selection changes.
    ''' </summary>
    Private Sub GridNamen_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridNamen.SelectionChanged
        Dim h As Short
        h = RowSelected(GridNamen)
        LetzteNamenreihe = h

    End Sub

End Class
