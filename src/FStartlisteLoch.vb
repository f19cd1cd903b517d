' Builds and reloads hole-play start lists on a form backed by fixed-length random-access files.
' Initialisiere_Loch reads Datum.dat and Lochmannschaft.dat to lay out GridNamen. It gives each
' start number a block of twice the participant count rows, split into an A half and a B half, and
' fills in names and member numbers. FügeStartlisteein reads Startlst.dat into GridStart, then
' finds GridNamen rows by the start numbers Initialisiere_Loch put in column 3, so it relies on
' that layout already being in place. Both methods finish by filling a C1 array and marker columns
' for dgvMergeCol_extend to merge cells.
Imports Microsoft.Office.Interop
Partial Class FStartlisteLoch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Initialisiere_Loch does not set this field, because its ByRef parameter of the same name
    ''' shadows it.
    ''' </summary>
    Private ITErfolg As Boolean
    ''' <summary>
    ''' Supplies the participant count that sizes GridStart's row blocks and the tournament type
    ''' that chooses which GridStart columns are merged.
    ''' </summary>
    Private Tage As DatumTyp
    ''' <summary>
    ''' Compared with the running slot count while Startlst.dat is read.
    ''' </summary>
    Private Teilnehmer As Short
    Private GridNamenCols As Short
    ''' <summary>
    ''' Merge bookkeeping for GridStart, filled by GridstartCP with one more row and one more column
    ''' than the grid has.
    ''' </summary>
    Private arrS(,) As C1

    Public WithEvents Start2Tees As System.Windows.Forms.RadioButton
    Public WithEvents StartKanone As System.Windows.Forms.RadioButton
    Public WithEvents StartNormal As System.Windows.Forms.RadioButton
    Public WithEvents Option6 As System.Windows.Forms.RadioButton
    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Friend WithEvents TFlightzahl As System.Windows.Forms.TextBox
    Friend WithEvents TIntervall As System.Windows.Forms.TextBox
    Friend WithEvents GridStart As System.Windows.Forms.DataGridView
    Friend WithEvents GridNamen As System.Windows.Forms.DataGridView
    Public WithEvents TStartzeit_M As System.Windows.Forms.TextBox
    Public WithEvents TStartzeit_H As System.Windows.Forms.TextBox
    Friend WithEvents TTee As System.Windows.Forms.DomainUpDown
    Friend WithEvents TTee2 As System.Windows.Forms.DomainUpDown
    Friend WithEvents UpDowmAMPM As System.Windows.Forms.DomainUpDown

    '_____________________________________________________________________________________________
    '
    '   Neuer Start
    '_____________________________________________________________________________________________
    Sub FügeStartlisteein()
        Dim Zeile As Short
        Dim Spalte As Short
        Dim Flight As FlightTyp
        Dim ZeileMax As Short
        Dim Flights2 As Short
        Dim Flightzahl As Short
        Dim ZählerGrid As Short
        Dim FlightInhalt As Short
        Dim A, B, U As Short
        Dim V As Integer
        Dim SpNr(0) As Integer
        Dim TN() As String
        Dim Tname As String
        Dim Nummer(), MannNr() As Integer
        Dim StartNr(0) As Integer
        Dim StNr(0) As Integer
        Dim NrReihe() As Integer
        Dim Startreihe(0) As Integer
        Dim C1 As Short
        Dim Start_Lochmannschaft As LochMannschaftTyp
        Dim LochMannschaftFreiefile As Integer
        Dim LetzteStartnr As Integer
        Dim MaxStartNr As Integer
        Dim ReihenfolgeC As Integer
        Dim Vorhanden As Integer

        Flights2 = 0
        C1 = 1
        ' In Random mode each FileGet reads one whole FlightTyp record by its 1-based number, so
        ' the record count is the file length divided by the record length.
        FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(Flight))
        Flightzahl = CShort((LOF(1)) / Len(Flight))
        For Zeile = 1 To Flightzahl
            FileGet(1, Flight, Zeile)
            ' Only the first record sets the form controls. Its Zahl becomes ZeileMax, the
            ' rows-per-flight used for every flight's divider and for column 12.
            If Zeile = 1 Then
                ' Kanone 0 selects StartNormal. -1 selects StartKanone and disables Option4. -2
                ' selects Start2Tees and enables Option6. Any other value leaves the radio buttons
                ' as they were.
                Select Case Flight.Kanone
                    Case 0
                        StartNormal.Checked = True
                    Case -1
                        StartKanone.Checked = True
                        Option4.Enabled = False
                    Case -2
                        Start2Tees.Checked = True
                        Option6.Enabled = True
                End Select
                'Intervall
                TIntervall.Text = Flight.Abstand.ToString()
                ' An interval that is zero or not numeric falls back to 10.
                If Val(TIntervall.Text) = 0 Then TIntervall.Text = "10"
                'Startzeit
                TStartzeit_H.Text = Strings.Left(holeStartzeit(Flight.Startzeit), 2)
                TStartzeit_M.Text = Mid(holeStartzeit(Flight.Startzeit), 4, 2)
                If AMPM Then UpDowmAMPM.SelectedItem = Strings.Right(holeStartzeit(Flight.Startzeit), 2)
                TTee.Text = Flight.Tee.ToString()
                TTee2.Text = Flight.Tee2.ToString()
                TFlightzahl.Text = Flightzahl.ToString()
                ZeileMax = Flight.Zahl
            End If
            ' Every slot gets a GridStart row whether or not it is filled, so the grid has the sum
            ' of all Zahl values as rows.
            For Spalte = 0 To CShort(Flight.Zahl - 1)
                Flights2 += 1
                ZählerGrid += 1
                ' A slot counts as filled unless all three values are zero. Filled slots go into
                ' the three parallel arrays at the same 1-based index, and index 0 stays 0.
                If Not (Flight.SpNr(Spalte + 1) = 0 And Flight.StartNr(Spalte + 1) = 0 And Flight.Startreihe(Spalte + 1) = 0) Then
                    FlightInhalt += 1
                    ReDim Preserve SpNr(FlightInhalt)
                    ReDim Preserve StartNr(FlightInhalt)
                    ReDim Preserve Startreihe(FlightInhalt)
                    SpNr(FlightInhalt) = Flight.SpNr(Spalte + 1)
                    StartNr(FlightInhalt) = Flight.StartNr(Spalte + 1)
                    Startreihe(FlightInhalt) = Flight.Startreihe(Spalte + 1)
                End If  'Spnr <> 0 auf Startliste eintragen 
                GridStart.Rows.Add(Zeile, Flight.Tee, holeStartzeit(Flight.Startzeit))
                If Flights2 = Teilnehmer Then
                    Flights2 = 0
                    C1 += 1
                End If
                ' ZählerGrid counts rows within the current flight. When it reaches ZeileMax, a
                ' thin divider under the newest row closes the flight.
                If ZählerGrid = ZeileMax Then
                    GridStart.Rows(GridStart.RowCount - 1).DividerHeight = 1
                    ZählerGrid = 0
                End If
            Next Spalte
        Next Zeile
        FileClose(1)
        'Nun die Gridstart Nummern entsprechend bearbeiten
        U = 0
        C1 = 1
        ' Column 11 gets a group number for each block of 2 × Teilnehmer rows. With Teilnehmer 3,
        ' rows 0 to 5 get "1" and rows 6 to 11 get "2".
        For A = 0 To GridStart.RowCount - 1 Step CShort(Tage.Teilnehmer * 2)
            For B = 1 To CShort(Tage.Teilnehmer * 2)
                U += 1
                GridStart.Rows(A + B - 1).Cells(11).Value = C1.ToString
                If U = Tage.Teilnehmer * 2 Then
                    U = 0
                    C1 += 1
                End If
            Next B
        Next A
        U = 0
        ' Column 10 holds 2 on every Teilnehmer-th row and 1 elsewhere, so Teilnehmer 2 gives
        ' 1,2,1,2. GridstartCP passes this column as the marker for merging columns 4 and 5.
        For A = 0 To GridStart.RowCount - 1
            U += 1
            B = IIf(U = Tage.Teilnehmer, 2, 1)
            GridStart.Rows(A).Cells(10).Value = B
            If U = Tage.Teilnehmer Then U = 0
        Next A
        U = 0
        ' Column 12 marks the last row of each flight the same way, using ZeileMax. It is the
        ' marker for merging the first three columns flight by flight.
        For A = 0 To GridStart.RowCount - 1
            U += 1
            B = IIf(U = ZeileMax, 2, 1)
            GridStart.Rows(A).Cells(12).Value = B
            If U = ZeileMax Then U = 0
        Next A
        C1 = 0
        ' Collects the distinct start numbers into StNr from index 1, in order of first
        ' appearance. A start number of 0 matches the initial StNr(0) and is never added.
        For Zeile = 1 To FlightInhalt
            If StartNr(Zeile) > LetzteStartnr Then LetzteStartnr = StartNr(Zeile)
            Vorhanden = 0
            For Spalte = 0 To UBound(StNr)
                If StNr(Spalte) = StartNr(Zeile) Then Vorhanden = -1
            Next Spalte
            If Not Vorhanden Then
                C1 += 1
                ReDim Preserve StNr(C1)
                StNr(C1) = StartNr(Zeile)
            End If
        Next Zeile
        ReDim NrReihe(0)
        MaxStartNr = 0
        C1 = 0
        ' If the team file is absent, C1 stays 0 and the matching loops below do nothing.
        If Exists("Lochmannschaft.dat") Then
            LochMannschaftFreiefile = FreeFile()
            FileOpen(LochMannschaftFreiefile, "Lochmannschaft.dat", OpenMode.Random, , , Len(Start_Lochmannschaft))
            ' NrReihe collects the distinct team start numbers from index 1, in file order. C1
            ' ends as their count.
            For Zeile = 1 To CShort((LOF(LochMannschaftFreiefile) / Len(Start_Lochmannschaft)))
                FileGet(LochMannschaftFreiefile, Start_Lochmannschaft, Zeile)
                If Start_Lochmannschaft.StartNr > MaxStartNr Then MaxStartNr = Start_Lochmannschaft.StartNr
                Vorhanden = 0
                For Spalte = 0 To UBound(NrReihe)
                    If NrReihe(Spalte) = Start_Lochmannschaft.StartNr Then Vorhanden = -1
                Next Spalte
                If Not Vorhanden Then
                    C1 += 1
                    ReDim Preserve NrReihe(C1)
                    NrReihe(C1) = Start_Lochmannschaft.StartNr
                End If
            Next Zeile
        End If
        ReDim MannNr(0) : ReDim Nummer(0) : ReDim TN(0)
        ' For each team start number, the whole file is read again to collect that team's member
        ' numbers. They are sorted and joined as three-digit groups, so members 12 and 5 give the
        ' key "005012". Sorting makes the key independent of record order.
        For Zeile = 1 To C1
            ZählerGrid = 0
            ReDim MannNr(ZählerGrid)
            ' Reads from the file left open above, which stays open until both passes are done.
            For Spalte = 1 To CShort((LOF(LochMannschaftFreiefile) / Len(Start_Lochmannschaft)))
                FileGet(LochMannschaftFreiefile, Start_Lochmannschaft, Spalte)
                If Start_Lochmannschaft.StartNr = NrReihe(Zeile) Then
                    ZählerGrid += 1
                    ReDim Preserve MannNr(ZählerGrid)
                    MannNr(ZählerGrid) = Start_Lochmannschaft.MannNr
                End If
            Next Spalte
            Call Sortiere_Integer(ZählerGrid, MannNr)
            ReDim Preserve TN(Zeile)
            For Spalte = 1 To ZählerGrid
                TN(Zeile) = TN(Zeile) & String.Format("{0:000}", MannNr(Spalte)) 'TeilnehmerNummer
            Next Spalte
        Next Zeile
        '2. Schritt: Startreihenfolge erstellen 24.02.2011
        For Zeile = 1 To C1
            ' Builds the same kind of key from the flight slots that share each start-list start
            ' number. ReihenfolgeC keeps the Startreihe of the last matching slot.
            For Spalte = 1 To UBound(StNr)
                ZählerGrid = 0
                ReDim Nummer(0)
                Tname = ""
                For V = 1 To UBound(StartNr)
                    If StartNr(V) = StNr(Spalte) Then
                        ZählerGrid += 1
                        ReDim Preserve Nummer(ZählerGrid)
                        Nummer(ZählerGrid) = SpNr(V)
                        ReihenfolgeC = Startreihe(V)
                    End If
                Next V

                Sortiere_Integer(ZählerGrid, Nummer)

                For V = 1 To ZählerGrid
                    Tname = Tname & String.Format("{0:000}", Nummer(V)) 'TeilnehmerNummer
                Next V
                ' A matching key means the flight holds exactly this team's members. The first
                ' GridNamen row with the team's start number in column 3 is the start of its
                ' block, and that row index goes to Transfer_NameStart with the start order.
                If TN(Zeile) = Tname Then
                    For V = 0 To GridNamen.RowCount - 1
                        If Val(GridNamen.Rows(V).Cells(3).Value) = NrReihe(Zeile) Then
                            Transfer_NameStart(V, ReihenfolgeC)
                            Exit For
                        End If
                    Next V
                End If
            Next Spalte
        Next Zeile
        FileClose(LochMannschaftFreiefile)
        'CP nur für  Gridstart erstellen
        GridstartCP(Me.GridStart, arrS)
    End Sub
    ''' <summary>
    ''' Returns the index of the first GridStart row whose column 0 equals NR. Each slot row carries
    ''' its flight number there, so this is the flight's first row. With no match the result is 0,
    ''' the same as a match on the first row.
    ''' </summary>
    Public Function GridNrAnfang(ByRef NR As Short) As Short
        For Zeile As Short = 0 To GridStart.RowCount - 1
            If GridStart.Rows(Zeile).Cells(0).Value = NR Then
                GridNrAnfang = Zeile
                Exit For
            End If
        Next Zeile
    End Function

    Sub GridstartCP(ByVal Grid As DataGridView, ByRef arr(,) As C1)

        ' ReDim takes upper bounds, so the array has RowCount+1 rows and ColumnCount+1 columns.
        ' The loops create and zero every element, including the extra ones.
        ReDim arr(Grid.RowCount, Grid.ColumnCount)

        For Zeile As Integer = 0 To Grid.RowCount
            For Spalte As Integer = 0 To Grid.ColumnCount

                arr(Zeile, Spalte) = New C1

                arr(Zeile, Spalte).RowBounded = 0
                arr(Zeile, Spalte).Teilnehmer = 0
                arr(Zeile, Spalte).Start = 0
                arr(Zeile, Spalte).ColBounded = 0
                arr(Zeile, Spalte).StartC = 0
                arr(Zeile, Spalte).TeilnehmerC = 0

            Next Spalte
        Next Zeile

        ' The first three columns are merged on GridStart, using column 12 as the end-of-flight
        ' marker.
        dgvMergeCol_extend(GridStart, 0, arr, 12)
        dgvMergeCol_extend(GridStart, 1, arr, 12)
        dgvMergeCol_extend(GridStart, 2, arr, 12)

        ' Types 1 and 2 also merge column 5, and types 3, 4, 5 and 7 merge columns 4 and 5. Both
        ' use the column-10 marker. Any other type merges only the first three columns.
        Select Case Tage.Turnierart
            Case 1, 2
                dgvMergeCol_extend(GridStart, 5, arr, 10)
            Case 3, 4, 5, 7
                dgvMergeCol_extend(GridStart, 4, arr, 10)
                dgvMergeCol_extend(GridStart, 5, arr, 10)
        End Select

    End Sub

    '_____________________________________________________________________________________________
    Sub Initialisiere_Loch(ByRef ITErfolg As Boolean)
        ' Löcherspielliste erstellen mit Realer Tabellennummer 
        Dim A As Integer
        Dim Datum As DatumTyp
        Dim FX As Short
        Dim FlightB As Short
        Dim MANNSCHAFT As String
        Dim VorNameVereinsPlatzierung As String
        Dim C1, C3, ZÜ As Short
        Dim BooleanCheck As Boolean
        Dim I As Integer
        Dim Zaehler As Short
        Dim letzte As Short
        Dim NrLoch As Short
        Dim LochFile As Integer
        Dim Start_Lochmannschaft As LochMannschaftTyp
        Dim LetzteStartnr As Integer
        Dim StNr1(0) As Short

        ' FLochMannschaft is loaded with True and disposed before any file here is read.
        FLochMannschaft.F_Load(True)
        FLochMannschaft.Dispose()
        GridNamenCols = 6
        ITErfolg = False
        NrLoch = -1
        ' Timedaten auslesen
        'Datei Datum.dat öffnen und auslesen -> Turnierart ...
        LochFile = FreeFile()
        ' Only the first Datum.dat record is read. Its Teilnehmer and Turnierart are kept in the
        ' local Datum, not in the field Tage.
        FileOpen(LochFile, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(LochFile, Datum, 1)
        FileClose(LochFile)
        'Datei öffnen
        If Exists("Lochmannschaft.dat") = False Then Exit Sub
        LochFile = FreeFile()
        FileOpen(LochFile, "Lochmannschaft.dat", OpenMode.Random, , , Len(Start_Lochmannschaft))
        ' Collects the distinct start numbers into StNr1 from index 0, because NrLoch starts at
        ' -1, in file order. LetzteStartnr becomes the highest one. Since StNr1(0) starts at 0, a
        ' start number of 0 counts as already present.
        For A = 1 To CShort((LOF(LochFile) / Len(Start_Lochmannschaft)))
            FileGet(LochFile, Start_Lochmannschaft, A)
            If Start_Lochmannschaft.StartNr > LetzteStartnr Then LetzteStartnr = Start_Lochmannschaft.StartNr
            BooleanCheck = False
            For ZÜ = 0 To UBound(StNr1)
                If StNr1(ZÜ) = Start_Lochmannschaft.StartNr Then BooleanCheck = True
            Next ZÜ
            If BooleanCheck = False Then
                NrLoch += 1
                ReDim Preserve StNr1(NrLoch)
                StNr1(NrLoch) = Start_Lochmannschaft.StartNr
            End If
        Next A
        ' nun den Grid füllen
        'Grid namenfreigeben
        GridNamen.RowCount = (LetzteStartnr * Datum.Teilnehmer * 2)
        For FX = CShort(Datum.Teilnehmer * 2 - 1) To GridNamen.RowCount - 1 Step CShort(Datum.Teilnehmer * 2)
            GridNamen.Rows(FX).DividerHeight = 1
        Next FX
        ZÜ = 0
        ' Every row in the k-th block gets the k-th distinct start number in column 3. Later
        ' lookups find a block by this value.
        For FX = 0 To GridNamen.RowCount - 1 Step CShort(Datum.Teilnehmer * 2)
            For FlightB = 1 To CShort(Datum.Teilnehmer * 2)
                GridNamen.Rows(FX + FlightB - 1).Cells(3).Value = StNr1(ZÜ)
            Next FlightB
            ZÜ += 1
        Next FX
        ZÜ = 1 : Zaehler = 0
        ' Column 4 holds 2 at the end of each half-block and 1 elsewhere. As the merge marker, it
        ' keeps the A and B team names merging separately.
        For FX = 0 To GridNamen.RowCount - 1
            Zaehler += 1
            ZÜ = IIf(Zaehler = Datum.Teilnehmer, 2, 1)
            GridNamen.Rows(FX).Cells(4).Value = ZÜ
            If Zaehler = Datum.Teilnehmer Then Zaehler = 0
        Next FX
        For FX = 0 To GridNamen.RowCount - 1
            GridNamen.Rows(FX).Cells(0).Value = "---"
            GridNamen.Rows(FX).Cells(5).Value = "0"
        Next FX
        'Startliste laden erst die erste Nummer dann die Nummernreihe 
        'Startliste die übereinstimmen mit Startnummer ab reihenfolge0 bis -x einstellen
        For A = 1 To CShort((LOF(LochFile) / Len(Start_Lochmannschaft)))
            FileGet(LochFile, Start_Lochmannschaft, A)
            ' Records with MannNr of 0 or less are skipped, and their rows keep "---" and "0".
            If Start_Lochmannschaft.MannNr > 0 Then
                If Start_Lochmannschaft.MannschaftAB = "A" Then
                    MANNSCHAFT = IIf(PrüfString(Start_Lochmannschaft.Mannschaftsname) = " ", "Mannschaft A", RTrim(Start_Lochmannschaft.Mannschaftsname))
                    ' A players are placed at Startreihe Mod Teilnehmer within the block, and B
                    ' players Teilnehmer rows further down. With Teilnehmer 2, a B record with
                    ' Startreihe 3 goes to offset 1 + 2 = 3, and its team name fills offsets 2 and
                    ' 3.
                    NrLoch = Start_Lochmannschaft.Startreihe Mod Datum.Teilnehmer
                    letzte = 0
                Else
                    MANNSCHAFT = IIf(PrüfString(Start_Lochmannschaft.Mannschaftsname) = " ", "Mannschaft B", RTrim(Start_Lochmannschaft.Mannschaftsname))
                    NrLoch = (Start_Lochmannschaft.Startreihe Mod Datum.Teilnehmer) + Datum.Teilnehmer
                    letzte = Datum.Teilnehmer
                End If
                ' C1 stops at the first row of the block with this start number. If no row
                ' matches, C1 ends at RowCount.
                For C1 = 0 To GridNamen.RowCount - 1
                    If GridNamen.Rows(C1).Cells(3).Value = Start_Lochmannschaft.StartNr Then Exit For
                Next C1
                GridNamen.Rows(C1 + NrLoch).Cells(0).Value = PrüfString(Start_Lochmannschaft.Mannschaftsname1)
                ' Types 3, 4, 5 and 7 show the trimmed TSpV. Types 0, 1 and 2 show SStamm of SpV,
                ' a slash, then TSpV. Other types keep the previous record's text.
                Select Case Datum.Turnierart
                    Case 3, 4, 5, 7
                        VorNameVereinsPlatzierung = RTrim(Start_Lochmannschaft.TSpV)
                    Case 0, 1, 2
                        VorNameVereinsPlatzierung = PrüfString(SStamm(Start_Lochmannschaft.SpV, False)) & "/" & PrüfString(Start_Lochmannschaft.TSpV)
                End Select
                GridNamen.Rows(C1 + NrLoch).Cells(1).Value = PrüfString(VorNameVereinsPlatzierung)
                ' The team name goes into every row of its half, which lets those cells merge into
                ' one.
                For C3 = C1 + letzte To C1 + letzte + Datum.Teilnehmer - 1
                    GridNamen.Rows(C3).Cells(2).Value = PrüfString(MANNSCHAFT)
                Next C3
                ' The member number is stored only when the player name is not "---". Otherwise
                ' the row keeps "0".
                If Not PrüfString(Start_Lochmannschaft.Mannschaftsname1) = "---" Then
                    GridNamen.Rows(C1 + NrLoch).Cells(5).Value = Start_Lochmannschaft.MannNr.ToString
                Else
                    GridNamen.Rows(C1 + NrLoch).Cells(5).Value = "0"
                End If
            End If
        Next A
        FileClose(LochFile)
        '
        ' Lochspielliste Koordinaten übertragen
        '_____________________________________________________________________________________________
        ReDim arrG1(GridNamen.RowCount, GridNamen.ColumnCount)
        ' Fills arrG1 for GridNamen the same way GridstartCP fills its array for GridStart, one
        ' row and one column larger than the grid.
        For I = 0 To CInt(GridNamen.RowCount)
            For A = 0 To CInt(GridNamen.ColumnCount)
                arrG1(I, A) = New C1
                arrG1(I, A).RowBounded = 0
                arrG1(I, A).Teilnehmer = 0
                arrG1(I, A).Start = 0
                arrG1(I, A).ColBounded = 0
                arrG1(I, A).StartC = 0
                arrG1(I, A).TeilnehmerC = 0
            Next A
        Next I

        ' Type 1 and 2 merge column 2. Types 3, 4, 5 and 7 merge columns 1 and 2. Both use column
        ' 4 as the end-of-half marker.
        Select Case Datum.Turnierart
            Case 1, 2
                dgvMergeCol_extend(GridNamen, 2, arrG1, 4)
            Case 3, 4, 5, 7
                dgvMergeCol_extend(GridNamen, 1, arrG1, 4)
                dgvMergeCol_extend(GridNamen, 2, arrG1, 4)
        End Select

        ' Set only after every step above has finished.
        ITErfolg = True
    End Sub
    ''' <summary>
    ''' Selection sort in ascending order over Rang(1) to Rang(Ende), leaving index 0 alone; Ende of
    ''' 0 or 1 changes nothing. Rang holding 7,3,5 becomes 3,7,5 after the first pass and 3,5,7
    ''' after the second.
    ''' </summary>
    Sub Sortiere_Integer(ByRef Ende As Short, ByRef Rang() As Integer)
        Dim Input As Short
        Dim Zeiger As Short
        Dim and_Zeiger As Short
        Dim C1, C2 As Short

        For C1 = 1 To Ende - 1 ' die Schleife wird so oft durchlaufen, wie Ende minus 1
            Input = Rang(C1)                  ' Erster Eingabewert ist alsBestwert definiert
            Zeiger = C1
            For C2 = C1 + 1 To Ende          ' Ab hier wird die Bestimmung der absoluten
                If Rang(C2) < Input Then    ' Berechnung des absoluten Minimums mit
                    Input = Rang(C2)          ' der Vorgabe des aktuellen Minimums verglichen ,
                    Zeiger = C2                  ' Wenn eine Unterschreitung stattfindet, wird das aktuelle Minimum
                End If                           ' umk. Wichtig, um den 'Index' |(Zeiger) des Minimums| abzulegen
            Next C2
            ' Swaps the minimum into place. When the minimum is already at C1, Zeiger equals C1
            ' and the swap leaves the value where it is.
            and_Zeiger = Rang(C1)             ' gleich der Minimumsberechnung
            Rang(C1) = Input                  ' die Eingabewerte werden nach oben und ...
            Rang(Zeiger) = and_Zeiger          ' unten getauscht
        Next C1


    End Sub
End Class
