' Handles the label-layout and hole-match scorecard parts of the label form. Clicking a grid row
' toggles the selection of every row in that team and enables the print controls. Label layouts
' are loaded, saved, created and deleted in the Labeldat table through the shared command and
' reader. The PD_ScoreLoch print job walks the selected start groups and draws one scorecard per
' group. Layout values are stored in the table as hundredths and shown in the spinners as whole
' units. Printing relies on StartSC, LaufSc and m_CurrentPage keeping their values between
' PrintPage calls, while QueryPageSettings fixes the paper and the print area in millimetres
' before each page.
#Region "Imports"
Imports System.Drawing.Printing
Imports System.Data.OleDb
#End Region
Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form
#Region "Declarations"
    ''' <summary>
    ''' Message-box fields shared by the handlers below: Mldg holds the text, Stil the style flags
    ''' as a string, Titel the caption and Antwort the result.
    ''' </summary>
    Dim Antwort As Long
    Dim Titel, Stil As String
    Dim Mldg As String

    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
#End Region
#Region "selektiere Kd"
    ''' <summary>
    ''' Toggles the selection of every grid row whose team number matches the clicked row, so a team
    ''' is selected or cleared as a whole, and the last column mirrors each row's selected state.
    ''' Header clicks (RowIndex -1) and rows with a blank team number are ignored.
    ''' </summary>
    Private Sub GridStart_CellMouseClick(ByVal sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridStart.CellMouseClick
        Dim gr As DataGridViewRow
        Dim ID As Short
        If e.RowIndex = -1 Then Exit Sub
        If Trim(GridStart.Rows(e.RowIndex).Cells(MannschaftsNr).Value) = "" Then Exit Sub
        ID = Val(GridStart.Rows(e.RowIndex).Cells(MannschaftsNr).Value)
        ' gesperrt stays True while rows are being toggled and is cleared before the controls are
        ' re-evaluated.
        gesperrt = True
        If e.RowIndex > -1 Then
            With GridStart
                For Each gr In GridStart.Rows
                    If Val(.Rows(gr.Index).Cells(MannschaftsNr).Value) = ID Then
                        ' The state is flipped rather than set, so clicking any member of an
                        ' already selected team deselects all its rows.
                        .Rows(gr.Index).Selected = Not (.Rows(gr.Index).Selected)
                        .Rows(gr.Index).Cells(.ColumnCount - 1).Value = .Rows(gr.Index).Selected
                    End If
                Next gr
            End With
        End If
        gesperrt = False
        prüfSelection()
    End Sub
    ''' <summary>
    ''' Enables the print button and Option2 only when at least one row is selected and DemoVers is
    ''' False; otherwise the choice falls back to Option1. Command1 and Command11 follow Command9's
    ''' state.
    ''' </summary>
    Sub prüfSelection()
        If GridStart.SelectedRows.Count() > 0 And DemoVers = False Then
            Command9.Enabled = True
            With Option2
                .Enabled = True : .Checked = True
            End With
        Else
            Command9.Enabled = False
            Option2.Enabled = False
            Option1.Checked = True
        End If
        Command1.Enabled = Command9.Enabled
        Command11.Enabled = Command9.Enabled
    End Sub
