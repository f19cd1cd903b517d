' Prints blank entry sheets for a chosen course and keeps a start grid's row selection in step
' with its checkbox column. Button5_Click asks for a printer, resets the shared page state
' (LaufSc, m_CurrentPage) and then either prints PD_Erfassung directly or shows it in a preview
' dialog. PD_Erfassung_QueryPageSettings runs before each page and picks A4 landscape or A5
' portrait to match RB_ErfassA4, while PD_Erfassung_PrintPage uses LaufSc to carry on from the
' last sheet drawn. The flag gesperrt stops GridStart_SelectionChanged from reapplying the
' checkboxes while Command11_Click clears them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of entry sheets to print; the print loop runs up to its Value.
    ''' </summary>
    Friend WithEvents ZahlBögen As System.Windows.Forms.NumericUpDown
    Friend WithEvents PD_Erfassung As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Looks up the player's Stamm, Geschlecht and XAlter values and passes them to TeamHcp2001 as
    ''' a one-slot team. It returns fitstart only when TeamHcp2001 leaves CompLp True, otherwise 0,
    ''' so 0 also comes back when no row matches.
    ''' </summary>
    Public Function PlatzNummer(ByVal Spielernummer As Integer) As Integer
        command.CommandText = "Select Stamm, Geschlecht, XAlter from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & Spielernummer & ""
        dataReader = command.ExecuteReader()

        Dim Stammverein() As Single
        Dim HCPSpieltag() As Single
        Dim StartbereitTeam() As Short
        Dim GeschlechtTeam() As Short
        Dim AlterX() As Short
        Dim dummy As String
        Dim fitstart As Short
        Dim LastScore As Short
        Dim TurBesatzV As Short
        Dim CompLp As Boolean
        Dim ResultR As Single
        While dataReader.Read
            ' The arrays are rebuilt for each row, so with several matching rows only the last
            ' row's call decides the result.
            ReDim Stammverein(1)
            ReDim HCPSpieltag(1)
            ReDim GeschlechtTeam(1)
            ReDim AlterX(1)
            ReDim StartbereitTeam(1)
            Stammverein(0) = dataReader.Item("Stamm")
            GeschlechtTeam(0) = dataReader.Item("Geschlecht")
            ' A null XAlter is passed on as 0.
            AlterX(0) = IIf(Not DBNull.Value.Equals(dataReader.Item("XAlter")), dataReader.Item("XAlter"), 0)
            ResultR = TeamHcp2001(CompLp, 1, StartbereitTeam, Stammverein, HCPSpieltag, 0, GeschlechtTeam, AlterX, dummy, fitstart, LastScore, TurBesatzV, False, False, False)
        End While
        dataReader.Close()
        If CompLp = False Then Return 0
        Return fitstart
    End Function

    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        Dim row As DataGridViewRow

        ' Set while the rows change so GridStart_SelectionChanged does not copy the old checkbox
        ' values back onto the selection.
        gesperrt = True
        With GridStart
            For Each row In .Rows
                .Rows(row.Index).Selected = False
                .Rows(row.Index).Cells(.ColumnCount - 1).Value = False
            Next
        End With
        gesperrt = False
        Command9.Enabled = False
        Option2.Enabled = False
        Option1.Checked = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ScoreChoose = False
        ScoreTreffer = 0

        With PrintDialog1
            .AllowSomePages = False
            .AllowSelection = False
            .AllowPrintToFile = False
            .AllowCurrentPage = False
            .PrinterSettings.Copies = 1
            .ShowHelp = True
            Dim Result As DialogResult
            Result = .ShowDialog()
            If Result <> Windows.Forms.DialogResult.OK Then Exit Sub
            PrinterName = .PrinterSettings.PrinterName
            .Document = PD_Erfassung
        End With

' Every run starts from sheet 1 with the page counter at zero, because PrintPage reads both values
' to know where to resume.
Paperdruck:
        Refresh()
        ScoreChoose = True
        LaufSc = 1
        PD_Erfassung.DocumentName = "Erfassungsbogen"
        Spielanalyse = True
        m_CurrentPage = 0
        On Error GoTo Err_Print
        ' Orientation is set before printing starts because it holds for the whole print job.
        If PrinterName <> "" Then PD_Erfassung.PrinterSettings.PrinterName = PrinterName
        ' Die Ausrichtung der Seite gilt für den ganzen Druck (Mono legt sie beim Druckbeginn fest)
        DruckFormat(PD_Erfassung, RB_ErfassA4.Checked)
        If PrinterTrue Then
            PD_Erfassung.Print()
        Else
            With FDruckertest
                .PrintPreviewControl1.Document = PD_Erfassung
                .PrintPreviewControl1.Show()
                .ShowDialog()
            End With
        End If
        Spielanalyse = False
        Exit Sub
