Option Strict Off
Option Explicit On
Partial Friend Class FLochMannschaft
    Inherits System.Windows.Forms.Form

    ' GridNamen column j is column j + 1 of the start grids GridStart and GridStartB (column 1 the
    ' name, 7 the player's number, 8 the number in GridNamen column 7); column 0 is the flight, 9
    ' the group and 11 the result. GridN, GridStartBeginn and GridStartEnde hold the moved rows in
    ' GridNamen's columns, the result in column 8.

    Sub Speicher_Name(ByRef NReihe As Short)
        ' Moves the entry of name row NReihe to GridN: the player, or in team play the team's
        ' Teilnehmer rows, which share the number in column 7.
        Dim i, j, Lez As Short
        Dim k As Double = Val(GridNamen.Rows(NReihe).Cells(7).Value)

        GridN.RowCount = 0
        For j = NReihe To 0 Step -1
            If Val(GridNamen.Rows(j).Cells(7).Value) <> k Then Exit For
        Next j
        j = j + 1
        For i = j To CShort(j + Teilnehmer - 1)
            GridN.Rows.Add()
            For Lez = 0 To 7
                GridN.Rows(GridN.RowCount - 1).Cells(Lez).Value = GridNamen.Rows(j).Cells(Lez).Value
            Next Lez
            ' The last entry is blanked in place, so GridNamen keeps Teilnehmer rows for IniPfeil.
            If GridNamen.RowCount > Teilnehmer Then
                GridNamen.Rows.RemoveAt(j)
            Else
                For Lez = 0 To 7
                    GridNamen.Rows(j).Cells(Lez).Value = ""
                Next Lez
                j = j + 1
            End If
        Next i
    End Sub

    Sub Speicher_Start(ByVal Beginn As Boolean, ByVal GridSS As DataGridView, ByRef StartReihe As Short)
        ' Moves the occupied rows of the group (column 9) of row StartReihe in GridSS to
        ' GridStartBeginn or GridStartEnde and clears them there. StartReihe returns the group's
        ' first row.
        Dim Ziel As DataGridView = IIf(Beginn, GridStartBeginn, GridStartEnde)
        Dim Lez, j As Short
        Dim Gruppe As Double = Val(GridSS.Rows(StartReihe).Cells(9).Value)
        Dim Marke As Boolean

        Ziel.RowCount = 0
        For Lez = 0 To CShort(GridSS.RowCount - 1)
            If Val(GridSS.Rows(Lez).Cells(9).Value) = Gruppe Then
                If Not Marke Then Marke = True : StartReihe = Lez
                If GridSS.Rows(Lez).Cells(1).Value <> "" Then
                    Ziel.Rows.Add()
                    For j = 0 To 7
                        Ziel.Rows(Ziel.RowCount - 1).Cells(j).Value = GridSS.Rows(Lez).Cells(j + 1).Value
                        GridSS.Rows(Lez).Cells(j + 1).Value = ""
                    Next j
                    Ziel.Rows(Ziel.RowCount - 1).Cells(8).Value = GridSS.Rows(Lez).Cells(11).Value
                    GridSS.Rows(Lez).Cells(11).Value = ""
                End If
            End If
        Next Lez
    End Sub

    Sub LeereAlleGitter(ByVal GridSS As DataGridView, ByVal StartBeginnReihe As Short, ByRef StartEndeReihe As Short, ByVal Ergebnis As String)
        ' The entry in GridN goes to GridSS from row StartEndeReihe on, with the result Ergebnis;
        ' what Speicher_Start took out of that group into GridStartEnde goes back to GridNamen.
        Dim i, j, Reihe As Short
        Dim insert As Boolean

        For i = 0 To CShort(GridN.RowCount - 1)
            For j = 0 To 7
                GridSS.Rows(StartEndeReihe + i).Cells(j + 1).Value = GridN.Rows(i).Cells(j).Value
            Next j
            GridSS.Rows(StartEndeReihe + i).Cells(11).Value = Ergebnis
        Next i

        ' An empty first name row means GridNamen holds only blank rows; they are overwritten from
        ' the top.
        insert = GridNamen.RowCount > 0 AndAlso GridNamen.Rows(0).Cells(0).Value = ""
        For i = 0 To CShort(GridStartEnde.RowCount - 1)
            If insert And i < GridNamen.RowCount Then
                Reihe = i
            Else
                Reihe = GridNamen.Rows.Add()
            End If
            For j = 0 To 7
                GridNamen.Rows(Reihe).Cells(j).Value = GridStartEnde.Rows(i).Cells(j).Value
            Next j
        Next i
        If Teilnehmer > 1 And Not insert And GridStartEnde.RowCount > 0 Then GridNamen.Rows(GridNamen.RowCount - 1).DividerHeight = 1

        GridN.RowCount = 0
        GridStartEnde.RowCount = 0
    End Sub

    Sub LeereAlleGitterStartStart(ByVal GridSSBeginn As DataGridView, ByVal GridSSEnde As DataGridView, ByRef StartBeginnReihe As Short, ByRef StartEndeReihe As Short)
        ' The dragged group (GridStartBeginn) and the group it was dropped on (GridStartEnde)
        ' change places.
        Dim i, j As Short

        For i = 0 To CShort(GridStartBeginn.RowCount - 1)
            For j = 0 To 7
                GridSSEnde.Rows(StartEndeReihe + i).Cells(j + 1).Value = GridStartBeginn.Rows(i).Cells(j).Value
            Next j
            GridSSEnde.Rows(StartEndeReihe + i).Cells(11).Value = GridStartBeginn.Rows(i).Cells(8).Value
        Next i
        For i = 0 To CShort(GridStartEnde.RowCount - 1)
            For j = 0 To 7
                GridSSBeginn.Rows(StartBeginnReihe + i).Cells(j + 1).Value = GridStartEnde.Rows(i).Cells(j).Value
            Next j
            GridSSBeginn.Rows(StartBeginnReihe + i).Cells(11).Value = GridStartEnde.Rows(i).Cells(8).Value
        Next i

        GridStartEnde.RowCount = 0
        GridStartBeginn.RowCount = 0
    End Sub

    Sub SortiereNamen()
        ' Sorts GridNamen by number (column 7: the player's, in team play the team's) or, with
        ' ComboSortiere on names, by column 0. The Teilnehmer rows of a team move together.
        Dim i, j, k, l As Short
        Dim Spalte As Short = IIf(ComboSortiere.SelectedIndex = 1, 0, 7)

        If GridNamen.RowCount = 0 OrElse GridNamen.Rows(0).Cells(0).Value = "" Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        GridN.RowCount = 0
        GridStartEnde.RowCount = 0
        For i = 0 To CShort(GridNamen.RowCount - 1)
            GridStartEnde.Rows.Add()
            For l = 0 To 7
                GridStartEnde.Rows(i).Cells(l).Value = GridNamen.Rows(i).Cells(l).Value
            Next l
            ' One key per entry, from its first row, and where it starts. Numbers are padded so
            ' that they sort as text.
            If i Mod Teilnehmer = 0 Then GridN.Rows.Add(IIf(Spalte = 0, CStr(GridNamen.Rows(i).Cells(0).Value), Format(Val(GridNamen.Rows(i).Cells(7).Value), "00000")), i)
        Next i
        GridN.Sort(GridN.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        k = 0
        For j = 0 To CShort(GridN.RowCount - 1)
            For i = GridN.Rows(j).Cells(1).Value To Math.Min(GridN.Rows(j).Cells(1).Value + Teilnehmer, GridStartEnde.RowCount) - 1
                For l = 0 To 7
                    GridNamen.Rows(k).Cells(l).Value = GridStartEnde.Rows(i).Cells(l).Value
                Next l
                k = k + 1
            Next i
        Next j
        GridN.RowCount = 0
        GridStartEnde.RowCount = 0
        Cursor.Current = Cursors.Default
    End Sub

    Function PrüfeStartliste(ByVal SpNr As Short) As Boolean
        ' True when player SpNr stands in the saved match line-up Lochmannschaft.dat (MannNr, as
        ' speicherTeams writes it).
        Dim GL As LochMannschaftTyp
        Dim a, FNr As Short
        Const FN As String = "Lochmannschaft.dat"

        If Exists(FN) = False Then Exit Function
        FNr = FreeFile()
        FileOpen(FNr, FN, OpenMode.Random, , , Len(GL))
        For a = 1 To LOF(FNr) / Len(GL)
            FileGet(FNr, GL, a)
            If GL.MannNr = SpNr Then PrüfeStartliste = True : Exit For
        Next a
        FileClose(FNr)
    End Function
End Class
