' Prints the start list as a two-column A4 list and draws players at random into groups. The
' Mnu_Wunschliste handler resets the paging state (LetzterEintrag, m_CurrentPage), shows the print
' dialog, and then either prints PD_DruckWunsch or shows it in the preview form. For each page,
' QueryPageSettings fixes portrait A4 and the margins, and PrintPage then draws GridStart rows
' from LetzterEintrag on. When a page is full, PrintPage saves the next row index for the
' following call. Button2 fills the start grid by picking names at random from a pool list built
' out of GridNamen.
Imports System.Drawing.Printing
Partial Class FStartliste
    Inherits System.Windows.Forms.Form

    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PD_DruckWunsch As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Only ListN(0) is used here, as the pool of names still to be drawn.
    ''' </summary>
    Private ListN() As ListBox                 'Listbox Namensliste
    ''' <summary>
    ''' Player count that drives the group arithmetic and bounds the GridNamen search in the draw.
    ''' </summary>
    Private Teilnehmerzahl As Integer

    ''' <summary>
    ''' Draws one page with two columns side by side; ZL is local, so each call starts at the top of
    ''' column 1.
    ''' </summary>
    Private Sub PD_DruckWunsch_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_DruckWunsch.PrintPage

        Dim N_Zeile, I As Int16
        Dim Pos, ZName, ZRechts As Single
        Dim TurnMerken, Leerzeile As Boolean

        Dim f As New Font("Arial", 10)
        Dim t As New SizeF
        Dim Bg As New Bagger                   'Bagger Klasse aktivieren

        ' Also used as the horizontal position for the right-aligned page number.
        Pos = 92                'Linker Rand

        Static Kopfzeile1, Kopfzeile2 As String
        Dim Kopfzeile3, D_TEE As String
        Dim ZS, ZT, ZeilenProSeit As Int16
        Dim TxB, ZL, Ueb_Width As Single


        ' ZS is the current column (1 or 2); ZName and ZRechts are its left and right edges in
        ' TxtL units.
        TurnMerken = True
        ZS = 1
        m_CurrentPage = m_CurrentPage + 1   'Zähler 
        ZName = 0                           'Linke Spalte
        ZRechts = 44
        ' Each grid row moves down 1.5 font heights, so the third row of a column sits at ZL =
        ' 4.5.
        TxB = 1.5
        Kopfzeile3 = Turnierart(Tage.Turnierart, Nothing) + " · " + Startlist_Spielart(Tage)

        If Not StartNormal.Checked Then
            D_TEE = "TEE"
        Else
            ' In normal start mode the tee number from TTee is added to the column heading.
            D_TEE = "TEE " + TTee.Text
        End If

        ev.Graphics.PageUnit = GraphicsUnit.Millimeter      'Messmethode ändern
        ' The page unit is now millimetres, so TxtB is the font height in mm and every vertical
        ' offset is a multiple of it.
        TxtB = f.GetHeight(ev.Graphics)
        With ev
            ZeilenProSeit = CShort(0.254F * .MarginBounds.Height / f.GetHeight(ev.Graphics))   'Zeilen auf einer Din 4 mit der Schriftgröße des Kopfes
        End With
        ZT = 0
        ' Resumes at the row where the previous page stopped; the first page starts at 0 because
        ' the menu handler resets LetzterEintrag.
        For N_Zeile = LetzterEintrag To GridStart.RowCount - 1

            ' The main heading appears only at the top of column 1 on page 1; later pages use a
            ' fixed offset of 1 instead.
            If ZL = 0 And ZS = 1 Then
                If m_CurrentPage = 1 Then
                    Bg.Ueberschrift2(ev, TxtL, TxtB, Kopfzeile1, Kopfzeile2, Pos - 1, Ueb_Width, "")
                Else : Ueb_Width = 1 'Versteckt
                End If
            End If

            ' ZL is 0 at the top of each column, so both columns get their own TEE/NAME header and
            ' the page number.
            If ZL = 0 Then
                Bg.LinieQ(ev, True, TxtL, TxtB, Ueb_Width - 1, ZName, ZRechts)
                Bg.DZeile(ev, TxtL, TxtB, Ueb_Width - 0.25, D_TEE + "#", KiPQ(ZName + 4.5) + ",", "Mitte", True, 0, False, False)
                Bg.DZeile(ev, TxtL, TxtB, Ueb_Width - 0.25, "NAME#", CStr(ZName + 9) + ",", "Links", True, 0, False, False)
                Bg.LinieQ(ev, True, TxtL, TxtB, Ueb_Width + 0.5, ZName, ZRechts)
                Bg.DZeile(ev, TxtL, TxtB, Ueb_Width - 2, res("331") + " " + m_CurrentPage.ToString + "#", CStr(Pos - 1) + ",", "Rechts", False, 0, False, False)
            End If

            ' ZT counts the rows since the current group began; tee data is printed only on its
            ' first row.
            ZT = ZT + 1     'Zeileninhalt gezählt bis 1. Zeile
            ZL = ZL + TxB
            If ZT = 1 Then
                If Not StartNormal.Checked Then
                    Bg.DZeile(ev, TxtL, TxtB, Ueb_Width + ZL - 0.25, GridStart.Rows(N_Zeile).Cells(1).Value & "#", KiPQ(ZName + 4.5) + ",", "Mitte", True, 0, False, False)
                    Bg.DZeile(ev, TxtL, TxtB, Ueb_Width + ZL + 1.25, GridStart.Rows(N_Zeile).Cells(2).Value & "#", KiPQ(ZName + 4.5) + ",", "Mitte", True, 0, False, False)
                Else '2 Tees, zusätzliche Zeilen zeichen
                    ' Shades an 8-unit-wide box one row high behind the tee cell before the value
                    ' is written over it.
                    ev.Graphics.FillRectangle(Brushes.LightGray, New Rectangle(CInt(ev.MarginBounds.Left + (ZName + 0.5) * TxtL), CInt(ev.MarginBounds.Top + (Ueb_Width + ZL - 0.5) * TxtB), CInt(8 * TxtL), CInt(1 * TxB * TxtB)))
                    Bg.DZeile(ev, TxtL, TxtB, Ueb_Width + ZL - 0.25, GridStart.Rows(N_Zeile).Cells(2).Value & "#", KiPQ(ZName + 4.5) + ",", "Mitte", True, 0, False, False)
                    Bg.LinieQ(ev, True, TxtL, TxtB, ZL + Ueb_Width + 0.5 - TxB, ZName, ZRechts)
                End If
            End If

            ' A row with DividerHeight 1, or the last row, closes a group: it gets a full-width
            ' line and ZT restarts.
            If GridStart.Rows(N_Zeile).DividerHeight = 1 Or N_Zeile = GridStart.RowCount - 1 Then    'Linie unterste Zeile
                Bg.LinieQ(ev, True, TxtL, TxtB, ZL + Ueb_Width + 0.5, ZName, ZRechts)
                ZT = 0                          'Zähler Zeilen von Datensatz zurücksetzen
            ElseIf Tage.Turnierart <> 0 And ZT = Tage.Teilnehmer Then       'Grube = 0, DyW = 1, 2Ball = 3 usw.
                Bg.LinieQ(ev, True, TxtL, TxtB, ZL + Ueb_Width + 0.5, ZName + 6, ZRechts - 6)
            Else
                Bg.LinieQ(ev, False, TxtL, TxtB, ZL + Ueb_Width + 0.5, ZName + 8, ZRechts - 8)      'Kleine Linie
            End If

            ' Column or page breaks happen only at group ends, so a group is never split. They
            ' occur on the last row or when NächsteSeite reports no room left.
            If ZT = 0 And (N_Zeile >= GridStart.RowCount - 1 Or Bg.NächsteSeite(ev, ZL + Ueb_Width + 0.5, I, 1)) Then  'Seite voll = Neue Seite 
                ' Draws the vertical lines of the finished column before moving on.
                Bg.Linie(ev, True, TxtL, TxtB, KiPQ(ZName) + ",7,36,", ZL + 1.5, Ueb_Width - 1)
                If N_Zeile >= GridStart.RowCount - 1 Then GoTo Schluss
                ' The second column is full, so the page ends and the next PrintPage call
                ' continues from the following row.
                If ZS = 2 Then
                    ev.HasMorePages = True
                    ZL = 0
                    LetzterEintrag = CInt(N_Zeile + 1)
                    f.Dispose()
                    Exit Sub         'nächste Spalte

                Else
                    ZS = ZS + 1
                    ' Column 2 starts at unit 46: with TxtL = 2 that is 92 mm, just right of
                    ' column 1, which ends at unit 44 (88 mm).
                    ZName = 46
                    ZL = 0
                End If
            End If

        Next
