' Prints the rows of the grid Gitter as a ruled list with a header on each page, and handles this
' form's menu, toolbar, timer and grid events. Printing runs through PD_Eclectic:
' QueryPageSettings picks portrait A4 where the printer offers it and centres the print width,
' then PrintPage runs once per page. PrintPage calls gosub_Kopf_Eclectic at the top of each page
' and then prints rows either in groups (DruckVierer) or one by one (DruckEinzel). Across pages
' the form fields LetzterEintrag (next row to print) and m_CurrentPage (page number) carry the
' state, and ErsteZeile, set by the header routine, gives the first row position. The other
' handlers enable menus, rerun Jahreswertung, open Einzelscores for the selected row and close the
' form.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
#Region "Deklarationen"
    ''' <summary>
    ''' Printed as the second header line on every page with 8 as the last argument, and passed to
    ''' Ueberschrift2 on page 1.
    ''' </summary>
    Private h As String
    ''' <summary>
    ''' Printed as the first header line on every page with 13 as the last argument, and passed to
    ''' Ueberschrift2 on page 1.
    ''' </summary>
    Private r As String

#End Region
#Region "Drucken Eclectic"
    ''' <summary>
    ''' Zeile is local and starts at 0, so the header is drawn on the first pass of either loop.
    ''' Rows resume at LetzterEintrag, which the previous page left pointing at its first unprinted
    ''' row. That field and m_CurrentPage must be reset before a new print job, because only page 1
    ''' gets the full title.
    ''' </summary>
    Private Sub PD_Eclectic_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Eclectic.PrintPage
        Const Breite As Single = 93.0!
        Dim Bag As New Bagger
        Const Größe As Single = 10
        Using hg As Font = New System.Drawing.Font("Arial", Größe)
        Dim TZ As Single, ErsteZeile As Single, Zeile As Single, ZeileMax As Short
        Dim JL As Short, LetzteZeile As Short
        Dim j As Short, AnfangZ1 As Single

        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' TxtB is in millimetres because PageUnit was set first. ZeileMax converts the margin
        ' height from hundredths of an inch to millimetres and divides it by TxtB: a height of
        ' 1000 with a 4 mm line gives 254 / 4 - 1 = 62.5, which is stored in the Short as 62.
        TxtB = hg.GetHeight(ev.Graphics)   'Breite ermitteln
        '--------------- Definitionen vor der Schleife
        ZeileMax = 0.254! * ev.MarginBounds.Height / hg.GetHeight(ev.Graphics) - 1     'Zeilenanzahl je Seite

        With Gitter                 'Gitter ansprechen mit "With..."
            m_CurrentPage += 1
            If DruckVierer Then
                ' JL counts the rows printed so far in the current group and is reset to 0 when a
                ' group is closed. A page may only break where JL is 0.
                For LetzteZeile = LetzterEintrag To .RowCount - 1
                    If Zeile = 0 Then gosub_Kopf_Eclectic(ev, j, m_CurrentPage, SOD, kD, ErsteZeile, Breite, AnfangZ1)
                    JL += 1 : Zeile += 0.75
                    ' Only a group's first row shows the start number, shifted down by ZKorD.
                    If JL = 1 Then Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile + ZKorD, .Rows(LetzteZeile).Cells(0).Value & "#", "3.5,", "Mitte")  'Startnummer von Zeile 1
                    Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile, Bag.MaxT(ev, TxtL, Größe, 28.0!, .Rows(LetzteZeile).Cells(1).Value, False) & "#", "7.5,", "Links")        'Name
                    ' With Turnierart 6 every row prints its own total. Otherwise only the group's
                    ' last row (JL = Tage.Teilnehmer) prints it, raised by ZKorD.
                    If Tage.Turnierart = 6 Then
                        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile, .Rows(LetzteZeile).Cells(2).Value & "#", "39.75,", "Mitte") 'Gesamtscore
                    Else
                        If JL = Tage.Teilnehmer Then Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile - ZKorD, .Rows(LetzteZeile).Cells(2).Value & "#", "39,", "Mitte") 'Gesamtscore Spaltennummer 2
                    End If
                    ' The group's last row carries rank and handicap. Every other row adds another
                    ' 0.75 and a short rule from 6 to TZ that separates it from the next row of
                    ' the same group.
                    If JL = Tage.Teilnehmer Then
                        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile - ZKorD, .Rows(LetzteZeile).Cells(3).Value & "#" & .Rows(LetzteZeile).Cells(5).Value & "#", "45.5,41.75,", "Mitte")   'Spiel/Rang
                        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile - ZKorD, .Rows(LetzteZeile).Cells(4).Value & "#", "49.5,", "Links")        'Festhandicap
                    Else
                        Zeile += 0.75
                        TZ = IIf(Tage.Turnierart = 6, 36.5, 29)
                        Bag.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + Zeile, 6, TZ)   'Untere Zeile
                    End If
                    ' DividerHeight 1 marks the last row of a group: a full-width rule closes the
                    ' group and JL returns to 0.
                    If .Rows(LetzteZeile).DividerHeight = 1 Then
                        Zeile += 0.75
                        Bag.LinieQ(ev, True, TxtL, TxtB, ErsteZeile + Zeile, 0, Breite - 1)    '+Linie unten
                        JL = 0
                    End If
                    ' And evaluates both operands, so NächsteSeite is called on every row. The
                    ' page is closed only when it returns True at a group boundary.
                    If JL = 0 And NächsteSeite(ev, Bag, Gitter, LetzteZeile, Zeile + ErsteZeile, ZeileMax, Tage.Teilnehmer) Then
                        If LetzteZeile >= .RowCount - 1 And Zeile <= ZeileMax And FHTMFrage.OptionGanzeSeite.Checked Then
                            ' On the last row with OptionGanzeSeite checked, empty groups of
                            ' Tage.Teilnehmer ruled lines are added. This continues until
                            ' Bag.NächsteSeite is True at the end of a group, so the frame fills
                            ' the page.
                            Do Until Bag.NächsteSeite(ev, Zeile + ErsteZeile, Tage.Teilnehmer, 1.5) And JL = 0
                                JL += 1 : Zeile += 0.75
                                If JL < Tage.Teilnehmer Then
                                    Zeile += 0.75
                                    Bag.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + Zeile, 6, TZ)   'Untere Zeile
                                Else
                                    JL = 0 : Zeile += 0.75
                                    Bag.LinieQ(ev, True, TxtL, TxtB, ErsteZeile + Zeile, 0, Breite - 1)    '+Linie unten
                                End If
                            Loop
                        End If
                        ' Closes the page: bottom rule, vertical lines from AnfangZ1 - 1 down,
                        ' then the footer at the current position.
                        Bag.LinieQ(ev, True, TxtL, TxtB, Zeile + ErsteZeile, 0, Breite - 1)    '+Linie unten
                        Bag.Linie(ev, False, TxtL, TxtB, "0,5,29,7,6,34,10,", Zeile, ErsteZeile)     'waagrechte Linie
                        Bag.Linie(ev, True, TxtL, TxtB, "0," & CStr(Breite - 2) & ",", CDbl(Zeile + 3.8), AnfangZ1 - 1)     'Linien-Kasten unten Ti&Na
                        Bag.EndeDokument(ev, TxtL, TxtB, Zeile + ErsteZeile, 0, 0.0!, False, False)           '-------------- Fuß
                        ' OrElse stops Rows(LetzteZeile + 1) from being read past the last row. A
                        ' following row with an empty name also ends the printout.
                        If LetzteZeile >= .RowCount - 1 OrElse .Rows(LetzteZeile + 1).Cells(1).Value = "" Then
                            Exit For
                        Else
                            ' HasMorePages makes PrintPage run again, and LetzterEintrag hands the
                            ' next row to that call.
                            ev.HasMorePages = True
                            Zeile = 0 : LetzterEintrag = LetzteZeile + 1
                            Exit Sub
                        End If
                    End If
                Next LetzteZeile
            ElseIf DruckEinzel Then
                ' This mode prints one entry per row up to AnzahlD, and each row uses 1.5 of
                ' Zeile.
                For LetzteZeile = LetzterEintrag To AnzahlD
                    If Zeile = 0 Then gosub_Kopf_Eclectic(ev, j, m_CurrentPage, SOD, kD, ErsteZeile, Breite, AnfangZ1)
                    Zeile += 0.75
                    ' The '#'-terminated values and the comma-terminated positions pair up in
                    ' order: cells 0, 2, 3 and 5 go to 3.5, 35.5, 6.5 and 42.
                    Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile, .Rows(LetzteZeile).Cells(0).Value & "#" & .Rows(LetzteZeile).Cells(2).Value & "#" & .Rows(LetzteZeile).Cells(3).Value & "#" & .Rows(LetzteZeile).Cells(5).Value & "#", "3.5,35.5,6.5,42,", "Mitte")  'Kopfzahlen
                    Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile, Bag.MaxT(ev, TxtL, Größe, 28.0!, .Rows(LetzteZeile).Cells(1).Value, False) & "#", "7.5,", "Links")        'Name
                    Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + Zeile, .Rows(LetzteZeile).Cells(4).Value & "#", "49.5,", "Links")        'Festhandicap
                    Zeile += 0.75
                    Bag.LinieQ(ev, False, TxtL, TxtB, Zeile + ErsteZeile, 0, Breite - 1)    '+Linie unten
                    ' From page 2 on, ErsteZeile is 3.8, so with ZeileMax 62 the break comes once
                    ' Zeile reaches 57.2. 38 rows give 57 and 39 rows give 58.5, so 39 rows fit.
                    If Zeile + ErsteZeile + 1 >= ZeileMax Or LetzteZeile = AnzahlD Then
                        If Zeile + ErsteZeile + 1 < ZeileMax And LetzteZeile = AnzahlD And FHTMFrage.OptionGanzeSeite.Checked Then
                            ' The fill-up adds empty ruled rows at the same 1.5 spacing until the
                            ' page limit is reached.
                            Do Until Zeile + ErsteZeile + 1 >= ZeileMax
                                Zeile += 1.5
                                Bag.LinieQ(ev, False, TxtL, TxtB, Zeile + ErsteZeile, 0, Breite - 1)    '+Linie unten
                            Loop
                        End If
                        Bag.LinieQ(ev, True, TxtL, TxtB, Zeile + ErsteZeile, 0, Breite - 1)    '+Linie unten
                        Bag.Linie(ev, False, TxtL, TxtB, "0,5,29,7,6,34,10,", Zeile, ErsteZeile)     'waagrechte Linie
                        Bag.Linie(ev, True, TxtL, TxtB, "0," & CStr(Breite - 2) & ",", CDbl(Zeile + 3.8), AnfangZ1 - 1)     'Linien-Kasten unten Ti&Na
                        Bag.EndeDokument(ev, TxtL, TxtB, Zeile + ErsteZeile, 0, 0.0!, False, False)           '-------------- Fuß
                        If LetzteZeile = AnzahlD Then
                            Exit For
                        Else
                            ev.HasMorePages = True
                            LetzterEintrag = LetzteZeile + 1 : Zeile = 0
                            Exit Sub
                        End If
                    End If
                Next LetzteZeile
                ' Reached after the last entry has been printed on this page, so the print job
                ' ends.
                ev.HasMorePages = False
            End If
        End With        'to Gitter
        Bag = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Draws the page header and leaves ErsteZeile 2.8 below its top, where the first data row
    ''' goes. Page 1 takes its start from Ueberschrift2, and later pages start at 1, so their rows
    ''' begin at 3.8. AnfangZ1 keeps the header top for the vertical lines drawn when the page is
    ''' closed, and j4 is reset to 0.
    ''' </summary>
    Private Sub gosub_Kopf_Eclectic(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef j4 As Short, ByRef M As Short, ByVal SO As String, ByVal k As String,
                           ByRef ErsteZeile As Single, ByVal Breite As Single, ByRef AnfangZ1 As Single)
        Dim Bag As New Bagger      'Bagger
        Dim As1Nen As Boolean 'entfällt hier: nur da wegen IIF()
        As1Nen = IIf(Combo1.SelectedIndex = 0, True, False)
        j4 = 0     'als Zeiger für DrawGrid1.Col-Nummer Pos1 in Articel()
        If m_CurrentPage = 1 Then
            Bag.Ueberschrift2(ev, TxtL, TxtB, r, h, Breite - 1, ErsteZeile, "")
        Else
            ErsteZeile = 1
        End If
        AnfangZ1 = ErsteZeile
        Bag.LinieQ(ev, True, TxtL, TxtB, ErsteZeile - 1, 0, Breite - 1)    '+Linie unten
        '------------------------------------------
        With Gitter
            ' Column headings use the same position list as the row values in DruckEinzel mode, so
            ' headings and values line up.
            Bag.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.2,
                       Bag.MaxT(ev, TxtL, TxtB, 7, Grid1.Columns(0).Name, False) & "#" &
                       Bag.MaxT(ev, TxtL, TxtB, 5.5, Grid1.Columns(2).Name, False) & "#" &
                       Bag.MaxT(ev, TxtL, TxtB, 5.5, res(517), False) & "#" &
                       Bag.MaxT(ev, TxtL, TxtB, 9, Grid1.Columns(5).Name, False) & "#",
                       "3.5,35.5,6.5,42,", "Mitte")
        End With        'to Gitter
        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.2, res(92) & "#Eclectic" & k & "#", "7.5,42,", "Links")     'Turniername ausgeben
        '--------------- Linie unter der Textzeile
        Bag.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 0.5, 0, Breite - 1)    '+Linie unterhalb TNa...
        '--------------- Linie liegt über den Kästchen
        Bag.Linie(ev, False, TxtL, TxtB, "0,5,29,7,6,34,10,", 1.5, ErsteZeile - 1)     'waagrechte Linie über den Kästchen
        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + 1.1, r & "#", "1,", "Links", False, 13)
        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.3, h & "#", "1,", "Links", False, 8)
        ' The page number is right-aligned against Breite - 1, the right edge of the rules.
        Bag.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.2, res(331) & " " & m_CurrentPage.ToString & "#", CStr(Breite - 1) & ",", "Rechts")     'Seitenzahl
        Bag.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 2.8, 0, Breite - 1)    '+Linie unter Ueberschrift & Co.
        ErsteZeile += 2.8
    End Sub

    ''' <summary>
    ''' Runs before each page: it sets TxtL to 2, chooses portrait orientation and sets the margins
    ''' used by PrintPage.
    ''' </summary>
    Private Sub PD_Eclectic_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Eclectic.QueryPageSettings
        Const Breite As Single = 93.0!
        Dim j As Short, BreiteA4 As Single
        TxtL = 2 : e.PageSettings.Landscape = False     'Landscape:=False für normale Blätter
        ' If the printer lists no A4 size, the page keeps its current paper size.
        For j = 0 To PD_Eclectic.PrinterSettings.PaperSizes.Count - 1  'kucken ob A4 im Druckermenü ist
            If PD_Eclectic.PrinterSettings.PaperSizes(j).Kind() = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Eclectic.PrinterSettings.PaperSizes(j)     'A4 ist verfügbar
                Exit For             'Schleifennummer j bleibt somit in PrinterSettings.PaperSizes(j) erhalten
            End If
        Next j
        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch, and 0.254 converts it to millimetres. A width
        ' of 800 gives 203.2, and (203.2 - 186) / 2 = 8.6 becomes a left margin of 9.
        BreiteA4 = e.PageSettings.PrintableArea.Width * 0.254!         '~A4-Breite in mm
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254!        'A4-Höhe in mm
        With e.PageSettings.Margins    'PrintableArea richten
            .Left = CInt((BreiteA4 - Breite * TxtL) / 2)
            .Top = 10
        End With
    End Sub
