' Manages teams and their flight line-up on a form. ComboBox1 picks a team, and that team's flight
' rows from Mannflight.dat and its Mannschaftliste entries are filled into GridStart. Rows that
' already have results in Spiel.dat are locked and shown red. Pending grid edits flagged by
' GChange are saved through speicherMannschaft when the combo is clicked, before another team is
' shown and before a new team is made. Changing the flight count grows or trims GridStart.
' Deleting a team rewrites Mannschaft.<File> without its records and removes its database rows.
' Startlist_Spielart turns six per-class game types into a text label.
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic

Partial Friend Class FMannschaft
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form Designer generierter Code "
#End Region

    ''' <summary>
    ''' Set while a team is being created or edited. ErneuereButtons clears both, and while
    ''' Aktion_Änder is set a change of ComboBox1 selection does not reload the grid.
    ''' </summary>
    Private Aktion_Neu As Boolean
    Private Aktion_Änder As Boolean

    ''' <summary>
    ''' One line-up row of a team. TeamNr links it to Flight.TeamNr in Mannflight.dat, and G0 to G7
    ''' fill GridStart columns 1 to 8 in order, so the two Single values go to columns 4 and 5.
    ''' </summary>
    Public Structure MannschaftslisteTyp
        Public TeamNr As Short
        Public G0 As String
        Public G1 As String
        Public G2 As String
        Public G3 As Single
        Public G4 As Single
        Public G5 As String
        Public G6 As String
        Public G7 As String
    End Structure

    ''' <summary>
    ''' Applies the flight count typed in TFlightzahl to GridStart, whose last row holds the current
    ''' last flight number in column 0. A count of zero, or one below the highest Lauf already
    ''' stored in Mannflight.dat, is rejected and the old LetzteFlightNr is put back in the text
    ''' box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Flight As MannFlightTyp
        Dim i As Integer
        Dim j, Laufzahl, T As Short

        Laufzahl = 0
        ' Random file of fixed-length MannFlightTyp records. The record count is the file length
        ' divided by the record length, and the loop keeps the highest Lauf.
        FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(Flight))
        Dim loopTo As Short = CType(LOF(1) / Len(Flight), Short)
        For j = 1 To loopTo
            FileGet(1, Flight, j)
            If Flight.Lauf > Laufzahl Then Laufzahl = Flight.Lauf
        Next j
        FileClose(1)

        ' Example: flights are stored up to Lauf 5 and 4 is typed in, so the message names 5 and
        ' the old number is restored.
        If Laufzahl > Val(TFlightzahl.Text) Then
            Dim MB_Text As String
            MB_Text = res("649") & " " & Laufzahl.ToString & "!"
            i = MsgBox(MB_Text, 64, "Master of Tournaments©")
            TFlightzahl.Text = LetzteFlightNr.ToString
            Exit Sub
        End If

        T = GridStart.Rows(GridStart.RowCount - 1).Cells.Item(0).Value
        If Val(TFlightzahl.Text) = 0 Then
            TFlightzahl.Text = CStr(LetzteFlightNr)
            Exit Sub
        End If

        LetzteFlightNr = Val(TFlightzahl.Text)
        Select Case T
            ' The grid shows fewer flights than requested, so it is rebuilt for the new count.
            Case Is < LetzteFlightNr
                ' Anzahlflights_ändern
                Call ErstelleGridstart(LetzteFlightNr)
            Case Is > LetzteFlightNr

                Dim k As Short
                ' Searches upward for the last row of the new final flight. Rows after k belong to
                ' flights that are dropped.
                For k = GridStart.RowCount - 1 To 0 Step -1
                    If Val(GridStart.Rows(k).Cells.Item(0).Value) = LetzteFlightNr Then Exit For
                Next k

                ' A non-empty column 6 means a name is placed in a dropped row. One Yes/No
                ' question (292 is Yes/No with a question icon and No as default) covers all such
                ' rows. No takes LetzteFlightNr back from the grid and leaves the rows in place.
                For j = k + 1 To GridStart.RowCount - 1
                    If GridStart.Rows(j).Cells.Item(6).Value <> "" Then
                        Dim MB_Text As String
                        MB_Text = res("430")
                        If MsgBox(MB_Text, 292, "Master of Tournaments©") = MsgBoxResult.No Then
                            LetzteFlightNr = GridStart.Rows(GridStart.RowCount - 1).Cells.Item(0).Value
                            Exit Sub
                        Else
                            Exit For
                        End If
                    End If
                Next j


                ' The count is fixed before removal because RowCount shrinks, and each pass
                ' removes index k+1 as the next row moves up. Example: 12 rows and k = 7 give four
                ' removals, leaving rows 0 to 7. Names in removed rows are handed to
                ' Transfer_StartName first.
                Dim iAnzRows As Short = (GridStart.RowCount - 1)
                For j = k + 1 To iAnzRows
                    If GridStart.Rows(k + 1).Cells.Item(6).Value <> "" Then
                        Transfer_StartName(k + 1)
                    End If
                    GridStart.Rows.RemoveAt(k + 1)

                Next j
        End Select

        Dim ItemRow, ItemCol As Short
        ' Relabels the last row only when AktuelleMarkierung reports no current mark. Then the
        ' final row is labelled and ChangeStart is set.
        If AktuelleMarkierung(ItemRow, ItemCol) = False Then
            BeschrifteNeueReihe(GridStart.RowCount - 1)
        End If
        LetzteFlightNr = Val(TFlightzahl.Text)
        BeschrifteLetzteReihe()

        ChangeStart = True
    End Sub

    ''' <summary>
    ''' Builds a label for the game types of classes A to F. Turnierart 0 reads the SpArt fields and
    ''' any other value reads the SpArtE fields. Consecutive equal entries form one run: tmparr
    ''' holds its type, and tmpx and tmpz hold its first and last class index, with runs counted
    ''' from 1.
    ''' </summary>
    Public Function Startlist_Spielart(ByVal Tage As DatumTyp) As String
        Dim tmp(5) As String
        Dim tmpx1, tmpx2 As String
        Dim tmparr(1) As String
        Dim tmpx(1) As Short
        Dim tmpz(1) As Short
        Dim KlassenStr1 As Object = New Object() {"A", "B", "C", "D", "E", "F"}
        Dim i As Short

        If Tage.Turnierart = 0 Then
            tmp(0) = Tage.SpArt_0
            tmp(1) = Tage.SpArt_1
            tmp(2) = Tage.SpArt_2
            tmp(3) = Tage.SpArt_3
            tmp(4) = Tage.SpArt_4
            tmp(5) = Tage.SpArt_5
        Else
            tmp(0) = Tage.SpArtE_0
            tmp(1) = Tage.SpArtE_1
            tmp(2) = Tage.SpArtE_2
            tmp(3) = Tage.SpArtE_3
            tmp(4) = Tage.SpArtE_4
            tmp(5) = Tage.SpArtE_5
        End If
        tmpx1 = tmp(0)
        tmpx(1) = 0

        Dim Platz As Short = 1
        tmparr(1) = tmp(0)
        For i = 1 To 5
            ' Only neighbouring classes are merged, because each entry is compared with the type
            ' of the previous run. Example: X, X, Y, Y, Y, X gives runs 0-1, 2-4 and 5-5, so the
            ' result is Klasse A - B: Art(X), Klasse C - E: Art(Y), Klasse F: Art(X).
            If tmp(i) <> tmpx1 Then
                Platz = Platz + 1
                ReDim Preserve tmparr(Platz), tmpx(Platz), tmpz(Platz)
                tmparr(Platz) = tmp(i)
                tmpx(Platz) = i
                ' Closes the previous run at the class before this one. The last run is closed at
                ' class index 5 after the loop.
                tmpz(Platz - 1) = i - 1
                tmpx1 = tmp(i)
            End If
        Next i
        tmpz(Platz) = 5

        ' All six classes share one type, so only the type text is returned, without class names.
        If Platz = 1 Then
            Startlist_Spielart = Art(tmpx1)
            Exit Function
        End If

        For i = 1 To Platz
            If tmpx(i) = tmpz(i) Then
                tmpx2 = "Klasse " & KlassenStr1(tmpx(i))
            Else
                tmpx2 = "Klasse " & KlassenStr1(tmpx(i)) & " - " & KlassenStr1(tmpz(i))
            End If

            Startlist_Spielart = Startlist_Spielart & tmpx2 & ": " & Art(tmparr(i)) & ", "

        Next i

        ' Removes the trailing comma and space added after the last run.
        Startlist_Spielart = VB.Left(Startlist_Spielart, Len(Startlist_Spielart) - 2)

    End Function


    Private Sub B_NeueMannschaft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_NeueMannschaft.Click
        neueMannschaft()

    End Sub

    Private Sub B_Ändern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Ändern.Click
        änderMannschaft()
    End Sub
    Private Sub B_Abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ErneuereButtons()


    End Sub

    ''' <summary>
    ''' Resets the team buttons. New is always enabled, Change and Delete only when ComboBox1 holds
    ''' teams, and both action flags are cleared.
    ''' </summary>
    Public Sub ErneuereButtons()
        B_NeueMannschaft.Enabled = True
        If ComboBox1.Items.Count > 0 Then
            B_Ändern.Enabled = True
            B_lösch.Enabled = True
            Sperre(True)
        Else
            B_Ändern.Enabled = False
            B_lösch.Enabled = False
        End If
        Aktion_Änder = False
        Aktion_Neu = False
    End Sub


    Private Sub B_lösch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_lösch.Click
        Dim MB_Message, MB_Title As String
        Dim Iautom As Boolean
        Dim lvItem As ListViewItem
        ' The team number comes from the ImageKey of the LV_List2 item whose text matches the
        ' selected team name. With no match, TeamNr stays 0.
        lvItem = LV_List2.FindItemWithText(Me.ComboBox1.Items.Item(Me.ComboBox1.SelectedIndex).ToString)
        Dim TeamNr As Short
        If lvItem IsNot Nothing Then
            With lvItem
                TeamNr = CShort(Val(.ImageKey))
            End With
        End If
        Dim Team As MannschaftTyp
        Dim i As Short

        FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(Team))
        Dim loopTo As Short = CType(LOF(1) / Len(Team), Short)
        For i = 1 To loopTo
            FileGet(1, Team, i)
            ' Deletion is refused as soon as any record of this team has a GesBrutto other than 0
            ' and 10000.
            If Team.MannNR = TeamNr And Team.GesBrutto <> 0 And Team.GesBrutto <> 10000 Then
                MB_Message = res("636")
                MB_Title = res("115")
                MsgBox(MB_Message, 64, MB_Title)
                FileClose(1)
                Exit Sub
            End If
        Next i
        FileClose(1)

        ' Asks for confirmation with the team name between » and « (Chr(187), Chr(171)). 36 is
        ' Yes/No with a question icon.
        MB_Message = res("637") & vbCr & Chr(187) & RTrim(ComboBox1.Text) & Chr(171) & "?"
        MB_Title = res("115")
        If MsgBox(MB_Message, 36, MB_Title) = MsgBoxResult.No Then Exit Sub

        Refresh()
        LöschMannschaft(TeamNr)
        ComboBox1.Items.Clear() : Tod("Kopie.dat")

        ' Copies every record of the other teams into Kopie.dat under consecutive record numbers
        ' j, so the gap left by the deleted team closes.
        FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(Team))
        FileOpen(2, "Kopie.dat", OpenMode.Random, , , Len(Team))
        Dim j As Short
        Dim loopTo1 As Short = CType(LOF(1) / Len(Team), Short)
        For i = 1 To loopTo1
            FileGet(1, Team, CInt(i))
            If Team.MannNR <> TeamNr Then
                j = CType(j + 1, Short)
                FilePut(2, Team, j)
            End If
        Next i
        FileClose(1) : FileClose(2)

        Tod("Mannschaft." & File)
        ' With no records left, the copy is not renamed, so Mannschaft.<File> no longer exists.
        If j > 0 Then Rename("Kopie.dat", "Mannschaft." & File)

        ' Also deletes the team's rows from the database table, keyed by the numeric value of File
        ' and the team number.
        command.CommandText = "DELETE * FROM Mannschaft WHERE FileNr = " & CStr(Val(File)) & " and MannNr = " & CStr(TeamNr) & ""
        command.ExecuteNonQuery()

        ' Reloads the data and ComboBox1, selects the first team if there is one, resets the
        ' buttons and sets GChange.
        Initialisiere(Iautom, False) : IniPfeil(0)
        FülleCombo()
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        ErneuereButtons()
        GChange = True

    End Sub


    ''' <summary>
    ''' Saves the pending line-up changes of the shown team when the combo is clicked, before
    ''' another team can be picked.
    ''' </summary>
    Private Sub ComboBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseClick
        If GChange Then
            GChange = False
            Command6V = True
            speicherMannschaft()
        End If
    End Sub

    ' The team whose line-up GridStart shows (index in ComboBox1). Its pending moves are saved under it
    ' before the grid shows another team, however that team is picked: Mono raises no MouseClick when an
    ' item is picked from the drop-down.
    Private GezeigteMannschaft As Integer = -1

    ''' <summary>
    ''' Shows the selected team's line-up. It saves the previous team's pending changes under that
    ''' team's own index and rebuilds the grid unless OhneNeueStartgrid is set. It then fills the
    ''' grid from Mannflight.dat and Mannschaftliste and locks rows that already appear in
    ''' Spiel.dat.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim Flight As MannFlightTyp
        Dim TeamNr As Integer
        Dim lvItem As ListViewItem
        Dim i, j, k As Short
        Dim Zeile, Spalte As Integer

        If Aktion_Änder Then Exit Sub
        ErneuereButtons()
        ' The index check stops a reselection of the same team from saving, and -1 means no team
        ' has been shown yet.
        If GChange And GezeigteMannschaft >= 0 And GezeigteMannschaft <> ComboBox1.SelectedIndex Then
            GChange = False
            Command6V = True
            speicherMannschaft(GezeigteMannschaft)
        End If
        GezeigteMannschaft = ComboBox1.SelectedIndex
        If OhneNeueStartgrid = False Then
            GridStart.Rows.Clear()
            Call ErstelleGridstart(LetzteFlightNr)
            RenoviereNamenliste()
            OhneNeueStartgrid = False
        End If
        lvItem = LV_List2.FindItemWithText(ComboBox1.Items.Item(ComboBox1.SelectedIndex).ToString)

        If lvItem Is Nothing = False Then
            TeamNr = CInt(Val(lvItem.ImageKey))
        End If

        ' For each flight record of this team, the first row whose column 9 equals its Lauf is
        ' found. Every Mannschaftliste entry from 1 to LaufM with the record's TeamNr then fills
        ' the following rows in turn, one row per entry.
        FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(Flight))
        Dim loopTo As Short = CType(LOF(1) / Len(Flight), Short)
        For i = 1 To loopTo
            FileGet(1, Flight, i)
            If Flight.MannNR = TeamNr Then
                For j = 0 To (GridStart.RowCount - 1)
                    If Val(GridStart.Rows(j).Cells.Item(9).Value) = Flight.Lauf Then
                        Dim z As Short
                        z = j
                        ' Delete is enabled when the team has a flight record whose Lauf is shown.
                        ' It is disabled again below if the team already has results.
                        B_lösch.Enabled = True

                        Dim loopTo1 As Short = LaufM
                        For k = 1 To loopTo1
                            If Mannschaftliste(k).TeamNr = Flight.TeamNr Then

                                Dim l As Integer = k

                                GridStart.Rows(z).Cells.Item(1).Value = Mannschaftliste(l).G0
                                GridStart.Rows(z).Cells.Item(2).Value = Mannschaftliste(l).G1
                                GridStart.Rows(z).Cells.Item(3).Value = Mannschaftliste(l).G2
                                GridStart.Rows(z).Cells.Item(4).Value = Mannschaftliste(l).G3
                                GridStart.Rows(z).Cells.Item(5).Value = Mannschaftliste(l).G4
                                GridStart.Rows(z).Cells.Item(6).Value = Mannschaftliste(l).G5
                                GridStart.Rows(z).Cells.Item(7).Value = Mannschaftliste(l).G6
                                GridStart.Rows(z).Cells.Item(8).Value = Mannschaftliste(l).G7
                                z = z + 1
                            End If
                        Next k
                        Exit For
                    End If
                Next j
            End If
        Next i

        FileClose(1)

        ' VB upper bounds are inclusive, so arrS gets one more row and column than the grid. Every
        ' cell starts with zeroed merge data before dgvMergeCol fills it.
        ReDim arrS(GridStart.RowCount, GridStart.ColumnCount)
        For Zeile = 0 To GridStart.RowCount
            For Spalte = 0 To GridStart.ColumnCount
                arrS(Zeile, Spalte) = New C1
                With arrS(Zeile, Spalte)
                    .RowBounded = 0
                    .Teilnehmer = 0
                    .Start = 0
                    .ColBounded = 0
                    .StartC = 0
                    .TeilnehmerC = 0
                End With
            Next
        Next
        ' Column 0 is merged when a flight has more than one participant row. Column 2 is merged
        ' when Team_Einzel returns False for the tournament type.
        If Tage.Teilnehmer > 1 Then
            dgvMergeCol(GridStart, 0, arrS)
        End If
        If Team_Einzel(Tage.Turnierart) = False Then
            dgvMergeCol(GridStart, 2, arrS)
        End If


        Call SortiereNamen()


        Command4.Enabled = True
        If Exists("Spiel.dat") Then
            Dim FileNr As Short = CShort(FreeFile())
            Dim x1, PlayNr As Short
            Dim Rang As Rangtyp


            ' Each row with a name other than -- gets a player number: by name lookup for
            ' Turnierart 0, 1, 2, 6 and 8, otherwise from column 6. A row whose number appears as
            ' a positive Rang.NR in Spiel.dat gets a 1 in column 10 and disables Delete.
            FileOpen(FileNr, "Spiel.dat", OpenMode.Random, , , Len(Rang))
            For i = 0 To GridStart.RowCount - 1
                If GridStart.Rows(i).Cells.Item(1).Value <> "--" Then

                    Select Case Tage.Turnierart

                        Case 0, 1, 2, 6, 8
                            Dim Spielername As String
                            Spielername = GridStart.Rows(i).Cells.Item(1).Value
                            PlayNr = SpielerNr_Name(Spielername, False)
                            ' The name is written back to the cell after the lookup.
                            GridStart.Rows(i).Cells.Item(1).Value = Spielername

                        Case Else
                            PlayNr = Val(GridStart.Rows(i).Cells.Item(6).Value)
                    End Select


                    Dim loopTo2 As Short = CType(LOF(FileNr) / Len(Rang), Short)
                    For x1 = 1 To loopTo2
                        FileGet(FileNr, Rang, x1)
                        If Rang.NR > 0 Then
                            If Rang.NR = PlayNr Then
                                GridStart.Rows(i).Cells.Item(10).Value = 1
                                B_lösch.Enabled = False
                            End If
                        End If
                    Next x1
                End If
            Next i
            FileClose(FileNr)

            Dim Index, anzl, n As Short
            Dim found As Boolean

            Index = 0
            anzl = 1
            ' Works in blocks of Tage.Teilnehmer rows. One marked row marks the whole block and
            ' turns it red, shows Label3 and Label5, and disables Command3 and Command4. Example:
            ' with 4 participants and row 6 marked, rows 4 to 7 are locked.
            For i = 0 To (GridStart.RowCount - 1) Step Tage.Teilnehmer
                found = False
                For n = CShort(i) To CShort(i + Tage.Teilnehmer - 1)
                    If Val(GridStart.Rows(n).Cells.Item(10).Value) = 1 Then found = True
                Next n

                If found = True Then
                    Label3.Visible = True
                    Label5.Visible = True
                    Command3.Enabled = False
                    Command4.Enabled = False

                    For n = CShort(i) To CShort(i + Tage.Teilnehmer - 1)
                        GridStart.Rows(n).Cells(10).Value = 1
                        GridStart.Rows(n).DefaultCellStyle.ForeColor = Color.Red
                    Next n
                End If

            Next i
        End If
    End Sub

    Private Sub TStreichergebnis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TStreichergebnis.LostFocus
        Dim MB_Text As String
        Dim MB_Titel As String
        Dim i As Integer

        ' The number of discarded results must stay below the flight count, so 6 flights allow at
        ' most 5. Otherwise the box is set to 0 and gets the focus back.
        If Val(TStreichergebnis.Text) >= Val(TFlightzahl.Text) Then
            MB_Text = res("129")
            MB_Titel = "Master of Tournaments©"
            i = MsgBox(MB_Text, 64, MB_Titel)
            With TStreichergebnis
                .Text = "0" : .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' With one participant per flight, rows are sorted by column 5 ascending and columns 0 and 9
    ''' are renumbered from 1, so each row becomes its own flight in the new order. Errors are
    ''' passed over by On Error Resume Next.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        On Error Resume Next

        Dim Start As Short

        If Teilnehmer = 1 Then
            With GridStart
                .Sort(.Columns(5), System.ComponentModel.ListSortDirection.Ascending)
                Dim loopTo As Short = (.RowCount - 1)
                For Start = 0 To loopTo
                    .Rows(Start).Cells.Item(0).Value = Start + 1
                    .Rows(Start).Cells.Item(9).Value = Start + 1
                Next Start
            End With
        Else

        End If
        Cursor.Current = Cursors.Default
        GChange = True
    End Sub

    Private Sub FMannschaft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim x As Short = CShort(e.Cancel)
        ' A close that does not come from a command is sent through Command10, so closing takes the
        ' same path as that button.
        If UnloadperCommand = False And ITErfolg Then
            Command10.PerformClick()
        End If
    End Sub

    Private Sub ComboSortiere_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSortiere.SelectedIndexChanged

        SortiereNamen()
    End Sub

    ''' <summary>
    ''' Any edit of the discard count sets ChangeStart.
    ''' </summary>
    Private Sub TStreichergebnis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStreichergebnis.TextChanged
        ChangeStart = True
    End Sub

    ''' <summary>
    ''' MouseDown runs before Click, so pending line-up changes are saved before neueMannschaft
    ''' starts a new team.
    ''' </summary>
    Private Sub B_NeueMannschaft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles B_NeueMannschaft.MouseDown
        If GChange Then
            GChange = False
            Command6V = True
            speicherMannschaft()
        End If
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so each time Timer1 is enabled it starts at most one new
    ''' team.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        neueMannschaft()
    End Sub

End Class
