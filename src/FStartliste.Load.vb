' Code-behind for the start-list form: loading it, drawing flights and editing start times. F_Load
' runs from the Load event and prepares the form: captions, the tournament record from Datum.dat,
' the player-count limits and the tee lists, ending with Initialisiere. The draw handler gets
' GridNamen sorted, splits the names into invisible ListBox tiers and builds each flight from one
' player per tier. Each flight gets a block of GrZahl start slots. Command5_Click applies the
' chosen edit (flight size, start time, interval or tee) to a range of flights. Shared form fields
' carry state between the handlers: Erst, GChange, Teilnehmer, ListN and Tage.
Partial Class FStartliste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the flights. It moves any placed players back to the name list and sorts it. The
    ''' sorted names are cut into GrZahl tiers in order, so tier 0 holds the first names. Each
    ''' flight then takes the first remaining name of tier 0 and a random name from each other tier.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		
        Dim i, j, Gr As Short
        Dim k, o As Integer
        Dim NaPlatz() As Integer
		Dim RestTN As Integer
		Dim ZG As Integer
		Dim Minus1 As Short
		Dim a As Integer
		Dim Zufall As Integer
		Dim GrZahl As Integer
		Dim Nr As Integer
		Dim d As Boolean
        Dim s As String
		
        GrZahl = CInt(UpDown1.Value)
		
        ' ZG is the base tier size and RestTN the players left over, e.g. 13 players in 4 tiers
        ' give ZG = 3 and RestTN = 1.
        RestTN = Teilnehmerzahl Mod GrZahl
        ZG = Teilnehmerzahl \ GrZahl
		
        ReDim NaPlatz(GrZahl - 1)
        o = CInt(- 1)
		
        ' With 4 tiers and 5 players, the RestTN = 1 case below would leave tier 3 with 1 - 2 = -1
        ' names, so such counts only show an information box (style 64).
        If (GrZahl = 4 And Teilnehmerzahl < 6) Or (GrZahl = 3 And Teilnehmerzahl < 3) Then
			
            s = res("429")
            MsgBox(s, 64, res("115"))
			
        Else
			
            Command4.PerformClick()
			
            ComboSortiere.SelectedIndex = 1
			
            ' Any non-empty column 8 in GridStart means a start list already exists, and the user
            ' must agree before it is replaced.
            For i = 0 To GridStart.RowCount - 1 Step 1
                If GridStart.Rows(i).Cells(8).Value <> "" Then
                    d = True
                End If
            Next 
            If d = True Then

                s = res("428")
                ' Style 292 is Yes/No with a question icon and No as the default button, so only
                ' an explicit Yes continues.
                If MsgBox(s, 292, res("115")) = MsgBoxResult.No Then Exit Sub
                ' The tiers take every player from the sorted name list: all go back there first.
                For i = 0 To GridStart.RowCount - 1 Step Teilnehmer
                    Transfer_StartName(i)
                Next
            End If
            ' Setting the combo sorts only when its index changes: the tiers need the names by SpV.
            SortiereNamen()

            ' The tier ListBoxes from an earlier draw, or the one from F_Load, belong to the form
            ' as child controls and are disposed before the array is rebuilt.
            If ListN IsNot Nothing Then
                For Each lb As System.Windows.Forms.ListBox In ListN
                    If lb IsNot Nothing Then lb.Dispose()
                Next
            End If
            ReDim ListN(GrZahl - 1)
            For i = 0 To GrZahl - 1 Step 1
                NaPlatz(i) = ZG
                ListN(i) = New System.Windows.Forms.ListBox
                With ListN(i)
                    .Parent = CType(Me, System.Windows.Forms.Control)
                    .Visible = False
                End With
            Next i

            ' When players don't divide evenly, Minus1 flights get one player fewer and lack the
            ' last tier. The first tiers get the extra names. For 13 players in 4 tiers, NaPlatz
            ' becomes 4,4,4,1 with Minus1 = 3. When RestTN is 0, Minus1 stays 0 and every tier
            ' keeps ZG.
            Select Case GrZahl
                Case 2
                    Select Case RestTN

                        Case 1
                            Minus1 = 1
                            NaPlatz(0) = NaPlatz(0) + 1
                    End Select

                Case 3
                    Select Case RestTN

                        Case 1
                            Minus1 = 2
                            NaPlatz(0) = NaPlatz(0) + 1
                            NaPlatz(1) = NaPlatz(1) + 1
                            NaPlatz(2) = NaPlatz(2) - 1

                        Case 2
                            Minus1 = 1
                            NaPlatz(0) = NaPlatz(0) + 1
                            NaPlatz(1) = NaPlatz(1) + 1
                    End Select

                Case 4
                    Select Case RestTN

                        Case 1
                            Minus1 = 3
                            NaPlatz(0) = NaPlatz(0) + 1
                            NaPlatz(1) = NaPlatz(1) + 1
                            NaPlatz(2) = NaPlatz(2) + 1
                            NaPlatz(3) = NaPlatz(3) - 2

                        Case 2
                            Minus1 = 2
                            NaPlatz(0) = NaPlatz(0) + 1
                            NaPlatz(1) = NaPlatz(1) + 1
                            NaPlatz(2) = NaPlatz(2) + 1
                            NaPlatz(3) = NaPlatz(3) - 1

                        Case 3
                            Minus1 = 1
                            NaPlatz(0) = NaPlatz(0) + 1
                            NaPlatz(1) = NaPlatz(1) + 1
                            NaPlatz(2) = NaPlatz(2) + 1
                    End Select
            End Select
            ' Gr counts the full flights. For 13 players in 4 tiers it is (13 - 3*3)/4 = 1: three
            ' flights of 3 plus one of 4. The division is exact in every handled case.
            Gr = CShort((Teilnehmerzahl - Minus1 * (GrZahl - 1)) / GrZahl)

            ' The flight-count box is raised when needed so it covers all Gr + Minus1 flights, and
            ' then Button1's click handler runs.
            If Val(TFlightzahl.Text) < Gr + Minus1 Then
                TFlightzahl.Text = (Gr + Minus1).ToString
                Button1.PerformClick()
            End If

            ' o walks GridNamen from its first row, so each tier takes the next NaPlatz(i) names
            ' in sort order.
            For i = 0 To GrZahl - 1
                For j = 1 To NaPlatz(i)
                    o = o + 1
                    ListN(i).Items.Add(GridNamen.Rows(o).Cells(0).Value)
                Next
            Next

            ' Short flights come first. Flight i starts at slot i*GrZahl and gets one name from
            ' each tier except the last, so its final slot stays empty.
            For i = 0 To Minus1 - 1
                Nr = i * GrZahl
                For j = 0 To GrZahl - 2
                    If j = 0 Then
                        Zufall = 0
                    Else
                        ' Int(Count*Rnd() + 1) - 1 gives an index from 0 to Count-1, e.g. 0 to 3
                        ' for a tier of 4.
                        Zufall = CInt(Int((ListN(j).Items.Count * Rnd()) + 1)) - 1
                    End If

                    ' Each drawn name is matched to its GridNamen row, because Transfer_NameStart
                    ' takes the row index. The name is then removed from its tier so it can't be
                    ' drawn again.
                    For k = 0 To Teilnehmerzahl - 1
                        If ListN(j).Items(Zufall).ToString = GridNamen.Rows(k).Cells(0).Value Then
                            Transfer_NameStart(k, Nr)
                            ListN(j).Items.RemoveAt(Zufall)
                            Nr = Nr + 1
                            Exit For
                        End If
                    Next
                Next
            Next
            ' Full flights follow the short ones, starting at slot (Minus1 + i)*GrZahl, with one
            ' name from every tier.
            For i = 0 To Gr - 1
                Nr = (Minus1 + i) * GrZahl
                For j = 0 To GrZahl - 1
                    If j = 0 Then
                        Zufall = 0
                    Else
                        Zufall = CInt(Int((ListN(j).Items.Count * Rnd()) + 1)) - 1
                    End If

                    For k = 0 To Teilnehmerzahl - 1
                        If ListN(j).Items(Zufall).ToString = GridNamen.Rows(k).Cells(0).Value Then
                            Transfer_NameStart(k, Nr)
                            ListN(j).Items.RemoveAt(Zufall)
                            Nr = Nr + 1
                            Exit For
                        End If
                    Next
                Next
            Next
        End If
    End Sub
	
    ''' <summary>
    ''' Runs once after F_Load has set Erst. It clears the change flag set during loading and
    ''' selects the first start row.
    ''' </summary>
    Private Sub FStartliste_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If Erst Then
            Erst = False
            GChange = False
            If GridStart.Rows.Count > 0 Then
                GridStart.Rows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the drag and drop cursors from files in the current directory, then sizes and centers
    ''' the form before F_Load fills it.
    ''' </summary>
    Private Sub FStartliste_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim GCursorHelp As String = CurDir() & "\3dwarro.cur"
        Dim GCursorNoHelp As String = CurDir() & "\3dwno.cur"
        MyDragCursor = New Cursor(GCursorHelp)
        MyDropCursor = New Cursor(GCursorNoHelp)

        HelpContextID = 1050

        Me.Height = FormMaxHöhe - 10
        CenterF(CType(Me, System.Windows.Forms.Form), False)
        F_Load(True)

    End Sub
    ''' <summary>
    ''' Resets the form's flags and sets the captions. It reads the tournament record, limits the
    ''' tier and flight controls to the stored player count and fills the tee lists. If
    ''' Initialisiere fails, it marks the form with Tag "1" and closes it.
    ''' </summary>
    Public Sub F_Load(Optional ByRef Test As Boolean = False)

        Dim i As Short
		Dim FH As Integer
		Dim Flag As Int64
		Dim Pl, Pl1, Pl2 As PlatzZuordnungsTyp
		Dim PlatzWechsel As Boolean
		Dim Name As String
		
		
		UnloadperCommand = False
		Druck_Scorekarte = False
		Druck_Pin = False
		Erst = True
		ChangeStart = False
		' Seeds Rnd, which the draw uses to pick names from tiers 1 and up.
		Randomize()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		
        ToolTip1.SetToolTip(Command1, res("394"))
        ToolTip1.SetToolTip(Command2, res("395"))
        ToolTip1.SetToolTip(Command3, res("396"))
        ToolTip1.SetToolTip(Command4, res("397"))
        ToolTip1.SetToolTip(Button2, res("1114"))
		

        Button1.Text = res("389") '"Häkchen"
        _Label2_7.Text = res("404") '"Stablford"
        _Label2_5.Text = res("406") '"Gross"
        _Label2_4.Text = res("407") '"Netto 1"
        _Label2_3.Text = res("408") '"Netto 2"
        _Label2_9.Text = res(1131) '"Netto 3"
        Command11.Text = res("409") 'Handicap neu
        Frame1.Text = res("405") ' "greift nicht ein in"
        Frame2.Text = res("410") ' "Auswertung"
        Option3.Text = res("407") '"Netto 1"
        Option7.Text = res("408") '"Netto 2"
        Option4.Text = res("404") '"Punkte"
        _Label2_0.Text = res("411") '"Flightgröße"
        _Command5_0.Text = res("412") '" übernehmen"
        _Command5_1.Text = res("413") '" übernehmen bis Ende"
        _Command5_2.Text = res("414") '" übernehmen nach Start"
        Frame3.Text = res("415") '"Startzeitplan neu erstellen"
        StartNormal.Text = res("416") '"Ein Tee"
        StartKanone.Text = res("417") '"Kanone"
        Start2Tees.Text = res("418") '"2 Tees"
        Label4.Text = res("392") '"Tee"
        Command7.Text = res("391") '"Bereich drehen"
        Command8.Text = res("421") '"Auslosen"

        Command10.Text = res("2") '"Ende"

        Mnu_Bearbeiten.Text = res("422") '"Bearbeiten"
        Mnu_Ordnen.Text = res("423") '"Ordnen"
        Mnu_HochMittelTief.Text = res("421") '"Auslosen"
        Mnu_Startlistelöschen.Text = res("424") '"löschen"
        Mnu_Labels_Scorekarten.Text = res("425")
        Mnu_Zurück.Text = res("2") '"Ende"
        Mnu_Wunschliste.Text = res("426") '"Startlisten Startzeit notieren"
        Mnu_Druck.Text = res("448")
        M_Pin.Text = res("1072") 'Pin - Tabelle

        Option3.Checked = True

        C_Richte(Me, Command7)
        C_Richte(Me, Command8)
        C_Richte(Me, Command10)
        C_Richte(Me, Button2)

        ' The three Command5 buttons share one handler, which reads the range mode from each
        ' button's Tag: 0, 1 or 2.
        Command5(0) = _Command5_0
        Command5(1) = _Command5_1
        Command5(2) = _Command5_2

        ReDim ListN(0)
        ListN(0) = New System.Windows.Forms.ListBox 'verwendet in Form Load und im Modul Funktion Besetzt

        Dim b, NrDat As Int64
        Dim k As Short
        Dim Dat As DatumTyp
        Dim J As Integer
        For i = 0 To 2

            With Command5(i)
                .Tag = i
                AddHandler .Click, AddressOf Command5_Click
            End With
        Next i

        ' Datum.dat is opened as random-access records the size of Tage, and only record 1 is
        ' read.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)

        NrDat = FreeFile()

        Teilnehmer = Tage.Teilnehmer

        ' Only one player per position allows free choice of tier count and a draw. With 2, the
        ' tier count moves in steps of 2 and the draw is disabled. With 3 or 4, the tier count is
        ' fixed to that number and Option7 is preselected.
        Option3.Enabled = IIf(Teilnehmer = 1, True, False)
        With ComboSortiere.Items
            .Clear()
            .Add(res("385"))
            .Add(res("47"))
            .Add(res("386"))
        End With
        With UpDown1
            .Enabled = Option3.Enabled
            .Minimum = 2
            .Maximum = 4
            .ReadOnly = True
            .BackColor = System.Drawing.SystemColors.Window
            Select Case Teilnehmer
                Case 1
                    .Increment = 1
                    .Value = 4
                Case 2
                    .Increment = 2
                    .Value = 4
                    Command8.Enabled = False
                    Mnu_HochMittelTief.Enabled = False

                Case 3 To 4
                    .Value = Teilnehmer
                    .Enabled = False
                    Option3.Enabled = False
                    Option7.Checked = True
                    Command8.Enabled = False
                    Mnu_HochMittelTief.Enabled = False
            End Select
        End With
        Me.Text = "[ " & TurnierName() & " ] " & res("419") '"Startliste"

        _Label2_6.Text = TurnierName() & vbLf & RTrim(Tage.Turnier) & vbLf & SchreibDat(Tage.Datum, False)

        Call ErstelleGrid()
        AddHandler GridStart.CellPainting, AddressOf dgvCpS
        AddHandler GridNamen.CellPainting, AddressOf dgvCpN
        ITErfolg = False

        ' For 9-hole tournaments, PlatzOrd.dat is scanned. The first record is kept as Pl1, and a
        ' later record with a different Name becomes Pl2 and marks a course change; if several
        ' differ, the last one is kept.
        If Tage._9Lochturnier Then

            Flag = FreeFile()
            FileOpen(Flag, "PlatzOrd.dat", OpenMode.Random, , , Len(Pl))
            For i = 1 To LOF(Flag) / Len(Pl)
                FileGet(Flag, Pl, i)
                If i = 1 Then
                    Name = Pl.Name
                    Pl1 = Pl
                Else
                    If Name <> Pl.Name Then
                        Pl2 = Pl
                        PlatzWechsel = True
                    End If
                End If
            Next
            FileClose(Flag)

        End If

        With UpDowmAMPM.Items
            .Add("AM")
            .Add("PM")
        End With

        UpDowmAMPM.Visible = IIf(AMPM, True, False)
        UpDowmAMPM.SelectedIndex = 0
        Hour = IIf(AMPM, "hh", "HH")
        If PlatzWechsel = False Then

            ' b is the top hole index, 8 or 17, so each tee list holds 9 or 18 entries with the
            ' highest index first.
            b = IIf(Tage._9Lochturnier, 8, 17)

            HolePlatzDat(1, Pl)
            With TTee
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                For k = b To 0 Step -1
                    .Items.Add(Pl.NR(k).ToString)
                Next
                .SelectedIndex = 0
            End With

            With TTee2
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                For k = b To 0 Step -1
                    .Items.Add(Pl.NR(k).ToString)
                Next
                ' For 18 holes, list index 8 holds Pl.NR(9), the tenth entry, as the default
                ' second tee.
                .SelectedIndex = IIf(Tage._9Lochturnier, 0, 8)
            End With

        Else

            ' With a course change, each tee list shows the 9 holes of its own course.
            b = 8
            With TTee
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                For k = b To 0 Step -1
                    .Items.Add(Pl1.NR(k).ToString)
                Next
                .SelectedIndex = 0
            End With

            With TTee2
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                For k = b To 0 Step -1
                    .Items.Add(Pl2.NR(k).ToString)
                Next
                .SelectedIndex = 0
            End With
        End If

        ' The closing Tag "1" is set on both failure paths: when Initialisiere fails and when it
        ' reports ITErfolg = False.
        If Initialisiere(ITErfolg, False) = False Then

            ' Tag "1" marks that the form was closed during loading.
            Me.Tag = "1"
            Me.Close()
            Exit Sub
        End If
        If ITErfolg = False Then

            Me.Tag = "1"
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Close()
            Exit Sub
        End If

        BeschrifteNeueReihe(0)

        IniPfeil(0)
        LetzteNamenreihe = 1
        GChange = False
        CenterF(Me, False)
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0

        Call SortiereNamen()

        Dim s As String = "Startlst.dat"
        ' Labels and scorecards are offered only once Startlst.dat exists.
        If Exists(s) = False Then

            Mnu_Labels_Scorekarten.Enabled = False
        Else
            Mnu_Labels_Scorekarten.Enabled = True
        End If

        If DemoVers Then

            Mnu_Druck.Enabled = False
            Mnu_Wunschliste.Enabled = False
        End If
        ComboSortiere.SelectedIndex = 0
        ' Button2 follows the draw button, so it is off whenever the draw is off.
        Button2.Enabled = Command8.Enabled
        System.Windows.Forms.Cursor.Current = Cursors.Default
        SpaltenUnsichtbar(GridStart, 0, 0)
        SpaltenUnsichtbar(GridNamen, 0, 0)

    End Sub
	
    ''' <summary>
    ''' Applies the option chosen in the form to a range of flights. Tag 0 changes only the flight
    ''' in TNr. Tag 1 runs from that flight to the last one, and Tag 2 covers all flights. The range
    ''' ends at the flight number in column 0 of the last row.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim FAlteStartzeit As String
        Dim FNrA, FNrE As Short
        Dim NeueStartzeit As String

        Dim Button As System.Windows.Forms.Button = CType(eventSender, System.Windows.Forms.Button)
        Dim Index As Short = Button.Tag

        If AMPM Then
            NeueStartzeit = TStartzeit_H.Text & ":" & TStartzeit_M.Text & " " & UpDowmAMPM.SelectedItem
        Else
            NeueStartzeit = TStartzeit_H.Text & ":" & TStartzeit_M.Text
        End If


        Select Case Index

            Case 0
                FNrA = Val(TNr.Text)
                FNrE = Val(TNr.Text)
            Case 1

                FNrA = Val(TNr.Text)
                FNrE = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
            Case 2
                FNrA = 1
                FNrE = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value
        End Select
        'Optionsbutton 1
        If Option3.Checked = True Then
            Flightgröße(FNrA, FNrE)
            FGNeu = True

            'Optionsbutton 2
        ElseIf Option7.Checked = True Then

            ' The two-tee variant is used only for a single flight. Ranges always use
            ' ÄndereStartzeit. In both cases the old time comes from column 2 of the range's first
            ' row.
            If Start2Tees.Checked And Index = 0 Then

                FAlteStartzeit = GridStart.Rows.Item(GridNrAnfang(FNrA)).Cells(2).Value
                ÄndereStartzeit2Tees(GridNrAnfang(FNrA), GridNrEnde(FNrE), FAlteStartzeit, NeueStartzeit)

            Else


                FAlteStartzeit = GridStart.Rows.Item(GridNrAnfang(FNrA)).Cells(2).Value
                ÄndereStartzeit(GridNrAnfang(FNrA), GridNrEnde(FNrE), FAlteStartzeit, NeueStartzeit)


            End If
            'Optionsbutton 3
        ElseIf Option4.Checked = True Then

            ÄndereIntervall(GridNrAnfang(FNrA), GridNrEnde(FNrE))
        ElseIf Option5.Checked = True Or Option6.Checked = True Then

            ÄndereTee(GridNrAnfang(FNrA), GridNrEnde(FNrE))
        End If

        GChange = True
    End Sub

    ''' <summary>
    ''' Gives new start times on one tee. The code takes Zeit as the requested time after
    ''' stringTimeadd and subtracts one interval. The first flight number seen then lands on the
    ''' requested time, and each later flight number adds one interval. Only rows whose column 1
    ''' matches the first row's are changed.
    ''' </summary>
    Public Sub ÄndereStartzeit2Tees(ByRef FAnfang As Short, ByRef FEnde As Short, ByRef AlteStartzeit As String, ByRef NeueStartzeit As String)

        Dim k As Short
        Dim SNum, SUrzeit As Short
        Dim FIntervall As Long
        Dim Zeit As Date

        NeueStartzeit = stringTimeadd(Zeit, NeueStartzeit)

        FIntervall = Val(TIntervall.Text)

        Zeit = DateAdd(DateInterval.Minute, -FIntervall, Zeit)
        ' Hour is "hh" or "HH" depending on AMPM. RTrim drops the leading space when the culture
        ' has no AM/PM designator.
        NeueStartzeit = Zeit.ToString(Hour & ":mm", myDTFI) & RTrim(Zeit.ToString(" tt", myDTFI))

        SNum = 0
        SUrzeit = GridStart.Rows.Item(FAnfang).Cells(1).Value

        ' Example with an interval of 10 and a new time of 8:00: Zeit starts at 7:50, the first
        ' flight gets 8:00, and the next flight number gets 8:10.
        For k = FAnfang To FEnde
            If GridStart.Rows.Item(k).Cells(0).Value <> SNum And GridStart.Rows.Item(k).Cells(1).Value = SUrzeit Then
                SNum = GridStart.Rows.Item(k).Cells(0).Value
                Zeit = DateAdd(DateInterval.Minute, FIntervall, Zeit)
                NeueStartzeit = Zeit.ToString(Hour & ":mm", myDTFI) & RTrim(Zeit.ToString(" tt", myDTFI))
            End If


            If GridStart.Rows.Item(k).Cells(1).Value = SUrzeit Then
                GridStart.Rows.Item(k).Cells(2).Value = NeueStartzeit
            End If

        Next
    End Sub

    ''' <summary>
    ''' Cell painting for both grids goes through CellPainting, each grid with its own array.
    ''' </summary>
    Private Sub dgvCpS(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)

        CellPainting(GridStart, e, arrG1)

    End Sub
    Private Sub dgvCpN(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)


        CellPainting(GridNamen, e, arrN)

    End Sub

    ''' <summary>
    ''' Returns True when DAktuell equals any of DTurnierNr(1) to DTurnierNr(LaufT). Index 0 is
    ''' never checked, and a LaufT below 1 returns False.
    ''' </summary>
    Private Function DatumTurnierNr(ByVal DAktuell As Short, ByVal DTurnierNr() As Short, ByVal LaufT As Short) As Boolean

        Dim n As Short
        For n = 1 To LaufT
            If DAktuell = DTurnierNr(n) Then
                DatumTurnierNr = True
            End If
        Next


    End Function
    ''' <summary>
    ''' Rounds the handicap to a whole number. Negative values are shown as their size with a plus
    ''' sign, e.g. -2.4 gives "+2" and 5.6 gives "6".
    ''' </summary>
    Private Function SHandiF(ByRef Hcp As Single) As String

        If Hcp < 0 Then
            SHandiF = String.Format("{0:+0}", Math.Abs(Hcp))

        Else
            SHandiF = String.Format("{0:0}", Hcp)

        End If
    End Function
    ''' <summary>
    ''' Like SHandiF, but non-negative values get two digits, e.g. 7.2 gives "07".
    ''' </summary>
    Private Function DHandi(ByVal Hcp As Single) As String

        Hcp = Val(Hcp)
        If Hcp < 0 Then
            DHandi = String.Format("{0:+0}", Math.Abs(Hcp))
            ' -100 is shown as "+9" instead of "+100".
            If Hcp = -100 Then DHandi = "+9"
        Else
            DHandi = String.Format("{0:00}", Hcp)
        End If

    End Function

End Class