#End Region
    ''' <summary>
    ''' DoEvents lets pending clicks run so that one of them can set ListClick. If it is set, the
    ''' flag is cleared, the grid is emptied, open files are closed and True is returned; otherwise
    ''' the result is False.
    ''' </summary>
    Private Function EventL() As Boolean
        Application.DoEvents()
        If ListClick Then
            ListClick = False
            Gitter.RowCount = 0
            Gitter.Refresh()
            EventL = True
            FileClose()
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Mnu_10.Enabled = True : Mnu_20.Enabled = True : Mnu_30.Enabled = True
        Toolbar1.Items(0).Enabled = True : Toolbar1.Items(1).Enabled = True
        ' In this single-line If both statements after Then are conditional, so a demo version
        ' loses the print menu and toolbar button 1.
        If DemoVers Then Mnu_30.Enabled = False : Toolbar1.Items(1).Enabled = False
        Jahreswertung("") : Focus()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped first so the evaluation runs only once per start, under a wait
        ' cursor.
        Timer1.Stop() : StatusBar1.Refresh() : Cursor.Current = Cursors.WaitCursor : Reinige_Menü(2) : Jahreswertung("") : Gitter.Focus()
    End Sub

    Private Sub Mnu_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Short, j As Short
        With CType(sender, ToolStripMenuItem)    'MnuT
            j = .Tag    'Gruppen-Zugehörigkeit im Button-Array
            ' Tag selects the group. Items 1 and 2 are exclusive: both are unchecked, and one is
            ' checked again only if ComboKlasse holds an entry matching its text.
            Select Case j
                Case 1, 2
                    Mnu_11(1).Checked = False : Mnu_11(2).Checked = False
                    For i = 0 To ComboKlasse.Items.Count - 1
                        If ExUndMenu(Mnu_11(j).Text) = ComboKlasse.Items(i).ToString() Then
                            ComboKlasse.SelectedIndex = i : Mnu_11(j).Checked = True : Exit For
                        End If
                    Next i
                Case 4
                    Close()
            End Select
        End With
    End Sub

    Private Sub Mnu_21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_21.Click
        If Tage.Turnierart = 6 Then
            ' Style 64 shows an information icon. With Turnierart 6 this message replaces the
            ' single-score view.
            MsgBox(res(526), 64, res(115))
        Else
            Einzelscores()
        End If
    End Sub

    Private Sub Mnu_22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_22.Click, Popup_mnu1.Click
        Einzelscores()
    End Sub

    Private Sub Mnu_30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_30.Click
        FragDrucke()
    End Sub

    Private Sub Mnu_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Help.Click
        WinHelp(Me, HelpContextID)
    End Sub

    Private Sub Grid1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        ' RowIndex -1 is the header row and is ignored.
        If e.RowIndex > -1 Then Grid1.Rows.Item(e.RowIndex).Selected = True
    End Sub

    ' The right mouse button on a row opens the popup menu (Scorekarten) for that row, in a context
    ' menu of its own: Mono can't paint the drop-down of the hidden Popup_mnu.
    Private Popup As ContextMenuStrip
    Private Sub Grid1_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseClick
        If e.Button = MouseButtons.Right And e.RowIndex > -1 Then
            ' The clicked row becomes the current row before the menu item calls Einzelscores.
            Grid1.CurrentCell = Grid1(1, e.RowIndex)
            ' The menu is built on the first right-click and reused afterwards, so its item is
            ' added only once.
            If Popup Is Nothing Then Popup = New ContextMenuStrip : Popup.Items.Add(res("521"), Nothing, AddressOf Mnu_22_Click)
            Popup.Show(Cursor.Position)
        End If
    End Sub

    Private Sub Grid1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellDoubleClick
        ' Both statements after Then belong to the single-line If, so focus returns to the grid
        ' only when single scores are opened.
        If Not MannschaftTeam(Tage.Mannschaft) Or Einzelwertung Then Einzelscores() : Grid1.Focus()
    End Sub
End Class
