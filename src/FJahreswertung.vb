' Ranks the entries of a season standing and shows them in a grid, with tie handling, a single
' player's score dialog, and printed or HTML output. Rangreihe walks a pre-ordered list, gives
' tied entries a shared rank or hands them to a playoff routine, and writes the new order and
' ranks into Laufneu and Rangfolge. BildEclectic turns such ranked arrays into rows of the grid
' held in Gitter, one row per team member, merges equal columns, and then prints through
' PD_Eclectic or exports through FWeb when FlagP is set. Gitter must point at a grid before
' BildEclectic runs. The print fields kD, ZKorD, SOD, AnzahlD, LetzterEintrag and m_CurrentPage
' are filled just before printing starts, for use by the page handler.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop

Imports VBShell
Imports Microsoft.Office.Interop.Word

Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    Dim Option3_Checked, Option4_Checked As Boolean
    Dim Check1_CheckState As Integer
    Dim CheckEclectic_CheckState As Integer
    Dim Gruppe As Boolean
    Dim DruckerAktiv As Boolean
    Dim MButton As Short
    Dim Flag, SpArt As String
    Dim Gitter As System.Windows.Forms.DataGridView
    Dim LetztNr As Short
    ''' <summary>
    ''' Rang2 from BildEclectic is copied here before printing; with 4 participants it is (4-1)*0.75
    ''' = 2.25.
    ''' </summary>
    Dim ZKorD As Single
    Dim DruckVierer As Boolean
    Dim DruckEinzel As Boolean
    Dim SOD As String
    Dim AnzahlD As Short
    Dim kD As String
    Dim LetzterEintrag As Short
    Dim Tage As MODULE1.DatumTyp
    Dim m_CurrentPage As Short
    Dim LabelS(5) As System.Windows.Forms.Label
    Dim d As String
    Dim f As String

    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PD_Eclectic As System.Drawing.Printing.PrintDocument
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents Mnu_20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_30 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Entries in Laufalt must already be sorted by score in the Modus direction, because ties are
    ''' found only between neighbours; results are appended to Laufneu and Rangfolge in order, with
    ''' NeuListe counting filled slots.
    ''' </summary>
    Private Sub Rangreihe(ByRef TStechen As Short, ByRef SpArt As String, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef Laufneu() As Short, ByRef Rang(,) As Short, ByRef Turnierzahl As Short, ByRef Lauf As Short, ByRef Rangfolge() As Short, ByRef Einzel(,) As Single, ByRef a As String, ByRef Nummer() As Short, ByRef EinzelStamm() As Single)
        Dim i, j, NeuAnzahl, NeuListe, RangNr, EndRang, Index, Modus As Short

        If Anzahl = 0 Then Exit Sub
        NeuAnzahl = Anzahl
        j = 1
        NeuListe = 0
        ' Multi gives a sign factor, so that one comparison serves both the low-wins and the
        ' high-wins scoring kinds.
        Modus = Multi(SpArt)
        Do
            EndRang = j + 1
            ' Index ends at the first entry scoring strictly worse than entry j, so j..Index-1 is
            ' the tied group; if none is worse, the loop leaves Index at Anzahl+1.
            For Index = EndRang To Anzahl
                If Gerangte(Laufalt(j)) * Modus < Gerangte(Laufalt(Index)) * Modus Then Exit For
            Next Index

            ' A group whose first and last scores are both zero is ranked without playoff: all get
            ' RangNr = NeuListe+1, e.g. with NeuListe 2 and entries 3..5 at zero, all three get
            ' rank 3 and NeuListe becomes 5. A single zero entry also lands here and simply keeps
            ' its position.
            If Gerangte(Laufalt(j)) = 0 And Gerangte(Laufalt((Index - 1))) = 0 Then  'eigenliche Rangierung

                RangNr = NeuListe + 1
                For i = j To (Index - 1)
                    NeuListe = NeuListe + 1
                    Laufneu(NeuListe) = Laufalt(i)
                    Rangfolge(NeuListe) = RangNr
                Next
                If (Index - 1) = Anzahl Then Exit Sub
                j = Index
                ' When only the last entry remains, it is appended directly with its position as
                ' rank instead of going round the loop again.
                If Index = Anzahl Then
                    NeuListe = NeuListe + 1
                    Laufneu(NeuListe) = Laufalt(j)
                    Rangfolge(NeuListe) = NeuListe
                    Exit Sub
                End If
            ElseIf (j < Index - 1) Then  'Stechen nötig

                Select Case TStechen
                    Case 2  'Team
                        If Gruppe = False Then
                            Stechen_J1(j, Index, NeuListe, NeuAnzahl, Laufalt, Laufneu, Rang, Turnierzahl, Lauf, Rangfolge)
                        Else 'Einzel

                            Stechen_J2(j, Index, NeuListe, NeuAnzahl, Laufalt, Laufneu, Einzel, Turnierzahl, Lauf, Rangfolge, SpArt, "SE", Nummer, EinzelStamm, a)

                        End If
                    Case 1 'Einzel

                        Stechen_J2(j, Index, NeuListe, NeuAnzahl, Laufalt, Laufneu, Einzel, Turnierzahl, Lauf, Rangfolge, SpArt, "J1", Nummer, EinzelStamm, a)

                    Case 0

                        Stechen_J3(j, Index, NeuListe, NeuAnzahl, Laufalt, Laufneu, Rangfolge)

                End Select
                j = Index
                Select Case j
                    Case Is > Anzahl : Exit Sub
                    Case Anzahl
                        NeuListe = NeuListe + 1
                        Laufneu(NeuListe) = Laufalt(j)
                        Rangfolge(NeuListe) = NeuListe
                        Exit Sub
                End Select
            Else
                NeuListe = NeuListe + 1
                Laufneu(NeuListe) = Laufalt(j)
                Rangfolge(NeuListe) = NeuListe
                If NeuListe = NeuAnzahl Then Exit Sub
                j = Index
                If Index = Anzahl Then
                    NeuListe = NeuListe + 1
                    Laufneu(NeuListe) = Laufalt(j)
                    Rangfolge(NeuListe) = NeuListe
                    Exit Sub
                End If
            End If
        Loop
    End Sub

    Private Sub Einzelscores()
        Dim antw As Object
        Dim text1, titel As String
        Dim Stech As New Stechen
        ' For Turnierart 6 in the team view (combo index 0), no per-player card is shown; only a
        ' message appears.
        If Tage.Turnierart = 6 And Combo1.SelectedIndex = 0 Then
            text1 = res(562)
            titel = res(115)
            antw = MsgBox(text1, 64, titel)
            Exit Sub
        End If

        Dim tmp As String = Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value

        ' A blank name cell or the res(365) placeholder row has no player behind it, so the
        ' toolbar button and menu for scores are disabled.
        If MButton = 2 Or tmp = "" Or tmp = res(365) Then
            Toolbar1.Items(1).Enabled = False
            Mnu_30.Enabled = False
            Exit Sub
        End If
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim Spieler As SpielerTyp

        ' Column 11 holds the player number that links the grid row to the player record.
        Spieler.NR = Val(Grid1.Rows(Grid1.CurrentRow.Index).Cells(11).Value)
        SpielerDatei(1, Spieler)
        SpielerDatei(0, Spieler)

        ' Block(0) stays 0 as the first element; if FRunden has Option2 checked, the column 4
        ' value of each selected tournament row is appended after it.
        Dim Block(0) As Integer
        Block(0) = 0

        Dim Anzahl As Short
        Dim Nummer(), Laufalt(), Laufneu(), Rangfolge(), TurnNr(), RundNr(), Liste() As Short
        Dim Gesamt, Schnitt As Single

        If FRunden.Option2.Checked Then
            For Each row As DataGridViewRow In FRunden.GridTurnier.SelectedRows()
                ReDim Preserve Block(UBound(Block) + 1)
                Block(UBound(Block)) = FRunden.GridTurnier.Rows(row.Index).Cells(4).Value
            Next
        End If

        ' Eclectic mode fetches with code 7, using "Z" for one Option3 setting and "S"/"E" for the
        ' other; otherwise HoleJahrES runs with code 6.
        If CheckEclectic_CheckState = 1 Then
            If Option3_Checked = True Then
                Stech.HoleJahr(Block, Anzahl, Nummer, Laufalt, Laufneu, Rangfolge, TurnNr, RundNr, 0, " ", Spieler.NR, 7, Gesamt, Schnitt, 0, Liste, Nothing, "Z", "")
            Else
                Stech.HoleJahr(Block, Anzahl, Nummer, Laufalt, Laufneu, Rangfolge, TurnNr, RundNr, 0, " ", Spieler.NR, 7, Gesamt, Schnitt, 0, Liste, Nothing, "S", "E")
            End If
        Else
            Stech.HoleJahrES(Block, Anzahl, Nummer, Laufalt, Laufneu, Rangfolge, TurnNr, RundNr, 0, " ", Spieler.NR, 6, Gesamt, Schnitt, 0, Liste, Nothing, "")
        End If
        Stech = Nothing

        ' The score dialog opens only if Dream.dat exists after the fetch; otherwise the res(626)
        ' message appears.
        If Exists("Dream.dat") = False Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            antw = MsgBox(res(626), 64, res(115))
        Else
            Dim Top As Short = Me.Top
            ' While the modal score dialog is open, this form is moved 50 pixels below the primary
            ' screen's bottom edge, and its saved Top is restored after the dialog closes.
            Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height + 50
            FScore18_9.FLoad()
            FuelleCombo9_18()

            FStart.TopMost = False 'FStart wird in den Hintergrund geführt wegen FScore18_9
            FScore18_9.ShowDialog()
            Tod("Dream.dat")
            Me.Top = Top
        End If

    End Sub
    ''' <summary>
    ''' Selects the first grid row whose column 11 number matches the one in row Reihe, then enables
    ''' or disables the score commands and stores that number in LetztNr; a blank name in row Reihe
    ''' only resets LetztNr to 0.
    ''' </summary>
    Private Sub Ini_Pfeil(ByRef Reihe As Short)
        Dim j, Anzahl, RangNr As Short
        'Pfeil initialisieren
        If Trim(Grid1.Rows(Reihe).Cells(1).Value) = "" Then
            LetztNr = 0
        Else

            RangNr = Val(Grid1.Rows(Reihe).Cells(11).Value)
            Anzahl = Grid1.RowCount - 1 'End

            For j = 0 To Anzahl
                If Val(Grid1.Rows(j).Cells(11).Value) = RangNr Then
                    Grid1.Rows(j).Selected = True
                    Exit For
                End If
            Next

            ' The enable test reads the current row, not the row just selected, and in demo mode
            ' the commands are never switched on here.
            If Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value = "" Or Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value = res(365) Then
                Toolbar1.Items(1).Enabled = False
                Mnu_20.Enabled = False
            Else
                If DemoVers = False Then
                    Toolbar1.Items(1).Enabled = True
                    Mnu_20.Enabled = True
                End If
            End If
            ' Mnu_30 always follows the toolbar button state, whichever branch ran.
            Mnu_30.Enabled = Toolbar1.Items(1).Enabled
            LetztNr = Val(Grid1.Rows(Reihe).Cells(11).Value)
        End If

    End Sub

    ''' <summary>
    ''' Builds the Eclectic table in Gitter from entries already ranked in Laufneu/Rang, writing SpC
    ''' rows per entry, then either leaves it on screen or sends it to print or HTML when FlagP is
    ''' non-zero.
    ''' </summary>
    Private Sub BildEclectic(ByRef a As String, ByRef SO As String, ByRef Flag As String, ByRef Anzahl As Short, ByRef Laufneu() As Short, ByRef Nummer() As Short, ByRef HcpT() As String, ByRef Ges() As Single, ByRef Ergeb() As String, ByRef Handi() As Single, ByRef EinzelStamm() As Single, ByVal Rang() As Short)
        Dim Zähl, Ende, T, Abstand, ZTeil, wSpiel, BGes, Anz, Spieler, SpC, Sp, Teams As Short
        Dim j, k As Integer
        Dim RangText, Namen(), Zugabe As String
        Dim HT(), x, vor As Single
        Dim schnappi As Boolean
        Dim HaZu As Boolean
        Dim Namens() As String
        Dim C1() As Boolean
        Dim text1 As String
        Dim text3 As String
        Dim text4 As String
        Dim text5 As String
        Dim text6 As String
        Dim text7, HandiC As String
        Dim text8 As String
        Dim text9 As String
        Dim titel As String
        Dim antw As Object

        Dim Zeile As Short = -1
        Namen = New String(10) {}
        Dim b As New Bagger

        DruckVierer = False
        DruckEinzel = False

        With Gitter

            .Columns(2).Name = res(625) 'Erg
            .Columns(3).Name = res(517) 'Name
            .Columns(4).Name = "Eclectic"
            .Columns(5).Name = a 'Netto
            ' Widths are in thousandths of Grid1's width, e.g. a 800 pixel grid gives column 1 200
            ' and column 4 268.
            .Columns(1).Width = 250 * Grid1.Width / 1000
            .Columns(4).Width = 335 * Grid1.Width / 1000 'Eclectic

        End With

        Anz = ZahlRunden()

        If Option4_Checked And Tage.Turnierart = 0 Then 'Handicap
            Gitter.Columns(2).Name = res(444) 'HI eclectic
        Else
            Gitter.Columns(2).Name = res(445) 'HA eclectic
        End If
        Dim Rang2 As Single
        Rang2 = (Tage.Teilnehmer - 1) * 0.75
        ' Individual view (combo index above 0) uses one row per entry; the team view uses one row
        ' per participant slot.
        SpC = IIf(Combo1.SelectedIndex > 0, 1, Tage.Teilnehmer)

        BGes = 1
        Gitter.RowCount = 0 'es gibt aktuell keine Zeilen
        ' With entries present the grid gets Anzahl*SpC rows; otherwise BGes = 1 is rounded up to
        ' a whole block, e.g. SpC 4 gives 1+4-1 = 4 rows, so an empty table still shows one block.
        If BGes < (Anzahl * SpC) Then
            Gitter.RowCount = Anzahl * SpC
        Else
            If (BGes Mod SpC) > 0 Then BGes = BGes + SpC - (BGes Mod SpC)
            Gitter.RowCount = BGes

        End If

        Abstand = 1

        For T = 1 To Anzahl
            Zähl = Zähl + 1
            If Zähl = 10 Then
                Zähl = 0
                ' Progress is updated once every 10 entries and maps the entries onto the 70 to
                ' 100 range of the wait window.
                If FlagP = 0 Then Aktiviere_FWarte(70 + (T / Anzahl * 30), 100)
            End If


            If Combo1.SelectedIndex = 0 Then
                If T > 1 Then
                    Gitter.Rows(Zeile).DividerHeight = 1
                End If
            End If
            RangText = String.Format("{0:0}", T)
            Zugabe = ""
            x = 0
            Sp = 0
            schnappi = False

            If T > 1 Then
                ' An entry with the same rank as the one before shows "*" instead of its number.
                If vor = Rang(T) Then
                    RangText = "*"
                End If
            End If
            vor = Rang(T) 'Vorheriger Rang
            ' Totals of 1000 or more in size are shown as the res(616) text instead of a number.
            If Math.Abs(Ges(T)) >= 1000 Then
                text9 = res(616)
            Else
                If Option3_Checked = True Then
                    ' One decimal place is used only when Option3 is set and Flag is "N".
                    HandiC = IIf(Flag = "N", "0.0", "0")
                Else
                    HandiC = "0"
                End If
                text9 = String.Format("{0:" & HandiC & "}", Ges(T))
            End If
            ReDim Namens(3), HT(3), C1(3)
            ' HoleTeamNamen fills the names and handicaps of the entry's players and sets ZTeil to
            ' their count, which decides how many real rows follow.
            HoleTeamNamen(Tage.Turnierart, Tage.Datum, Nummer(Laufneu(T)), Namens, HT, EinzelStamm, Laufneu(T), C1, ZTeil, False, Nothing)

            If Ergeb(Laufneu(T)) = "" Then Ergeb(Laufneu(T)) = " "

            For Spieler = 0 To ZTeil - 1
                Zeile = Zeile + 1

                Gitter.Rows(Zeile).Cells(0).Value = RangText 'RangNr 
                Gitter.Rows(Zeile).Cells(1).Value = Namens(Spieler)

                ' For Turnierart 0 with Option4, the handicap and HcpT columns swap places to
                ' match the header chosen above.
                If Tage.Turnierart = 0 And Option4_Checked = True Then
                    Gitter.Rows(Zeile).Cells(3).Value = SHandi(Handi(Laufneu(T)), HaZu, False)
                    Gitter.Rows(Zeile).Cells(2).Value = HcpT(Laufneu(T))
                Else
                    Gitter.Rows(Zeile).Cells(2).Value = SHandi(Handi(Laufneu(T)), HaZu, False)
                    Gitter.Rows(Zeile).Cells(3).Value = HcpT(Laufneu(T))
                End If
                Gitter.Rows(Zeile).Cells(4).Value = Ergeb(Laufneu(T))
                Gitter.Rows(Zeile).Cells(5).Value = text9
                Gitter.Rows(Zeile).Cells(11).Value = Nummer(Laufneu(T))

            Next

            ' Missing team slots up to SpC are filled with "---" rows; Spieler equals ZTeil after
            ' the loop above, so the handicap comes from HT(ZTeil-1).
            For Teams = ZTeil To SpC - 1
                Zeile = Zeile + 1
                Gitter.Rows(Zeile).Cells(0).Value = RangText 'RangNr 
                Gitter.Rows(Zeile).Cells(1).Value = "---"
                If Tage.Turnierart = 6 And Combo1.SelectedIndex = 0 Then
                    Gitter.Rows(Zeile).Cells(2).Value = "---"
                Else

                    Gitter.Rows(Zeile).Cells(2).Value = SHandi(HT(Spieler - 1), HaZu, False)

                End If
                Gitter.Rows(Zeile).Cells(3).Value = HcpT(Laufneu(T))
                Gitter.Rows(Zeile).Cells(4).Value = Ergeb(Laufneu(T))
                Gitter.Rows(Zeile).Cells(5).Value = text9
                Gitter.Rows(Zeile).Cells(11).Value = Nummer(Laufneu(T))


            Next

        Next
        ' ReDim bounds are inclusive, so arrG1 gets one extra row and column; each cell gets a
        ' zeroed C1 before dgvMergeCol uses the array.
        ReDim arrG1(Gitter.RowCount, Gitter.ColumnCount)
        For j = 0 To Gitter.RowCount
            For k = 0 To Gitter.ColumnCount
                arrG1(j, k) = New ModDgv.C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
            Next
        Next

        If Combo1.SelectedIndex > 0 Then

            If (Anzahl = 0) Then
                Gitter.Rows(0).Cells(1).Value = res(365)
            End If

            dgvMergeCol(Gitter, 0, arrG1) ' Verschmelzen RangNr
            dgvMergeCol(Gitter, 1, arrG1)
            dgvMergeCol(Gitter, 2, arrG1)
            dgvMergeCol(Gitter, 3, arrG1)
            dgvMergeCol(Gitter, 4, arrG1)
            dgvMergeCol(Gitter, 5, arrG1)

        Else
            ' The team view pads the rows after the last entry with space strings; Abstand grows
            ' by one for each block of Teilnehmer rows, so consecutive filler blocks hold
            ' different strings.
            Abstand = Abstand + 1
            wSpiel = 0

            If Anzahl > 0 Then
                Gitter.Rows(Zeile).DividerHeight = 1
            Else
                With Gitter
                    .Rows(0).Cells(1).Value = res(365)

                End With
            End If
            T = Zeile
            Ende = Gitter.RowCount
            Do Until T = Ende - 1
                T = T + 1
                If wSpiel = Tage.Teilnehmer Then
                    wSpiel = 0
                    Abstand = Abstand + 1

                    Gitter.Rows(T).DividerHeight = 1

                End If
                Gitter.Rows(T).Cells(0).Value = New String(Chr(32), Abstand) 'RangLeer 
                Gitter.Rows(T).Cells(2).Value = New String(Chr(32), Abstand) 'Erg 
                Gitter.Rows(T).Cells(3).Value = New String(Chr(32), Abstand) 'Name 
                Gitter.Rows(T).Cells(4).Value = New String(Chr(32), Abstand) 'Ergebnis 
                Gitter.Rows(T).Cells(5).Value = New String(Chr(32), Abstand) 'Netto

                wSpiel = wSpiel + 1

            Loop

            Abstand = 0
            With Gitter
                dgvMergeCol(Gitter, 0, arrG1) ' Verschmelzen RangNr

                ' The handicap column is not merged for Turnierart 6 in team view, where it holds
                ' "---".
                If Not (Tage.Turnierart = 6 And Combo1.SelectedIndex = 0) Then
                    dgvMergeCol(Gitter, 2, arrG1)
                End If
                dgvMergeCol(Gitter, 3, arrG1)
                dgvMergeCol(Gitter, 4, arrG1)
                dgvMergeCol(Gitter, 5, arrG1)

            End With
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
        Ini_Pfeil(0)
        ' Output branch: non-HTML printing needs at least one entry and picks the team or
        ' individual layout, while HTML export writes header lines joined by "#" and hands them to
        ' FWeb.
        If FlagP <> 0 Then
            SchreibTxt("E")
            If Not HTML Then
                If Anzahl > 0 Then
                    If Combo1.SelectedIndex = 0 Then
                        DruckVierer = True
                    Else
                        DruckEinzel = True
                    End If
                    If Check1_CheckState = 1 Then text1 = "(" & res(591) & ")"
                    GoTo weiter
                End If
            Else ' Win Formular Eclectic Html
                Select Case Tage.Turnierart
                    ' Turnierart 2 and 6 set Tage.Teilnehmer to 1 on the shared form state before
                    ' export.
                    Case 2, 6 : Tage.Teilnehmer = 1

                End Select

                If Check1_CheckState = 1 Then text1 = "(" & res(591) & ")"
                text7 = IIf(Combo1.SelectedIndex = 0, True, False) 'Team/Einzel
                text6 = IIf(DruckerAktiv = False, LabelS(5).Text, SO) 'Wertung
                text4 = IIf(Check1_CheckState = 1, res(604) & " ", "") 'Zugabe
                text5 = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & res(40) & ")")
                text3 = text6 & " · " & res(145) & ": " & LabelS(4).Text & "#"

                text1 = TurnierName() & "#TOURNAMENT: " & res(624) & " " & UCase(AnalysiereWertung(LabelS(5).Text)) & "#" & StatusBar1.Items(0).Text & "#" & LabelS(2).Text & " - " & LabelS(3).Text & "#" & text3
                With FWeb
                    .Vierer_HTML(Me, Gitter, 6, "", text1, Tage.Teilnehmer, Anzahl, arrG1, True, True, False, "", False)
                End With
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub

' The print page handler reads these fields; AnzahlD is the last entry index, and the page and
' entry counters start again at 0 for each print run.
weiter:
            kD = text1
            ZKorD = Rang2
            SOD = SO 'Wertungsspalte bzw. Leerzeile
            AnzahlD = Anzahl - 1
            LetzterEintrag = 0
            m_CurrentPage = 0
            ' Any failure while setting up or starting the print jumps to weiter2 and shows the
            ' res(322) message.
            On Error GoTo weiter2
            If PrinterName <> "" Then PD_Eclectic.PrinterSettings.PrinterName = PrinterName
            PD_Eclectic.DocumentName = res(947)
            ' PrinterTrue prints straight away; otherwise the document is shown in the preview
            ' dialog.
            If PrinterTrue Then
                PD_Eclectic.Print()
            Else
                With FDruckertest
                    .PrintPreviewControl1.Document = PD_Eclectic
                    .PrintPreviewControl1.Show()
                    .ShowDialog()
                End With


            End If
            Exit Sub
weiter2:
10:
            text8 = res(322)
            titel = "Master of Tournaments©"
            antw = MsgBox(text8, 16, titel)

        End If
        b = Nothing

    End Sub

    ''' <summary>
    ''' Whole values print without decimals and others with one, e.g. 36 gives "36" and 36.5 gives
    ''' "36.5".
    ''' </summary>
    Private Function FormatU(ByRef ErstSu As Single) As String

        If Int(ErstSu) = ErstSu Then
            FormatU = String.Format("{0:0}", ErstSu)
        Else
            FormatU = String.Format("{0:0.0}", ErstSu)
        End If
    End Function

    ''' <summary>
    ''' Only applies when Team_Einzel(Turnierart) is true: the team view rejects rank numbers below
    ''' 5000 and the individual view rejects 5000 and above, e.g. 4999 in team view gives False;
    ''' every other case gives True.
    ''' </summary>
    Private Function Grenzbereich(ByRef Turnierart As Short, ByRef RangNr As Short) As Boolean
        If Team_Einzel(Turnierart) Then
            If Combo1.SelectedIndex = 0 Then
                If RangNr < 5000 Then
                    Exit Function
                End If
            Else
                If RangNr >= 5000 Then
                    Exit Function
                End If
            End If
        End If
        Grenzbereich = True
    End Function

    ''' <summary>
    ''' Removes only space characters and keeps tabs and other characters, e.g. " a b c " gives
    ''' "abc"; empty input gives "".
    ''' </summary>
    Private Function Leer(ByRef Text_Renamed As String) As String
        Dim i As Short
        Leer = ""
        For i = 1 To Len(Text_Renamed)
            If Mid(Text_Renamed, i, 1) <> " " Then Leer = Leer & Mid(Text_Renamed, i, 1)
        Next

    End Function

    ''' <summary>
    ''' True only if RangNr is positive, TurnNr equals DTurnNr, and, where Team_Einzel(Turnierart)
    ''' holds, RangNr is at least 5000; e.g. RangNr 12 with equal tournament numbers passes only
    ''' when Team_Einzel is false.
    ''' </summary>
    Private Function PrüfeM(ByRef RangNr As Short, ByRef TurnNr As Short, ByRef DTurnNr As Short, ByRef Turnierart As Short) As Boolean
        If RangNr <= 0 Then
            Exit Function
        End If


        If TurnNr <> DTurnNr Then Exit Function

        If Team_Einzel(Turnierart) Then
            If RangNr < 5000 Then
                Exit Function
            End If
        End If
        PrüfeM = True

        Exit Function
    End Function
End Class
