' Prepares the form when it opens, lays out its grids, fills its combo box from a random-access
' record file and sets page settings for printing. F_Load reads record 1 of Datum.dat into the
' shared Tage and copies its counts into the text boxes. It then calls ErstelleGrid to size and
' place GridNamen, GridStart and the helper grids, and hands over to Initialisiere. Only when
' Initialisiere succeeds does it build the start grid, fill the combo box through FülleCombo and
' load the sort choices. FülleCombo disables the form's controls through Sperre when no record
' file exists, and the two CellPainting handlers pass painting on to ModDgv with arrS and arrN.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Partial Friend Class FMannschaft
    Inherits System.Windows.Forms.Form

    Public ToolTip1 As ToolTip

    ''' <summary>
    ''' Set to 1 once initialisation succeeds in F_Load.
    ''' </summary>
    Private LetzteNamenreihe As Short

    '-----neu

    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Label2_6 As System.Windows.Forms.Label
    Public WithEvents _Label2_9 As System.Windows.Forms.Label
    Friend WithEvents TFlightzahl As System.Windows.Forms.TextBox
    Friend WithEvents _GridSKopie_0 As System.Windows.Forms.DataGridView
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents B_NeueMannschaft As System.Windows.Forms.Button
    Public WithEvents B_lösch As System.Windows.Forms.Button
    Public WithEvents B_Ändern As System.Windows.Forms.Button
    Public WithEvents _Label2_7 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label

    ''' <summary>
    ''' Captions and tooltips come from res before anything else, so they are already set even when
    ''' Initialisiere fails and the form closes.
    ''' </summary>
    Sub F_Load(Optional ByRef Test As Boolean = False)
        HelpContextID = 1050
        _Label2_9.Text = res(102) & ":"
        _Label2_7.Text = res(103) & ":"
        Label4.Text = res(392)
        Button1.Text = res(411)
        Label3.Text = res(189) & ":"
        Frame1.Text = res(630)
        B_NeueMannschaft.Text = res(631)
        B_Ändern.Text = res(632)
        B_lösch.Text = res(633)
        Command9.Text = res(307)
        Command12.Text = res(20)
        Command10.Text = res(2)
        ToolTip1.SetToolTip(Command1, res(394)) 'WinHelp ändern
        ToolTip1.SetToolTip(Command2, res(395)) 'WinHelp ändern
        ToolTip1.SetToolTip(Command3, res(396)) 'WinHelp ändern
        ToolTip1.SetToolTip(Command4, res(397)) 'WinHelp ändern

        ' CenterF runs here and again after Initialisiere succeeds.
        Me.Height = CInt(FormMaxHöhe() - 10)
        CenterF(Me, False)

        ' Datum.dat is opened with a record length of Len(Tage) and only record 1 is read; file
        ' number 1 is closed at once because FülleCombo opens another file under the same number.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)


        Teilnehmer = Tage.Teilnehmer

        TFlightzahl.Text = Tage.MannGrösse.ToString()
        TStreichergebnis.Text = Tage.MannStreich.ToString()

        ' Val turns the text back into a number, so an empty or non-numeric box gives 0; this
        ' value is later handed to ErstelleGridstart.
        LetzteFlightNr = Val(TFlightzahl.Text)

        UnloadperCommand = False
        Druck_Scorekarte = False
        Erst = True
        ChangeStart = False
        Cursor.Current = Cursors.WaitCursor

        C_Richte(Me, Command9)
        C_Richte(Me, Command12)
        C_Richte(Me, Command10)

        '------------4.
        Me.Text = "[ " & TurnierName() & " ] " & res(629)
        _Label2_6.Text = TurnierName() & vbLf & RTrim(Tage.Turnier) & vbLf & SchreibDat(Tage.Datum)

        ErstelleGrid()

        ' GridNamen gets its painting handler only when Tage.Teilnehmer is over 1; otherwise it
        ' keeps default painting.
        AddHandler GridStart.CellPainting, AddressOf dgvCpS
        If Tage.Teilnehmer > 1 Then AddHandler GridNamen.CellPainting, AddressOf dgvCpN

        ' Cleared first so that a True left from an earlier run cannot count as success.
        ITErfolg = False

        ' If Initialisiere returns False, or leaves ITErfolg False, the form sets Tag to "1" and
        ' closes itself, and the rest of the setup is skipped.
        If Initialisiere(ITErfolg, False) = False Then
            Me.Tag = "1"
            Me.Close()
        Else
            If ITErfolg = False Then

                Me.Tag = "1"
                Cursor.Current = Cursors.Default
                Me.Close()
                Exit Sub
            End If

            BeschrifteNeueReihe(0)
            IniPfeil(0)
            LetzteNamenreihe = 1


            GChange = False

            CenterF(Me, False)

            ' The three helper grids lose their rows before ErstelleGridstart is called; the 13
            ' columns set in ErstelleGrid remain.
            GridStartBeginn.RowCount = 0
            GridStartEnde.RowCount = 0
            GridN.RowCount = 0


            ErstelleGridstart(LetzteFlightNr)

            FülleCombo()
            ' With entries, the first one is selected and B_lösch keeps its state; with none, both
            ' editing and deleting are disabled.
            If ComboBox1.Items.Count > 0 Then
                ComboBox1.SelectedIndex = 0
                B_Ändern.Enabled = True
            Else
                B_Ändern.Enabled = False
                B_lösch.Enabled = False
            End If

            With ComboSortiere.Items
                .Clear()
                .Add(res(385))
                .Add(res(47))
                .Add(res(386))
            End With

            ' The first sort choice, res(385), is the default.
            ComboSortiere.SelectedIndex = 0
            Label5.Text = res(387)


            IniPfeil(0)

            If DemoVers = True Then Command9.Enabled = False 'Demoversion

            Cursor.Current = Cursors.Default
            GChange = False 'stimmt, 2 mal hintereinander
            ModDgv.SpaltenUnsichtbar(GridNamen, 0, 0) 'letzte Spalte unsichtbar
            ModDgv.SpaltenUnsichtbar(GridStart, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox1 and LV_List2 from scratch and resets GezeigteMannschaft to -1, so no
    ''' entry counts as shown; only records whose TurnierNr equals TurnAktuellNr are added, and
    ''' MannNR is passed to the list view as the item's image key.
    ''' </summary>
    Sub FülleCombo() 'MANNSCHAFT hinzu
        Dim MannCombo As MannschaftTyp
        ComboBox1.Items.Clear()
        GezeigteMannschaft = -1
        LV_List2.Items.Clear()
        If Exists("Mannschaft." & File) Then
            FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(MannCombo))
            Dim j As Short
            ' The record count is the file length divided by the record length, e.g. 600 bytes of
            ' 200-byte records gives records 1 to 3.
            For j = 1 To LOF(1) / Len(MannCombo)
                FileGet(1, MannCombo, j)
                If MannCombo.TurnierNr = TurnAktuellNr Then
                    ComboBox1.Items.Add(MannCombo.Mannschaftsname)
                    LV_List2.Items.Add(MannCombo.Mannschaftsname, MannCombo.MannNR.ToString)
                End If
            Next j
            FileClose(1)
            ' Command9 is switched on only when something was found outside the demo version; this
            ' method never switches it off.
            If ComboBox1.Items.Count > 0 And Not DemoVers Then Command9.Enabled = True
        Else
            ' Without the file, Sperre(False) disables the four arrow buttons, both grids, the
            ' combo box and Command9.
            Sperre(False)
        End If
    End Sub
    ''' <summary>
    ''' Command9 follows Wert only outside the demo version; in the demo it stays disabled even for
    ''' True.
    ''' </summary>
    Sub Sperre(ByVal Wert As Boolean)
        Command1.Enabled = Wert
        Command2.Enabled = Wert
        Command3.Enabled = Wert
        Command4.Enabled = Wert

        Command9.Enabled = Wert And Not DemoVers

        GridNamen.Enabled = Wert
        GridStart.Enabled = Wert
        ComboBox1.Enabled = Wert
    End Sub
    Private Sub dgvCpS(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        ModDgv.CellPainting(GridStart, e, arrS)
    End Sub
    Private Sub dgvCpN(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        ModDgv.CellPainting(GridNamen, e, arrN)
    End Sub
    ''' <summary>
    ''' Returns True if DAktuell is found among DTurnierNr(1) to DTurnierNr(LaufT); element 0 is not
    ''' checked, and with LaufT below 1 the loop does not run and the result stays False.
    ''' </summary>
    Private Function DatumTurnierNr(ByVal DAktuell As Short, ByVal DTurnierNr() As Short, ByVal LaufT As Short) As Boolean
        Dim TurnNr As Short
        For TurnNr = 1 To LaufT
            If (DAktuell = DTurnierNr(TurnNr)) Then
                DatumTurnierNr = True
            End If
        Next
    End Function
    ''' <summary>
    ''' Formats a handicap with no decimals, showing a negative value as its absolute value with a
    ''' plus sign, e.g. -3.4 gives +3 while 12.6 gives 13.
    ''' </summary>
    Private Function SHandiF(ByRef Hcp As Single) As String
        If Hcp < 0 Then
            SHandiF = String.Format("{0:+0}", Math.Abs(Hcp))
        Else
            SHandiF = String.Format("{0:0}", Hcp)
        End If
    End Function
    ''' <summary>
    ''' Works like SHandiF but pads non-negative values to two digits, e.g. 5 gives 05, and returns
    ''' +9 for -100.
    ''' </summary>
    Private Function DHandi(ByVal Hcp As Single) As String
        Hcp = Val(Hcp)
        If Hcp < 0 Then
            DHandi = String.Format("{0:+0}", Math.Abs(Hcp))
            If Hcp = -100 Then DHandi = "+9"
        Else
            DHandi = String.Format("{0:00}", Hcp)
        End If
    End Function
    ''' <summary>
    ''' Places GridNamen between the right edge of Command1 and the right edge of Command10, and
    ''' GridStart from _Label2_6.Left to a margin before Command1; both end just above Command9.
    ''' </summary>
    Sub ErstelleGrid()
        Dim WidthS, WidthN, WidthM As String
        ' Each comma-separated entry pairs a number and text around '#', e.g. 400#Name1, and is
        ' read by ErstelleDgv; only the captions change with Sprache.
        If Sprache = "D" Then
            WidthN = "400#Name1,130#SpV4,750#Club1,300#1,300#1,"
            WidthS = "80#Nr4,380#Name1,100#SpV4,480#Club1,400#1,400#1,400#1,"
            WidthM = "300#Nr4,300#Tee4,300#S-Zeit4,2200#Name1,600#SpVg.4,2200#Club1,"
        Else
            WidthN = "400#Name1,130#PHcp4,750#Club1,300#1,300#1,"
            WidthS = "80#No4,380#Name1,100#PHcp4,480#Club1,400#1,400#1,400#1,"
            WidthM = "300#No4,300#Tee4,300#S-time4,2200#Name1,600#PHcp.4,2200#Club1,"
        End If
        ComboSortiere.Top = Frame1.Top + Frame1.Height + 20
        Dim R As Integer
        With GridNamen
            R = Command10.Left + Command10.Width
            ' E.g. Command1 at 500 and 30 wide, with _Label2_6 at 8, puts the grid's left edge at
            ' 538.
            .Left = Command1.Left + Command1.Width + _Label2_6.Left
            .Width = R - .Left
            ErstelleDgv(GridNamen, GridNamen.Width, WidthN, False)
            .RowCount = 1
            .ColumnCount = 8
            .Top = ComboSortiere.Top + ComboSortiere.Height + 5
            .Height = Command9.Top - .Top - 3
        End With

        With GridStart
            .Left = _Label2_6.Left
            ' Leaves the same margin on both sides, e.g. Left 8 and Command1.Left 500 gives a
            ' width of 484.
            .Width = Command1.Left - 2 * .Left

            ErstelleDgv(GridStart, GridStart.Width, WidthS, False)
            .RowCount = 0
            .ColumnCount = 13
            .Top = GridNamen.Top
            .Height = Command9.Top - .Top - 3
        End With

        Label3.Left = GridStart.Left

        With ComboBox1
            .Left = Label3.Left + Label3.Width + 2
            .Top = ComboSortiere.Top
            .Width = GridStart.Width - Label3.Width - 2
        End With

        With Label3
            ' Centres Label3 vertically against ComboBox1, e.g. heights of 21 and 13 put it 4
            ' below the combo's top.
            .Top = ComboBox1.Top + (ComboBox1.Height - .Height) / 2
        End With

        With Label4
            .Top = Label3.Top
            .Left = GridNamen.Left
        End With

        With Frame1

        End With
        Command9.Left = GridStart.Left
        Command10.Left = GridNamen.Left + GridNamen.Width - Command10.Width

        ' _GridSKopie_0 is set up twice; the later call with WidthN is the one it keeps, with 6
        ' columns and no rows each time.
        ErstelleDgv(_GridSKopie_0, 1000, WidthM, False)
        With _GridSKopie_0
            .RowCount = 0
            .ColumnCount = 6
        End With

        ErstelleDgv(_GridSKopie_0, 1000, WidthN, False)
        With _GridSKopie_0
            .RowCount = 0
            .ColumnCount = 6
        End With

        ' For Turnierart 0, 1, 6 and 8 the second GridNamen column and fifth GridStart column get
        ' the name res(445); this sets Name, not the header text.
        Select Case Tage.Turnierart
            Case 0, 1, 6, 8
                GridNamen.Columns.Item(1).Name = res(445)
                GridStart.Columns.Item(4).Name = res(445)
        End Select

        GridStartBeginn.ColumnCount = 13 'Spalten vorhanden
        GridStartEnde.ColumnCount = 13 'Spalten vorhanden
        GridN.ColumnCount = 13 'Spalten vorhanden
    End Sub

    ''' <summary>
    ''' Runs before each page prints: portrait, A4 if the printer lists that size, and a left margin
    ''' that centres a text block DW * TxtL wide.
    ''' </summary>
    Private Sub PD_Druck_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Druck.QueryPageSettings
        Dim DW As Single
        DW = 84
        TxtL = 2
        e.PageSettings.Landscape = False
        Dim iz As Single, i As Short
        For i = 0 To PD_Druck.PrinterSettings.PaperSizes.Count - 1
            If PD_Druck.PrinterSettings.PaperSizes.Item(i).Kind = PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Druck.PrinterSettings.PaperSizes.Item(i)
                Exit For
            End If
        Next

        Druckbereich(e.PageSettings)
        With e.PageSettings.PrintableArea
            ' PrintableArea is in hundredths of an inch, and 0.254 turns that into millimetres,
            ' e.g. 800 gives 203.2.
            ' Mono gives an empty PrintableArea: the paper's width stands in for it.
            iz = IIf(.Width > 0, .Width, e.PageSettings.PaperSize.Width) * 0.254F
        End With

        With e.PageSettings.Margins
            ' With DW 84 and TxtL 2 the block is 168, so a printable width of 210 millimetres
            ' gives (210 - 168) / 2 = 21.
            .Left = (iz - DW * TxtL) / 2
            .Top = 10
        End With

    End Sub
End Class
