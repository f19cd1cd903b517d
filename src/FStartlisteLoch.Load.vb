' Runs the start-list editing dialog for one tournament. On load it reads the tournament record
' from Datum.dat, sets the localized control texts, and sizes the flight spinner and both tee
' lists from the players per flight and the course holes. It then builds the start grid and closes
' with Tag "1" if Initialisiere fails. Afterwards the three Command5 buttons pick a range of start
' numbers, and the checked option decides which routine rewrites that range in GridStart: flight
' size, start times, interval or tees. All time routines read TIntervall, the start-type radio
' buttons and the Hour pattern, and every edit sets GChange.
Partial Friend Class FStartlisteLoch
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' While this is True, the Option CheckedChanged handlers return at once and leave the Command5
	''' buttons as they are.
	''' </summary>
	Private Shared IsInitializing As Boolean
	''' <summary>
	''' Hour pattern used by every time-formatting routine: "hh" with AMPM and "HH" without it. It
	''' is set in F_Load, so those routines must run after F_Load.
	''' </summary>
	Dim Hour As String
	''' <summary>
	''' Set to True after Command5_Click has applied Flightgröße to a range.
	''' </summary>
	Private FGNeu As Boolean
	''' <summary>
	''' The three range buttons by index. Each button's Tag holds the same index, and Command5_Click
	''' reads it back.
	''' </summary>
	Private Command5(2) As System.Windows.Forms.Button

	Private Sub FStartlisteLoch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Both cursor files are looked up in the current working directory, not the program
		' directory.
		MyDragCursor = New System.Windows.Forms.Cursor(CurDir() & "\3dwarro.cur")
		MyDropCursor = New System.Windows.Forms.Cursor(CurDir() & "\3dwno.cur")
		HelpContextID = 1050
		Me.Height = FormMaxHöhe() - 10
		CenterF(Me)
		F_Load(True)
	End Sub

	'Grid für Namen-eigene Gestaltung bei Selection und Bewegung
	Private Sub dgvGN(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
		ModDgv.CellPainting(GridNamen, e, arrG1)
	End Sub

	''' <summary>
	''' Order matters here: texts and controls first, then Datum.dat, then the spinner and tee
	''' lists, then the grids, and Initialisiere last. On success the form is prepared for the first
	''' name row.
	''' </summary>
	Sub F_Load(Optional ByRef Test As Boolean = False) 'Test =true Remove/Une of Listen von Fmain 
		Dim i As Integer
        Dim Temp As Short
        Dim arrPlatz As PlatzZuordnungsTyp

        UnloadperCommand = False 'Merken ob auf Command10(weiter) geklickt wurde
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		ToolTip1.SetToolTip(Command1, res("394")) 'Fl.aufrufen "Einteilung der Plätze mit aktuellem Turnier"
		ToolTip1.SetToolTip(Command2, res("395")) 'Fl. aufrufen "Übersicht: freie Plätze"
        ToolTip1.SetToolTip(Command3, res("396")) 'Übersicht: Plätze mit Flights
		ToolTip1.SetToolTip(Command4, res("397")) 'Übersicht: Plätze mit Turnierteilnehmer
		Button1.Text = res("389") '&Name Start   Buttontext

        _Label2_7.Text = res("404") 'Spielerklasse
        _Label2_5.Text = res("406") '&Mannschaft
        _Label2_4.Text = res("407") 'Handi
        _Label2_3.Text = res("408") 'PHandi
        _Label2_9.Text = res("1131") 'DGVersion

		Command11.Text = res("409") '&Suchen
        Frame1.Text = res("405") 'Lfd. Nr. im Turnier
        Frame2.Text = res("410") '6. innerhalb der Flightaufstellung nach unten rutschen

		Option3.Text = res("407") 'Handi
		Option7.Text = res("408") 'PHandi
		Option4.Text = res("404") 'Spielerklasse

		_Label2_0.Text = res("411") '1.FIntervall

		_Command5_0.Text = res("412") ' Start1Tees
		_Command5_1.Text = res("413")
		_Command5_2.Text = res("414") ' Start2Tees

        Frame3.Text = res("415") ' Flightgröße
		StartNormal.Text = res("416") '&Normal
		StartKanone.Text = res("417") '&Kanone
		Start2Tees.Text = res("418") '&2 Tees

		Command10.Text = res("2") '&Return Rückgängig
		Mnu_Labels_Scorekarten.Text = res("425") 'Labels und Scorekarten Drucken
		Mnu_Bearbeiten.Text = res("422") 'Startlisten Bearbeiten
		Mnu_Startlistelöschen.Text = res("424") 'Startliste Löschen/Druck Umschalten
		Mnu_Zurück.Text = res("2")
        Mnu_Druck.Text = res("448")



        UnloadperCommand = False
        Druck_Scorekarte = False 'nur StartlistenBearbeitung Scorekarten druck
		Erst = True
		ChangeStart = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The designer buttons are put into the array, and each one gets a shared click handler.
        ' The Tag is used instead of separate handlers.
        Command5(0) = _Command5_0
        Command5(1) = _Command5_1
        Command5(2) = _Command5_2
        For i = 0 To 2 '3 Frading Buttons für Flightaufstellung  array erstellung
			With Command5(i)
				.Tag = i
                'Button_Click(Option 4+7 Or F4)
                AddHandler .Click, AddressOf Command5_Click
			End With
		Next i
        Option3.Checked = True 'Startgröße Handi

		C_Richte(Me, Command10)
		' Reads record 1 of the random-access file, with the record length taken from Tage, into
		' the shared Tage structure. Everything below depends on it.
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)

		' Tage.Teilnehmer is doubled. For example, 1 gives 2, and only that case leaves the Handi
		' flight-size option usable.
		Teilnehmer = Tage.Teilnehmer * 2
        Option3.Enabled = IIf(Teilnehmer = 2, True, False)

        With UpDown1
            .Enabled = Option3.Enabled
            .ReadOnly = True
            .BackColor = System.Drawing.SystemColors.Window
            ' With 2, the spinner offers 2 or 4 and starts at 4. With any other value it is fixed
            ' at 4, Option3 is switched off and the PHandi option is checked instead.
            Select Case Teilnehmer
                Case 2
                    .Minimum = 2
                    .Maximum = 4
                    .Increment = 2
                    .Value = 4
                Case Else
                    .Minimum = 4
                    .Maximum = 4
                    .Increment = 4
                    .Value = 4
                    Option3.Enabled = False
                    Option7.Checked = True
            End Select
        End With

        Me.Text = "[ " & TurnierName() & " ] " & res("419")
		_Label2_6.Text = TurnierName() & vbLf & RTrim(Tage.Turnier) & vbLf & SchreibDat(Tage.Datum) & " * " & res("95")
		' The grids must exist before the paint handlers are attached and before Initialisiere
		' fills them.
		ErstelleGrid()

		'Zum Zeichnen in Mergerows eingefügt
		AddHandler GridNamen.CellPainting, AddressOf dgvGN
		AddHandler GridStart.CellPainting, AddressOf dgvCpS
        ITErfolg = False 'Test Return Abbruch der Startlistenerstellung
        ' Highest hole index: 8 for a 9-hole tournament and 17 otherwise, so holes 0 to Temp are
        ' listed.
        Temp = IIf(Tage._9Lochturnier, 8, 17)
        HolePlatzDat(1, arrPlatz) 'Plaetze.dat holen

        'GridPlatzTee
        With TTee
            .ReadOnly = True
            .BackColor = SystemColors.Window
            ' The holes are added in reverse order, so item 0 is arrPlatz.NR(Temp) and the last
            ' item is arrPlatz.NR(0).
            For i = Temp To 0 Step -1
                .Items.Add(arrPlatz.NR(i).ToString())
            Next
            .SelectedIndex = 0
        End With
        With TTee2
            .ReadOnly = True
            .BackColor = SystemColors.Window
            For i = Temp To 0 Step -1
                .Items.Add(arrPlatz.NR(i).ToString())
            Next
            ' Because the list is reversed, index 8 on 18 holes shows arrPlatz.NR(9), and index 0
            ' on 9 holes shows arrPlatz.NR(8).
            .SelectedIndex = IIf(Tage._9Lochturnier, 0, 8)
        End With
        With UpDowmAMPM.Items
            .Add("AM")
            .Add("PM")
        End With
        With UpDowmAMPM
            ' The AM/PM chooser is shown only in 12-hour mode, and it starts on AM.
            .Visible = IIf(AMPM, True, False)
            .SelectedIndex = 0
        End With
        Hour = IIf(AMPM, "hh", "HH")
        ' Both abort paths set Tag to "1" before closing; Close (not Dispose) lets the ShowDialog
        ' that is loading the form return.
        If Not Initialisiere(ITErfolg, False) Then
            Me.Tag = "1"
            Me.Close()
        End If
        If Not ITErfolg Then
            Me.Tag = "1"
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Close()
            Exit Sub
        End If
        ' Reached only when initialisation succeeded. It prepares the first name row and resets
        ' the change flag.
        BeschrifteNeueReihe(0)
        IniPfeil(0)
        LetzteNamenreihe = 1
        GChange = False
        CenterF(Me)

        ' The helper grids keep their 10 columns but start without rows.
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0
        ' Label and scorecard printing is offered only if Startlst.dat already exists.
        Mnu_Labels_Scorekarten.Enabled = Exists("Startlst.dat")
        If DemoVers Then Mnu_Druck.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The button index sets the range of start numbers. Index 0 covers only the number in TNr, 1
    ''' runs from TNr to the last number in the grid, and 2 covers the whole list. The first checked
    ''' option then chooses the rewrite.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = CType(eventSender, System.Windows.Forms.Button).Tag 'CommandButtons [0]=Leer einlesen, [1]= Namen von eingetaGridFein Start [2]= MannschaftenStart von eingetaGridFein Start
        Dim VonNr, NachNr As Short
        Dim AlteStartzeit As String
        Dim AMPM_Add As String
        ' Without AMPM the suffix stays Nothing, which concatenates as empty. For example, "08",
        ' "30" and PM give "08:30 PM".
        If AMPM Then AMPM_Add = " " & UpDowmAMPM.SelectedItem
        Dim NeueStartzeit As String = TStartzeit_H.Text & ":" & TStartzeit_M.Text & AMPM_Add
        Select Case Index
            Case 0 'Frading
                VonNr = Val(TNr.Text)
                NachNr = Val(TNr.Text)
            Case 1
                VonNr = Val(TNr.Text)
                ' The last row's column 0 holds the highest start number.
                NachNr = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
            Case 2
                VonNr = 1
                NachNr = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
        End Select
        ' The options are tested in this order, so if more than one were checked, the earlier
        ' branch would win.
        If Option3.Checked = True Then
            Flightgröße(VonNr, NachNr)
            FGNeu = True
        ElseIf Option7.Checked = True Then 'Flights PHandi
            ' The 2-tee timing is used only for a single flight (index 0) while 2 Tees start is
            ' checked.
            If Start2Tees.Checked And Index = 0 Then 'wenn Frading von Leer
                ' GridNrAnfang and GridNrEnde give the first and last GridStart row indices for
                ' the start numbers.
                AlteStartzeit = GridStart.Rows(GridNrAnfang(VonNr)).Cells(2).Value
                ÄndereStartzeit2Tees(GridNrAnfang(VonNr), GridNrEnde(NachNr), AlteStartzeit, NeueStartzeit) '21-7-13 nur Frading PHandi 2 Tees
            Else
                AlteStartzeit = GridStart.Rows(GridNrAnfang(VonNr)).Cells(2).Value
                ÄndereStartzeit(GridNrAnfang(VonNr), GridNrEnde(NachNr), AlteStartzeit, NeueStartzeit)
            End If
        ElseIf Option4.Checked = True Then 'Flights nach Klasse Look Ahead
            ÄndereIntervall(GridNrAnfang(VonNr), GridNrEnde(NachNr))
        ElseIf Option5.Checked Or Option6.Checked = True Then 'Flights nach Tee
            ÄndereTee(GridNrAnfang(VonNr), GridNrEnde(NachNr))
        End If
        GChange = True
    End Sub
    ''' <summary>
    ''' Retimes only the rows on the same tee as row FAnfang, and leaves rows on other tees
    ''' untouched. Each new start number on that tee adds one interval. For example, at 08:00 with
    ''' interval 10, numbers 1,1,2,2 on that tee get 08:00, 08:00, 08:10, 08:10.
    ''' </summary>
    Sub ÄndereStartzeit2Tees(ByRef FAnfang As Short, ByRef FEnde As Short, ByRef AlteStartzeit As String, ByRef NeueStartzeit As String) 'statt Ändereuhrzeit, 2Tee (für Minus-Startbreak sonst Plus)
        Dim DatumCellNeu As Date
        ' The steps below rely on DatumCellNeu holding the parsed start time after this call.
        NeueStartzeit = stringTimeadd(DatumCellNeu, NeueStartzeit) ' neue ZeitWert
        Dim IntervallCellKalk As Long = Val(TIntervall.Text)
        Dim AlterSpielerNr As Short = 0
        Dim TSubCell As Short
        Dim StartCell As Short
        ' One interval is subtracted first, because the first start number found will add it back.
        ' This makes the first flight start exactly at the entered time.
        DatumCellNeu = DateAdd(DateInterval.Minute, -IntervallCellKalk, DatumCellNeu) 'Minus Startzeit Pause beim ersten Tee
        ' The " tt" part is empty in 24-hour formats, and RTrim removes the leftover space. This
        ' gives "08:00" or "08:00 AM".
        NeueStartzeit = DatumCellNeu.ToString(Hour & ":mm", myDTFI) & RTrim(DatumCellNeu.ToString(" tt", myDTFI)) ' neueStartzeit für verschieben
        AlterSpielerNr = 0
        ' Column 1 holds the tee. The tee of the first row chooses which rows are retimed.
        StartCell = CDbl(GridStart.Rows(FAnfang).Cells(1).Value)
        For TSubCell = FAnfang To FEnde
            ' Both conditions are always evaluated, because And does not short-circuit.
            If CDbl(GridStart.Rows(TSubCell).Cells(0).Value) <> AlterSpielerNr And CDbl(GridStart.Rows(TSubCell).Cells(1).Value) = StartCell Then ' wenn Alte oder neue Nr und Tee
                AlterSpielerNr = GridStart.Rows(TSubCell).Cells(0).Value ' altenummer wieder zuweisen
                DatumCellNeu = DateAdd(DateInterval.Minute, IntervallCellKalk, DatumCellNeu)
                NeueStartzeit = DatumCellNeu.ToString(Hour & ":mm", myDTFI) & RTrim(DatumCellNeu.ToString(" tt", myDTFI)) ' neueStartzeit für 2Tee
            End If
            If CDbl(GridStart.Rows(TSubCell).Cells(1).Value) = StartCell Then GridStart.Rows(TSubCell).Cells(2).Value = NeueStartzeit 'Tee selben ändern
        Next
    End Sub
    Private Sub dgvCpS(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        ' GridStart paints with the merge data in arrS. GridKopie2Tees rebuilds that array.
        ModDgv.CellPainting(GridStart, e, arrS)
    End Sub

    ''' <summary>
    ''' Returns True if DAktuell occurs in DTurnierNr(1) to DTurnierNr(LaufT). Index 0 is not
    ''' checked, and LaufT of 0 gives False.
    ''' </summary>
    Private Function DatumTurnierNr(ByVal DAktuell As Short, ByVal DTurnierNr() As Short, ByVal LaufT As Short) As Boolean
		Dim TTurnierNr As Short
		For TTurnierNr = 1 To LaufT
			If DAktuell = DTurnierNr(TTurnierNr) Then DatumTurnierNr = True
		Next TTurnierNr
	End Function

	'Fome Handi - PHandy für String
	Private Function SHandiF(ByRef Hcp As Single) As String
		' A negative handicap is shown without its sign but with a leading plus, rounded to whole
		' numbers. For example, -3.4 gives "+3" and 12.6 gives "13".
		If Hcp < 0 Then
			SHandiF = String.Format("{0:+0}", Math.Abs(Hcp))
		Else
			SHandiF = String.Format("{0:0}", Hcp)
		End If
	End Function

	'Fome Handi - PHandy für Datei
	Private Function DHandi(ByVal Hcp As Single) As String
        Hcp = Val(Hcp)
		If Hcp < 0 Then
			DHandi = String.Format("{0:+0}", Math.Abs(Hcp))
			' The exact value -100 is written as "+9" instead of "+100".
			If Hcp = -100 Then DHandi = "+9"
		Else
			DHandi = String.Format("{0:0}", Hcp)
		End If
	End Function

    ''' <summary>
    ''' Each column is described by a comma-separated "width#header" entry. German or English
    ''' headers are chosen by Sprache, and the widths are the same in both languages.
    ''' </summary>
    Sub ErstelleGrid()
        Dim DVersionGrid, Grid1Version As String
        If Sprache = "D" Then
            DVersionGrid = "390#Name1,190#SpV/TSpV4,450#Mannschaft1,300#1,300#1,300#1,"
            Grid1Version = "60#Nr4,80#Tee4,130#S-Zeit4,300#Name1,170#SpV/TSpV4,430#Mannschaft1,400#1,400#1,400#1,400#1,400#1,400#1,"
        Else
            DVersionGrid = "390#Name1,190#Hcp/PHcp4,450#Team1,300#1,300#1,300#1,"
            Grid1Version = "60#No4,80#Tee4,130#S-time4,300#Name1,170#Hcp/PHcp4,430#Team1,400#1,400#1,400#1,400#1,400#1,400#1,"
        End If
        With GridStart
            .Left = _Label2_6.Left
            ' GridStart takes the area left of Command1 and GridNamen the area to its right. Both
            ' start at the same height below Frame1 and end 3 pixels above Command10.
            .Width = Command1.Left - 2 * .Left
            .Top = Frame1.Top + Frame1.Height + Frame1.Left - (_Label2_6.Left + _Label2_6.Width)
            .Height = Command10.Top - .Top - 3

            ErstelleDgv(GridStart, .Width, Grid1Version, False)
            .RowCount = 0
            .ColumnCount = 13
        End With
        SpaltenUnsichtbar(GridStart, 0, 0)
        With GridNamen
            .Width = Me.ClientRectangle.Width - Command1.Left - Command1.Width - 2 * _Label2_6.Left
            ErstelleDgv(GridNamen, .Width, DVersionGrid, False)
            .RowCount = 1
            .ColumnCount = 9
            .Left = Command1.Left + Command1.Width + GridStart.Left
            .Top = Frame1.Top + Frame1.Height + Frame1.Left - (_Label2_6.Left + _Label2_6.Width)
            .Height = Command10.Top - .Top - 3
        End With
        SpaltenUnsichtbar(GridNamen, 0, 0)
        ' Receives copies of the first six start-list columns in GridKopie.
        With _GridSKopie_0
            ErstelleDgv(_GridSKopie_0, GridStart.Width, Grid1Version, False)
            .RowCount = 0
            .ColumnCount = 6
        End With
        GridStartBeginn.ColumnCount = 10
        GridStartEnde.ColumnCount = 10
        GridN.ColumnCount = 10
    End Sub

	''' <summary>
	''' Copies columns 0 to 5 of every GridStart row into _GridSKopie_0. Each start-number group
	''' ends with a one-pixel divider on its last row, and the copy is then handed to GridstartCP
	''' with arr.
	''' </summary>
	Public Sub GridKopie(ByRef arr(,) As C1)
        Dim Spalte, Reihe As Integer
        Dim hNr, TNr As Short
        With GridStart
            With _GridSKopie_0
                .ColumnCount = GridStart.ColumnCount
                .RowCount = 0
                hNr = GridStart.Rows(0).Cells(0).Value
                For TNr = 0 To GridStart.RowCount - 1
                    Reihe = Val(GridStart.Rows(TNr).Cells(0).Value)
                    ' A new start number marks the previous copied row as the end of its group.
                    ' For example, numbers 1,1,2 put a divider under the second row.
                    If hNr <> Reihe Then
                        .Rows(.RowCount - 1).DividerHeight = 1
                    End If
                    .Rows.Add()
                    For Spalte = 0 To 5
                        _GridSKopie_0.Rows(_GridSKopie_0.RowCount - 1).Cells(Spalte).Value = GridStart.Rows(TNr).Cells(Spalte).Value
                    Next Spalte
                    hNr = Val(GridStart.Rows(TNr).Cells(0).Value)
                Next TNr
                ' The final row always closes the last group.
                .Rows(.RowCount - 1).DividerHeight = 1
                GridstartCP(_GridSKopie_0, arr)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Copies only the rows whose tee equals Tee into Grid, with dividers between start numbers. It
    ''' rebuilds arrS and merges columns 0 to 2. LetzteNr comes back holding the last copied start
    ''' number.
    ''' </summary>
    Sub GridKopie2Tees(ByRef Grid As DataGridView, ByRef Tee As Short, ByRef LetzteNr As Short)
        Dim Spalte, Reihe As Integer
        Dim TNr As Short
        With GridStart
            With Grid
                .RowCount = 0
                For TNr = 0 To GridStart.RowCount - 1
                    If CDbl(GridStart.Rows(TNr).Cells(1).Value) = Tee Then
                        If LetzteNr <> CDbl(GridStart.Rows(TNr).Cells(0).Value) Then .Rows(.RowCount - 1).DividerHeight = 1
                        .Rows.Add()
                        For Spalte = 0 To 5 ' Startliste hat 6 Spalten
                            Grid.Rows(Grid.RowCount - 1).Cells(Spalte).Value = GridStart.Rows(TNr).Cells(Spalte).Value
                        Next Spalte
                        LetzteNr = GridStart.Rows(TNr).Cells(0).Value
                    End If
                Next TNr
                .Rows(.RowCount - 1).DividerHeight = 1
                ' The upper bounds are RowCount and ColumnCount, so there is one extra row and
                ' column. Each element gets a zeroed C1 before the merges fill it.
                ReDim arrS(.RowCount, .ColumnCount)
                For Reihe = 0 To .RowCount
                    For Spalte = 0 To .ColumnCount
                        arrS(Reihe, Spalte) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                    Next Spalte
                Next Reihe
            End With
        End With
        dgvMergeCol(Grid, 0, arrS)
        dgvMergeCol(Grid, 1, arrS)
        dgvMergeCol(Grid, 2, arrS)
    End Sub
	''' <summary>
	''' While a start list exists and the close did not come from the command, the close is
	''' cancelled and routed through Command10, so that button's closing logic always runs.
	''' </summary>
	Private Sub FStartliste_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
		Dim Cancel As Short = eventArgs.Cancel
		If Not UnloadperCommand And ITErfolg Then
			eventArgs.Cancel = True
			Command10.PerformClick()
		End If
	End Sub

    ''' <summary>
    ''' Handi flight size disables buttons 0 and 1. Only the whole-list button 2 stays as it was.
    ''' </summary>
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
        If IsInitializing = True Then                  'fOR Write Methode to Textbox2.
            Exit Sub
        End If
        If eventSender.Checked Then
            _Command5_0.Enabled = False
            _Command5_1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For class flights, the range from TNr to the end is allowed, but the single-flight button is
    ''' not.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
        If IsInitializing = True Then                  'fOR Write Methode to Textbox2.
            Exit Sub
        End If
        If eventSender.Checked Then
            If Option4.Checked = True Then
                _Command5_1.Enabled = True
                Command5(0).Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tee and PHandi modes allow both single-flight and to-end ranges.
    ''' </summary>
    Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
        If IsInitializing = True Then                  'fOR Write Methode to Textbox2.
            Exit Sub
        End If
        If eventSender.Checked Then
            _Command5_1.Enabled = True
            _Command5_0.Enabled = True
        End If
    End Sub
    Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option6.CheckedChanged
        If IsInitializing = True Then                  'fOR Write Methode to Textbox2.
            Exit Sub
        End If
        If eventSender.Checked Then
            _Command5_0.Enabled = True
            _Command5_1.Enabled = True
        End If
    End Sub
    Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option7.CheckedChanged
        If IsInitializing = True Then                  'fOR Write Methode to Textbox2.
            Exit Sub
        End If
        If eventSender.Checked Then
            _Command5_0.Enabled = True
            _Command5_1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' MouseDown stores the previous start type before the radio button changes. MouseUp then
    ''' applies the new type: 1 for Normal, 2 for Kanone and 3 for 2 Tees.
    ''' </summary>
    Private Sub Start2Tees_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Start2Tees.MouseDown
        HoleStartzuvor()
    End Sub
    Private Sub Start2Tees_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Start2Tees.MouseUp
        IniStart(3)
    End Sub
    Private Sub StartKanone_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartKanone.MouseDown
        HoleStartzuvor()
    End Sub
    Private Sub StartKanone_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartKanone.MouseUp
        IniStart(2)
    End Sub
    Private Sub StartNormal_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartNormal.MouseDown
        HoleStartzuvor()
    End Sub
    Private Sub StartNormal_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartNormal.MouseUp
        IniStart(1)
    End Sub

    ''' <summary>
    ''' Sets portrait A4 when the printer lists A4, and otherwise keeps the default size. It then
    ''' converts the printable area from hundredths of an inch to millimetres.
    ''' </summary>
    Private Sub PD_Druck_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Druck.QueryPageSettings
        Const TxtA8 As Single = 92
        Dim Din4BreiteMm As Single

        Dim DrSize As Printing.PaperSize
        Dim i As Short

        TxtL = 2
        e.PageSettings.Landscape = False

        For i = 0 To PD_Druck.PrinterSettings.PaperSizes.Count - 1
            DrSize = PD_Druck.PrinterSettings.PaperSizes(i)
            If DrSize.Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Druck.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next i

        Druckbereich(e.PageSettings)
        With e.PageSettings.PrintableArea
            Din4BreiteMm = .Width * 0.254
            Din4Höhe = .Height * 0.254
        End With

        'linker Rand (((Din4Breite -10mm - 161mm(8 Spalten) -2 mm(9 Abstände 0,2mm)) / 9 = 17.5 mm = 92 Points
        'oder 92 punkte = 32.46mm
        With e.PageSettings.Margins
            ' This centres two text widths of 92. For example, a 210 mm wide area gives (210 -
            ' 184) / 2 = 13.
            .Left = (Din4BreiteMm - TxtA8 * TxtL) / 2
            .Top = 10
        End With
    End Sub

	' ÄndereStartzeit, ÄndereIntervall, ÄndereTee, BeschrifteLetzteReihe and FlightStartzeit as in FStartliste
	Sub ÄndereStartzeit(ByRef FAnfang As Short, ByRef FEnde As Short, ByRef AlteStartzeit As String, ByRef NeueStartzeit As String)
		Dim Intervall As Long
		Dim xDateTime As Date
		Dim rowStart, y As Short
		Dim Erhöhen As Boolean
		
		' The first group gets the value returned by stringTimeadd. xDateTime is the base for each
		' later interval.
		NeueStartzeit = stringTimeadd(xDateTime, NeueStartzeit)
		Intervall = Val(TIntervall.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		'Erstmal alle gedoubelten Zeiten überschreiben
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				If (Not Erhöhen Or StartNormal.Checked) And Not StartKanone.Checked Then
					xDateTime = DateAdd(DateInterval.Minute, Intervall, xDateTime)
					NeueStartzeit = xDateTime.ToString(Hour & ":mm", myDTFI) & RTrim(xDateTime.ToString(" tt", myDTFI))
				End If
			End If
			GridStart.Rows(y).Cells(2).Value = NeueStartzeit
		Next y
	End Sub
	''' <summary>
	''' Uses the same advance rule as ÄndereStartzeit, but starts from the time already in row
	''' FAnfang and does not test Kanone. Kanone therefore advances every second number here.
	''' </summary>
	Sub ÄndereIntervall(ByRef FAnfang As Short, ByRef FEnde As Short)
		Dim rowStart, y As Short
		Dim startzeit As String = GridStart.Rows(FAnfang).Cells(2).Value
		Dim Erhöhen As Boolean
		Dim xDateTime As Date
		'Intervall ändern
		startzeit = stringTimeadd(xDateTime, startzeit)
		Dim Intervall As Long = Val(TIntervall.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				If (Not Erhöhen) Or StartNormal.Checked Then
					xDateTime = DateAdd(DateInterval.Minute, Intervall, xDateTime)
					startzeit = xDateTime.ToString(Hour & ":mm", myDTFI) & RTrim(xDateTime.ToString(" tt", myDTFI))
				End If
			End If
			GridStart.Rows(y).Cells(2).Value = startzeit
		Next y
	End Sub
	
	''' <summary>
	''' For normal starts, every row gets the tee from TTee. With Kanone, each new start number
	''' moves one item back in TTee's list, wrapping from the first item to the last. Because the
	''' list is reversed, this walks arrPlatz.NR upward from the chosen hole and continues with
	''' NR(0) after NR(Temp).
	''' </summary>
	Sub ÄndereTee(ByRef FAnfang As Short, ByRef FEnde As Short)
		Dim y As Short
		Dim rowStart As Short
		Dim Erhöhen As Boolean
		Dim Flight_Tee As Short
		Dim nTee As Short = CShort(TTee.Text)
		rowStart = CShort(GridStart.Rows(FAnfang).Cells(0).Value)
		If rowStart Mod 2 = 0 Then Erhöhen = True
		Flight_Tee = TTee.SelectedIndex
		If Flight_Tee = -1 Then Flight_Tee = TTee.Items.Count - 1 'Falls nichts ausgewählt wurde, den letzten Eintrag anwählen
		Dim Itee As Short = CShort(Val(TTee.Items.Item(Flight_Tee)))
		
		For y = FAnfang To FEnde
			If Not CDbl(GridStart.Rows(y).Cells(0).Value) = rowStart Then
				rowStart = CShort(GridStart.Rows(y).Cells(0).Value)
				Erhöhen = Not (Erhöhen)
				If StartKanone.Checked Then
					nTee = nTee + 1
					Flight_Tee = Flight_Tee - 1
					If Flight_Tee < 0 Then Flight_Tee = TTee.Items.Count - 1 'Erster Eintrag gewählt. Jetzt müssen wir von Vorne aufrechnen ...
					Itee = CShort(Val(TTee.Items.Item(Flight_Tee)))
					nTee = Itee
				End If
			End If
			' With 2 Tees, Option5 writes nTee only to groups where Erhöhen is False, and Option6
			' writes TTee2 only to groups where it is True. Other rows keep their tee.
			If Start2Tees.Checked Then
				If Option5.Checked And Not Erhöhen Then
					GridStart.Rows(y).Cells(1).Value = nTee
				ElseIf Option6.Checked And Erhöhen Then 
					GridStart.Rows(y).Cells(1).Value = Val(TTee2.Text)
				End If
			Else
				GridStart.Rows(y).Cells(1).Value = nTee
			End If
		Next y
	End Sub
	
	''' <summary>
	''' Column 11 gets the running group number, and every Teilnehmer-th row gets 2 in column 12 and
	''' starts the next group. For example, with 4, rows 0-3 are group "1" and row 3 gets 2. Column
	''' 13 gets 2 where a row has a divider.
	''' </summary>
	Sub BeschrifteLetzteReihe()
		Dim flnr, Anzahl, rowStart As Short
		Dim NächsteStarterGruppe As Short = 1
		Anzahl = 0
		flnr = 0
		For rowStart = 0 To GridStart.RowCount - 1
			Anzahl = Anzahl + 1
			GridStart.Rows(rowStart).Cells(11).Value = NächsteStarterGruppe.ToString
			GridStart.Rows(rowStart).Cells(12).Value = 1
			If Anzahl = Teilnehmer Then
				Anzahl = 0
				GridStart.Rows(rowStart).Cells(12).Value = 2
				NächsteStarterGruppe = NächsteStarterGruppe + 1
			End If
			GridStart.Rows(rowStart).Cells(13).Value = IIf(GridStart.Rows(rowStart).DividerHeight = 1, 2, 1)
		Next rowStart
	End Sub
	
	''' <summary>
	''' Returns the given time plus one interval, for example "08:00" with 10 gives "08:10". With
	''' Kanone the time comes back unchanged unless immer is True.
	''' </summary>
	Function FlightStartzeit(ByRef FStartzeit As String, Optional ByVal immer As Boolean = False) As String
		Dim xtime As Date
		If StartKanone.Checked = False Or immer = True Then
			FlightStartzeit = stringTimeadd(xtime, FStartzeit)
			xtime = DateAdd(DateInterval.Minute, Val(TIntervall.Text), xtime)
			FlightStartzeit = xtime.ToString(Hour & ":mm", myDTFI) & RTrim(xtime.ToString(" tt", myDTFI))
		Else 
			FlightStartzeit = FStartzeit
		End If
	End Function
	
	''' <summary>
	''' Sets the times and tees of all flights anew for the start type now chosen.
	''' </summary>
	Sub ÄndereStartart()
		Dim NeueStartzeit As String
		' An empty grid has no row 0 to read a start time from.
		If GridStart.RowCount = 0 Then Exit Sub
		NeueStartzeit = TStartzeit_H.Text & ":" & TStartzeit_M.Text
		If AMPM Then NeueStartzeit = NeueStartzeit & " " & UpDowmAMPM.SelectedItem
		ÄndereStartzeit(0, GridStart.RowCount - 1, GridStart.Rows(0).Cells(2).Value, NeueStartzeit)
		ÄndereTee(0, GridStart.RowCount - 1)
		GChange = True
	End Sub
End Class