' Any runtime error after On Error shows the res(322) text with the critical icon (style 16) and
' clears Spielanalyse.
Err_Print:
        Dim msgstyle As Integer
        Dim msgtitle As String
        Dim P_Error As String
        P_Error = res(322)
        msgstyle = 16
        msgtitle = "Master of Tournaments©"
        Dim erg As Long
        erg = MsgBox(P_Error, msgstyle, msgtitle)
        Spielanalyse = False
    End Sub

    ''' <summary>
    ''' Draws one page. On A4 (zähler 1 and 2) two sheets go on each page; on A5 one sheet goes on
    ''' each page. With ZahlBögen = 5 on A4, page 1 draws sheets 1–2 and sets LaufSc = 3, page 2
    ''' draws 3–4, and page 3 draws 5 and ends.
    ''' </summary>
    Private Sub PD_Erfassung_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Erfassung.PrintPage
        Dim PlayerArray(4) As Short
        Cursor.Current = Cursors.WaitCursor
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        m_CurrentPage = m_CurrentPage + 1
        Dim zähler As Short
        zähler = 1
        Dim PlayerDatei As Integer
        Dim DateiPlatz As Integer
        Dim PlatzTemp As New PlatzZuordnungsTyp
        Dim DateiPlatzSize As Integer
        PlayerDatei = FreeFile()
        ' Searches the random-access records for the course whose PNr equals the ImageKey of the
        ' list item named by ComboBox2. If nothing matches, PlatzTemp keeps the last record read.
        FileOpen(PlayerDatei, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzTemp))
        DateiPlatzSize = LOF(PlayerDatei) / Len(PlatzTemp)
        Dim PlatzWahl As ListViewItem
        For DateiPlatz = 1 To DateiPlatzSize
            FileGet(PlayerDatei, PlatzTemp, DateiPlatz)
            PlatzWahl = LV_List2.FindItemWithText(ComboBox2.Items(ComboBox2.SelectedIndex).ToString)
            If PlatzWahl IsNot Nothing Then
                If PlatzTemp.PNr = Val(PlatzWahl.ImageKey) Then Exit For
            End If
        Next
        FileClose(PlayerDatei)
        Dim DatumTemp As New DatumTyp
        FileOpen(PlayerDatei, "Datum.dat", OpenMode.Random, , , Len(DatumTemp))
        ' Record 1 decides whether the 9-hole sheet layout or the normal layout is drawn.
        FileGet(PlayerDatei, DatumTemp, 1)
        FileClose(PlayerDatei)
        Dim I As Short
        For I = LaufSc To ZahlBögen.Value
            If DatumTemp._9Lochturnier Then ZeichneErfassung_9(ev, PlatzTemp, zähler) Else ZeichneErfassung(ev, PlatzTemp, zähler)
            If I < ZahlBögen.Value Then
                If RB_ErfassA4.Checked = True Then
                    If zähler = 2 Then
                        ev.HasMorePages = True
                        ' Saves the next sheet to draw, because PrintPage is called again for the
                        ' next page.
                        LaufSc = I + 1
                        Exit Sub
                    End If
                    zähler = zähler + 1
                Else
                    LaufSc = I + 1
                    ev.HasMorePages = True
                    Exit Sub
                End If
            End If
        Next
        ev.HasMorePages = False
        ' Reset after the last sheet so later print runs start clean.
        LaufSc = 0
        m_CurrentPage = 0
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Chooses the paper for each page. It uses the first paper size the printer reports with the
    ''' wanted kind and leaves the default if no size matches. It then stores the printable area in
    ''' millimetres and zeroes the left and top margins.
    ''' </summary>
    Private Sub PD_Erfassung_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Erfassung.QueryPageSettings
        Dim PKind As System.Drawing.Printing.PaperKind
        If RB_ErfassA4.Checked Then
            PKind = Printing.PaperKind.A4
            e.PageSettings.Landscape = True

        Else
            PKind = Printing.PaperKind.A5
            e.PageSettings.Landscape = False

        End If
        Dim I As Short
        For I = 0 To PD_Erfassung.PrinterSettings.PaperSizes.Count - 1
            If PD_Erfassung.PrinterSettings.PaperSizes.Item(I).Kind = PKind Then
                e.PageSettings.PaperSize = PD_Erfassung.PrinterSettings.PaperSizes.Item(I)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        ' PrintableArea is given in hundredths of an inch, and Zoll100toMM converts it to
        ' millimetres to match the Millimeter page unit.
        DinA4Breite = RechteckL.Width * Zoll100toMM
        DinA4Höhe = RechteckL.Height * Zoll100toMM
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With
    End Sub

    ''' <summary>
    ''' Makes each row selected exactly when its last-column checkbox value is True.
    ''' </summary>
    Private Sub GridStart_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridStart.SelectionChanged
        If gesperrt = True Then Exit Sub
        Dim row As DataGridViewRow
        With GridStart
            For Each row In .Rows
                .Rows(row.Index).Selected = .Rows(row.Index).Cells(.ColumnCount - 1).Value
            Next
        End With
    End Sub

    Private Sub GridStart_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Same setup as for the entry sheets, but the labels always use A4 portrait.
    ''' </summary>
    Private Sub PD_Labels_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Labels.QueryPageSettings
        e.PageSettings.Landscape = False
        Dim I As Short
        For I = 0 To PD_Labels.PrinterSettings.PaperSizes.Count - 1
            If PD_Labels.PrinterSettings.PaperSizes.Item(I).Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Labels.PrinterSettings.PaperSizes.Item(I)
                Exit For
            End If
        Next
        Druckbereich(e.PageSettings)
        RechteckL = e.PageSettings.PrintableArea
        DinA4Breite = RechteckL.Width * Zoll100toMM
        DinA4Höhe = RechteckL.Height * Zoll100toMM
        With e.PageSettings.Margins
            .Left = 0
            .Top = 0
        End With

    End Sub
End Class