#End Region
#Region "Platzfarbe"
    ''' <summary>
    ''' Looks up the player by name in the current file and tournament and works out that one
    ''' player's handicap through TeamHcp2001, with count 1 and the arrays filled only at index 0.
    ''' When that succeeds, it returns the tee colour text of course PNr. It returns an empty string
    ''' when no row matches or the handicap fails, and with several matching rows the last one
    ''' decides. PNr is ByRef, so its value after these calls is what the caller's array holds.
    ''' </summary>
    Private Function Platzfarbe(ByVal SpName As String, ByRef PNr As Short, Optional ByVal Kurz As Boolean = False) As String
        Dim Dat As New PlatzZuordnungsTyp
        Dim HcpOk As Boolean
        Dim HCPWert As Single
        Dim Department, Wettk As Short
        Dim XAlter(3) As Short

        Dim SpielerNr(3) As Short
        Dim Geschlecht(3) As Short
        Dim HCPAll(3) As Single
        Dim Stamm(3) As Single
        Dim Altersklasse1 As String

        Platzfarbe = ""

        command.CommandText = "Select Nr, Stamm, Geschlecht, XAlter from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Name = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@Name", SpName)
        dataReader = command.ExecuteReader
        command.Parameters.Clear()
        Do While dataReader.Read
            SpielerNr(0) = CShort(dataReader.Item("Nr"))
            Stamm(0) = CSng(dataReader.Item("Stamm"))
            Geschlecht(0) = CShort(dataReader.Item("Geschlecht"))
            ' A null XAlter is read as 0.
            XAlter(0) = CShort(IIf(System.DBNull.Value.Equals(dataReader.Item("XAlter")) = False, dataReader.Item("XAlter"), 0))

            HCPWert = TeamHcp2001(HcpOk, 1, SpielerNr, Stamm, HCPAll, 0, Geschlecht, XAlter, Altersklasse1, PNr, Department, Wettk, False, False, False)
            If HcpOk Then
                HolePlatzDat(PNr, Dat)
                Platzfarbe = Schreib_Farbe(Dat.Farbe, Kurz)
            Else
                Platzfarbe = ""
            End If
        Loop
        dataReader.Close()
    End Function
#End Region
#Region "Neue Labels erzeugen"
    ''' <summary>
    ''' Copies the chosen layout into the spinners. Margins and gap are stored in hundredths, so 250
    ''' shows as 2.5. It then marks that layout as the active one and redraws the labels.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        command.CommandText = "SELECT * FROM Labeldat WHERE LabelName = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@LabelName", ComboBox1.Text)
        dataReader = command.ExecuteReader
        command.Parameters.Clear()
        Do While dataReader.Read
            SpinnRechts.Value = dataReader.Item("Rechts") / 100
            SpinnOben.Value = dataReader.Item("Oben") / 100
            SpinnZeile.Value = dataReader.Item("Zeilen")
            SpinnSpalte.Value = dataReader.Item("Spalten")
            SpinnZwischen.Value = dataReader.Item("Zwischen") / 100
            If CBool(dataReader.Item("LetzteReihe")) = True Then
                Check1.CheckState = CheckState.Checked
            Else
                Check1.CheckState = CheckState.Unchecked
            End If
        Loop
        dataReader.Close()
        ' Clearing every Aktiv flag first and then setting the chosen one leaves only that layout
        ' active.
        command.CommandText = "Update Labeldat set Aktiv = false"
        command.ExecuteNonQuery()
        command.CommandText = "Update Labeldat set Aktiv = True " & "WHERE LabelName = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@LabelName", ComboBox1.Text)
        command.ExecuteNonQuery()
        command.Parameters.Clear()
        ZeichneLabels()
    End Sub

    ''' <summary>
    ''' Writes the spinner values back to the layout named in the combo box. Margins and gap are
    ''' multiplied by 100 to match the stored hundredths, so 2.5 is saved as 250.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ultima As Boolean
        ultima = CBool(IIf(Check1.CheckState = CheckState.Checked, True, False))
        command.CommandText = "UPDATE Labeldat set Rechts = " & Val(SpinnRechts.Value * 100) & ", Oben = " & Val(SpinnOben.Value * 100) & ", Zeilen = " & Val(SpinnZeile.Value) & ", Spalten = " & Val(SpinnSpalte.Value) & ", Zwischen = " & Val(SpinnZwischen.Value * 100) & ", LetzteReihe = " & ultima & " WHERE LabelName = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@LabelName", ComboBox1.Text)
        command.ExecuteNonQuery()
        command.Parameters.Clear()
        Mldg = res(476)
        Stil = vbInformation
        Titel = "Master of Tournaments©"
        Antwort = MsgBox(Mldg, Stil, Titel)
    End Sub

    ''' <summary>
    ''' Asks for a new layout name through FTurnier, with MFlag 101 set beforehand, and an empty Tag
    ''' means nothing is created. The new row takes the current spinner values, becomes the only
    ''' active layout, and the list is reloaded. FTurnier is disposed in either case.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ultima As Boolean
        MFlag = 101 : FTurnier.ShowDialog()
        If FTurnier.Tag <> "" Then
            ultima = CBool(IIf(Check1.CheckState = CheckState.Checked, True, False))
            command.CommandText = "Insert INTO Labeldat (Zeilen, Spalten, Zwischen, Rechts, Oben, LetzteReihe, LabelName) VALUES (" & Val(SpinnZeile.Value) & ", " & Val(SpinnSpalte.Value) & ", " & Val(SpinnZwischen.Value * 100) & ", " & Val(SpinnRechts.Value * 100) & ", " & Val(SpinnOben.Value * 100) & ", " & ultima & ", ?)"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@LabelName", CStr(FTurnier.Tag))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
            command.CommandText = "Update Labeldat set Aktiv = false"
            command.ExecuteNonQuery()
            command.CommandText = "Update Labeldat set Aktiv = True " & "WHERE LabelName = ?"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@LabelName", CStr(FTurnier.Tag))
            command.ExecuteNonQuery()
            command.Parameters.Clear()

            Mldg = res(476)
            Stil = vbInformation
            Titel = res(115)
            Antwort = MsgBox(Mldg, Stil, Titel)
            HoleLabel()
        End If
        FTurnier.Dispose()
    End Sub
#End Region
#Region "neue Nummer vergeben"
    ''' <summary>
    ''' Returns one more than the highest Lauf in the named table, reading only the first row of the
    ''' descending sort. An empty table yields 1, and Lauf values 3 and 7 yield 8. The table name
    ''' goes straight into the SQL text.
    ''' </summary>
    Overloads Function neueLaufNr(ByVal Feldname As String) As Integer
        neueLaufNr = 0
        command.CommandText = "SELECT Lauf FROM " & Feldname & " ORDER BY Lauf DESC"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            neueLaufNr = CInt(dataReader.Item("Lauf")) : Exit Do
        Loop
        dataReader.Close()
        neueLaufNr = neueLaufNr + 1
    End Function
