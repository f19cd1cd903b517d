' Lets the user pick classes from two checked lists, clears the result grid whenever that choice
' changes, and prints the grid's rows through PD_Woche. Checks in List3 become the NetKlasse index
' string, which Wertung turns back into readable class names. Checks in List2 become AltKlasse
' through queries on the StAlter table. Both mouse handlers call AktiviereButton only when the
' rebuilt string differs, and AktiviereButton either waits for Button1 or recomputes at once.
' Printing needs QueryPageSettings to set TxtL and the margins before each PrintPage, while
' LetzterEintrag and m_CurrentPage carry the row and page position from one PrintPage call to the
' next.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Mnu_10 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Set to False, together with ListClick, whenever a List2 selection is released.
    ''' </summary>
    Dim Erst As Boolean
    Dim ListClick As Boolean
    ''' <summary>
    ''' Five slots, 0 to 4. Reinige_Menü only touches slots 1 and 2.
    ''' </summary>
    Dim Mnu_11(4) As ToolStripMenuItem
    ''' <summary>
    ''' Selection sort of Rang(1) to Rang(Ende) by Ergebnis, ascending when Kor is 1 and descending
    ''' when Kor is -1, because multiplying by -1 reverses the comparison. Slot 0 is never moved.
    ''' Example with Kor = -1 and Ergebnis 3, 7, 5: the first pass picks 7 and swaps it with 3, and
    ''' the second pass picks 5, giving 7, 5, 3.
    ''' </summary>
    Private Sub Sortiere_SingleME(ByRef Ende As Short, ByRef Rang() As E_MannschaftB, ByVal Kor As Short)
        Dim zL As Short

        Dim ZE As Long
        Dim Pos As Short
        Dim m As E_MannschaftB
        Dim Tausch As E_MannschaftB
        Dim Sind(Ende) As Single
        Dim Temp As Single

        For zL = 1 To Ende - 1
            ' Finde das kleinste Feld ab zL (1)
            m = Rang(zL)
            ZE = zL
            For Pos = zL + 1 To Ende
                ' Strict less-than, so among equal values the first one found is kept, and no swap
                ' happens when Rang(zL) already ties the best value.
                If Rang(Pos).Ergebnis * Kor < m.Ergebnis * Kor Then
                    ' Richtung maßgebend nun Kor
                    m = Rang(Pos)
                    ZE = Pos
                End If
            Next Pos
            ' Entnehme das kleinste Feld (ab position k) an position zl
            Tausch = Rang(zL)
            Rang(zL) = m '  Übergib das kleinste Feld an position k (darf auch unverändert sein)
            Rang(ZE) = Tausch ' Das entnommene Feld an die neue Position tauschen
            Sind(zL) = Rang(zL).Ergebnis
        Next zL
    End Sub
    ''' <summary>
    ''' On closing, the two working copies named after File are passed to Tod, FStart loses its
    ''' top-most state, and the form is disposed.
    ''' </summary>
    Private Sub FJahreswertung_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.FormClosed
        Tod("KopyDat." & File)
        Tod("KopyJahr." & File)
        FStart.TopMost = False
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Radio-style check for menu entries 1 and 2: the entry equal to NR is checked and the other
    ''' is cleared. An NR outside 1 to 2 leaves both unchecked.
    ''' </summary>
    Private Sub Reinige_Menü(ByRef NR As Short)
        Dim L As Short

        For L = 1 To 2
            If L = NR Then
                Mnu_11(L).Checked = True
            Else
                Mnu_11(L).Checked = False
            End If
        Next L
    End Sub
    ''' <summary>
    ''' Rebuilds NetKlasse from List3's checked items as one-based indexes, each written as a blank,
    ''' the number and a comma plus blank. With items 0 and 2 checked, the result is " 1,  3, ".
    ''' </summary>
    Private Sub WerteKlasse()
        Dim ZE As Short
        NetKlasse = ""
        For ZE = 0 To List3.Items.Count - 1
            If List3.GetItemChecked(ZE) = True Then
                NetKlasse = NetKlasse & " " & (ZE + 1).ToString & ", "
            End If
        Next ZE
    End Sub
    ''' <summary>
    ''' Turns NetKlasse back into display text. Each number before a comma selects a List3 item,
    ''' whose text before the blank ahead of "(" and after the blank following ")" is joined as
    ''' "name (rest)". For an item "Damen (x) Liga", Bez is 7 and Bz is 9, so Left takes 5
    ''' characters and Right takes 14 - 9 - 1 = 4, giving "Damen (Liga)".
    ''' </summary>
    Private Function Wertung() As String
        Dim Kz, Bn, Bez, Bz As Short
        Dim Von As Short = 1
        Wertung = ""
        Do
            ' The loop ends when no further comma follows Von. Every entry ends with a comma, so
            ' the last number is still read.
            Kz = InStr(Von, NetKlasse, ",", CompareMethod.Binary)
            If Kz = 0 Or Len(NetKlasse) = 0 Then Exit Do
            ' Val skips the leading blank, so " 3" yields 3, and Bn - 1 is the zero-based List3
            ' index.
            Bn = Val(Mid(NetKlasse, Von, Kz - Von))
            Von = Kz + 1
            Bez = InStr(List3.Items((Bn - 1)).ToString, "(", CompareMethod.Binary)
            Bz = InStr((List3.Items((Bn - 1)).ToString), ")", CompareMethod.Binary)
            ' An item text without "(" makes Bez - 2 negative, so Left throws, and the empty Catch
            ' leaves that item out of the result.
            Try
                Wertung = Wertung & Strings.Left(List3.Items((Bn - 1)).ToString, Bez - 2) & " (" & Strings.Right((List3.Items((Bn - 1)).ToString), Len(List3.Items((Bn - 1)).ToString) - Bz - 1) & "), "
            Catch ex As Exception
            End Try
        Loop
        ' When no entry was usable, the result is "alle Klassen"; otherwise the trailing ", " is
        ' cut off.
        If Wertung = "" Then
            Wertung = "alle Klassen"
        Else
            Wertung = Strings.Left(Wertung, Len(Wertung) - 2)
        End If
    End Function
    ''' <summary>
    ''' Builds the same index string as WerteKlasse, but only items in the Checked state count, so
    ''' an indeterminate item is left out. The grid is reset only when the string changed, so a
    ''' click that leaves the checks as they were keeps the current results.
    ''' </summary>
    Private Sub List3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List3.MouseUp
        Dim ZE, Fem As Short
        Dim AltK As String
        List3.Refresh()
        AltK = NetKlasse
        NetKlasse = ""
        For ZE = 0 To List3.Items.Count - 1
            If List3.GetItemCheckState(ZE) = System.Windows.Forms.CheckState.Checked Then
                NetKlasse = NetKlasse & " " & (ZE + 1).ToString & ", "
            End If
        Next ZE
        If AltK = NetKlasse Then
            Exit Sub
        End If
        AktiviereButton()
    End Sub
    ''' <summary>
    ''' Builds AltKlasse from the database instead of from indexes. For every checked List2 item,
    ''' each Klasse of the StAlter rows that match the current File number, the current tournament
    ''' and that item's text as Langform is appended as " K, ".
    ''' </summary>
    Private Sub List2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List2.MouseUp
        Dim ZE As Short
        Dim AltK As String
        List2.Refresh()
        Erst = False
        ListClick = False
        AltK = AltKlasse
        AltKlasse = ""
        For ZE = 0 To List2.Items.Count - 1
            If List2.GetItemCheckState(ZE) = System.Windows.Forms.CheckState.Checked Then
                ' The item text goes in through the ? placeholder, filled by position from the
                ' single parameter added next. File and TurnAktuellNr are written into the
                ' statement as numbers.
                command.CommandText = "SELECT Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnAktuellNr) & " and Langform = ?"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("Langform", List2.Items(ZE).ToString)
                dataReader = command.ExecuteReader
                While dataReader.Read = True
                    AltKlasse = AltKlasse & " " & dataReader("Klasse") & ", "
                End While
                ' Closed before the next checked item, because the same command is executed again
                ' for that item.
                dataReader.Close()
                command.Parameters.Clear()
            End If
        Next ZE
        If AltK = AltKlasse Then
            Exit Sub
        End If
        AktiviereButton()
    End Sub
    ''' <summary>
    ''' Clears the result grid first, so rows from the old selection are not printed for a new one.
    ''' When MannschaftTeam returns False for Tage.Mannschaft or Einzelwertung is set, nothing is
    ''' recomputed here: Button1 appears, and Mnu_10, Mnu_20, Mnu_30 and the first two toolbar items
    ''' are disabled. Otherwise Jahreswertung runs at once.
    ''' </summary>
    Sub AktiviereButton()
        With Gitter
            .RowCount = 0
            .Refresh()
        End With
        If MannschaftTeam(Tage.Mannschaft) = False Or Einzelwertung = True Then
            Button1.Visible = True
            Mnu_10.Enabled = False
            Mnu_20.Enabled = False
            Mnu_30.Enabled = False
            Toolbar1.Items.Item(0).Enabled = False
            Toolbar1.Items.Item(1).Enabled = False
        Else
            Jahreswertung("")
        End If
    End Sub
    ''' <summary>
    ''' Draws one page per call in millimetres. Byl is the position below the header height HTML in
    ''' line units, and each row takes 1.5 (two steps of 0.75). When a page fills, the row to resume
    ''' at goes into LetzterEintrag, HasMorePages is set and the handler returns. The next call
    ''' continues from that row, and because the local Byl starts at 0 again, it draws a new header.
    ''' </summary>
    Private Sub PD_Woche_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Woche.PrintPage
        Dim Z, HTMH, Zae, ZeilenW, Sp, TFaktor As Short
        Dim TZ, HTMI, HTML, MaxH, Byl, PRM As Single
        Dim KorH As Short
        Dim B As Bagger
        Dim Seitenmitte As Single
        Dim SGröße As Single
        Dim Schrift As System.Drawing.Font
        Dim Tabelle As DataGridView
        Seitenmitte = 93
        B = New Bagger
        SGröße = 10
        Schrift = New System.Drawing.Font("Arial", SGröße)
        ev.Graphics.PageUnit = Drawing.GraphicsUnit.Millimeter
        TxtB = Schrift.GetHeight(ev.Graphics)
        ' Usable lines per page: MarginBounds.Height is in hundredths of an inch, multiplying by
        ' 0.254 gives millimetres, dividing by the font's line height in millimetres gives lines,
        ' and one is subtracted. Example: a height of 1000 and a 5 mm line give 254 / 5 - 1 =
        ' 49.8, rounded to 50.
        KorH = CShort(0.254F * ev.MarginBounds.Height / Schrift.GetHeight(ev.Graphics) - 1)
        Tabelle = Gitter
        With Tabelle
            m_CurrentPage = m_CurrentPage + 1
            ' Team layout: ZeilenW counts the rows within the current team, and DividerHeight = 1
            ' marks a team's last row.
            If DruckVierer = True Then ' Mannschaftswertung
                For Z = LetzterEintrag To .RowCount - 1
                    If Byl = 0 Then Gosub_Kopf(ev, HTMH, m_CurrentPage, SOD, HTML, Seitenmitte, MaxH)
                    ZeilenW = ZeilenW + 1
                    Byl = Byl + 0.75
                    ' The standing place is printed only on a team's first row.
                    If ZeilenW = 1 Then
                        'Erste Spalte Jahreswertung
                        B.DZeile(ev, TxtL, TxtB, HTML + Byl + ZKorD, .Rows(Z).Cells(0).Value & "#", "3.5,", "Mitte", False, 0, False, False)
                    End If
                    'erste spalte Platz
                    B.DZeile(ev, TxtL, TxtB, HTML + Byl,
                    B.MaxT(ev, TxtL, SGröße, 29, .Rows(Z).Cells(1).Value, False) & "#", "7.5,", "Links", False, 0, False, False)
                    ' For Turnierart 6, every row shows its own cell 2. Otherwise cell 2 appears
                    ' once, on the row where ZeilenW reaches Tage.Teilnehmer, lifted by ZKorD like
                    ' the totals in cells 3, 5 and 4.
                    If Tage.Turnierart = 6 Then
                        'Die Ergebnisse aller Wettbewerbe
                        B.DZeile(ev, TxtL, TxtB, HTML + Byl, .Rows(Z).Cells(2).Value & "#", "39.75,", "Mitte", False, 0, False, False)
                    Else
                        If ZeilenW = Tage.Teilnehmer Then
                            B.DZeile(ev, TxtL, TxtB, HTML + Byl - ZKorD, .Rows(Z).Cells(2).Value & "#", "39.75,", "Mitte", False, 0, False, False)
                        End If
                    End If
                    'Punkte Jahreswertung
                    If ZeilenW = Tage.Teilnehmer Then
                        B.DZeile(ev, TxtL, TxtB, HTML + Byl - ZKorD, .Rows(Z).Cells(3).Value & "#" & .Rows(Z).Cells(5).Value & "#", "45.5,42,", "Mitte", False, 0, False, False)
                        'punkte gesamt
                        B.DZeile(ev, TxtL, TxtB, HTML + Byl - ZKorD, .Rows(Z).Cells(4).Value & "#", "49.5,", "Links", False, 0, False, False)
                    Else
                        ' Rows before that last member row get a thin rule starting at 6, which is
                        ' 36.5 wide for Turnierart 6 and 30 wide otherwise.
                        Byl = Byl + 0.75
                        TZ = CSng(IIf(Tage.Turnierart = 6, 36.5, 30))
                        B.LinieQ(ev, False, TxtL, TxtB, HTML + Byl, 6, TZ)
                    End If

                    ' At the end of a team, a full-width rule is drawn and ZeilenW goes back to 0.
                    ' That also enables the page-break check below, so pages break only between
                    ' teams.
                    If .Rows(Z).DividerHeight = 1 Then
                        Byl = Byl + 0.75
                        B.LinieQ(ev, True, TxtL, TxtB, HTML + Byl, 0, 92)
                        ZeilenW = 0
                    End If
                    If ZeilenW = 0 And NächsteSeite(ev, B, Tabelle, Z, Byl + HTML, KorH, Tage.Teilnehmer) Then
                        ' On the last page, with OptionGanzeSeite checked, empty ruled team blocks
                        ' are added until B.NächsteSeite reports the page full at a team boundary.
                        If Z >= .RowCount - 1 And Byl <= KorH And FHTMFrage.OptionGanzeSeite.Checked = True Then
                            While Not (B.NächsteSeite(ev, Byl + HTML, Tage.Teilnehmer, 1.5) And ZeilenW = 0)
                                ZeilenW = ZeilenW + 1
                                Byl = Byl + 0.75
                                If ZeilenW < Tage.Teilnehmer Then
                                    Byl = Byl + 0.75
                                    B.LinieQ(ev, False, TxtL, TxtB, HTML + Byl, 6, TZ)
                                Else
                                    ZeilenW = 0
                                    Byl = Byl + 0.75
                                    B.LinieQ(ev, True, TxtL, TxtB, HTML + Byl, 0, 92)
                                End If
                            End While
                        End If

                        B.LinieQ(ev, True, TxtL, TxtB, HTML + Byl, 0, Seitenmitte - 1)
                        B.Linie(ev, False, TxtL, TxtB, "0,5,30,6.5,5.5,34,10,", Byl, HTML)

                        B.Linie(ev, True, TxtL, TxtB, "0," & (Seitenmitte - 2).ToString & ",", Byl + 3.8, MaxH - 1)
                        B.EndeDokument(ev, TxtL, TxtB, HTML + Byl, 0, 0, False, False)
                        ' Printing stops after the final grid row or when the next row has no
                        ' name; otherwise the next page starts at row Z + 1.
                        If Z >= .RowCount - 1 Then Exit For
                        If .Rows(Z + 1).Cells(1).Value = "" Then Exit For
                        ev.HasMorePages = True
                        Byl = 0
                        LetzterEintrag = CShort(Z + 1)
                        Schrift.Dispose()
                        Exit Sub
                    End If
                Next Z
            Else
                ' Single layout: rows LetzterEintrag through AnzahlD inclusive, with one ruled
                ' line each.
                For Z = LetzterEintrag To AnzahlD
                    If Byl = 0 Then Gosub_Kopf(ev, HTMH, m_CurrentPage, SOD, HTML, Seitenmitte, MaxH)
                    Byl = Byl + 0.75
                    'Platz
                    B.DZeile(ev, TxtL, TxtB, HTML + Byl, .Rows(Z).Cells(0).Value & "#" & .Rows(Z).Cells(2).Value & "#" & .Rows(Z).Cells(3).Value & "#" & .Rows(Z).Cells(5).Value & "#", "3.5,36.25,6,41.75,", "Mitte", False, 0, False, False)
                    'Name
                    B.DZeile(ev, TxtL, TxtB, HTML + Byl, B.MaxT(ev, TxtL, SGröße, 28, (.Rows(Z).Cells(1).Value), False) & "#", "7.5,", "Links", False, 0, False, False)
                    'Punkte
                    B.DZeile(ev, TxtL, TxtB, HTML + Byl, .Rows(Z).Cells(4).Value & "#", "49.5,", "Links", False, 0, False, False)
                    Byl = Byl + 0.75
                    B.LinieQ(ev, False, TxtL, TxtB, HTML + Byl, 0, 92)

                    ' A page closes when the next line would pass KorH or when the last row is
                    ' reached. Example with HTML = 5 and KorH = 50: Byl grows by 1.5 per row, and
                    ' 5 + Byl + 1 first reaches 50 at Byl = 45, the thirtieth row.
                    If Byl + HTML + 1 >= KorH Or Z = AnzahlD Then
                        ' With OptionGanzeSeite checked, the last page is padded up to KorH with
                        ' empty ruled lines, 1.5 apart.
                        If Byl + HTML + 1 < KorH And Z = AnzahlD And FHTMFrage.OptionGanzeSeite.Checked = True Then
                            While Byl + HTML + 1 < KorH
                                Byl = Byl + 1.5
                                B.LinieQ(ev, False, TxtL, TxtB, HTML + Byl, 0, 92)
                            End While
                        End If

                        B.LinieQ(ev, True, TxtL, TxtB, HTML + Byl, 0, Seitenmitte - 1)
                        B.Linie(ev, False, TxtL, TxtB, "0,5,29.5,7,5.5,34,10,", Byl, HTML)

                        B.Linie(ev, True, TxtL, TxtB, "0," & (Seitenmitte - 2).ToString & ",", Byl + 3.8, MaxH - 1)
                        B.EndeDokument(ev, TxtL, TxtB, HTML + Byl, 0, 0, False, False)
                        If Z = AnzahlD Then Exit For
                        ev.HasMorePages = True
                        LetzterEintrag = CShort(Z + 1)
                        Byl = 0
                        Schrift.Dispose()
                        Exit Sub
                    End If
                Next Z
                ' Reached after the last row's Exit For, so no further page is requested.
                ev.HasMorePages = False
            End If
        End With
        B = Nothing
        Schrift.Dispose()
    End Sub
    ''' <summary>
    ''' Runs before each page is printed: it sets portrait, takes the first A4 size the printer
    ''' lists, then passes the settings to Druckbereich. TxtL is set here to 2 and is used by
    ''' PrintPage.
    ''' </summary>
    Private Sub PD_Woche_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Woche.QueryPageSettings
        Dim I As Short
        Dim Schrift As System.Drawing.Font
        Dim Max As Single
        Dim Sek, PRM As Single
        Dim c As System.Drawing.Printing.PaperSize

        Max = 93
        TxtL = 2
        e.PageSettings.Landscape = False
        For I = 0 To PD_Woche.PrinterSettings.PaperSizes.Count - 1
            c = PD_Woche.PrinterSettings.PaperSizes.Item(I)
            If c.Kind = Drawing.Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Woche.PrinterSettings.PaperSizes.Item(I)
                Exit For
            End If
        Next I
        Druckbereich(e.PageSettings)
        ' PrintableArea is in hundredths of an inch; 0.254 converts width and height to
        ' millimetres, and the height is kept in Din4Höhe.
        Sek = e.PageSettings.PrintableArea.Width * 0.254F
        Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F

        With e.PageSettings.Margins
            ' The left margin is half of what remains of the printable width after Max * TxtL =
            ' 186 millimetres. A printable width of 800 gives 203.2 mm, so (203.2 - 186) / 2 =
            ' 8.6, stored as 9.
            .Left = CInt((Sek - Max * TxtL) / 2)
            .Top = 10
        End With
    End Sub
End Class
