Partial Friend Class FStartliste
    Inherits System.Windows.Forms.Form

    Private AlteReihe As Short                 'Reihe für Löschaktion im Copygrid
    Private LetzteNamenreihe As Short          'wird immer beim Setzen der Spielerzuweisung überschrieben, ist das Ziel der Aktion (Neue oder alte Position)

    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents _GridSKopie_0 As System.Windows.Forms.DataGridView
    Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown

    'Für Startliste (Porgrammstruktur , Debugging)
    'Jede Prozedur hat einen Kommentar---- kann ergänzt werden
    'In der Prozedur (im Code) hat jede Variable einen Kommentar----kann ergänzt bzw erweitert werden

    Public Sub SortiereNamenliste()    'Wird nach gar Turnierart und Überschrift im GridNamen aufgerufen-----------------------------------------------
        Dim OptArt As Short, Anzahl As Short
        Dim Z As Short, G As Short, i As Short, zeile1 As Short, iAnz As Integer
        ' Any other index, or a tournament type not listed, leaves OptArt at 0, which sorts by
        ' column 0.
        Select Case ComboSortiere.SelectedIndex
            Case 0
                OptArt = 0
            Case 1
                Select Case Tage.Turnierart
                    Case 2
                        OptArt = 4
                    Case 1, 3, 4, 5, 6, 7    'Liga, BuLi, 2.BuLi, 3.BuLi
                        OptArt = 4
                    Case 8    'BuMeT
                        OptArt = 3
                End Select
            Case 2
                OptArt = 2
        End Select
        ' With no name in the first row there is nothing to sort, and both helper grids are left
        ' untouched.
        If GridNamen.Rows(0).Cells(3).Value = "" Then Exit Sub
        'Zunächst alle unzuordnenen Namen im GridN als Hilfsgrid hinten anhängen 

        GridStartEnde.RowCount = 0                         'Startende als Hilfsgrid hernehmen
        GridN.RowCount = 0                                 'Bei zweitem mal Sortieren müssen beide noch leer sein.
        ' Only the first row of each block of Teilnehmer rows goes into GridN, so each entry is
        ' sorted once however many rows it has.
        For i = 0 To GridNamen.RowCount - 1 Step Teilnehmer   'Für jeden ein- bzw. zweizeilig
            GridN.Rows.Add()                                                 'Zeile zufügen und Werte eintragen
            For zeile1 = 0 To 5
                GridN.Rows(GridN.RowCount - 1).Cells(zeile1).Value = GridNamen.Rows(i).Cells(zeile1).Value
            Next zeile1
        Next i

        For i = 0 To GridNamen.RowCount - 1                          'Alle zeilen auf GridStartEnde  übertragen und GridNamen löschen
            GridStartEnde.Rows.Add()
            For zeile1 = 0 To 5
                GridStartEnde.Rows(GridStartEnde.RowCount - 1).Cells(zeile1).Value = GridNamen.Rows(i).Cells(zeile1).Value
                GridNamen.Rows(i).Cells(zeile1).Value = ""
            Next zeile1
        Next i

        ' SORT
        'mehrzeilige können zumindestmal bei Alterksklasse auftreten, 
        If OptArt <> 0 And OptArt <> 2 Then                       'Alles ausser einfache 'Sortierung
            ' Converts the sort column to Single so the sort is numeric; as text, "10" would sort
            ' before "9".
            For i = 0 To GridN.RowCount - 1                  'Komma geht nicht als Zahl
                GridN.Rows(i).Cells(OptArt).Value = CSng(GridN.Rows(i).Cells(OptArt).Value)
            Next i
        End If
        GridN.Sort(GridN.Columns(OptArt), System.ComponentModel.ListSortDirection.Ascending)
        ' Nach Sortierung in GridN (Spalte 5 (6)!!) Start -Zeile vom GridStartEnde  (Sp.5 (6)'!!) ermitteln, und wenn gleich Zeilen austauschen
        Z = 0
        For i = 0 To GridN.RowCount - 1
            For G = 0 To GridStartEnde.RowCount - 1
                ' Column 5 ties a sorted entry back to all of its rows, so multi-row entries are
                ' copied back together and in their original order. Z counts the rows written into
                ' GridNamen.
                If GridStartEnde.Rows(G).Cells(5).Value = GridN.Rows(i).Cells(5).Value Then
                    For zeile1 = 0 To 5
                        GridNamen.Rows(Z).Cells(zeile1).Value = GridStartEnde.Rows(G).Cells(zeile1).Value
                    Next zeile1
                    Z += 1
                End If
            Next G
        Next i

        'Beide Hilfsgrids leeren
        IniPfeil(0)
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0
        'Sortierung Ende
    End Sub

    ''' <summary>
    ''' Reorders the records of Startlst.dat by start time through Grid1, then rebuilds all grids
    ''' from the sorted file.
    ''' </summary>
    Public Sub SortiereStartzeiten()

        'Neu sortiert werden in einem zweiten Schritt die Reihen wn Grid1, in diesem werden die 
        'Position der Spielzeilen, deren bisherige Position uns im τ-mal zweiten Tab bekannt sind, gespeichert
        'Nachdem alle Reihen vom Grid 1  uns nach Zeit sortiert sind können wir aufgrund ihrer, in Startlist.vb, gespeicherten RecNr in Random-Datei Startl.dat
        'richtig sortieren und Kopieren.

        Cursor.Current = Cursors.WaitCursor

        ' The grid is written to Startlst.dat first, so the file sort includes changes not yet
        ' saved.
        speicherStartliste()

        Dim DeklFnr As Boolean
        Dim Fehler As Boolean
        Dim Reihe As Short
        Dim Flrec As FlightTyp  'Record Flight Nr1

        ' Kopie.dat is deleted first because a random file keeps old records beyond the last one
        ' written.
        Tod("Kopie.dat")               'löscht einen bestehende Datei
        With Grid1                    'Hier Neu Sortieren Datei Startlist.dat via Startbuchung bzw. Spielerzuweisung
            ' One row is kept for record 1 to reuse; each later record adds a row.
            .RowCount = 1             'Reihen löschen
            FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(Flrec))
            FileOpen(2, "Kopie.dat", OpenMode.Random, , , Len(Flrec))
            ' The record count is file length divided by record length. Reihe is Short, so more
            ' than 32767 records overflow.
            For Reihe = 1 To LOF(1) / Len(Flrec)        'Fürjede Reihe im Grid1 ihre Daten (RecNr) holen
                FileGet(1, Flrec, Reihe)
                If Reihe > 1 Then .Rows.Add()
                ' The key is the first two and last two characters, e.g. "08:30" gives "0830", so
                ' a text sort of the key is a time sort while Startzeit keeps that width.
                .Rows(Reihe - 1).Cells(0).Value = Strings.Left(Flrec.Startzeit, 2) & Strings.Right(Flrec.Startzeit, 2)
                ' The record number is kept as text and read back with CInt after sorting, so each
                ' sorted row still points at its record in Startlst.dat.
                .Rows(Reihe - 1).Cells(1).Value = Reihe.ToString   'ORIGINAL RECNr als Typ ALL passt hier nicht!!!!
            Next Reihe

            ' sortieren der Reihen mit dem Grid1 nach Startzeit
            .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            For Reihe = 0 To .RowCount - 1
                FileGet(1, Flrec, CInt(.Rows(Reihe).Cells(1).Value))
                FilePut(2, Flrec, Reihe + 1)   'Speichern
            Next Reihe
            FileClose(1)
            FileClose(2)
        End With  ' Ende des Sortierens von Grid1

        Tod("Startlst.dat")
        Rename("Kopie.dat", "Startlst.dat")   'Startlste aktualisiert
        GridStart.RowCount = 0      'zurückstellen des Startgrids
        GridNamen.RowCount = 1
        GChange = False
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0
        ' GChange stays False while Initialisiere rebuilds the grids and is set True again only
        ' after the first row is labelled.
        Fehler = Initialisiere(DeklFnr, False)     'Uhrzeit erden

        BeschrifteNeueReihe(0)
        IniPfeil(0)
        LetzteNamenreihe = 1
        GChange = True
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0

        Cursor.Current = Cursors.Default

    End Sub
    'Es werden die Daten einer Namenreihe von GridNamen in die Variable namz gespeichert, oder umgekehrt
    'Wohin=1 Namen aus dem Grid(namen) speichern in Varialbe namz
    'Wohin=Startnr Namenreihe in gridnamen aus Variable Namen speichern
    Public Sub Speicher_Name(ByRef NReihe As Short, ByRef Wohin As Short)

        Dim ZGridR As Short                  '1; aus dem Grid(Namen) speichern in Varialbe namz !!!!!!!Kein Baustein!!!!!
        Dim RetFnr As Short
        Dim Zrunter As Short
        Dim Loesch As Short
        Dim RZ As Short
        Dim Zraufrunter As Short

        Dim FHoehe As Short
        Dim Test As String

        ZGridR = GridNamen.RowCount
        'Start oberster Flight verschiebt nach unten
        Test = GridNamen.Rows(NReihe).Cells(0).Value

        GridN.RowCount = 0                                                                     'Die Flight Nr übertragen in Hilfsgrid wegen...:
        FHoehe = Val(GridNamen.Rows(NReihe).Cells(5).Value)                                 'Doppelzeilige!!!

        ZGridR = NReihe
        ' Walks up from NReihe while column 5 holds the same value, to reach the first row of a
        ' multi-row entry. It stops at -1 for the top entry.
        Do While Val(GridNamen.Rows(ZGridR).Cells(5).Value) = FHoehe             'Spieler nach oben verschieben
            ZGridR = ZGridR - 1
            If ZGridR < 0 Then Exit Do
        Loop

        Zrunter = ZGridR + 1
        Zraufrunter = 0
        RZ = Zrunter
        For ZGridR = RZ To Zrunter + Teilnehmer - 1
            GridN.Rows.Add()
            For Loesch = 0 To 7                '!!!!!!!!!!!Not 3
                GridN.Rows(GridN.RowCount - 1).Cells(Loesch).Value = GridNamen.Rows(Zrunter).Cells(Loesch).Value
            Next Loesch
            ' Rows are removed only while GridNamen has more than Teilnehmer rows, so the grid
            ' never shrinks below one entry. After a RemoveAt the next row moves up into Zrunter,
            ' so Zrunter advances only when rows are blanked.
            If GridNamen.RowCount > Teilnehmer - Zraufrunter Then
                GridNamen.Rows.RemoveAt(Zrunter)
            Else
                Zrunter = Zrunter + 1
                For Loesch = 0 To 7
                    GridNamen.Rows(Zrunter - 1).Cells(Loesch).Value = ""
                Next Loesch
            End If
        Next ZGridR
        RetFnr = RowSelected(GridNamen)

    End Sub

    Public Sub Speicher_Start(ByRef Beginn As Boolean, ByRef SReihe As Short, ByRef StartReihe As Short)      ' z.B. Frei

        Dim Grid As DataGridView
        Dim Retstart As Boolean
        'Reihen (An)ordnung in den Start grids, entsprechend, wenn ein spieler verschoben wird, 
        'inicounter sollten neue Karten vergeben werden

        If Beginn = True Then
            Grid = GridStartBeginn
        Else
            Grid = GridStartEnde
        End If

        ' The target grid is cleared on each call, so it holds only the rows of the last moved
        ' start.
        Grid.RowCount = 0
        Dim index As Short, Spalte As Short
        Dim SNr As Short
        ' All GridStart rows sharing this column 11 value are moved, and the first one's index is
        ' returned in StartReihe. SReihe matches itself, so StartReihe is always set when SReihe
        ' is a valid row.
        SNr = Val(GridStart.Rows(SReihe).Cells(11).Value)      'Cellzählung geht noch von 0 auf 1 für Grid
        For index = 0 To GridStart.RowCount - 1
            If Val(GridStart.Rows(index).Cells(11).Value) = SNr Then   'anhand der sortierten Reihenfolge (via gridindex) 
                'Die Startreihe finden entsprechend ihrer Erstsortierung
                'sollten die Start-Enden noch richtig nummeriert sein, sind sie es aber schon
                If Retstart = False Then Retstart = True : StartReihe = index       ' nicht mehr, weil sie schon auf Anfang einer Sortierreihe stehen
                'Spielereinträge auf GridStartBeginn verschieben
                If GridStart.Rows(index).Cells(8).Value <> "" Then                  'Faktor um ggf. Grids sortieren zu können 
                    Grid.Rows.Add()                       'Also: Startlist mit bestimmbarer Reihenfolge runter

                    For Spalte = 0 To 7
                        Grid.Rows(Grid.RowCount - 1).Cells(Spalte).Value = GridStart.Rows(index).Cells(Spalte + 3).Value   'GridStart braucht nur 8 Zeilen
                        GridStart.Rows(index).Cells(Spalte + 3).Value = ""
                    Next Spalte
                    Grid.Rows(Grid.RowCount - 1).Cells(8).Value = GridStart.Rows(index).Cells(12).Value '  HINWEIS nicht mehrzeilige Spieler
                    GridStart.Rows(index).Cells(12).Value = ""
                End If
            End If
        Next index
    End Sub

    'ermittelt die Teilnehmerzahl des betroffenen Flights, damit der Spieler auch nach Änderung der Flightgrößerichtig gesetzt wird
    Public Function SpielerproFlight(ByRef FNr As Short, ByRef NeueFGöße As Short, ByRef Spielerja As Boolean) As Short

        Dim Counter As Short
        Dim Zaehl As Short
        Dim Z As Short

        Counter = 0

        For Z = 0 To GridStart.RowCount - 1                                         'Für alle Zeilen im Startgrid
            ' This assumes GridStart is ordered by flight number in column 0; the loop stops at
            ' the first higher one.
            If CDbl(GridStart.Rows(Z).Cells(0).Value) = FNr Then                          ' Zähle in einem Flight
                Counter = Counter + 1                                               'Spielerzahl
                Zaehl = Zaehl + 1
                ' Spielerja is only ever set True here, so the caller must reset it. It flags an
                ' occupied row (column 8) beyond the new flight size.
                If Counter > NeueFGöße And GridStart.Rows(Z).Cells(8).Value <> "" Then Spielerja = True '    Tageswechsel true
            End If
            If CDbl(GridStart.Rows(Z).Cells(0).Value) > FNr Then Exit For
        Next Z
        Return Zaehl
    End Function

    Public Function GridNrEnde(ByRef NR As Short) As Short
        '(Vom letzten Eintrag des Gridstarts) nach oben mit dem Zähler Z die GridNr feststellen an der ein neuer Flight beginnt

        Dim Z As Short

        ' Returns the last row of flight NR, or 0 if no row has that flight number.
        For Z = GridStart.RowCount - 1 To 0 Step -1
            If CDbl(GridStart.Rows(Z).Cells(0).Value) = NR Then
                GridNrEnde = Z
                Exit For
            End If
        Next Z
    End Function
    'Ermittitlung der 1. Zeile in der Reihe (doppelzeilige Zusammenziehen)
    'Position
    Public Function AktuelleMarkierung(ByRef FlightNr As Short, ByRef Pos As Short) As Boolean
        'Ist einer der beiden markiert?
        AktuelleMarkierung = False
        Dim POSi1 As Short = 1
        Dim Z As Short
        Pos = 0

        ' Example: flights 1,1,1,2,2 with the fifth row selected give FlightNr 2 and Pos 2. With
        ' no selection it returns False, and FlightNr and Pos describe the last row.
        For Z = 0 To GridStart.RowCount - 1
            If Not CDbl(GridStart.Rows(Z).Cells(0).Value) = FlightNr Then
                FlightNr = GridStart.Rows(Z).Cells(0).Value
                Pos = 1
            Else
                Pos = Pos + 1
            End If
            If GridStart.Rows(Z).Selected = True Then
                'Sicherung der Position des markierten, um in die Unterprozedur(Doppckick) verzweigen zu können
                AlteReihe = Z
                AktuelleMarkierung = True
                Exit For
            End If
        Next Z
    End Function

    ''' <summary>
    ''' Resizes every flight in the range to the UpDown1 value. Surplus rows are removed and short
    ''' flights are padded with blank rows; column 11 is then renumbered and sorted to put the rows
    ''' in place.
    ''' </summary>
    Public Sub Flightgröße(ByRef FAnfang As Short, ByRef FEnde As Short)
        Dim AktiveReihe As Short
        Dim Markiert As Boolean

        Dim AktPos As Short
        Dim AktLReihe As Short
        Dim AktralsoReihe As Short
        Dim Ziel As Short, Z2 As Short, Spielerja As Boolean
        Dim RowNrAnfang As Short, FlightNr As Short
        Dim GridNr As Short, Zeile1 As Short, WechselZaehler As Short, firstSR As Short

        Dim FNrE As Short, FNrA As Short    'Erst alle Flights zusammenzählen, die Größenänderungen Reihen, die losgelöst werden müssten, raussuchen',

        Dim ReihenNr1 As Short, ReihenNr2 As Short, UmordnungJN As Boolean

        FNrA = FAnfang
        FNrE = FEnde

        ' In this loop GridNr is a flight number. The question is asked once, at the first flight
        ' that would lose a booked player. Answering No leaves the grid unchanged.
        For GridNr = FNrA To FNrE
            ReihenNr1 = SpielerproFlight(GridNr, Val(UpDown1.Text), Spielerja)
            If Spielerja = True Then
                Select Case MsgBox(res("398"), 292, res("115"))
                    Case MsgBoxResult.No
                        Exit Sub
                    Case Else
                End Select
                Exit For
            End If
        Next GridNr

        Refresh()
        Spielerja = False
        Markiert = AktuelleMarkierung(AktiveReihe, AktPos)
        firstSR = FAnfang                                  'Sich merken, wo erste Runde war
        GridNr = GridNrAnfang(FAnfang)                     'dann Erste Reihe sortiert
        Dim NameN As String = GridStart.Rows(GridNr).Cells(2).Value
        Do While True                                   '' versuch auszutauschen
            UmordnungJN = False
            If CDbl(GridStart.Rows(GridNr).Cells(0).Value) = firstSR Then 'Wenn Reihe in Flight
                Zeile1 = Zeile1 + 1
                If Zeile1 > Val(UpDown1.Text) Then        'oder >? wenn zeile gleichgroß Drag
                    ' A booked player is moved off before the row is removed. A divider on the
                    ' removed row passes to the row above, so the flight boundary stays marked.
                    If GridStart.Rows(GridNr).Cells(8).Value <> "" Then Transfer_StartName(GridNr)    'Verschieben von Spielbuchung und resetvon alter Position
                    If GridStart.Rows(GridNr).DividerHeight = 1 Then UmordnungJN = True
                    GridStart.Rows.RemoveAt(GridNr)       'Zeile löschen
                    ' Stepping back makes the increment below revisit the row that moved up into
                    ' this index.
                    GridNr = GridNr - 1
                    If UmordnungJN = True Then GridStart.Rows(GridNr).DividerHeight = 1
                End If
            Else                                                                     'Wenn nicht ehemalige 1. Runde dann neuer Flight (firstSR wird  reproduzierlich auf erste Reihe
                firstSR = firstSR + 1    'neue Runde  beginn
                Zeile1 = 1
            End If

            GridNr = GridNr + 1   'Nr für die MarkNr auf Grid start
            ' GridNrEnde is recomputed on every pass because removals shift the rows.
            If GridNr >= GridNrEnde(FEnde) + 1 Then
                Exit Do
            End If
        Loop

        WechselZaehler = 0                            'Auf den Wechselreihen aufzählung!!!!!
        ' Rows before the changed range keep their order and are numbered from 1.
        For GridNr = 0 To GridNrAnfang(FAnfang) - 1
            WechselZaehler = WechselZaehler + 1
            GridStart.Rows(GridNr).Cells(11).Value = WechselZaehler.ToString
        Next

        Zeile1 = 0
        firstSR = FAnfang
        FlightNr = GridNrEnde(FEnde)
        ' This is the last row index before rows are appended, so rows after the range are
        ' renumbered but appended rows are not.
        RowNrAnfang = GridStart.RowCount - 1
        For GridNr = GridNrAnfang(FAnfang) To FlightNr - 1   'Ab Beginn neuer Flight Wechselzähler hochspielen
            WechselZaehler = WechselZaehler + 1  'wird immer weiter runtergespielt
            Zeile1 = Zeile1 + 1    'Wird immer hochgespielt!!
            GridStart.Rows(GridNr).Cells(11).Value = WechselZaehler.ToString
            ' At the last row of a flight, blank rows are appended at the grid end up to the new
            ' size and given the next numbers. The column 11 sort below moves them to the end of
            ' their flight. Example: with size 4, a flight of 2 rows numbered 7 and 8 gets new
            ' rows 9 and 10, and the next flight goes on at 11.
            If CDbl(GridStart.Rows(GridNr + 1).Cells(0).Value) <> firstSR Then 'Wenn Reihe in Flight
                Ziel = GridNr + 1
                For Z2 = Zeile1 + 1 To Val(UpDown1.Text)
                    GridStart.Rows.Add(GridStart.Rows(GridNr).Cells(0).Value, GridStart.Rows(GridNr).Cells(1).Value, GridStart.Rows(GridNr).Cells(2).Value, "")
                    WechselZaehler = WechselZaehler + 1
                    GridStart.Rows(GridStart.RowCount - 1).Cells(11).Value = WechselZaehler.ToString
                Next Z2
                firstSR = Val(GridStart.Rows(GridNr + 1).Cells(0).Value)
                Zeile1 = 0
            End If
        Next GridNr
        WechselZaehler = WechselZaehler + 1
        GridStart.Rows(GridNr).Cells(11).Value = WechselZaehler.ToString
        Ziel = GridNr

        Zeile1 = Zeile1 + 1
        For Z2 = Zeile1 + 1 To Val(UpDown1.Text)
            GridStart.Rows.Add(GridStart.Rows(GridNr).Cells(0).Value, GridStart.Rows(GridNr).Cells(1).Value, GridStart.Rows(GridNr).Cells(2).Value, "")
            WechselZaehler = WechselZaehler + 1
            GridStart.Rows(GridStart.RowCount - 1).Cells(11).Value = WechselZaehler.ToString
        Next Z2

        For GridNr = FlightNr + 1 To RowNrAnfang
            WechselZaehler = WechselZaehler + 1
            GridStart.Rows(GridNr).Cells(11).Value = WechselZaehler.ToString
        Next

        For GridNr = GridNrAnfang(FAnfang) To GridStart.RowCount - 1
            ' Pads to four digits so the text sort on column 11 is numeric: "0010" sorts after
            ' "0009". Numbers above 9999 break this.
            GridStart.Rows(GridNr).Cells(11).Value = String.Format("{0:0000}", Val(GridStart.Rows(GridNr).Cells(11).Value))
        Next
        GridStart.FirstDisplayedScrollingRowIndex = 0
        GridStart.Sort(GridStart.Columns(11), System.ComponentModel.ListSortDirection.Ascending)
        Ziel = 0                                                                 'ZEile nach ganz oben
        ' Setting dividers every UpDown1 rows from the start of the range relies on every flight
        ' from there on now having exactly that many rows.
        For GridNr = GridNrAnfang(FAnfang) To GridStart.RowCount - 1   'wird immer hochgespielt!!
            Ziel = Ziel + 1
            If Ziel = Val(UpDown1.Text) Then
                GridStart.Rows(GridNr).DividerHeight = 1
                Ziel = 0
            Else
                GridStart.Rows(GridNr).DividerHeight = 0
            End If
        Next

        Felder()  'Selektion und Merge
        ' If a row is still selected, that selection stays. Otherwise the selected position is
        ' applied again within the resized flight.
        If AktuelleMarkierung(ReihenNr2, AktralsoReihe) = True Then Exit Sub   'Fußballerkorrektur merken nur einmal
        WechselZaehler = 0
        'speicherreihe merken
        For GridNr = 0 To GridStart.RowCount - 1
            If CDbl(GridStart.Rows(GridNr).Cells(0).Value) = AktiveReihe Then
                ' Spielerja is reused here to mark the first row of flight AktiveReihe.
                If Spielerja = False Then AktLReihe = GridNr
                Spielerja = True
                WechselZaehler = WechselZaehler + 1
            End If
        Next GridNr
        ' Example: position 4 in a flight shrunk to 3 rows selects its row 3.
        If AktPos > WechselZaehler Then AktPos = WechselZaehler
        BeschrifteNeueReihe(AktLReihe + AktPos - 1)
    End Sub
    Public Sub Felder()
        Dim i As Integer, f As Integer
        ReDim arrG1(GridStart.RowCount, GridStart.ColumnCount)
        ' ReDim takes upper bounds, so arrG1 holds RowCount+1 by ColumnCount+1 cells, and these
        ' inclusive loops fill every one of them.
        For i = 0 To GridStart.RowCount
            For f = 0 To GridStart.ColumnCount
                arrG1(i, f) = New ModDgv.C1
                arrG1(i, f).RowBounded = 0
                arrG1(i, f).Teilnehmer = 0
                arrG1(i, f).Start = 0
                arrG1(i, f).ColBounded = 0
                arrG1(i, f).StartC = 0
                arrG1(i, f).TeilnehmerC = 0
            Next f
        Next i
        BeschrifteLetzteReihe()
        dgvMergeCol_extend(GridStart, 0, arrG1, 13)
        dgvMergeCol_extend(GridStart, 1, arrG1, 13)
        dgvMergeCol_extend(GridStart, 2, arrG1, 13)
        ' Columns 0 to 2 are always merged. Column 4 is merged only when Team_Einzel returns False
        ' for the tournament type, and column 5 only on team days.
        If Not Team_Einzel(Tage.Turnierart) Then dgvMergeCol_extend(GridStart, 4, arrG1, 12)
        If Tage.Mannschaft = True Then dgvMergeCol_extend(GridStart, 5, arrG1, 12)
    End Sub
    Public Sub GridKopie()

        Dim row As Short, OldFNr As Short, col As Short, NewFnr As Short
        With _GridSKopie_0
            .RowCount = GridStart.RowCount                         'Zuerst die alten, falschen Daten löschen
            .ColumnCount = GridStart.ColumnCount
            ' This is set after ColumnCount, since column 5 must exist first.
            .Columns(5).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        End With

        With GridStart
            For row = 0 To .RowCount - 1                        'für jede Reihe
                NewFnr = Val(.Rows(row).Cells(0).Value)
                If row > 0 Then _GridSKopie_0.Rows(row - 1).DividerHeight = If(OldFNr <> NewFnr, 1, 0)
                OldFNr = NewFnr

                For col = 0 To _GridSKopie_0.ColumnCount - 1
                    Select Case col
                        Case 4                                                       'Ist Eintrag vorhanden
                            ' Column 3 of the copy was filled earlier in this row pass, so this
                            ' check depends on columns being processed in ascending order.
                            If RTrim(_GridSKopie_0.Rows(row).Cells(3).Value) <> "" Then
                                ' Tournament type 0 takes the value from column 7; all other types
                                ' take it from column 6.
                                If Tage.Turnierart = 0 Then
                                    _GridSKopie_0.Rows(row).Cells(col).Value = SStamm(CSng(KiP(GridStart.Rows(row).Cells(7).Value, False)), True)
                                Else
                                    _GridSKopie_0.Rows(row).Cells(col).Value = SStamm(CSng(KiP(GridStart.Rows(row).Cells(6).Value, False)), True)
                                End If

                            End If
                        Case 5, 6                   'Spalten 5 und 6 haben die gleiche Überschrift und werden beim Drucken immer von 2 Spalten der DB gespeist, 
                            ' Copy columns 5 and 6 take GridStart columns 4 and 5, so GridStart
                            ' column 6 is not copied.
                            _GridSKopie_0.Rows(row).Cells(col).Value = GridStart.Rows(row).Cells(col - 1).Value
                        Case Else
                            _GridSKopie_0.Rows(row).Cells(col).Value = GridStart.Rows(row).Cells(col).Value
                    End Select
                Next col
            Next row
        End With
    End Sub
End Class