#End Region
#Region "Labels drucken"

    ''' <summary>
    ''' Deletes the layout shown in the combo box after a yes/no question whose default is No. When
    ''' the list has only one entry, a notice is shown instead and nothing is deleted, so one layout
    ''' always remains.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.Items.Count = 1 Then
            Mldg = res(477) : Stil = vbInformation : Titel = res(115)
            Antwort = MsgBox(Mldg, Stil, Titel)
            Exit Sub
        End If

        Mldg = res(478) : Stil = CStr(vbQuestion + vbYesNo + vbDefaultButton2) : Titel = res(115)
        If MsgBox(Mldg, Stil, Titel) = vbNo Then Exit Sub

        command.CommandText = "Delete * FROM Labeldat WHERE Labelname = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@LabelName", ComboBox1.Text)
        command.ExecuteNonQuery()
        command.Parameters.Clear()
        HoleLabel()
    End Sub
#End Region

    ''' <summary>
    ''' Resets the page counter so a preview run starts again from page one.
    ''' </summary>
    Private Sub PrintPreviewDialog1_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        m_CurrentPage = 0
    End Sub

    Private Sub PrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintPreviewDialog1.Top = 0
    End Sub
#Region "Drucke Score"
    ''' <summary>
    ''' Prints hole-match scorecards for the selected start groups, one group per card. Rows are
    ''' taken in blocks of Positionen, which is 2 when Turnierart is 0 and 4 otherwise, starting at
    ''' StartSC, which persists between calls. A block is used only if its first row is selected. On
    ''' A4, two cards share a landscape page as Seite 1 and 2; on A5, each card gets its own page.
    ''' </summary>
    Private Sub PD_ScoreLoch_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_ScoreLoch.PrintPage
        Dim Titel, KopfNeu As String
        Dim weg As Boolean
        Dim p, p2 As PlatzZuordnungsTyp
        Dim T1Cnt, T2Cnt As Short
        Dim TeeName() As String
        Dim SpielerName() As String
        Dim PlatzNr() As Short
        Dim i, Index As Short
        Dim Kopf As String
        Dim Mitte As String
        Dim PlaText As String
        Dim Datumszeile, Namenszeile As String
        Dim NurLöcher9 As Boolean
        Dim WeiterJaNein As Boolean
        Dim Positionen As Short
        Dim Seite As Short
        Dim NameProAm1, NameProAm2 As String
        Dim Kurz As String
        Cursor.Current = Cursors.WaitCursor
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        m_CurrentPage += 1
        Seite = 1
        ' On the first page the row cursor and the first-card flag are reset, so each print job
        ' starts at the top of the grid.
        If m_CurrentPage = 1 Then ErstSC = True : StartSC = 0
        Select Case Tage.Turnierart
            Case 0
                Positionen = 2
            Case Else
                Positionen = 4
        End Select

        Kurz = ", "
        Do
            ReDim TeeName(3)
            ReDim SpielerName(3)
            ReDim PlatzNr(3)
            PlaText = ""
            WeiterJaNein = False
            ' Skips whole blocks until one whose first row is selected; running past the last row
            ' ends the job.
            Do
                With GridStart
                    If .Rows(StartSC).Selected Then Exit Do
                    StartSC += Positionen
                    If StartSC >= GridStart.RowCount Then GoTo Ende
                End With
            Loop
            Index = 0
            ' Reads the tee name (column 3), player name (column 4) and course number (column 8)
            ' for each position. A course number of 0 marks the block to be skipped without
            ' drawing.
            For T1Cnt = StartSC To StartSC + Positionen - 1
                TeeName(Index) = RTrim(GridStart.Rows(T1Cnt).Cells(3).Value)
                SpielerName(Index) = GridStart.Rows(T1Cnt).Cells(4).Value
                PlatzNr(Index) = PlatzNummer(Val(GridStart.Rows(T1Cnt).Cells(8).Value))
                If PlatzNr(Index) = 0 Then WeiterJaNein = True
                Index += 1
            Next T1Cnt
            ' After the loop T1Cnt points to the first row of the next block, so T1Cnt - 1 is the
            ' last row of this one.
            StartSC = T1Cnt
            If WeiterJaNein Then GoTo Weiter
            ' When Check2 is ticked, the header is prefixed with the start value from column 2 of
            ' the block's last row.
            If Check2.CheckState = CheckState.Checked Then
                KopfNeu = "Start: " & GridStart.Rows(T1Cnt - 1).Cells(2).Value & " " & res(481) & " · "
            End If
            ' In team formats the card is headed by the two team names from MaxNameProAm, with the
            ' last argument True for Turnierart 3, 4, 5 and 7. A block without a first team name
            ' is passed over.
            If Tage.Turnierart <> 0 Then
                Select Case Tage.Turnierart
                    Case 1, 2
                        NameProAm1 = MaxNameProAm(1, TeeName, SpielerName, False)
                        NameProAm2 = MaxNameProAm(2, TeeName, SpielerName, False)
                    Case 3, 4, 5, 7
                        NameProAm1 = MaxNameProAm(1, TeeName, SpielerName, True)
                        NameProAm2 = MaxNameProAm(2, TeeName, SpielerName, True)
                End Select
                If NameProAm1 = "" Then
                    If StartSC >= GridStart.RowCount Then
                        GoTo Ende
                    Else
                        Continue Do
                    End If
                End If
                If NameProAm2 <> "" Then
                    Mitte = NameProAm1 & ", " & NameProAm2
                Else
                    Mitte = NameProAm1
                End If
                For i = 0 To Index - 1
                    PlaText = PlaText & Platzfarbe(TeeName(i), PlatzNr(i), False) & "/"
                Next i
                If PlaText <> "" Then
                    ' Drops the trailing slash, so "A/B/" becomes "A/B".
                    PlaText = Strings.Left(PlaText, Len(PlaText) - 1)
                End If

                HolePlatzDat(PlatzNr(0), p)
                Titel = RTrim(p.Name)
                Kopf = Platzzeile(ev, KopfNeu & res(214) & " " & KorrigiereTee(p.Nr, GridStart.Rows(T1Cnt - 1).Cells(1).Value) & " · ", Titel, " · Tee: " & PlaText, 8, 130)
                ' Jumps past the single-player header code, which would build the same Kopf again.
                GoTo PrintPar
            Else
                Mitte = ""
                For i = 0 To Positionen - 1
                    ' Positions with an empty name, or a name starting with "-", are left out of
                    ' both the name line and the tee list.
                    If Strings.Left(TeeName(i), 1) <> "" And Strings.Left(TeeName(i), 1) <> "-" Then
                        Mitte = Mitte & _
                        Vor_Nachname(TeeName(i), SpielerName(i), False, False) & Kurz
                        PlaText = PlaText & Platzfarbe(TeeName(i), PlatzNr(i), False) & "/"
                    End If
                Next i
                If PlaText <> "" Then
                    PlaText = Strings.Left(PlaText, Len(PlaText) - 1)
                End If
            End If
            If Mitte = "" Then
                If StartSC >= GridStart.RowCount Then GoTo Ende
                Continue Do
            End If

            ' Removes the trailing separator: Kurz is two characters, so "A, B, " becomes "A, B".
            Mitte = Strings.Left(Mitte, Len(Mitte) - Len(Kurz))

            HolePlatzDat(PlatzNr(0), p)
            Titel = RTrim(p.Name)
            Kopf = Platzzeile(ev, KopfNeu & res(214) & " " & _
              KorrigiereTee(p.Nr, GridStart.Rows(T1Cnt - 1).Cells(1).Value) & " · ", Titel, " · Tee: " & PlaText, 8, 130)

PrintPar:
            ' NurLöcher9 comes from the first position whose course number is above 0: it is True
            ' when that course's Laenge(0) is positive.
            NurLöcher9 = False
            For i = 0 To Positionen - 1
                If PlatzNr(i) > 0 Then
                    HolePlatzDat(PlatzNr(i), p2)
                    If p2.Laenge(0) > 0 Then NurLöcher9 = True
                    Exit For
                End If
            Next i

            Datumszeile = SchreibDat(Tage.Datum, False) & " · " & Turnierart(Tage.Turnierart, Nothing) & " · Lochspiel"
            Namenszeile = Mitte

            ' The 9-hole tournament flag decides which drawing routine lays out the card.
            If Tage._9Lochturnier Then
                ZeichneScoreLoch_9(ev, Positionen, Seite, Datumszeile, Namenszeile, Titel, Kopf, p.Par, p.Vor, p.Nr, TeeName, SpielerName, PlatzNr, PlatzNameNeun(1, p.Platzfolge), PlatzNameNeun(2, p.Platzfolge), NurLöcher9)
            Else
                ZeichneScoreLoch(ev, Positionen, Seite, Datumszeile, Namenszeile, Titel, Kopf, p.Par, p.Vor, p.Nr, TeeName, SpielerName, PlatzNr, PlatzNameNeun(1, p.Platzfolge), PlatzNameNeun(2, p.Platzfolge), NurLöcher9)
            End If

Weiter:
            ' LaufSc counts the blocks handled in this job, including skipped ones.
            LaufSc += 1
            weg = False
            ' Ends the job when no later row has a tee name in column 3.
            For T2Cnt = StartSC To GridStart.RowCount - 1
                If Trim(GridStart.Rows(T2Cnt).Cells(3).Value) <> "" Then
                    weg = True
                End If
            Next T2Cnt
            If weg = False Then GoTo Ende
            If T1Cnt >= GridStart.RowCount Then GoTo Ende
            ' With ScoreChoose set, printing stops once LaufSc reaches ScoreTreffer.
            If ScoreChoose And LaufSc = ScoreTreffer Then GoTo Ende
            ' A skipped block loops on without using a card slot. On A4 the first card takes slot
            ' 1 and the loop continues for slot 2; after slot 2 the page is closed and the next
            ' call starts a new page. On A5 every card ends its page.
            If Not WeiterJaNein Then
                If RB_A4.Checked Then
                    If Seite = 2 Then
                        ev.HasMorePages = True
                        Exit Sub
                    End If
                    Seite += 1
                Else
                    ev.HasMorePages = True
                    Exit Sub
                End If
            End If
        Loop

Ende:
        ' Resetting LaufSc and m_CurrentPage lets the next print or preview start from the
        ' beginning.
        ev.HasMorePages = False
        LaufSc = 0
        m_CurrentPage = 0
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Before each page, picks A4 landscape or A5 portrait depending on RB_A4 and takes the
    ''' matching paper from PD_Score's printer list. If the printer lists no such size, the paper
    ''' stays as it was.
    ''' </summary>
    Private Sub PD_ScoreLoch_QueryPageSettings(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_ScoreLoch.QueryPageSettings
        Dim Papierformat As System.Drawing.Printing.PaperKind
        Dim P As System.Drawing.Printing.PaperSize
        Dim i As Short

        If RB_A4.Checked = True Then
            Papierformat = Printing.PaperKind.A4
            e.PageSettings.Landscape = True
        Else
            Papierformat = Printing.PaperKind.A5
            e.PageSettings.Landscape = False
        End If
        For i = 0 To PD_Score.PrinterSettings.PaperSizes.Count - 1
            P = PD_Score.PrinterSettings.PaperSizes.Item(i)
            If P.Kind = Papierformat Then
                e.PageSettings.PaperSize = PD_Score.PrinterSettings.PaperSizes.Item(i)
                Exit For
            End If
        Next

        ' The printable area is in hundredths of an inch and is converted with Zoll100toMM into
        ' the millimetre sizes DinA4Breite and DinA4Höhe, matching the millimetre PageUnit used in
        ' PrintPage.
        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        With RechteckL
            DinA4Breite = .Width * Zoll100toMM
            DinA4Höhe = .Height * Zoll100toMM
        End With
        ' Zero left and top margins place drawing coordinates relative to the paper edge.
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With
    End Sub
#End Region
End Class
