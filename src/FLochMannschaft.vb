' Lays out two start grids of flights, one for team A and one for team B, and a name grid of
' players, then places players into start rows. Initialisiere clears all three grids and rebuilds
' both start grids with the same number of flights. It fills the name grid from Namelist, either
' per player or per team via Initialisiere_Team, and replays saved placements from
' Lochmannschaft.dat through Transfer_NameStart. Selection helpers keep the current start row in
' AlteReihe and its group in AltesTeam, and every transfer sets GChange.
Option Explicit On
Imports System.Data.OleDb
Partial Friend Class FLochMannschaft
    Inherits System.Windows.Forms.Form

    Friend WithEvents T_MannschaftA As System.Windows.Forms.TextBox
    Friend WithEvents GridStartB As System.Windows.Forms.DataGridView
    Friend WithEvents T_MannschaftB As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Highest flight number; Initialisiere passes it to ErstelleGridstart for both start grids, so
    ''' the grids have equal row counts.
    ''' </summary>
    Private LetzteFlightNr As Short
    Private LaufM As Short
    Private ITErfolg As Boolean
    Private GChange As Boolean 'Prüfung, ob sich die Gridstart verändert hat.
    ''' <summary>
    ''' Index of the current start row, set by AktuelleMarkierung and BeschrifteNeueReihe.
    ''' </summary>
    Private AlteReihe As Short
    Private Tage As DatumTyp
    ''' <summary>
    ''' Group size used by ErstelleGridstart; if it is 0 the counter never matches, and every row
    ''' stays in group 1.
    ''' </summary>
    Private Teilnehmer As Short

    ''' <summary>
    ''' Column 9 (group number) of the row last selected by BeschrifteNeueReihe.
    ''' </summary>
    Private AltesTeam As Short

    ''' <summary>
    ''' One element larger than GridStart in each dimension; ErstelleGridstart rebuilds it on every
    ''' call and hands it to dgvMergeCol.
    ''' </summary>
    Private arrGA(,) As C1
    Private arrGB(,) As C1

    Private Mannschaftliste() As MannschaftslisteTyp

    ''' <summary>
    ''' Counts rows of flight FNr and returns that count. Rows must be sorted by ascending flight
    ''' number, because the scan stops at the first higher number. Spielerja is only ever set to
    ''' True, so the caller must reset it. Example: flight 2 has 4 rows, NeueFGöße is 3, and row 4
    ''' has text in column 8: the result is 4 and Spielerja becomes True.
    ''' </summary>
    Public Function SpielerproFlight(ByRef FNr As Short, ByRef NeueFGöße As Short, ByRef Spielerja As Boolean) As Short
        Dim SpNr As Short

        For i As Short = 0 To CShort(GridStart.RowCount - 1)
            If CDbl(GridStart.Rows(i).Cells.Item(0).Value) = FNr Then
                SpNr += 1 : SpielerproFlight += 1
                If SpNr > NeueFGöße And GridStart.Rows(i).Cells.Item(8).Value <> "" Then Spielerja = True
            End If
            If CDbl(GridStart.Rows(i).Cells.Item(0).Value) > FNr Then Exit For
        Next i
    End Function
    ''' <summary>
    ''' Scans upward from the bottom and returns the index of the last row of flight NR; if no row
    ''' matches, the result stays 0, the same as a match on row 0.
    ''' </summary>
    Public Function GridNrEnde(ByRef NR As Short) As Short
        Dim i As Short

        For i = CShort(GridStart.RowCount - 1) To 0 Step -1
            If CDbl(GridStart.Rows(i).Cells.Item(0).Value) = NR Then
                GridNrEnde = i
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Walks the rows, tracking the flight number and 1-based position in that flight through the
    ''' ByRef FlightNr and Pos. At the first selected row it stores the index in AlteReihe and
    ''' returns True. Without a selection it returns False, and FlightNr and Pos describe the last
    ''' row.
    ''' </summary>
    Public Function AktuelleMarkierung(ByRef FlightNr As Short, ByRef Pos As Short) As Boolean
        Dim i As Short
        Dim ALTE_REIHE As Short
        Dim Af As Short

        AktuelleMarkierung = False
        Af = 1 : Pos = 0

        For ALTE_REIHE = 0 To CShort(GridStart.RowCount - 1)
            ' On the first row Pos becomes 1 in both branches, because it starts at 0.
            If CDbl(GridStart.Rows(ALTE_REIHE).Cells.Item(0).Value) <> FlightNr Then
                FlightNr = GridStart.Rows(ALTE_REIHE).Cells.Item(0).Value
                Pos = 1
            Else
                Pos = Pos + 1
            End If

            If GridStart.Rows(ALTE_REIHE).Selected = True Then
                AlteReihe = ALTE_REIHE
                AktuelleMarkierung = True
                Exit For
            End If
        Next ALTE_REIHE
    End Function
    ''' <summary>
    ''' Fills arrR(0..8), so arrR needs at least nine elements. The name is everything after the
    ''' first five characters of Sp, so Sp must be at least five characters long. Example: "12
    ''' Meier" gives "Meier".
    ''' </summary>
    Public Sub HoleKennung(ByRef arrR() As String, ByRef Sp As String, ByRef Tz As Short, ByRef PNr As Short)
        Dim Nr As Short
        Dim i, j As Short
        Dim SpName As String

        For i = 0 To 8
            arrR(i) = ""
        Next i
        SpName = RTrim(Strings.Right(Sp, Len(Sp) - 5))
        ' Sp is ByRef, so the caller's string loses its leading "+".
        If Strings.Left(Sp, 1) = "+" Then Mid(Sp, 1, 1) = "-"
        Nr = CShort(Val(Strings.Left(Sp, 2)))

        ' Values of 5000 or more get a fixed row with "---", the value in slot 5 and the tag in
        ' slot 8. Otherwise the first eight columns of the matching name row are copied. With no
        ' match, only slot 8 is filled.
        If Val(SpName) >= 5000 Then
            arrR(0) = "---"
            arrR(5) = SpName
            arrR(8) = Tz.ToString
        Else
            For i = 0 To CShort(GridNamen.RowCount - 1)
                If SpName = GridNamen.Rows(i).Cells(0).Value Then
                    For j = 0 To 7
                        arrR(j) = GridNamen.Rows(i).Cells(j).Value
                    Next j
                    arrR(8) = Tz.ToString
                    Exit Sub
                End If
            Next i
            arrR(8) = Tz.ToString
        End If
    End Sub
    Public Sub IniStart(ByRef i As Short)
    End Sub
    ''' <summary>
    ''' Starts after the selected row and wraps to row 0, looking for an empty column 6. The search
    ''' gives up after RowCount + 2 steps without changing the selection.
    ''' </summary>
    Public Sub SuchFreieReihe()
        Dim Anfang As Short = RowSelected(GridStart)
        Dim Zähler As Short
        Dim Reihe As Short = Anfang

        Do
            If Reihe + 1 < GridStart.RowCount Then Reihe += 1 Else Reihe = 0
            If GridStart.Rows(Reihe).Cells(6).Value = "" Then Exit Do
            Zähler += 1
            If Zähler > GridStart.RowCount + 1 Then Exit Sub
        Loop
        BeschrifteNeueReihe(GridStart, Reihe)
    End Sub
    ''' <summary>
    ''' When the name grid is empty, adds Tage.Teilnehmer blank rows so that row Zeile can be
    ''' selected.
    ''' </summary>
    Public Sub IniPfeil(ByRef Zeile As Short)
        If GridNamen.RowCount = 0 Then
            For i As Short = 1 To Tage.Teilnehmer
                GridNamen.Rows.Add(New Object() {""})
            Next i
            GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
        End If
        GridNamen.Rows(Zeile).Selected = True
    End Sub
    Public Sub BeschrifteNeueReihe(ByVal Grid As DataGridView, ByRef Zeile As Short)
        Dim Reihe As Short = Zeile
        ' Errors are ignored, so AlteReihe is still set even if the selection or the column 9
        ' conversion fails.
        On Error Resume Next
        Grid.Rows(Reihe).Selected = True
        AlteReihe = Reihe
        AltesTeam = Grid.Rows(Reihe).Cells(9).Value
    End Sub
    ''' <summary>
    ''' Appends flights numbered from the last existing flight + 1 up to FlZahl, each with
    ''' Tage.Teilnehmer rows. If FlZahl is not higher, no rows are added. Zähler runs across
    ''' flights. Example: with Teilnehmer = 2 and Tage.Teilnehmer = 4, flight 1 gets groups 1,1,2,2
    ''' and flight 2 gets 3,3,4,4.
    ''' </summary>
    Public Sub ErstelleGridstart(ByVal Grid As DataGridView, ByRef FlZahl As Short)
        Dim Nr As Short
        Dim Zähler As Short
        Dim Gruppe As Short
        Dim f, i As Short
        Dim r, c As Integer

        If Grid.RowCount = 0 Then
            Nr = 0
        Else
            Nr = Grid.Rows(Grid.RowCount - 1).Cells(0).Value
        End If
        Gruppe = 1
        For f = Nr + 1 To FlZahl
            Nr += 1
            For i = 1 To Val(Tage.Teilnehmer)
                Zähler += 1
                ' Row layout: flight number, eight blanks, group number as text in column 9, and
                ' "0" in column 10.
                Grid.Rows.Add(New Object() {Nr, "", "", "", "", "", "", "", "", Gruppe.ToString, "0"})
                If Zähler = Teilnehmer Then
                    Zähler = 0
                    Gruppe += 1
                End If
            Next i
            Grid.Rows(Grid.RowCount - 1).DividerHeight = 1
        Next f

        ' Only the grid named GridStart uses arrGA; any other grid uses arrGB.
        If Grid.Name = "GridStart" Then
            ReDim arrGA(Grid.RowCount, Grid.ColumnCount)
            For r = 0 To Grid.RowCount
                For c = 0 To Grid.ColumnCount
                    arrGA(r, c) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next c
            Next r
            ' Column 0 is passed only when flights hold more than one player; Turnierart 3, 4, 5
            ' and 7 also pass column 4.
            If Tage.Teilnehmer > 1 Then
                dgvMergeCol(Grid, 0, arrGA)
                Select Case Tage.Turnierart
                    Case 3, 4, 5, 7
                        dgvMergeCol(Grid, 4, arrGA)
                End Select
            End If
        Else
            ReDim arrGB(Grid.RowCount, Grid.ColumnCount)
            For r = 0 To Grid.RowCount
                For c = 0 To Grid.ColumnCount
                    arrGB(r, c) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next c
            Next r
            If Tage.Teilnehmer > 1 Then
                dgvMergeCol(Grid, 0, arrGB)
                Select Case Tage.Turnierart
                    Case 3, 4, 5, 7
                        dgvMergeCol(Grid, 4, arrGB)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' The return value is set to True and never changed; success is reported through ITErfolg.
    ''' </summary>
    Private Function Initialisiere(ByRef ITErfolg As Boolean, Optional ByRef Teil As Boolean = False) As Boolean
        Dim HNr As Single
        Dim i, a, b As Short
        Dim HandClub As String
        Dim Nr As Short
        Dim Puffer As Short
        Dim Sex As Short
        Dim Jahr As Short
        Dim Ok As Boolean
        Dim TeamLochMS As LochMannschaftTyp
        Dim WHcp(), WHcpIND() As Single
        Dim WGenderIND(), WAlter(), WTlnNr() As Short

        Initialisiere = True : ITErfolg = False
        GridNamen.RowCount = 0 : GridStart.RowCount = 0 : GridStartB.RowCount = 0
        ' Both grids get LetzteFlightNr flights, so the loop that colours rows can index
        ' GridStartB with GridStart indexes.
        ErstelleGridstart(GridStart, LetzteFlightNr) : ErstelleGridstart(GridStartB, LetzteFlightNr)
        ReDim Mannschaftliste(0) : LaufM = 0

        If Tage.Turnierart = 0 Then
            command.CommandText = "Select * from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""

            dataReader = command.ExecuteReader
            Do While dataReader.Read = True
                ' Single-player arrays; only index 0 is filled, and TeamHcp2001 is told the count
                ' is 1.
                ReDim WHcp(1) : ReDim WHcpIND(1) : ReDim WGenderIND(1) : ReDim WAlter(1) : ReDim WTlnNr(1)
                WHcp(0) = dataReader.Item("Stamm") : WGenderIND(0) = dataReader.Item("Geschlecht") : WAlter(0) = dataReader.Item("XAlter")
                WTlnNr(0) = dataReader.Item("Nr")
                HNr = TeamHcp2001(Ok, 1, WTlnNr, WHcp, WHcpIND, 0, WGenderIND, WAlter, HandClub, Jahr, Sex, Puffer, False, False, False)
                ' On failure, shows an information box (style 64) and leaves with ITErfolg False,
                ' before the saved placements and IniPfeil.
                If Ok = False Then
                    Dim Table As String = res(315) & " " & Trim(dataReader.Item("Name")) & res(399)
                    Dim Style As String = CStr(64)
                    Dim Title As String = res(115)
                    Dim Response As Long

                    Response = MsgBox(Table, Style, Title)

                    ' When PrüfeStartliste returns True for this player, the saved placement file
                    ' is deleted so it is not replayed later.
                    If PrüfeStartliste(RTrim(dataReader.Item("NR"))) = True Then Kill("Lochmannschaft.dat")
                    dataReader.Close()
                    Exit Function
                End If
                HNr = TurnierHandisMax(WHcp(0), Tage.StammIndivMax) 'Lochspielvorgabe = StammIndex
                ' Column 6 holds the player number that saved records match on. Column 7 holds the
                ' team number; here it is the player number again.
                GridNamen.Rows.Add(New Object() {RTrim(dataReader.Item("Name")), SStamm(HNr, True), "", "", "", HNr, dataReader.Item("NR"), dataReader.Item("NR")})
            Loop
            dataReader.Close()
            ITErfolg = True
        Else
            Initialisiere_Team(ITErfolg)
        End If

        If ITErfolg = False Then
            Exit Function 'Abbruch
        End If

        Const FN As String = "Lochmannschaft.dat"
        If Exists(FN) = True Then
            FileOpen(2, "Lochmannschaft.dat", OpenMode.Random, , , Len(TeamLochMS))

            ' The record count is the file length divided by the record length.
            For a = 1 To LOF(2) / Len(TeamLochMS)
                FileGet(2, TeamLochMS, a)

                ' Records with MannNr 0 are skipped.
                If TeamLochMS.MannNr > 0 Then
                    For b = 0 To CShort(GridNamen.RowCount - 1)
                        ' Any exception while comparing or transferring is swallowed, and the scan
                        ' goes on with the next name row.
                        Try
                            If GridNamen.Rows(b).Cells(6).Value = TeamLochMS.MannNr Then
                                Dim Mgrid As DataGridView

                                ' "A" places into GridStart; any other value places into
                                ' GridStartB.
                                Mgrid = IIf(TeamLochMS.MannschaftAB = "A", GridStart, GridStartB)
                                Transfer_NameStart(b, Mgrid, TeamLochMS.Startreihe, PrüfString(RTrim(TeamLochMS.Ergebnis1)))
                                If TeamLochMS.MannschaftAB = "A" Then T_MannschaftA.Text = RTrim(TeamLochMS.Mannschaftsname) Else T_MannschaftB.Text = RTrim(TeamLochMS.Mannschaftsname)
                                Exit For
                            End If
                        Catch

                        End Try
                    Next b
                End If
            Next a
            For i = 0 To CShort(GridStart.RowCount - 1)
                ' Colours a row pair red when PrüfString of column 11 in either grid returns
                ' something other than a single space.
                If (PrüfString(GridStart.Rows(i).Cells(11).Value) <> " ") Or (PrüfString(GridStartB.Rows(i).Cells(11).Value) <> " ") Then GridStart.Rows(i).DefaultCellStyle.ForeColor = Color.Red : GridStartB.Rows(i).DefaultCellStyle.ForeColor = Color.Red
            Next i

            FileClose(2)
        End If

        ' Selects the first name row and adds blank rows if no names were loaded.
        IniPfeil(0)
    End Function

    ''' <summary>
    ''' For each record in TeamFile.dat, adds Tage.Teilnehmer name rows: real players looked up in
    ''' Namelist, or "--" rows with player 0 for empty slots. Column 7 always gets the team number.
    ''' </summary>
    Public Sub Initialisiere_Team(ByRef ITErfolg As Boolean)
        Dim Nr As Short
        Dim a, i, b As Short
        Dim HNr As Single
        Dim Table As String
        Dim Style As String
        Dim Title As String
        Dim Response As Long
        Dim TrNr As Short
        Dim HandClub As String
        Dim Jahr As Short
        Dim Puffer As Short
        Dim Sex As Short
        Dim MS As TeamNeutyp
        Dim Ok As Boolean
        Dim ExistMS As Boolean
        Dim WHcp(), WHcpIND() As Single
        Dim WGenderIND(), WAlter(), WTlnNr() As Short

        LaufM = 0 : ITErfolg = False
        Dim FNr As Short = FreeFile()

        'prüfe ob genug Teams vorhanden sind.
        If PrüfeTeamliste() = False Then Exit Sub

        Const FN As String = "TeamFile.dat"
        ' A missing team file counts as success with no names loaded.
        If Exists(FN) = False Then ITErfolg = True : Exit Sub
        FileOpen(2, "TeamFile.dat", OpenMode.Random, , , Len(MS))
        For a = 1 To LOF(2) / Len(MS)
            FileGet(2, MS, a)
            TrNr = MS.TeamNr
            ' setze Spieler ein
            For i = 0 To CShort(Tage.Teilnehmer - 1)
                If MS.SpNr(i) > 0 Then
                    command.CommandText = "Select * from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & CStr(MS.SpNr(i)) & ""

                    dataReader = command.ExecuteReader
                    Do While dataReader.Read = True
                        ReDim WHcp(1) : ReDim WHcpIND(1) : ReDim WGenderIND(1) : ReDim WAlter(1) : ReDim WTlnNr(1)
                        WHcp(0) = dataReader.Item("Stamm") : WGenderIND(0) = dataReader.Item("Geschlecht") : WAlter(0) = dataReader.Item("XAlter")
                        WTlnNr(0) = dataReader.Item("Nr")
                        HNr = TeamHcp2001(Ok, 1, WTlnNr, WHcp, WHcpIND, 0, WGenderIND, WAlter, HandClub, Jahr, Sex, Puffer, False, False, False)
                        If Ok = False Then
                            Table = res(315) & " " & Trim(dataReader.Item("Name")) & res(399)
                            Style = CStr(64)
                            Title = res(115)

                            Response = MsgBox(Table, Style, Title)

                            If PrüfeStartliste(RTrim(dataReader.Item("NR"))) = True Then Kill("Lochmannschaft.dat")
                            dataReader.Close()
                            ' Also closes the team file, because the method returns in the middle
                            ' of the loop.
                            FileClose(2)
                            Exit Sub
                        End If
                        HNr = TurnierHandisMax(WHcp(0), Tage.StammIndivMax) 'Lochspielvorgabe = StammIndex
                        GridNamen.Rows.Add(New Object() {RTrim(dataReader.Item("Name")), SStamm(HNr, True), "", "", "", HNr, dataReader.Item("NR"), TrNr})
                    Loop
                    dataReader.Close()
                Else
                    GridNamen.Rows.Add(New Object() {"--", "", "", "", "", 0, 0, TrNr})
                End If
            Next i
            ' The divider marks the end of each team's block.
            GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
        Next a
        FileClose(2)
        ITErfolg = True
    End Sub
    ''' <summary>
    ''' Used to place a name row into a start row, including the replay of saved records. The calls
    ''' run in a fixed order: store the name, store the start row, update the grids, recalculate the
    ''' row's values and sort the names. GChange then marks the grid as changed.
    ''' </summary>
    Public Sub Transfer_NameStart(ByRef NReihe As Short, ByVal GridSS As DataGridView, ByRef StartReihe As Short, Optional ByVal Ergebnis As String = "")
        Speicher_Name(NReihe)
        Speicher_Start(False, GridSS, StartReihe)
        LeereAlleGitter(GridSS, 0, StartReihe, Ergebnis)
        berechneLochspielVorgabe(StartReihe)
        SortiereNamen()
        GChange = True
    End Sub
    ''' <summary>
    ''' Moves between start rows: stores the target row (False) before the source row (True), then
    ''' recalculates both rows. Unlike Transfer_NameStart, it does not sort the names.
    ''' </summary>
    Public Sub Transfer_StartStart(ByVal GridSSBeginn As DataGridView, ByVal GridSSEnde As DataGridView, ByRef StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
        Speicher_Start(False, GridSSEnde, StartEndeReihe)
        Speicher_Start(True, GridSSBeginn, StartBeginnReihe)
        LeereAlleGitterStartStart(GridSSBeginn, GridSSEnde, StartBeginnReihe, StartEndeReihe)
        berechneLochspielVorgabe(StartEndeReihe) : berechneLochspielVorgabe(StartBeginnReihe)
        GChange = True
    End Sub
End Class
