' Builds the team start list form. Initialisiere_Team reads team records from TeamFile.dat, looks
' up each player's name and handicap, and fills GridNamen together with the parallel
' Mannschaftliste array, padding a team up to the team size with "---" rows. The LeereAlleGitter
' routines copy the staging grids GridN, GridStartBeginn and GridStartEnde into GridStart or
' GridNamen and then empty them. ReihenfolgeStart rewrites Mannflight.dat in start-time order, and
' SortiereNamen reorders the names by a chosen column. SpeicherNamenliste and RenoviereNamenliste
' save and restore GridNamen's cell values, and BeschrifteLetzteReihe numbers the start groups in
' GridStart.
Imports VB = Microsoft.VisualBasic

Partial Friend Class FMannschaft
  Inherits System.Windows.Forms.Form

#Region " Steuerelemente "
  ''' <summary>
  ''' GridStart has columns 0-12. After each copy below, column 9 is reset from column 0.
  ''' BeschrifteLetzteReihe writes the group number to column 11 and a 1/2 last-in-group flag to
  ''' column 12.
  ''' </summary>
  Friend WithEvents GridStart As System.Windows.Forms.DataGridView
  Friend WithEvents GridNamen As System.Windows.Forms.DataGridView
  Friend WithEvents GridStartBeginn As System.Windows.Forms.DataGridView
  ''' <summary>
  ''' GridN, GridStartBeginn and GridStartEnde are staging grids: the LeereAlleGitter routines copy
  ''' their rows into GridStart or GridNamen and then set their RowCount to 0.
  ''' </summary>
  Friend WithEvents GridN As System.Windows.Forms.DataGridView
  Friend WithEvents GridStartEnde As System.Windows.Forms.DataGridView
  ''' <summary>
  ''' Grid1 serves only as a sort helper in ReihenfolgeStart, with the key in column 0 and the
  ''' original record number in column 1.
  ''' </summary>
  Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
  Friend WithEvents ComboSortiere As System.Windows.Forms.ComboBox
#End Region

#Region " Selbst geschriebene Deklarationen "
  ''' <summary>
  ''' Set in Initialisiere_Team to the number of team records times Tage.Teilnehmer; for example, 5
  ''' records with 4 slots each give 20.
  ''' </summary>
  Private MaxTeams As Integer 'entstehende Menge an Teams

  ''' <summary>
  ''' Last used index of Mannschaftliste. The list is reset to one element and LaufM to 0, so
  ''' entries start at index 1 and index 0 stays empty.
  ''' </summary>
  Private LaufM As Short

  ''' <summary>
  ''' Initialisiere_Team has a ByRef parameter of the same name, which shadows this field inside
  ''' that method, so its result goes to the caller's variable and not here.
  ''' </summary>
  Private ITErfolg As Boolean

  Private Tage As DatumTyp

  ''' <summary>
  ''' Team size as read by LeereAlleGitter, SortiereNamen and BeschrifteLetzteReihe;
  ''' Initialisiere_Team uses Tage.Teilnehmer instead.
  ''' </summary>
  Private Teilnehmer As Short

  ''' <summary>
  ''' One entry per player or "---" row built by Initialisiere_Team. Entries are also written for
  ''' teams with flight info, whose rows are not added to GridNamen.
  ''' </summary>
  Private Mannschaftliste() As MannschaftslisteTyp
#End Region

#Region " Funktionen "
  Sub Initialisiere_Team(ByRef ITErfolg As Boolean)
    ''' <summary>
    ''' Team Struktur (TeamFile.dat) auslesen und in das DataGridNamen grid eintragen
    ''' </summary>
    ''' <param name="ITErfolg">gibt an ob die Initialisierung korrekt abgeschlossen wurde</param>
    ''' <remarks>erstellt am 17.01.2004</remarks>
    Dim i, j, x, y, z As Short
    Dim Lzz() As Single
    Dim RW() As String
    Dim PBSP As Short
    Dim STC() As Short
    Dim tn As Short
    Dim sMeldung As String
    Dim FlightInfo As Boolean
    Dim TeamFile As String = "TeamFile.dat"
    Dim MannschaftFile As TeamNeutyp
    Dim MannschaftsflightReihe As MannFlightTyp
    Dim Sex As String
    Dim EinzelTeam As Boolean
    Dim STLTyp, STLTyp2 As Short
    Dim SpielerOK As Boolean
    Dim RWS As String
    Dim STHD() As Single
    Dim STHU() As Single
    Dim SPNr() As Short
    Dim ALKl() As Short
    Dim vAK() As Short
    Dim Meldung() As String
    Dim SpielerAK() As Short
    Dim SpielerName() As String
    Dim Zeile0(), Zeile1(), Zeile2(), Zeile3() As Object

    ReDim Mannschaftliste(0)
    LaufM = 0
    ITErfolg = False
    Dim lfdTN As Short = FreeFile()

    'wenn die Team_liste nicht aufgebaut werden kann, dann kann auch nicht weitergemacht werden
    If Not PrüfeTeamliste() Then Exit Sub

    'Namensgitter werden gefüllt
    If Not Exists(TeamFile) Then
      ' With no team file there is nothing to load, which still counts as success.
      ITErfolg = True
    Else

      Try
      ' The files use the fixed numbers 1 and 2. If reading throws, Finally closes both and the
      ' exception leaves the method with ITErfolg still False.
      FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(MannschaftsflightReihe))
      FileOpen(2, "TeamFile.dat", OpenMode.Random, , , Len(MannschaftFile))
      ' LOF divided by the record length gives the record count; for example, a 600-byte file of
      ' 120-byte records holds 5 teams.
      MaxTeams = ((LOF(2) / Len(MannschaftFile)) * Tage.Teilnehmer)

      'alle Mannschaften abarbeiten
      For i = 1 To LOF(2) / Len(MannschaftFile)

        FileGet(2, MannschaftFile, i)
        tn = MannschaftFile.TeamNr

        lfdTN += 1
        FlightInfo = False
        ' Every flight record is scanned for each team. A match means the team's rows go only into
        ' Mannschaftliste, not into GridNamen, and PBSP is not advanced for them.
        For j = 1 To LOF(1) / Len(MannschaftsflightReihe)
          FileGet(1, MannschaftsflightReihe, j)
          If MannschaftsflightReihe.TeamNr = MannschaftFile.TeamNr Then FlightInfo = True
        Next

        'Array initialisieren
        ReDim Lzz(3)
        ReDim STHU(3)
        ReDim ALKl(3)
        ReDim vAK(3)
        ReDim Meldung(3)
        ReDim SpielerAK(3)
        ReDim STHD(3)
        ReDim RW(3)
        ReDim SPNr(3)
        ReDim STC(3)
        ReDim SpielerName(3)

        Dim AnzTN As Short = 0
        For x = 0 To Tage.Teilnehmer - 1

          ' Slots are filled from the front, and the first zero player number ends the team. That
          ' leaves x at that slot, where the filler loop starts. If all slots are used, x ends at
          ' Tage.Teilnehmer and no filler rows are added.
          If Not MannschaftFile.SpNr(x) = 0 Then
            'wenn Sp Nr. vorhanden --> Spielerdaten lesen
            AnzTN += 1
            SPNr(AnzTN - 1) = MannschaftFile.SpNr(x)

            'Spieler aus Mannschaftsliste auslesen,
            'alle Daten pro Sp.Nr für das Namensgitter vormerken
            SpielerName(AnzTN - 1) = NameVonNr(SPNr(AnzTN - 1), Sex, Lzz(AnzTN - 1), ALKl(AnzTN - 1), False, vAK(AnzTN - 1), True)

            Select Case x
              Case 0
                ' Meldung is still empty here. Cells 1, 4, 6 and 7 and G1, G4, G6 and G7 are
                ' written again after the handicap step.
                Zeile0 = New Object() {SpielerName(AnzTN - 1), "", Sex, Lzz(AnzTN - 1).ToString, "", tn.ToString, Meldung(AnzTN - 1)}
                LaufM += 1
                ReDim Preserve Mannschaftliste(LaufM)
                With Mannschaftliste(LaufM)
                  .TeamNr = MannschaftFile.TeamNr
                  .G0 = SpielerName(AnzTN - 1)
                  .G2 = Sex
                  .G3 = Lzz(AnzTN - 1)
                  .G5 = tn.ToString
                  .G6 = Meldung(AnzTN - 1)
                End With
              Case 1
                Zeile1 = New Object() {SpielerName(AnzTN - 1), "", Sex, Lzz(AnzTN - 1).ToString, "", tn.ToString, Meldung(AnzTN - 1)}
                LaufM += 1
                ReDim Preserve Mannschaftliste(LaufM)
                With Mannschaftliste(LaufM)
                  .TeamNr = MannschaftFile.TeamNr
                  .G0 = SpielerName(AnzTN - 1)
                  .G2 = Sex
                  .G3 = Lzz(AnzTN - 1)
                  .G5 = tn.ToString
                  .G6 = Meldung(AnzTN - 1)
                End With
              Case 2
                Zeile2 = New Object() {SpielerName(AnzTN - 1), "", Sex, Lzz(AnzTN - 1).ToString, "", tn.ToString, Meldung(AnzTN - 1)}
                LaufM += 1
                ReDim Preserve Mannschaftliste(LaufM)
                With Mannschaftliste(LaufM)
                  .TeamNr = MannschaftFile.TeamNr
                  .G0 = SpielerName(AnzTN - 1)
                  .G2 = Sex
                  .G3 = Lzz(AnzTN - 1)
                  .G5 = tn.ToString
                  .G6 = Meldung(AnzTN - 1)
                End With
              Case 3
                Zeile3 = New Object() {SpielerName(AnzTN - 1), "", Sex, Lzz(AnzTN - 1).ToString, "", tn.ToString, Meldung(AnzTN - 1)}
                LaufM += 1
                ReDim Preserve Mannschaftliste(LaufM)
                With Mannschaftliste(LaufM)
                  .TeamNr = MannschaftFile.TeamNr
                  .G0 = SpielerName(AnzTN - 1)
                  .G2 = Sex
                  .G3 = Lzz(AnzTN - 1)
                  .G5 = tn.ToString
                  .G6 = Meldung(AnzTN - 1)
                End With
            End Select
          Else
            Exit For
          End If
        Next

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Handicap
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If AnzTN = 0 Then GoTo NaechsteMannschaft
        For y = 0 To AnzTN - 1
          'neu Handicap berechnen (alter Handicap kann noch im File stehen)
          If Not FlightInfo Then PBSP += 1

          ' In single competitions the displayed value RW comes from STHU, in team competitions
          ' from STHD. In both cases STHD goes to column 4 and G4.
          If Team_Einzel(Tage.Turnierart) Then 'Einzelwettbewerb
            STHD(y) = TeamHcp2001(EinzelTeam, AnzTN, STC, Lzz, STHU, y, ALKl, vAK, Meldung(y), SpielerAK(y), STLTyp, STLTyp2, False, False, False)
            If Lzz(y) = -100 Then STHU(y) = -100

            ' The parenthesised vAK(y) and ALKl(y) are passed as temporary copies, so
            ' HoleSpielerdaten cannot change those array elements.
            SpielerOK = HoleSpielerdaten(Lzz(y), (vAK(y)), (ALKl(y)), SpielerAK(y), STLTyp, STLTyp2, Meldung(y), False)
            If Not EinzelTeam Or Not SpielerOK Then
              sMeldung = sMeldung & SpielerName(y) & VBTrenn
              ' Undoes this team's PBSP increments, since y+1 players were counted so far; a
              ' failure at y = 1 subtracts 2. GoTo then skips the grid rows and the filler rows.
              If Not FlightInfo Then PBSP -= (y + 1)
              GoTo NaechsteMannschaft
            Else
              RW(y) = SHandi(STHU(y), True, False)
            End If
          Else 'Mannschaftswettbewerb
            STHD(y) = TeamHcp2001(EinzelTeam, AnzTN, STC, Lzz, STHU, y, ALKl, vAK, Meldung(y), SpielerAK(y), STLTyp, STLTyp2, False, False, False)
            If Lzz(y) = -100 Then STHD(y) = -100

            If Not EinzelTeam Then
              sMeldung = sMeldung & SpielerName(y) & VBTrenn
              If Not FlightInfo Then PBSP -= (y + 1)
              GoTo NaechsteMannschaft
            Else
              RW(y) = SHandi(STHD(y), True, False)
            End If
          End If
        Next

        ' Grid rows are added only after every player has passed, so a skipped team leaves nothing
        ' in GridNamen.
        If Not FlightInfo Then
          For y = 0 To AnzTN - 1
            Select Case y
              Case 0 : GridNamen.Rows.Add(Zeile0)
              Case 1 : GridNamen.Rows.Add(Zeile1)
              Case 2 : GridNamen.Rows.Add(Zeile2)
              Case 3 : GridNamen.Rows.Add(Zeile3)
            End Select
          Next
        End If

        For y = 0 To AnzTN - 1
          If Not FlightInfo Then
            With GridNamen
              ' The team's rows are the last AnzTN rows of GridNamen; with RowCount 10 and AnzTN
              ' 3, rows 7, 8 and 9 are addressed.
              .Rows(GridNamen.RowCount - AnzTN + y).Cells(1).Value = RW(y)
              .Rows(GridNamen.RowCount - AnzTN + y).Cells(4).Value = STHD(y)
              .Rows(GridNamen.RowCount - AnzTN + y).Cells(6).Value = Meldung(y)
              .Rows(GridNamen.RowCount - AnzTN + y).Cells(7).Value = SpielerAK(y)
            End With
          End If
          ' The team's entries are the last AnzTN before LaufM; with LaufM 5 and AnzTN 3, y = 0..2
          ' address indices 3, 4 and 5.
          With Mannschaftliste(LaufM - AnzTN + y + 1)
            .G1 = RW(y)
            .G4 = STHD(y)
            .G6 = Meldung(y)
            .G7 = SpielerAK(y)
          End With
        Next

        'restliche Plätze der Mannschaft auffüllen
        With Tage
          ' Fills the empty slots; with Tage.Teilnehmer 4 and two players, x is 2 and z runs over
          ' 2 and 3.
          For z = x To Tage.Teilnehmer - 1
            If Not FlightInfo Then PBSP += 1
            ' Turnierart 1, 2, 6 and 8 get filler rows without handicap. Other types carry
            ' STHD(AnzTN - 1), and only the last filler row shows its SHandi text in column 1.
            If Not .Turnierart = 6 And Not .Turnierart = 1 And Not .Turnierart = 2 And Not .Turnierart = 8 Then
              If z = Tage.Teilnehmer - 1 Then
                RWS = SHandi(STHD(AnzTN - 1), False, False)
              Else
                RWS = ""
              End If
              If Not FlightInfo Then GridNamen.Rows.Add("---", RWS, "", "", STHD(AnzTN - 1).ToString, tn.ToString, Meldung(AnzTN - 1), SpielerAK(AnzTN - 1))
              LaufM += 1 : ReDim Preserve Mannschaftliste(LaufM)
              With Mannschaftliste(LaufM)
                .TeamNr = MannschaftFile.TeamNr
                .G0 = "---"
                .G1 = RWS
                .G2 = ""
                .G4 = STHD(AnzTN - 1)
                .G5 = tn.ToString
                .G6 = Meldung(AnzTN - 1)
                .G7 = SpielerAK(AnzTN - 1)
              End With
            Else
              'bei Sonderturnierart kein Hc
              If Not FlightInfo Then GridNamen.Rows.Add("---", "", "", "", "", tn.ToString, Meldung(AnzTN - 1), SpielerAK(AnzTN - 1).ToString)
              LaufM += 1 : ReDim Preserve Mannschaftliste(LaufM)
              With Mannschaftliste(LaufM)
                .TeamNr = MannschaftFile.TeamNr
                .G0 = "---"
                .G1 = ""
                .G2 = ""
                .G5 = tn.ToString
                .G6 = Meldung(AnzTN - 1)
                .G7 = SpielerAK(AnzTN - 1)
              End With
            End If
          Next
          ' PBSP - 1 is the index of the team's last row in GridNamen, so the divider separates
          ' this team from the next.
          If Not FlightInfo Then GridNamen.Rows(PBSP - 1).DividerHeight = 1
        End With
