' Keeps a tournament start list in GridStart in line with a pool of unplaced names in GridNamen,
' where GridStart holds the flight number in column 0, the names from column 3 on, a name check in
' column 8 and a sort key in column 11. GridN, GridStartBeginn and GridStartEnde buffer blocks of
' names as they move. Speicher_Name and Speicher_Start fill those buffers from GridNamen and
' GridStart, and LeereAlleGitter writes them back and empties them. Flightgröße gives each flight
' in a range the row count shown in UpDown1. SortiereStartzeiten reorders the start list file by
' start time.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math

Partial Friend Class FStartlisteLoch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Buffers the names taken out of one flight by Speicher_Start when Beginn is True, using the
    ''' same column layout as GridNamen.
    ''' </summary>
    Friend WithEvents GridStartBeginn As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Buffers the block of names that Speicher_Name takes out of GridNamen.
    ''' </summary>
    Friend WithEvents GridN As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Buffers the names taken out of one flight by Speicher_Start when Beginn is False;
    ''' LeereAlleGitter moves them into GridNamen.
    ''' </summary>
    Friend WithEvents GridStartEnde As System.Windows.Forms.DataGridView
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown

    Dim GChange As Boolean 'wird true wenn die Startliste geändert wurde; dann gibts beim Beenden Nachfrage nach Speichern
    ''' <summary>
    ''' StartArtzuvor holds 1, 2 or 3 for the StartNormal, StartKanone or Start2Tees radio button,
    ''' and 0 once MarkiereAlteStartart has used it. AlteReihe is set by AktuelleMarkierung to the
    ''' selected GridStart row.
    ''' </summary>
    Dim StartArtzuvor, AlteReihe As Short
    Dim LetzteNamenreihe As Short

    ''' <summary>
    ''' Returns True only when column 3 is empty in every GridStart row after k up to GSRows - 1,
    ''' and also when k + 1 is already past that range. It returns False at the first name it finds.
    ''' </summary>
    Function KeineEinträge(ByRef k As Short, ByRef GSRows As Short) As Boolean

        Dim i As Short

        For i = k + 1 To GSRows - 1
            If GridStart.Rows(i).Cells(3).Value <> "" Then Exit Function
        Next i
        KeineEinträge = True
    End Function

    Sub LeereAlleGitter(Optional ByRef StartBeginnReihe As Short = 0, Optional ByRef StartEndeReihe As Short = 0)

        Dim keinNameträgt, ende As Boolean
        Dim i, x, j, k, n, y As Short

        ' GridN's columns 0 onward go into columns 3 onward of GridStart, starting at row
        ' StartEndeReihe.
        For i = 0 To GridN.RowCount - 1
            For j = 0 To GridNamenCols - 1
                GridStart.Rows(StartEndeReihe + i).Cells(j + 3).Value = GridN.Rows(i).Cells(j).Value
            Next j
        Next i

        If GridStartEnde.RowCount > 0 Then
            ' If the first GridNamen row is blank, the pool is treated as empty and its rows are
            ' overwritten from row 0. Otherwise the GridStartEnde names are appended as new rows.
            ' Overwriting needs GridNamen to hold at least GridStartEnde.RowCount rows.
            keinNameträgt = (GridNamen.Rows(0).Cells(0).Value = "")
            If keinNameträgt Then ende = True

            For k = 0 To GridStartEnde.RowCount - 1
                If Not ende Then  'legt neue Reihe an in Namengitter
                    GridNamen.Rows.Add()
                    For y = 0 To GridNamenCols - 1
                        GridNamen.Rows(GridNamen.RowCount - 1).Cells(y).Value = GridStartEnde.Rows(k).Cells(y).Value
                    Next y
                Else
                    For y = 0 To GridNamenCols - 1
                        GridNamen.Rows(k).Cells(y).Value = GridStartEnde.Rows(k).Cells(y).Value
                    Next y
                End If
            Next k

            For i = GridStartEnde.RowCount + 1 To Teilnehmer
            Next i
            ' An appended block ends with a one-pixel divider so it stays visually separate in
            ' GridNamen.
            If Teilnehmer > 1 And Not ende Then GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
        End If
        ' This block is written after GridN, to the same start row, so where the two overlap the
        ' GridStartBeginn values remain.
        For i = 0 To GridStartBeginn.RowCount - 1
            For j = 0 To GridNamenCols - 1
                GridStart.Rows(StartEndeReihe + i).Cells(j + 3).Value = GridStartBeginn.Rows(i).Cells(j).Value
            Next j
        Next i
        ' The buffers are emptied so the next Speicher_Name or Speicher_Start call starts clean.
        GridN.RowCount = 0
        GridStartEnde.RowCount = 0
        GridStartBeginn.RowCount = 0
    End Sub

    Sub SortiereStartzeiten()

        Dim FlightD As FlightTyp
        Dim n As Short
        Dim L As Boolean
        Dim Leer As Boolean
        Dim hh As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The grid is saved before the file is read, so the file holds the current edits.
        speicherStartliste()
        hh = "Kopie.dat"
        Tod(hh)
        With Grid1
            .RowCount = 1
            FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(FlightD))
            FileOpen(2, "Kopie.dat", OpenMode.Random, , , Len(FlightD))
            ' The record count is the file length divided by the FlightTyp record length. Column 1
            ' keeps each record's 1-based number in Startlst.dat so it can be read again after the
            ' sort.
            For n = 1 To LOF(1) / Len(FlightD)
                FileGet(1, FlightD, n)
                If n > 1 Then
                    .Rows.Add()
                End If
                ' The key is the first two and last two characters of Startzeit, so a start time
                ' of 08:30 becomes 0830. Because these fixed-width strings sort the same as the
                ' times, the ascending sort puts the rows in time order.
                .Rows(n - 1).Cells(0).Value = Strings.Left(FlightD.Startzeit, 2) & Strings.Right(FlightD.Startzeit, 2)
                .Rows(n - 1).Cells(1).Value = n.ToString
            Next n

            .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            ' The records are copied to Kopie.dat in sorted order. Kopie.dat then replaces
            ' Startlst.dat by rename.
            For n = 0 To .RowCount - 1
                FileGet(1, FlightD, CInt(.Rows(n).Cells(1).Value))
                FilePut(2, FlightD, n + 1)
            Next n

            FileClose(1)
            FileClose(2)
            hh = "Startlst.dat"
            Tod(hh)
            Rename("Kopie.dat", "Startlst.dat")
        End With
        ' The grids are cleared and rebuilt from the reordered file through Initialisiere. GChange
        ' ends True so the reordered list is treated as changed.
        GridStart.RowCount = 0
        GridNamen.RowCount = 1
        GChange = False
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0
        L = Initialisiere(Leer, False)
        BeschrifteNeueReihe(0)
        IniPfeil(0)
        LetzteNamenreihe = 1
        GChange = True
        GridStartBeginn.RowCount = 0
        GridStartEnde.RowCount = 0
        GridN.RowCount = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves one block of Teilnehmer rows from GridNamen into GridN. The block starts at the first
    ''' row of the run of rows that share NReihe's column 3 value.
    ''' </summary>
    Sub Speicher_Name(ByRef NReihe As Short, ByRef Wohin As Short)

        Dim i, u, Fertig, k, j, n As Short

        GridN.RowCount = 0
        n = Val(GridNamen.Rows(NReihe).Cells(3).Value)

        ' Walks up to the first row before the group. If the loop runs out, i ends at -1 and u
        ' becomes 0. Example: Teilnehmer 4 and a group on rows 4 to 7, with NReihe at 6, gives i =
        ' 3 and u = 4, so rows 4 to 7 are copied.
        For i = NReihe To 0 Step -1
            If Val(GridNamen.Rows(i).Cells(3).Value) <> n Then Exit For
        Next i

        u = i + 1
        For Fertig = i + 1 To u + Teilnehmer - 1
            GridN.Rows.Add()
            For j = 0 To GridNamenCols - 1
                GridN.Rows(GridN.RowCount - 1).Cells(j).Value = GridNamen.Rows(u).Cells(j).Value
            Next j

            ' While GridNamen has spare rows, row u is removed, so the next row moves up into u.
            ' Otherwise rows are blanked in place and u moves on, which keeps at least Teilnehmer
            ' rows in the grid.
            If GridNamen.RowCount > Teilnehmer Then
                GridNamen.Rows.RemoveAt(u)
            Else
                u += 1
                For k = 0 To GridNamenCols - 1
                    GridNamen.Rows(u - 1).Cells(k).Value = ""
                Next k
            End If
        Next Fertig
    End Sub

    ''' <summary>
    ''' Moves every named row whose column 11 value equals that of row SReihe into the chosen
    ''' buffer, blanking columns 3 onward in GridStart. Row SReihe matches itself, so StartReihe is
    ''' always set, to the first matching row.
    ''' </summary>
    Sub Speicher_Start(ByRef Beginn As Boolean, ByRef SReihe As Short, ByRef StartReihe As Short)

        Dim i, j, k, FNr As Short
        Dim Gitter As Windows.Forms.DataGridView
        Dim FlastFound As Boolean

        If Beginn Then
            Gitter = GridStartBeginn
        Else
            Gitter = GridStartEnde
        End If

        Gitter.RowCount = 0
        FNr = Val(GridStart.Rows(SReihe).Cells(11).Value)

        For j = 0 To GridStart.RowCount - 1
            If Val(GridStart.Rows(j).Cells(11).Value) = FNr Then
                If Not FlastFound Then
                    FlastFound = True
                    StartReihe = j
                End If

                If GridStart.Rows(j).Cells(3).Value <> "" Then
                    Gitter.Rows.Add()
                    For i = 0 To GridNamenCols - 1
                        Gitter.Rows(Gitter.RowCount - 1).Cells(i).Value = GridStart.Rows(j).Cells(i + 3).Value
                        GridStart.Rows(j).Cells(i + 3).Value = ""
                    Next i
                End If
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Returns the number of rows in flight FNr. Spielerja is set when a row past position
    ''' NeueFGöße has a name in column 8, and it is never reset here. The scan stops at the first
    ''' higher flight number, so rows must be in ascending flight order.
    ''' </summary>
    Public Function SpielerproFlight(ByRef FNr As Short, ByRef NeueFGöße As Short, ByRef Spielerja As Boolean) As Short

        Dim Mitspieler, SpA As Short
        Dim Rw As Short

        For Rw = 0 To GridStart.RowCount - 1
            If CDbl(GridStart.Rows(Rw).Cells(0).Value) = FNr Then
                SpA += 1
                Mitspieler += 1
                If SpA > NeueFGöße And GridStart.Rows(Rw).Cells(8).Value <> "" Then Spielerja = True
            End If
            If CDbl(GridStart.Rows(Rw).Cells(0).Value) > FNr Then Exit For
        Next Rw
        SpielerproFlight = Mitspieler
    End Function

    ''' <summary>
    ''' Returns the last row index of flight NR by scanning from the bottom, or 0 when no row has
    ''' that number.
    ''' </summary>
    Function GridNrEnde(ByRef NR As Short) As Short
        Dim Reihe As Short
        For Reihe = GridStart.RowCount - 1 To 0 Step -1
            If CDbl(GridStart.Rows(Reihe).Cells(0).Value) = NR Then
                GridNrEnde = Reihe
                Exit Function
            End If
        Next Reihe
    End Function

    ''' <summary>
    ''' Finds the first selected row and returns True. FlightNr is set to that row's flight and Pos
    ''' to its 1-based place within the flight, since a flight change resets Pos to 1 and every
    ''' other row adds 1.
    ''' </summary>
    Public Function AktuelleMarkierung(ByRef FlightNr As Short, ByRef Pos As Short) As Boolean

        Dim j As Short
        AktuelleMarkierung = False
        Dim FN As Short = 1
        Pos = 0
        For j = 0 To GridStart.RowCount - 1
            If CDbl(GridStart.Rows(j).Cells(0).Value) <> FlightNr Then
                FlightNr = GridStart.Rows(j).Cells(0).Value
                Pos = FN
            Else
                Pos += 1
            End If
            If GridStart.Rows(j).Selected Then
                AlteReihe = j
                AktuelleMarkierung = True
                Exit For
            End If
        Next j
    End Function

    ''' <summary>
    ''' Gives flights FAnfang to FEnde the row count set in UpDown1. It drops rows past that count
    ''' and appends blank rows to short flights, then rebuilds the order, dividers, cell merging and
    ''' selection.
    ''' </summary>
    Sub Flightgröße(ByRef FAnfang As Short, ByRef FEnde As Short)

        Dim i, j, k, m, Von, bis, n, gr As Short
        Dim a As Boolean
        Dim AlteFNr As Short
        Dim MarkFNr As Short
        Dim NeueFNr, NeuePos As Short
        Dim ErsteReihe As Short
        Dim GridEinzeiler As Boolean
        Dim ENamenNeu As Boolean
        Dim Kto As Boolean
        Dim ENummer As String
        Dim ELowerB As String
        Dim ENamen As String
        Dim WoMarkieren As Short
        Dim hh As String

        Von = FAnfang
        bis = FEnde

        ' If any flight in the range would lose a named player, one Yes/No prompt is shown. No
        ' leaves everything unchanged.
        For m = Von To bis
            k = SpielerproFlight(m, Val(UpDown1.Text), Kto)
            If Kto Then
                hh = MODULE1.res("398")
                ENummer = 292
                ELowerB = MODULE1.res("115")
                If MsgBox(hh, ENummer, ELowerB) = vbNo Then
                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next m
        Refresh()
        Kto = False
        a = AktuelleMarkierung(MarkFNr, WoMarkieren)
        AlteFNr = FAnfang
        j = GridNrAnfang(FAnfang)
        ENamen = GridStart.Rows(j).Cells(2).Value
        ' Rows past the new size are removed. A named player on such a row goes to
        ' Transfer_StartName first. A flight-end divider on a removed row moves to the row above.
        ' The end row is looked up again on each pass because rows disappear.
        Do
            GridEinzeiler = False
            If CDbl(GridStart.Rows(j).Cells(0).Value) = AlteFNr Then
                n += 1
                If n > Val(UpDown1.Text) Then
                    If GridStart.Rows(j).Cells(8).Value <> "" Then
                        Transfer_StartName(j)
                    End If
                    If GridStart.Rows(j).DividerHeight = 1 Then
                        GridEinzeiler = True
                    End If
                    GridStart.Rows.RemoveAt(j)
                    j -= 1
                    If GridEinzeiler Then
                        GridStart.Rows(j).DividerHeight = 1
                    End If
                End If
            Else
                ' A change of flight number is taken as the next flight, so flight numbers are
                ' expected to be consecutive.
                AlteFNr += 1
                n = 1
            End If
            j += 1
            If j >= GridNrEnde(FEnde) + 1 Then Exit Do
        Loop

        k = 0
        ' Rows before the range get keys 1 upward in column 11.
        For i = 0 To GridNrAnfang(FAnfang) - 1
            k += 1
            GridStart.Rows(i).Cells(11).Value = k.ToString
        Next i
        n = 0

        AlteFNr = FAnfang
        gr = GridNrEnde(FEnde)
        m = GridStart.RowCount - 1

        For i = GridNrAnfang(FAnfang) To gr - 1
            k += 1
            n += 1
            GridStart.Rows(i).Cells(11).Value = k.ToString
            ' At the end of each flight, blank rows are appended at the bottom of the grid with
            ' the flight's columns 0 to 2. They take the next keys so the sort places them right
            ' after the flight. Example: size 4 with a two-row flight keyed 7 and 8 gives added
            ' rows 9 and 10, and the next flight starts at 11.
            If CDbl(GridStart.Rows(i + 1).Cells(0).Value) <> AlteFNr Then
                Von = i + 1
                For j = n + 1 To Val(UpDown1.Text)
                    GridStart.Rows.Add(GridStart.Rows(i).Cells(0).Value, GridStart.Rows(i).Cells(1).Value, GridStart.Rows(i).Cells(2).Value, "")
                    k += 1
                    GridStart.Rows(GridStart.RowCount - 1).Cells(11).Value = k.ToString
                Next j
                AlteFNr = CShort(Val(GridStart.Rows(i + 1).Cells(0).Value))
                n = 0
            End If
        Next i
        ' After the loop, i equals gr, so the last flight of the range is numbered and padded
        ' here.
        k += 1
        GridStart.Rows(i).Cells(11).Value = k.ToString
        Von = i
        n += 1
        For j = n + 1 To CShort(Val(UpDown1.Text))
            GridStart.Rows.Add(GridStart.Rows(i).Cells(0).Value, GridStart.Rows(i).Cells(1).Value, GridStart.Rows(i).Cells(2).Value, "")
            k += 1
            GridStart.Rows(GridStart.RowCount - 1).Cells(11).Value = k.ToString
        Next j

        ' Rows after the range, up to the row count from before padding, continue the numbering.
        For i = gr + 1 To m
            k += 1
            GridStart.Rows(i).Cells(11).Value = k.ToString
        Next i

        For i = GridNrAnfang(FAnfang) To GridStart.RowCount - 1
            ' Keys are padded to four digits because the cells sort as text. Unpadded, "10" would
            ' sort before "9".
            GridStart.Rows(i).Cells(11).Value = String.Format("{0:0000}", Val(GridStart.Rows(i).Cells(11).Value))
        Next i
        GridStart.FirstDisplayedScrollingRowIndex = 0

        GridStart.Sort(GridStart.Columns(11), System.ComponentModel.ListSortDirection.Ascending)

        n = 0
        ' A divider goes under every UpDown1-th row from the start of the range, marking each
        ' flight's end.
        For i = GridNrAnfang(FAnfang) To GridStart.RowCount - 1
            n += 1
            If n = Val(UpDown1.Text) Then
                GridStart.Rows(i).DividerHeight = 1
                n = 0
            Else
                GridStart.Rows(i).DividerHeight = 0
            End If
        Next i

        ' arrS gets fresh C1 entries with every field set to 0 before the merge runs again on
        ' columns 0 to 2, the flight columns copied into padded rows.
        ReDim arrS(GridStart.RowCount, GridStart.ColumnCount)

        For i = 0 To GridStart.RowCount
            For j = 0 To GridStart.ColumnCount
                arrS(i, j) = New ModDgv.C1
                With arrS(i, j)
                    .RowBounded = 0
                    .Teilnehmer = 0
                    .Start = 0
                    .ColBounded = 0
                    .StartC = 0
                    .TeilnehmerC = 0
                End With
            Next j
        Next i


        ModDgv.dgvMergeCol(GridStart, 0, arrS)
        ModDgv.dgvMergeCol(GridStart, 1, arrS)
        ModDgv.dgvMergeCol(GridStart, 2, arrS)
        BeschrifteLetzteReihe()

        If AktuelleMarkierung(NeueFNr, NeuePos) Then

        Else
            ' If the selected row was removed, the selection moves to the same place within its
            ' old flight. It is limited to the flight's new row count.
            k = 0
            For i = 0 To GridStart.RowCount - 1
                If CDbl(GridStart.Rows(i).Cells(0).Value) = MarkFNr Then
                    If Not Kto Then ErsteReihe = i
                    Kto = True
                    k += 1
                End If
            Next i
            If WoMarkieren > k Then WoMarkieren = k
            BeschrifteNeueReihe(ErsteReihe + WoMarkieren - 1)
        End If
    End Sub

    ''' <summary>
    ''' Splits SO into fields ended by "#". The outputs are set only when exactly three "#" occur,
    ''' so "12#3#7#" gives SpNr 12, StartNr 3 and Startreihe 7. Text after the last "#" is ignored.
    ''' </summary>
    Sub HoleKennung(ByVal SO As String, ByRef SpNr As Short, ByRef StartNr As Short, ByRef Startreihe As Short)

        Dim Karte(3) As String
        Dim i, pos, fund As Short

        SO = RTrim(SO)
        pos = 1
        i = 0
        Do
            fund = InStr(pos, SO, "#")
            If fund = 0 Then Exit Do
            i += 1
            If i <= 3 Then Karte(i) = Mid(SO, pos, fund - pos)
            pos = fund + 1
        Loop
        If i = 3 Then
            SpNr = Val(Karte(1))
            StartNr = Val(Karte(2))
            Startreihe = Val(Karte(3))
        End If
    End Sub

    ''' <summary>
    ''' Records the start type checked before a change, so MarkiereAlteStartart can restore it.
    ''' </summary>
    Sub HoleStartzuvor()
        If StartNormal.Checked Then
            StartArtzuvor = 1
        ElseIf StartKanone.Checked Then
            StartArtzuvor = 2
        ElseIf Start2Tees.Checked Then
            StartArtzuvor = 3
        End If
    End Sub

    ''' <summary>
    ''' When radio button i is checked, the change must be confirmed. Yes keeps it and calls
    ''' ÄndereStartart, and No puts back the earlier choice.
    ''' </summary>
    Sub IniStart(ByRef i As Short)

        Dim A As System.Windows.Forms.RadioButton
        Dim Nachricht As String
        Dim Frage As String
        Dim Überschrift As String

        Select Case i
            Case 1
                A = StartNormal
            Case 2
                A = StartKanone
            Case 3
                A = Start2Tees
        End Select

        If A.Checked Then
            Nachricht = MODULE1.res("435")
            Frage = 292
            Überschrift = "Master of Tournaments©"
            If (MsgBox(Nachricht, Frage, Überschrift)) = DialogResult.Yes Then
                StartArtzuvor = i
                ÄndereStartart()
            Else
                MarkiereAlteStartart()
            End If
        End If
    End Sub

    Sub MarkiereAlteStartart()
        Select Case StartArtzuvor
            Case 1
                StartNormal.Checked = True
            Case 2
                StartKanone.Checked = True
            Case 3
                Start2Tees.Checked = True
        End Select
        ' Cleared after use, so a second restore without a new HoleStartzuvor checks nothing.
        StartArtzuvor = 0
    End Sub

    ''' <summary>
    ''' Searches forward from the selected row and wraps to row 0, stopping at the first row whose
    ''' column 8 is empty. The selected row itself is checked last. After RowCount + 2 misses it
    ''' gives up without changing the selection.
    ''' </summary>
    Sub SuchFreieReihe()

        Dim i, j, SReihe As Short

        SReihe = MODULE1.RowSelected(GridStart)
        i = SReihe

        Do
            If i + 1 < GridStart.RowCount Then
                i += 1
            Else
                i = 0
            End If
            If GridStart.Rows(i).Cells(8).Value = "" Then Exit Do
            j += 1
            If j > GridStart.RowCount + 1 Then Exit Sub
        Loop
        BeschrifteNeueReihe(i)
    End Sub

    Sub IniPfeil(ByRef Zeile As Short)

        Dim k As Short

        ' An empty GridNamen gets Tage.Teilnehmer + 1 blank rows, since the loop includes both
        ' ends, with a divider under the last one.
        If GridNamen.RowCount = 0 Then
            For k = 0 To Tage.Teilnehmer
                GridNamen.Rows.Add(New Object() {""})
            Next k
            GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1
        End If

        GridNamen.Rows(Zeile).Selected = True
    End Sub

End Class