Schluss:
        f.Dispose()
        ' Reached only after the last row, so the print job stops here.
        ev.HasMorePages = False
        Bg = Nothing        'Verhindert das die Klasse weiter Werte im Speicher hält.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs before each page and sets portrait A4 with a horizontally centred block 92 units wide.
    ''' </summary>
    Private Sub PD_DruckWunsch_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_DruckWunsch.QueryPageSettings
        Dim G_Breite, Ueb_Width As Single
        Dim Pap As PaperSize

        Ueb_Width = 92                  'Breite Startziffer + Name
        TxtL = 2                        'Breite 3 Zeichen
        e.PageSettings.Landscape = False
        ' Takes the printer's own A4 entry. If the printer lists none, the current paper size is
        ' kept.
        For I As Int16 = 0 To PD_DruckWunsch.PrinterSettings.PaperSizes.Count - 1
            Pap = PD_DruckWunsch.PrinterSettings.PaperSizes.Item(I)    'Papiergröße aus dem drucker übernehmen
            If Pap.Kind = PaperKind.A4 Then                    'A4 Seite
                e.PageSettings.PaperSize = PD_DruckWunsch.PrinterSettings.PaperSizes.Item(I)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch; multiplying by 0.254 gives millimetres.
        G_Breite = e.PageSettings.PrintableArea.Width * 0.254F
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
        With e.PageSettings
            ' The left margin is half of what remains after the 92 × TxtL = 184 block; for
            ' example, a 200 mm printable width gives 8.
            .Margins.Left = CInt((G_Breite - Ueb_Width * TxtL) / 2)
            .Margins.Top = 10
        End With
    End Sub
    ''' <summary>
    ''' Builds the heading texts, resets paging, and then prints or previews PD_DruckWunsch; any
    ''' error jumps to the message at Fehler.
    ''' </summary>
    Private Sub WunschlisteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Wunschliste.Click
        Dim I As Int16
        Dim va1, va2 As String

        Const glca = False

        TeeStart = 0
        'Spielart aufbauen für Listenkopf
        If StartNormal.Checked Then DStartArt = res("416")
        If StartKanone.Checked Then DStartArt = res("417")
        If Start2Tees.Checked Then DStartArt = res("418")

        ' Removes the "&" access-key marker from the radio button caption, so it does not appear
        ' in print.
        DStartArt = Replace(DStartArt, "&", "")  ' ohne das Zugriffszeichen der Option
        D_vw = CStr(IIf(Tage.vw, res("48"), res("49")))

        Schreibe_Txt("w")
        ' Both counters must be zero before printing, or PrintPage would start mid-list or number
        ' the pages wrongly.
        LetzterEintrag = 0
        m_CurrentPage = 0   'Zähler Seite drucken
        NrGrid = 1          'Nr.des Griges das angezeigt wird
        On Error GoTo Fehler

        With PrintDialog1
            .AllowSomePages = False
            .AllowSelection = False
            .AllowPrintToFile = False
            .AllowCurrentPage = False
            .ShowHelp = True
            ' Cancelling the dialog ends the handler without printing.
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    PrinterName = .PrinterSettings.PrinterName      'ermittelter Drucker
                Case Else
                    Exit Sub
            End Select
        End With
        If PrinterName <> "" Then
            PD_DruckWunsch.PrinterSettings.PrinterName = PrinterName
        End If
        PD_DruckWunsch.DocumentName = res("951")                         'Dokument

        ' With PrinterTrue the job goes straight to the printer; otherwise the same PrintPage
        ' events render into the preview control.
        If PrinterTrue = True Then
            PD_DruckWunsch.Print()                                      'Drucken Password im Module

        Else
            With FDruckertest                                       'Printviewer
                .PrintPreviewControl1.Document = PD_DruckWunsch
                .PrintPreviewControl1.Show()
                .ShowDialog()
            End With
        End If
        Exit Sub
Fehler:
        MsgBox(res("322"), 16, "Master of Tournaments©")
    End Sub

    Private Sub M_Pin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Pin.Click
        ' The flag is set before the click, so the code triggered by Command10 already sees it.
        Druck_Pin = True            'Pin Liste Drucken Name und Startzeit ohne Einstiegnummer und Start2
        Command10.PerformClick()
    End Sub

    ''' <summary>
    ''' Draws players at random into groups of UpDown1.Value. Groups one player short (Flight) come
    ''' first, followed by the full groups (FlightGruppen).
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Gruppen As Integer
        Dim Flight As Int16
        Dim dual As Boolean

        Dim Gruppenzahl As Integer = CInt(UpDown1.Value)            'Anzahl Spieler in einer Gruppe
        ' For example, 12 players in fours gives Rest 0, Gruppen 3, Flight 0 and FlightGruppen 3.
        Dim Rest As Integer = Teilnehmerzahl Mod Gruppenzahl        'Gruppen kleiner als Gruppenzahl(UpDown1.Value)
        Gruppen = CInt(Teilnehmerzahl \ Gruppenzahl)                'Anzahl Gruppen
        Dim Dreier(Gruppenzahl - 1) As Integer
        Dim L As Integer = -1
        Dim Spielerzahl As Int16 = CShort(Gruppenzahl)
        Dim I, X, FlightGruppen As Int16
        Dim Teeins, BallB, Rang As Integer

        ' And binds tighter than Or: the draw is refused for groups of 4 with fewer than 6
        ' players, or groups of 3 with fewer than 3.
        If Gruppenzahl = 4 And Teilnehmerzahl < 6 Or Gruppenzahl = 3 And Teilnehmerzahl < 3 Then
            MsgBox(res("429"), 64, res("115"))                  'Weniger Spieler als Gruppengröße
        Else
            Command4.PerformClick()                                'Tabelle aktivieren
            ComboSortiere.SelectedIndex = 1                         'Sortiert nach Namen(laut Gridfelder)
            For I = 0 To GridStart.RowCount - 1
                ' A non-empty column 8 means the row still holds a player (440 was answered No). The
                ' question below (292 = Yes/No, question icon, No as default) lets the user keep them.
                If GridStart.Rows(I).Cells(8).Value <> "" Then dual = True      'Sind noch Spieler in der Startliste
            Next
            If dual = True Then
                Select Case MsgBox(res("428"), 292, res("115"))
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
                ' The draw takes every player from the name list: all go back there first.
                For I = 0 To GridStart.RowCount - 1 Step Teilnehmer
                    Transfer_StartName(I)
                Next
            End If

            For I = 0 To Gruppenzahl - 1        'Struktur für Anzahl Dreier aufbauen
                Dreier(I) = Gruppen
            Next

            ' Selects the adjustment by group size: case 0 is groups of 3, 1 is 4, and 2 is 5.
            ' Each remainder sets how many short groups (Flight) are made.
            Select Case Gruppenzahl - 2         'Def. wie viele Dreier aufgebaut werden
                Case 0 '(3)
                    Select Case Rest
                        Case 1
                            Flight = 1
                            Dreier(0) += 1
                    End Select
                Case 1 '(4)
                    Select Case Rest - 1 'Gruppen kleiner als Gruppenzahl(UpDown1.Value)
                        Case 0
                            Flight = 2
                            Dreier(0) += 1      'Bei UpDow1.Value = 4 Gruppen bei Rest 1(Slot 1 der Struktur) +1 addieren
                            Dreier(1) += 1
                            Dreier(2) -= 1
                        Case 1
                            Flight = 1
                            Dreier(0) += 1
                            Dreier(1) += 1
                    End Select
                Case 2 '5
                    Select Case Rest - 1
                        Case 0
                            Flight = 3
                            Dreier(0) += 1      'Bei Rest 1 = Slot 1 +1
                            Dreier(1) += 1
                            Dreier(2) += 1
                            Dreier(3) -= 2
                        Case 1
                            Flight = 2
                            Dreier(0) += 1      'Bei Rest 2 = Slot 1 +1
                            Dreier(1) += 1
                            Dreier(2) += 1
                            Dreier(3) -= 1
                        Case 2
                            Flight = 1
                            Dreier(0) += 1      'Bei Rest 3 = Slot 1 +1
                            Dreier(1) += 1
                            Dreier(2) += 1
                    End Select
            End Select
            ' The players outside short groups are divided by the group size; CShort rounds this
            ' quotient to the nearest whole number.
            FlightGruppen = CShort((Teilnehmerzahl - Flight * (Gruppenzahl - 1)) / Gruppenzahl)
            With TFlightzahl
                ' If TFlightzahl is below the needed number of groups, it is raised and Button1 is
                ' triggered before any player is placed.
                If Val(.Text) < FlightGruppen + Flight Then 'Anzahl der Gruppen anpassen Flight kommt später dazu
                    TFlightzahl.Text = (FlightGruppen + Flight).ToString
                    Button1.PerformClick()
                End If
            End With
            ' Refills the pool with every name in GridNamen column 0; each draw removes one, so no
            ' name is placed twice.
            ListN(0).Items.Clear()
            For I = 0 To GridNamen.RowCount - 1
                ListN(0).Items.Add(GridNamen.Rows(I).Cells(0).Value)      'neue Aufteilung
            Next

            For I = 0 To Flight - 1
                ' Each group owns Gruppenzahl consecutive start slots; a short group fills all but
                ' its last slot.
                Teeins = I * Gruppenzahl
                For X = 0 To Spielerzahl - 2
                    ' Int(Count * Rnd() + 1) - 1 gives a random index from 0 to Count - 1 in the
                    ' remaining pool.
                    BallB = CInt(Int(ListN(0).Items.Count * Rnd() + 1)) - 1    ' Namen unter den im Grid Namen neu addieren
                    For Rang = 0 To Teilnehmerzahl - 1
                        ' The drawn name is matched against GridNamen to find its row. With
                        ' duplicate names the first matching row is used.
                        If ListN(0).Items(BallB).ToString = GridNamen.Rows(Rang).Cells(0).Value Then  'Namen vergleichen
                            Transfer_NameStart(Rang, Teeins)
                            ListN(0).Items.RemoveAt(BallB)
                            Teeins += 1
                            Exit For
                        End If
                    Next
                Next
            Next

            For I = 0 To FlightGruppen - 1                        'Flight
                ' Full groups start after the Flight short groups; for example, Flight 1 with
                ' groups of 4 puts the first full group at slot 4.
                Teeins = CShort(Flight + I) * Gruppenzahl
                For X = 0 To Spielerzahl - 1
                    BallB = CInt(Int(ListN(0).Items.Count * Rnd() + 1)) - 1    ' Namen unter den im Grid Namen neu addieren
                    For Rang = 0 To Teilnehmerzahl - 1
                        If ListN(0).Items(BallB).ToString = GridNamen.Rows(Rang).Cells(0).Value Then  'Namen vergleichen
                            Transfer_NameStart(Rang, Teeins)
                            ListN(0).Items.RemoveAt(BallB)
                            Teeins += 1
                            Exit For
                        End If
                    Next
                Next
            Next
            ' Empties the pool and shows the finished split through Command7.
            ListN(0).Items.Clear()
            Command7.PerformClick()        'Vollständigeaufteilung als Start2 zeigen
        End If
    End Sub

    Private Sub _Command5_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