' Skipped teams jump here and continue with the next record while both files stay open.
NaechsteMannschaft:
      Next
      Finally
        FileClose(1)
        FileClose(2)
      End Try

      ' Reached only if the loop finished without an exception; the player names collected in
      ' sMeldung go to machMeldung.
      ITErfolg = True
      machMeldung(sMeldung, 1121, -1)
    End If
  End Sub

  Function KeineEinträge(ByRef k As Short, ByRef GSRows As Short) As Boolean
    ''' <summary>
    ''' Testet ob Einträge in reihe k+1 bis Grid2Rows = "" sind
    ''' </summary>
    ''' <param name="k">aktuelle Reihe</param>
    ''' <param name="GSRows">Reihenanzahl</param>
    ''' <returns>True wenn alle folgenden Reihen leer sind</returns>
    ''' <remarks>erstellt am 17.01.2004</remarks>
    Dim i As Short

    ' Returns False at the first row with a name (column 1). If k is the last row, the loop does not
    ' run and the result is True.
    For i = k + 1 To GSRows - 1
      ' An unset cell (Nothing) compares equal to "" in Visual Basic, so it counts as empty.
      If GridStart.Rows(i).Cells(1).Value <> "" Then Exit Function
    Next

    KeineEinträge = True
  End Function

  Sub LeereAlleGitter(Optional ByRef StartBeginnReihe As Short = 0, Optional ByRef StartEndeReihe As Short = 0)
    ''' <summary>
    ''' Startgitter, Namengitter, StartEndegitter leeren
    ''' </summary>
    ''' <param name="StartBeginnReihe">Übergabeparameter gibt an welche Reihe gemeint ist        </param>
    ''' <param name="StartEndeReihe">Übergabeparameter gibt an bis zu welcher Reihe gemeint ist</param>
    ''' <remarks>erstellt am 09.11.2003</remarks>
    Dim i, j, x As Short
    Dim insert As Boolean

    'Alles übertragen
    For i = 0 To GridN.RowCount - 1
      For j = 0 To 7
        GridStart.Rows(StartEndeReihe + i).Cells(j + 1).Value = GridN.Rows(i).Cells(j).Value
      Next
      GridStart.Rows(StartEndeReihe + i).Cells(9).Value = GridStart.Rows(StartEndeReihe + i).Cells(0).Value
    Next

    If GridStartEnde.RowCount > 0 Then

      ' An empty name in the first name row means the grid holds only blank rows, so rows
      ' are overwritten from the top instead of appended.
      If GridNamen.Rows(0).Cells(0).Value = "" Then insert = True

      ' When appending, each GridStartEnde row becomes a new last row; when overwriting, row i
      ' replaces GridNamen row i.
      For i = 0 To GridStartEnde.RowCount - 1
        If Not insert Then
          GridNamen.Rows.Add()
          For j = 0 To 7
            GridNamen.Rows(GridNamen.RowCount - 1).Cells(j).Value = GridStartEnde.Rows(i).Cells(j).Value
          Next
        Else
          For j = 0 To 7
            GridNamen.Rows(i).Cells(j).Value = GridStartEnde.Rows(i).Cells(j).Value
          Next
        End If
      Next

      ' Pads up to Teilnehmer rows; with Teilnehmer 4 and 2 rows, two empty rows are added, each
      ' carrying column 5 of the first GridStartEnde row in column 7.
      For x = GridStartEnde.RowCount + 1 To Teilnehmer
        GridNamen.Rows.Add("", "", "", "", "", "", "", GridStartEnde.Rows(0).Cells(5).Value)
      Next
      ' The divider marks the team boundary, only when rows were appended and the team has at
      ' least two slots.
      If Teilnehmer >= 2 And Not insert Then
        GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
      End If

    End If

    ' Uses the same offset StartEndeReihe as the GridN copy above, so where both grids have rows,
    ' these values remain.
    For i = 0 To GridStartBeginn.RowCount - 1
      For j = 0 To 7
        GridStart.Rows(StartEndeReihe + i).Cells(j + 1).Value = GridStartBeginn.Rows(i).Cells(j).Value
      Next
      GridStart.Rows(StartEndeReihe + i).Cells(9).Value = GridStart.Rows(StartEndeReihe + i).Cells(0).Value
    Next

    ' Refreshes column 9 for the first Teilnehmer rows from StartEndeReihe, including rows neither
    ' staging grid reached.
    For i = 0 To Teilnehmer - 1
      GridStart.Rows(StartEndeReihe + i).Cells(9).Value = GridStart.Rows(StartEndeReihe + i).Cells(0).Value
    Next

    ' The staging grids are emptied before newDimension runs, after GridStart and GridNamen hold
    ' their final contents.
    GridN.RowCount = 0
    GridStartEnde.RowCount = 0
    GridStartBeginn.RowCount = 0

    newDimension()

  End Sub

  Sub LeereAlleGitterStartStart(ByVal StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
    ''' <summary>
    ''' Startgitter leeren
    ''' </summary>
    ''' <param name="StartBeginnReihe">Übergabeparameter gibt an welche Reihe gemeint ist        </param>
    ''' <param name="StartEndeReihe">Übergabeparameter gibt an bis zu welcher Reihe gemeint ist</param>
    ''' <remarks>erstellt am 09.11.2003</remarks>

    Dim i, j As Short
    'Alles übertragen
    For i = 0 To GridStartBeginn.RowCount - 1
      ' Copies twelve columns (GridStartBeginn 0-11 to GridStart 1-12); the value j = 8 writes to
      ' column 9 is then replaced by column 0.
      For j = 0 To 11
        GridStart.Rows(StartEndeReihe + i).Cells(j + 1).Value = GridStartBeginn.Rows(i).Cells(j).Value
      Next
      GridStart.Rows(StartEndeReihe + i).Cells(9).Value = GridStart.Rows(StartEndeReihe + i).Cells(0).Value
    Next

    If GridStartEnde.RowCount > 0 Then

      ' GridStartEnde rows go to StartBeginnReihe while GridStartBeginn rows went to
      ' StartEndeReihe, so the two blocks land crosswise.
      For i = 0 To GridStartEnde.RowCount - 1
        For j = 0 To 11
          GridStart.Rows(StartBeginnReihe + i).Cells(j + 1).Value = GridStartEnde.Rows(i).Cells(j).Value
        Next
        GridStart.Rows(StartBeginnReihe + i).Cells(9).Value = GridStart.Rows(StartBeginnReihe + i).Cells(0).Value
      Next
    End If

    ' Unlike LeereAlleGitter, GridNamen is left untouched and newDimension is not called.
    GridN.RowCount = 0
    GridStartEnde.RowCount = 0
    GridStartBeginn.RowCount = 0
  End Sub

  Sub ReihenfolgeStart()
    ''' <summary>
    ''' Reihenfolge der Mannschaft durch die Flightinformationen festlegen
    ''' </summary>
    ''' <remarks>erstellt am 23.11.2005</remarks>
    Dim FltFlightOUT As FlightTyp
    Dim Fdeckel As String
    Dim i As Short

    Fdeckel = "Mannflight.dat"
    If Not Exists(Fdeckel) Then Exit Sub
    ' Tod is called on Kopie.dat before it is opened, so no records from an earlier run remain
    ' beyond the ones written now.
    Fdeckel = "Kopie.dat"
    Tod(Fdeckel)
    With Grid1
      ' The single existing row takes record 1, and each further record adds a row.
      .RowCount = 1
      .ColumnCount = 2
      FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(FltFlightOUT))
      FileOpen(2, "Kopie.dat", OpenMode.Random, , , Len(FltFlightOUT))

      'leeren Dataset anlegen
      For i = 1 To LOF(1) / Len(FltFlightOUT)
        FileGet(1, FltFlightOUT, i)
        If i > 1 Then .Rows.Add()
        ' The sort key is the first two and last two characters of Startzeit; a value "08:30"
        ' gives "0830". The key is compared as text, so fixed-width times sort chronologically.
        .Rows(i - 1).Cells(0).Value = VB.Left(FltFlightOUT.Startzeit, 2) & VB.Right(FltFlightOUT.Startzeit, 2)
        ' Keeps the original record number so the record can be fetched again after sorting.
        .Rows(i - 1).Cells(1).Value = i.ToString
      Next
      Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

      For i = 0 To .RowCount - 1
        ' Records are re-read in sorted order and written to Kopie.dat as records 1, 2, 3 and so
        ' on.
        FileGet(1, FltFlightOUT, CInt(.Rows(i).Cells(1).Value))
        FilePut(2, FltFlightOUT, i + 1)
      Next

      ' Both files are closed before Mannflight.dat is removed and Kopie.dat is renamed to take
      ' its place.
      FileClose(1)
      FileClose(2)

      Fdeckel = "Mannflight.dat"
      Tod(Fdeckel)
      Rename("Kopie.dat", "Mannflight.dat")
    End With
  End Sub

  Sub SortiereNamen()
    ''' <summary>
    ''' sortiere Namens- und Startgitter nach dem Kriterium im combo2
    ''' </summary>
    ''' <remarks>erstellt am 27.11.2005</remarks>

    Cursor.Current = Cursors.WaitCursor
    Dim i As Short

    ' Combo index 0 sorts by column 0, index 1 by column 4 and index 2 by column 2; any other
    ' index, including -1 with no selection, leaves i at 0.
    Select Case ComboSortiere.SelectedIndex
      Case 0 : i = 0
      Case 1 : i = 4
      Case 2 : i = 2
    End Select

    ' With one player per team, rows are sorted directly; larger teams go through
    ' SortiereNamenliste with the same column index.
    If Teilnehmer = 1 Then
      With GridNamen
        .Sort(.Columns(i), System.ComponentModel.ListSortDirection.Ascending)
      End With
    Else
      SortiereNamenliste(i)
    End If
    Cursor.Current = Cursors.Default
  End Sub
#End Region

  ''' <summary>
  ''' Keeps the rows of GridNamen as they stand after loading or saving, so RenoviereNamenliste can
  ''' put them back when GridStart is rebuilt for another team.
  ''' </summary>
  Private NamenlisteGesichert As New List(Of Object())

  ''' <summary>
  ''' Keeps values of real rows only; the new-row placeholder is skipped.
  ''' </summary>
  Sub SpeicherNamenliste()
    NamenlisteGesichert.Clear()
    For Each Reihe As DataGridViewRow In GridNamen.Rows
      ' ToArray gives each row its own array, so later edits of the grid cells do not alter the
      ' saved values.
      If Not Reihe.IsNewRow Then NamenlisteGesichert.Add((From Zelle As DataGridViewCell In Reihe.Cells Select Zelle.Value).ToArray())
    Next
  End Sub

  Sub RenoviereNamenliste()
    ' Only cell values come back; row properties such as the DividerHeight set in
    ' Initialisiere_Team are not restored.
    GridNamen.Rows.Clear()
    For Each Werte As Object() In NamenlisteGesichert
      GridNamen.Rows.Add(Werte)
    Next
  End Sub

  ' as FStartliste.BeschrifteLetzteReihe, without its column 13: GridStart here has columns 0-12
	Sub BeschrifteLetzteReihe()
		Dim flnr, Anzahl, rowStart As Short
		Dim NächsteStarterGruppe As Short = 1
		Anzahl = 0
		flnr = 0
		' Rows are grouped by Teilnehmer; with Teilnehmer 3, rows 0-2 get group "1" with row 2
		' flagged 2, then rows 3-5 get group "2". If Teilnehmer is 0, Anzahl never matches and
		' every row stays in group 1 with flag 1.
		For rowStart = 0 To GridStart.RowCount - 1
			Anzahl = Anzahl + 1
			GridStart.Rows(rowStart).Cells(11).Value = NächsteStarterGruppe.ToString
			GridStart.Rows(rowStart).Cells(12).Value = 1
			If Anzahl = Teilnehmer Then
				Anzahl = 0
				GridStart.Rows(rowStart).Cells(12).Value = 2
				NächsteStarterGruppe = NächsteStarterGruppe + 1
			End If
		Next rowStart
	End Sub
End Class
