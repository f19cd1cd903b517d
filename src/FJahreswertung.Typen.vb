' Declares fixed-size record structures and handles the form's club combo, detail-level menu and
' toolbar, then prints the grid as a paginated score list. Printing spans repeated PrintPage
' calls. QueryPageSettings first picks A4 portrait, sets the shared scale TxtL and centres a
' 93-unit-wide table. Each PrintPage call then resumes at row LetzterEintrag, draws a header,
' prints rows until the page fills and stores the next row before asking for another page. The
' menu and combo handlers re-run AktiviereButton only while Comb is False.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VBFixedArray(3) means bounds 0 to 3, so each array has four entries; both arrays stay
    ''' Nothing until Initialize allocates them.
    ''' </summary>
    Private Structure E_MannschaftTyp
        <VBFixedArray(3)> Dim TeamNr() As Short
        <VBFixedArray(3)> Dim TeamHandi() As Short
        Dim Status As Short
        Dim Stamm As Single
        Dim Handi As Single
        Dim Ergebnis As Single
        Dim ErgebnisCr As Single
        Dim TurnierNr As Short
        Dim RangNr As Short 'Letzte Rangierung
        Dim MannNr As Short
        Dim Teilnehmer As Short

        Public Sub Initialize()
            ReDim TeamNr(3)
            ReDim TeamHandi(3)
        End Sub
    End Structure

    ''' <summary>
    ''' VBFixedString pads or truncates each string to its set length, and Par, Vor and Brutto have
    ''' bounds 0 to 17 (18 entries each); the arrays exist only after Initialize is called.
    ''' </summary>
    Private Structure Eclectic
        <VBFixedString(50), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=50)> Dim Turnier As String
        Dim SpNr As Short
        Dim PPar As Short

        <VBFixedArray(17)> Dim Par() As Short
        <VBFixedArray(17)> Dim Vor() As Short
        <VBFixedString(8), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)> Dim Datum As String
        <VBFixedString(1), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=1)> Dim SpArt As String 'B für Brutto N für Netto
        Dim Stamm As Single
        Dim Handi As Single
        <VBFixedArray(17)> Dim Brutto() As Short
        Dim GesBrutto As Short
        Dim GesNettostamm As Short
        Dim GesPktBrutto As Short
        Dim GesPktNetto As Short
        Dim Status As Short
        Dim PNr As Short
        Dim Leer1 As Short
        Dim Turnierart As Short   '0= Strokeplay 1= Zählspiel auf Bahn, 2=Teambahnwertung E-Mannschaft-  Vorgabe auf 27
        '998 Schläger das höchste Brutto komplett
        '999 Schläger
        Public Sub Initialize()
            ReDim Par(17)
            ReDim Vor(17)
            ReDim Brutto(17)
        End Sub
    End Structure

    Private Structure M_ErgebnisSort
        Dim Wert As Single
        Dim MannNR As Short
        Dim Gewertet As Boolean
    End Structure

    Private Structure GutscheinType
        <VBFixedString(80), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Dim SpName As String
        <VBFixedString(20), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=20)> Dim Preis As String
        Dim PreisZahl As Short
        <VBFixedString(30), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=30)> Dim Turnier As String
        Dim BruttovorNetto As Boolean
        Dim GesStamm As Single
        Dim Status As Short
        Dim Rang As Short
        Dim Klasse As Short
        Dim Handi As Single
        Dim TeamNr As Short
        <VBFixedString(40), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=40)> Dim Altersklassen As String
        <VBFixedString(30), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=30)> Dim NettoKlassen As String
        Dim Spielgroup As Short
        Dim Geschlecht As Short
        <VBFixedString(1), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=1)> Dim SpArt As String
        <VBFixedString(50), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=50)> Dim Wertung As String
    End Structure

    ''' <summary>
    ''' Holds up to ten individual scores, each paired with the Gewertet flag of the same suffix,
    ''' alongside SpNummer, Runden, Stamm and Ergebnis.
    ''' </summary>
    Private Structure E_MannschaftB
        Dim Einzel_1 As Single
        Dim Einzel_2 As Single
        Dim Einzel_3 As Single
        Dim Einzel_4 As Single
        Dim Einzel_5 As Single
        Dim Einzel_6 As Single
        Dim Einzel_7 As Single
        Dim Einzel_8 As Single
        Dim Einzel_9 As Single
        Dim Einzel_10 As Single
        Dim Gewertet_1 As Boolean
        Dim Gewertet_2 As Boolean
        Dim Gewertet_3 As Boolean
        Dim Gewertet_4 As Boolean
        Dim Gewertet_5 As Boolean
        Dim Gewertet_6 As Boolean
        Dim Gewertet_7 As Boolean
        Dim Gewertet_8 As Boolean
        Dim Gewertet_9 As Boolean
        Dim Gewertet_10 As Boolean
        Dim SpNummer As Short
        Dim Runden As Short

        Dim Stamm As Single
        Dim Ergebnis As Single
    End Structure

    ''' <summary>
    ''' Returns True only when the argument and the form field TageMannschaft are both True;
    ''' otherwise the function result keeps its default False.
    ''' </summary>
    Private Function MannschaftTeam(ByVal Mannschaftja As Boolean) As Boolean
        If Mannschaftja = True And TageMannschaft = True Then MannschaftTeam = True
    End Function

    Private Sub ComboClub_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboClub.SelectedIndexChanged
        ' While Comb is True the change is ignored, so code can set the combo without re-running
        ' AktiviereButton.
        If Comb = False Then AktiviereButton()
    End Sub

    Private Sub _Mnu_11_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    Private Sub Mnu_DVollständig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mnu_DVollständig.Click
        ' The two menu items act as an exclusive pair: each click checks one, clears the other,
        ' then refreshes the buttons unless Comb is set.
        Mnu_DVollständig.Checked = True
        Mnu_DVerkürzt.Checked = False
        If Comb = False Then AktiviereButton()
    End Sub
    Private Sub Mnu_DVerkürzt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mnu_DVerkürzt.Click
        Mnu_DVollständig.Checked = False
        Mnu_DVerkürzt.Checked = True
        If Comb = False Then AktiviereButton()
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        Dim Index As Object

        Toolbar1.Refresh()

        ' With Option Strict Off the Tag object is compared late-bound with 1 and 2; items with
        ' any other Tag, or none, fall through and only focus returns to the toolbar.
        Index = e.ClickedItem.Tag

        Select Case Index
            Case 1
                Einzelscores()
            Case 2
                FragDrucke()
        End Select
        Toolbar1.Focus()
    End Sub
    ''' <summary>
    ''' Runs once per printed page. State that survives between calls lives in fields: m_CurrentPage
    ''' counts pages and LetzterEintrag holds the grid row to start from, so both have to hold 0
    ''' before a new print job begins.
    ''' </summary>
    Private Sub PD_Mannschaftshort_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Mannschaftshort.PrintPage
        Dim f_size_d3 As Single = 10

        Dim TextFont As System.Drawing.Font = New System.Drawing.Font("Arial", f_size_d3)

        Dim i As String
        Dim Zeilencounter As Short   'Zählt die Zeilen
        Dim Gültig As Boolean
        Dim Bagger As New Bagger()
        Dim Druckbreite As Single
        Dim PdruckYpos As Single
        Dim Lpos As Single
        Dim Rahmen As Single
        Dim crAusgleich As Boolean
        Dim Rand As Boolean
        Dim MannZeile As Short

        Dim f As Font
        Dim StrikeFont As System.Drawing.Font
        Dim GewertetFont As System.Drawing.Font
        Dim Runden As String

        f = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, 9, FontStyle.Bold)
        StrikeFont = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Strikeout)
        GewertetFont = New System.Drawing.Font(Gitter.DefaultCellStyle.Font.FontFamily, Gitter.DefaultCellStyle.Font.Size, FontStyle.Regular)
        ' Finally disposes all four fonts, including when a page ends through Exit Sub inside the
        ' loop.
        Try

        Runden = IIf(AnzahlMannIdD = 1, "Runde", "Runden")
        With ev
            ' From here on all coordinates and font heights are in millimetres.
            .Graphics.PageUnit = GraphicsUnit.Millimeter
        End With
        Druckbreite = 93

        m_CurrentPage = m_CurrentPage + 1

        TxtB = TextFont.GetHeight(ev.Graphics)

        ' MarginBounds is in hundredths of an inch, and 0.254 turns it into millimetres. For
        ' example, a height of 1000 gives 254 mm; with a 4 mm line height that is 63.5 lines,
        ' minus 1 gives 62.5, which the Short stores as 62.
        Zeilencounter = 0.254F * ev.MarginBounds.Height / TextFont.GetHeight(ev.Graphics) - 1

        i = res(517) + "#" 'Scores:
        For MannZeile = LetzterEintrag To AnzahlD - 1
            ' Rahmen is a local that starts at 0 on every call, so this header block runs once per
            ' page, for the first row printed.
            If Rahmen = 0 Then
                Dim Kopfspieler As Boolean = IIf(Combo1.SelectedIndex = 0, True, False)
                Dim Spalte As Short = 0
                Dim Zusatz As String = ""
                Dim MannNrTxt As String = IIf(Check1_CheckState = CheckState.Checked, res(604) & " ", "")
                Dim mt As String = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & res(40) & ")")

                If m_CurrentPage = 1 Then
                    Call Bagger.Ueberschrift2(ev, TxtL, TxtB, w, m, Druckbreite - 1, Lpos, "")
                Else
                    Lpos = 1
                End If

                PdruckYpos = Lpos
                'Rahmen
                Call Bagger.LinieQ(ev, True, TxtL, TxtB, Lpos - 1, 0, Druckbreite - 1)
                'Kopfzeilen einfügen
                Call Bagger.DZeile(ev, TxtL, TxtB, Lpos, Gitter.Columns(1).Name & "#", "8,", "Links", False, 0, False, False)

                Call Bagger.DZeile(ev, TxtL, TxtB, Lpos, Gitter.Columns(0).Name & "#" & Gitter.Columns(2).Name & "#" & Gitter.Columns(3).Name & "#", "4,73,11,", "Mitte", False, 0, False, False)

                'Datum, Turnier
                Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + 1.6, w & "#", "1,", "Links", False, 12, False, False)

                Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + 2.8, m & "#", "1,", "Links", False, 8, False, False)

                'Beginn Tabelle
                Call Bagger.LinieQ(ev, False, TxtL, TxtB, Lpos + 1, 0, Druckbreite - 1)

                Call Bagger.Linie(ev, True, TxtL, TxtB, "0," & CStr(Druckbreite - 2) & ",", 4.25, Lpos - 1)

                Call Bagger.Linie(ev, False, TxtL, TxtB, "0,6,64,11,10,", 2, Lpos - 1)
                Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + 2.5, res(331) & " " & CStr(m_CurrentPage) & "#", CStr(Druckbreite - 1) & ",", "Rechts", False, 0, False, False)
                Call Bagger.LinieQ(ev, False, TxtL, TxtB, Lpos + 3.2, 0, Druckbreite - 1)
                Lpos = Lpos + 3.2
            End If

            ' Each row takes 1.5 lines: Rahmen grows by 0.75 before the text and by 0.75 after it.
            PdruckYpos = Lpos
            Rahmen = Rahmen + 0.75
            ' Bold and strikeout on the grid row carry over to the printed row.
            Gültig = IIf(Gitter.Rows(MannZeile).DefaultCellStyle.Font.Bold = True, True, False)
            crAusgleich = Gitter.Rows(MannZeile).DefaultCellStyle.Font.Strikeout
            'Hintergrund
            Call Bagger.Linie(ev, True, TxtL, TxtB, "0," & CStr(Druckbreite - 2) & ",", 1.5, Lpos + Rahmen - 0.75)

            'Tagesrang + Name ,Club
            Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + Rahmen, Gitter.Rows(MannZeile).Cells(0).Value & "#" & Gitter.Rows(MannZeile).Cells(3).Value & "#", "4,84,", "Mitte", Gültig, 0, crAusgleich, False)
            Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + Rahmen, Gitter.Rows(MannZeile).Cells(1).Value & "#", "8,", "Links", Gültig, 0, crAusgleich, False)

            ' Column 8 holds a code: only rows with 111 print column 2, and the codes 111 and 112
            ' also choose which separator lines are drawn below the row.
            Select Case Gitter.Rows(MannZeile).Cells(8).Value

                Case 111
                    Call Bagger.DZeile(ev, TxtL, TxtB, Lpos + Rahmen, Gitter.Rows(MannZeile).Cells(2).Value & "#", "77,", "Mitte", Gültig, 0, crAusgleich, False)
            End Select
            Rahmen = Rahmen + 0.75
            Rand = False
            With Gitter.Rows(MannZeile)
                If .Cells(8).Value = 112 Then
                    'Linie oben und unten
                    Call Bagger.LinieQ(ev, Rand, TxtL, TxtB, Rahmen + Lpos - 1.5, 0, Druckbreite - 1)
                    Call Bagger.LinieQ(ev, Rand, TxtL, TxtB, Rahmen + Lpos, 7, 85)

                ElseIf .Cells(8).Value = 111 Then
                    'Ein Ausgleichsscore
                    If crAusgleichD = True Then
                        Call Bagger.LinieQ(ev, Rand, TxtL, TxtB, Rahmen + Lpos - 1.5, 7, 85)
                    Else 'Kein Ausgleich
                        Call Bagger.LinieQ(ev, Rand, TxtL, TxtB, Rahmen + Lpos - 1.5, 7, 75)
                    End If
                End If
            End With
            If Gitter.Rows(MannZeile).Cells(8).Value = 112 Then
                'Linie oben und unten
                Call Bagger.Linie(ev, False, TxtL, TxtB, "7,74,", 1.5, Lpos + Rahmen - 1.5)
            ElseIf Gitter.Rows(MannZeile).Cells(8).Value = 111 Then
                'Ein Ausgleichsscore
                Call Bagger.Linie(ev, False, TxtL, TxtB, "7,63,11,", 1.5, Lpos + Rahmen - 1.5)
            End If


            ' Page-break test, for example with Zeilencounter 62 and Lpos 4.2 as on later pages:
            ' 1.5 × rows + 5.2 reaches 62 after 38 rows, so the page closes there. The last grid
            ' row always closes the page.
            If Rahmen + Lpos + 1 >= Zeilencounter Or MannZeile = AnzahlD - 1 Then
                'Ende-Neuanfang
                Call Bagger.LinieQ(ev, True, TxtL, TxtB, Rahmen + Lpos, 0, Druckbreite - 1)

                Select Case MannZeile
                    Case AnzahlD - 1
                        'Ende-Ende
                        If crAusgleichD = True Then
                            ' cRAbbruch is cleared before EndeDokument. If it is True afterwards,
                            ' another page is requested and LetzterEintrag points back at the last
                            ' row, so that row is printed again on the next page before
                            ' EndeDokument runs again.
                            cRAbbruch = False
                            Call Bagger.EndeDokument(ev, TxtL, TxtB, Rahmen + Lpos, Tage.CrAusgleich, Druckbreite, cRAbbruch, False)
                            If cRAbbruch = True Then
                                ev.HasMorePages = True
                                Rahmen = 0
                                LetzterEintrag = AnzahlD - 1
                                Exit Sub
                            End If
                        Else
                            Call Bagger.EndeDokument(ev, TxtL, TxtB, Rahmen + Lpos, 0, 0, False, False)
                        End If
                    Case Else
                        Call Bagger.EndeDokument(ev, TxtL, TxtB, Rahmen + Lpos, 0, 0, False, False)
                End Select
                If MannZeile = AnzahlD - 1 Then
                    ev.HasMorePages = False
                Else
                    ev.HasMorePages = True
                End If
                Rahmen = 0
                ' The next call resumes at the row after the last one printed.
                LetzterEintrag = MannZeile + 1
                Exit Sub
            End If
        Next MannZeile
        ' Reached only when the loop body never runs, that is when LetzterEintrag is already at or
        ' past AnzahlD; every pass through the loop ends the page itself.
        ev.HasMorePages = False
        'keine WeitereSeite
        Bagger = Nothing
        Finally
            TextFont.Dispose()
            f.Dispose()
            StrikeFont.Dispose()
            GewertetFont.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fires before each PrintPage and sets TxtL, which PrintPage uses as its scale.
    ''' </summary>
    Private Sub PD_Mannschaftshort_QueryPageSettings(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Mannschaftshort.QueryPageSettings

        Dim Druckbreite As Single = 93
        Dim RB As Single
        Dim ab As Short
        TxtL = 2

        e.PageSettings.Landscape = False
        ' Paper sizes come from PD_Mannschaft's printer settings. GoTo j1 stops at the first A4
        ' entry; if there is none, the paper size is left unchanged.
        For ab = 0 To PD_Mannschaft.PrinterSettings.PaperSizes.Count - 1
            With PD_Mannschaft.PrinterSettings.PaperSizes.Item(ab)
                If .Kind = Printing.PaperKind.A4 Then
                    e.PageSettings.PaperSize = PD_Mannschaft.PrinterSettings.PaperSizes.Item(ab)
                    GoTo j1
                End If
            End With
        Next ab

j1:
        With e.PageSettings
            Druckbereich(e.PageSettings)
            ' PrintableArea is in hundredths of an inch, and 0.254 converts it to millimetres, so
            ' a width of 827 gives RB ≈ 210.06.
            RB = .PrintableArea.Width * 0.254F
            Din4Höhe = .PrintableArea.Height * 0.254F
        End With

        'Horizontale Verschiebung der Ausdrucke
        With e.PageSettings.Margins
            ' Centres the table: with RB 210.06 and TxtL 2 the table takes 93 × 2 = 186, leaving
            ' (210.06 − 186) / 2 ≈ 12.03, which the integer margin stores as 12.
            .Left = ((RB - (Druckbreite * TxtL)) / 2)

            .Top = 10

        End With
    End Sub

    Private Sub List3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
End Class
