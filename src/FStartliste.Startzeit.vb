' Manages the start-list form: it resizes the flight grid to an entered flight count, builds a
' text naming the game type per class range, checks the hour and minute start-time boxes, and
' prints or exports the grid as HTML. The StartzeitFormat flag links prüfStartzeit with the hour
' TextChanged handler so reformatting does not move the focus. Printing needs a fixed order: make
' sure Startlst.dat exists, ask for the start data, copy the grid, build and merge DruckGrid, then
' export once as HTML or print once per run. Several menu items only trigger existing buttons, and
' some set a flag first and then close through Command10.
Option Strict Off
Option Explicit On

Imports ValteVio.ModDialog
Imports ValteVio.ModDgv
Imports ValteVio.ModList
Imports ValteVio.My.Resources
Imports VB = Microsoft.VisualBasic

Partial Friend Class FStartliste
    Inherits System.Windows.Forms.Form
    'Verlegte Module-Variablen in Klassen-Variablen
    Private Gelöscht As Boolean 'Verändert sich Grid?
    ''' <summary>
    ''' Passed to FWeb.Startliste_HTML when the HTML start list is produced in Mnu_Druck_Click.
    ''' </summary>
    Private SOHTML As String
    ''' <summary>
    ''' Reset to 1 before each print run in Mnu_Druck_Click.
    ''' </summary>
    Private NrGrid As Short 'Nummer aktuelles Startgrid
    ''' <summary>
    ''' True only while prüfStartzeit writes the padded hour, so TStartzeit_H_TextChanged does not
    ''' jump to the minute box during that write.
    ''' </summary>
    Private StartzeitFormat As Boolean 'Stundenfeld wird formatiert

    Public WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Compares the flight number in the last grid row with TFlightzahl: a higher count builds the
    ''' grid up through ErstelleGridstart, a lower count removes trailing rows, and equal counts
    ''' leave the rows unchanged. The rows are labelled afterwards in every case.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Neue Flights als Leergrid anfügen
        Dim wzeile As String, wtyp As String, wcaption As String
        Dim rtn As Long
        Dim i, zeile, letzlin, ST_Eingabe As Short
        Dim aktZeile, aktSpalte As Short

        ' A zero or non-numeric count is rejected before the grid is read.
        If Val(TFlightzahl.Text) = 0 Then
            wzeile = res("1024") 'Bitte geben Sie eine Flightzahl ein
            wtyp = CStr(MsgBoxStyle.OKOnly + MsgBoxStyle.Information)
            wcaption = "Master of Tournaments©"
            rtn = MsgBox(wzeile, CInt(wtyp), wcaption)
            TFlightzahl.Focus()
            Exit Sub
        End If

        ' Column 0 of the last row holds the highest flight number; GridStart needs at least one
        ' row here.
        letzlin = GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value

        If Val(TFlightzahl.Text) = 0 Then
            TFlightzahl.Text = CStr(letzlin)
            Exit Sub
        End If

        ' Example: the last flight is 5. Entering 8 builds the grid for 8 flights; entering 3
        ' removes the rows of flights 4 and 5.
        Select Case letzlin
            Case Is < CShort(Val(TFlightzahl.Text))
                'Neue Gruppe erstellen
                ErstelleGridstart(CShort(Val(TFlightzahl.Text)))

            Case Is > CShort(Val(TFlightzahl.Text))
                'Grid kürzen
                'Gruppe um welche es sich handelt
                For i = CShort(GridStart.RowCount - 1) To 0 Step -1
                    If Val(GridStart.Rows(CInt(i)).Cells(0).Value) = Val(TFlightzahl.Text) Then Exit For
                Next

                'Wieviel sind zu löschen
                Dim zeilen As Short = CShort(i + 1)
                Dim zeilende As Short = CShort(GridStart.RowCount - 1)

                'Kontrolle ob Allen Namen gelöscht werden sollen
                'Für Kontrolle
                For zeile = zeilen To zeilende
                    If GridStart.Rows(zeile).Cells(8).Value <> "" Then
                        wzeile = res("430")
                        wtyp = CStr(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                        wcaption = "Master of Tournaments©"
                        If MsgBox(wzeile, CInt(wtyp), wcaption) = MsgBoxResult.No Then
                            'Abbruch Flightzahl im TB reseten
                            TFlightzahl.Text = CStr(GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value)
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next

                'Startnamen zuückschreiben
                For ST_Eingabe = CShort(i + 1) To CShort(GridStart.RowCount - 1)
                    If GridStart.Rows(CInt(i + 1)).Cells(8).Value <> "" Then
                        Transfer_StartName(CShort(i + 1))
                    End If
                    GridStart.Rows.RemoveAt(i + 1)
                Next

        End Select

        ' When AktuelleMarkierung returns False, the last row is labelled as a new row.
        If Not AktuelleMarkierung(aktZeile, aktSpalte) Then
            BeschrifteNeueReihe(CShort(GridStart.RowCount - 1))
        End If

        BeschrifteLetzteReihe()
        GChange = True 'Modulevariable Anpassung oder Neuerstellung

    End Sub


    ''' <summary>
    ''' Returns the game-type text for the start list. When Turnierart is 0 it reads the E-suffixed
    ''' fields, otherwise the plain ones. NettoKl updates the class counts in KlTn and maxklasse
    ''' takes the largest. Neighbouring classes with the same entry in art_clear are then joined
    ''' into ranges named by letters A-F. Example: maxklasse 3 with types X, X, Y gives "&lt;res
    ''' 167&gt; A - B: Art(X), &lt;res 167&gt; C: Art(Y)".
    ''' </summary>
    Function Startlist_Spielart(ByVal Tage As DatumTyp) As String

        Dim zähler, j, k, maxklasse, anzKl As Short, ArtText, akt_art As String
        Dim ArtKl As Boolean, Tn(6) As Single, anzfeld(6) As Single
        Dim art_clear(5) As String, AKl(1) As String, KlVon(1) As Short, KlBis(1) As Short, KlTn(2) As Short

        ArtKl = False
        Dim Strich() As String = {"A", "B", "C", "D", "E", "F"}
        Dim datum As String = Tage.Datum 'Globaler Variablen zuweisen

        ' Each count starts at 1, so maxklasse is at least 1 if NettoKl leaves the counts
        ' unchanged.
        For i = 0 To 2
            KlTn(i) = 1
        Next
        If Tage.Turnierart = 0 Then
            If Tage.KlasseE = 3 Then
                NettoKl(ArtKl, anzKl, KlTn(2), Tn, anzfeld, Tage.KlHandiE_m, datum)
                k = KlTn(2)
            Else
                NettoKl(ArtKl, anzKl, KlTn(0), Tn, anzfeld, Tage.KlHandiE_m, datum)
                If Tage.Klasse = 1 Then k = KlTn(0)
                NettoKl(ArtKl, anzKl, KlTn(1), Tn, anzfeld, Tage.KlHandiE_f, datum)
                If Tage.Klasse = 2 Then k = KlTn(1)
            End If
            For i = 0 To 2
                If KlTn(i) > maxklasse Then maxklasse = KlTn(i)
            Next
            art_clear(0) = Tage.SpArtE_0
            art_clear(1) = Tage.SpArtE_1
            art_clear(2) = Tage.SpArtE_2
            art_clear(3) = Tage.SpArtE_3
            art_clear(4) = Tage.SpArtE_4
            art_clear(5) = Tage.SpArtE_5
        Else
            If Tage.Klasse = 3 Then
                NettoKl(ArtKl, anzKl, KlTn(2), Tn, anzfeld, Tage.KlHandi_m, datum)
                k = KlTn(2)
            Else
                NettoKl(ArtKl, anzKl, KlTn(0), Tn, anzfeld, Tage.KlHandi_m, datum)
                If Tage.Klasse = 1 Then k = KlTn(0)
                NettoKl(ArtKl, anzKl, KlTn(1), Tn, anzfeld, Tage.KlHandi_f, datum)
                If Tage.Klasse = 2 Then k = KlTn(1)
            End If
            For i = 0 To 2
                If KlTn(i) > maxklasse Then maxklasse = KlTn(i)
            Next
            art_clear(0) = Tage.SpArt_0
            art_clear(1) = Tage.SpArt_1
            art_clear(2) = Tage.SpArt_2
            art_clear(3) = Tage.SpArt_3
            art_clear(4) = Tage.SpArt_4
            art_clear(5) = Tage.SpArt_5
        End If
        akt_art = art_clear(0)
        KlVon(1) = 0
        zähler = 1
        AKl(1) = art_clear(0)
        ' Class 0 opens the first range, so only classes 1 to maxklasse-1 are compared with the
        ' class before them.
        For j = 1 To CShort(maxklasse - 1)
            If art_clear(j) <> akt_art Then 'Wenn Spielarten nicht wie vorheriger dann...
                zähler = CShort(zähler + 1)
                ReDim Preserve AKl(zähler), KlVon(zähler), KlBis(zähler)
                AKl(zähler) = art_clear(j) 'Wert in Array einschreiben
                KlVon(zähler) = j 'Untere Klasse einschreiben
                ' A change of type closes the previous range at the class before this one.
                KlBis(zähler - 1) = CShort(j - 1) 'Obere Klasse einschreiben ist untere Klasse vom vorherigen Schreibvorgang
                akt_art = art_clear(j)
            End If
        Next
        ' If every class shares one type, only that type is returned, with no class letters.
        If zähler = 1 Then
            Startlist_Spielart = Art(akt_art)
            Exit Function
        End If
        ' The last open range ends at the highest class.
        KlBis(zähler) = CShort(maxklasse - 1) 'Höchsten Eintrag abschließen


        For k = 1 To zähler
            If KlVon(k) = KlBis(k) Then
                ArtText = res("167") & " " & Strich(KlVon(k))
            Else
                ArtText = res("167") & " " & Strich(KlVon(k)) & " - " & Strich(KlBis(k))
            End If
            Startlist_Spielart = Startlist_Spielart & ArtText & ": " & Art(AKl(k)) & ", "
        Next

        ' Removes the trailing ", " added by the loop.
        Startlist_Spielart = VB.Left(Startlist_Spielart, Len(Startlist_Spielart) - 2) 'Letzten Kommametc. entfernen

    End Function


    ''' <summary>
    ''' Selecting all lets the next key replace the old hour.
    ''' </summary>
    Private Sub TStartzeit_H_Enter(sender As System.Object, e As System.EventArgs) Handles TStartzeit_H.Enter

        TStartzeit_H.SelectAll()

    End Sub

    ''' <summary>
    ''' Lets digits and backspace through; a colon moves to the minute box and is swallowed, and any
    ''' other key is swallowed too.
    ''' </summary>
    Private Sub TStartzeit_H_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TStartzeit_H.KeyPress

        Dim KeyCode As Short = Asc(e.KeyChar)


        Select Case KeyCode
            'Zahlen und Backspace OK
            Case 8, 48 To 57
                'Doppelpunkt Fokus verlegen
            Case 58
                TStartzeit_M.Focus()

                KeyCode = 0
                'Nichtnumfelder trennen
            Case Else
                KeyCode = 0

        End Select

        If KeyCode = 0 Then e.Handled = True
    End Sub
    Private Sub TStartzeit_H_Leave(sender As System.Object, e As System.EventArgs) Handles TStartzeit_H.Leave

        prüfStartzeit()

    End Sub

    ''' <summary>
    ''' Clamps the hour to 1-12 in AMPM mode (13 becomes 12, 0 becomes 1); otherwise 24 or more
    ''' becomes 0. It then pads the hour to two digits, so "7" becomes "07". Minutes above 59 become
    ''' 59 and are not padded. Empty boxes are left as they are.
    ''' </summary>
    Public Sub prüfStartzeit()
        Dim tmpInt As Integer
        'Keine leeren Felder sonst error
        With TStartzeit_H
            If Trim(.Text) <> "" Then
                tmpInt = Val(.Text)
                If AMPM = True Then
                    If tmpInt > 12 Then tmpInt = 12
                    If tmpInt = 0 Then tmpInt = 1
                Else
                    If tmpInt >= 24 Then tmpInt = 0
                End If

                ' Stops the padded write below from moving the focus in TStartzeit_H_TextChanged.
                StartzeitFormat = True
                .Text = String.Format("{0:00}", tmpInt)
                StartzeitFormat = False
            End If
        End With
        With TStartzeit_M
            If Trim(.Text) <> "" Then
                tmpInt = Val(.Text)
                If Val(.Text) > 59 Then .Text = CStr(59)
            End If
        End With
    End Sub

    Private Sub TStartzeit_H_TextChanged(sender As System.Object, e As System.EventArgs) Handles TStartzeit_H.TextChanged
        ' Moves to the minute box as soon as two hour digits have been typed.
        If Len(TStartzeit_H.Text) = 2 AndAlso Not StartzeitFormat Then
            TStartzeit_M.Focus()
        End If
    End Sub

    Private Sub TStartzeit_M_Enter(sender As System.Object, e As System.EventArgs) Handles TStartzeit_M.Enter

        TStartzeit_M.SelectAll()


    End Sub

    ''' <summary>
    ''' The minute box accepts only digits and backspace.
    ''' </summary>
    Private Sub TStartzeit_M_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TStartzeit_M.KeyPress


        Dim KeyCode As Short = Asc(e.KeyChar)


        Select Case KeyCode

            Case 8, 48 To 57

            Case Else
                KeyCode = 0

        End Select

        If KeyCode = 0 Then e.Handled = True
    End Sub

    Private Sub TStartzeit_M_Leave(sender As System.Object, e As System.EventArgs) Handles TStartzeit_M.Leave

        prüfStartzeit()

    End Sub

    Private Sub ComboSortiere_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboSortiere.SelectedIndexChanged
        SortiereNamen()
    End Sub

    Private Sub PrintPreviewDialog1_Activated(sender As Object, e As System.EventArgs) Handles PrintPreviewDialog1.Activated
        ' Each time the preview is activated, page counting restarts at the first page.
        m_CurrentPage = 0
    End Sub

    Private Sub PrintPreviewDialog1_Load(sender As Object, e As System.EventArgs) Handles PrintPreviewDialog1.Load

        'Moved Move up as close to 0 as Possible
        PrintPreviewDialog1.Top = 0

    End Sub

    ''' <summary>
    ''' Asks for the start data, copies the grid, and merges repeated cells into DruckGrid. It then
    ''' exports HTML, or prints or previews once per run.
    ''' </summary>
    Private Sub Mnu_Druck_Click(sender As Object, e As System.EventArgs) Handles Mnu_Druck.Click

        Dim Start, TStart As Short, i, j As Integer, fnr, zähler As Long
        Dim wzeile, wtyp, wcaption As String
        Dim StartRange As Boolean
        Dim PlatzOrd As New PlatzZuordnungsTyp
        Dim DruckGrid(,) As C1

        start = 1
        Dim FirstErsterTee As Boolean = False
        TeeStart = 0
        ' If the start list file is missing, it is saved before printing.
        If Not Exists("Startlst.dat") Then
            speicherStartliste() 'Dat Datei fehlt Neuerstellung
        End If
        'StartDaten einholen


        If Not FragNach(False, Me, res("441"), StartRange, start, FirstErsterTee, False, False, False) Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
10:
        ' The start type printed comes from whichever radio button is checked; the "&" access-key
        ' marker is then removed.
        If StartNormal.Checked = True Then
            DStartArt = res("416")
        Else
            If StartKanone.Checked = True Then
                DStartArt = res("417")
            Else
                If Start2Tees.Checked = True Then
                    DStartArt = res("418")
                End If
            End If
        End If

        DStartArt = Replace(DStartArt, "&", "")  ' ohne das Zugriffszeichen der Option
        D_vw = CStr(IIf(Tage.vw, res("48"), res("49")))

        'DB-Fnr und Grid zurücksetzen
        Schreibe_Txt("") 'tmp.txt löschen
        ' The column merges below work on _GridSKopie_0, not on GridStart.
        GridKopie()

        ' VB upper bounds are inclusive, so the array is one larger than the grid in each
        ' direction. Each cell gets a zeroed C1 before merging.
        ReDim DruckGrid(CInt(GridStart.RowCount), CInt(GridStart.ColumnCount))

        For j = 0 To CInt(GridStart.RowCount)
            For i = 0 To CInt(GridStart.ColumnCount)
                DruckGrid(j, i) = New C1
                DruckGrid(j, i).RowBounded = 0
                DruckGrid(j, i).Teilnehmer = 0
                DruckGrid(j, i).Start = 0
                DruckGrid(j, i).ColBounded = 0
                DruckGrid(j, i).StartC = 0
                DruckGrid(j, i).TeilnehmerC = 0
            Next
        Next

        'Spalten vereinigen oder entfernen
        dgvMergeCol_extend(_GridSKopie_0, 0, DruckGrid, 13)
        dgvMergeCol_extend(_GridSKopie_0, 1, DruckGrid, 13)
        dgvMergeCol_extend(_GridSKopie_0, 2, DruckGrid, 13)

        If Team_Einzel(Tage.Turnierart) = False Then
            dgvMergeCol_extend(_GridSKopie_0, 5, DruckGrid, 12)
        End If

        If Tage.Mannschaft = True Then
            dgvMergeCol_extend(_GridSKopie_0, 6, DruckGrid, 12)
        End If

        'Prüfen ob HTML Variante

        If HTML = True Then
            'mit Reihen und Tees


            'DeckblattBereich
            fnr = FreeFile()
            ' Reads the first record of PlatzOrd.dat; the record length is the size of
            ' PlatzOrdnungsTyp.
            FileOpen(fnr, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzOrd))
            FileGet(fnr, PlatzOrd, 1)
            FileClose(fnr)

            With FWeb
                ' In HTML mode the export is the only output, and the method returns without
                ' printing.
                .Startliste_HTML(Me, _GridSKopie_0, 7, "", SOHTML, CShort(UpDown1.Text), CShort(_GridSKopie_0.RowCount - 1), DruckGrid, "S")
            End With
            Cursor.Current = Cursors.Default

            Exit Sub
        Else
            'Tees Schleife für Teebezeichnung
            For TStart = 1 To start
                ' Page and grid counters are reset so every run starts printing from the
                ' beginning.
                LetzterEintrag = 0
                m_CurrentPage = 0
                NrGrid = 1

                ' Any error from here on jumps to L0 and shows a print error message.
                On Error GoTo L0

                If PrinterName <> "" Then PD_Druck.PrinterSettings.PrinterName = PrinterName

                PD_Druck.DocumentName = res("442")

                ' With PrinterTrue it prints directly; otherwise the document is shown modally in
                ' FDruckertest's preview.
                If PrinterTrue Then
                    PD_Druck.Print()
                Else
                    With FDruckertest
                        .PrintPreviewControl1.Document = PD_Druck

                        .PrintPreviewControl1.Show()

                        .ShowDialog()
                    End With
                End If

            Next TStart
        End If

        Exit Sub

L0:
11: 'Fehlerbehandlung
        wzeile = res("322") 'Fehler beim Druck oder anzeigen der Ergebnisse
        wtyp = CStr(MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
        wcaption = "Master of Tournaments©"
        zähler = MsgBox(wzeile, CInt(wtyp), wcaption)
    End Sub

    Private Sub Mnu_Startlistelöschen_Click(sender As System.Object, e As System.EventArgs) Handles Mnu_Startlistelöschen.Click
        Dim DA As New Dateienmanager
        Dim zähler As Long

        ' 7 is MsgBoxResult.No, which cancels the deletion.
        zähler = MsgBox(res("431"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, res("115"))
        If zähler = 7 Then Exit Sub
        ' Deletes Startlst.dat and calls Dateienmanager.Speicher_Startlst, then sets Gelöscht
        ' before closing through Command10.
        Tod("Startlst.dat")
        DA.Speicher_Startlst()
        Gelöscht = True
        Command10.PerformClick() 'Beenden

    End Sub

    Private Sub Mnu_Labels_Scorekarten_Click(sender As System.Object, e As System.EventArgs) Handles Mnu_Labels_Scorekarten.Click
        ' The flag is set before the form closes through Command10.
        Druck_Scorekarte = True
        Command10.PerformClick() 'Beenden
    End Sub
    Private Sub Mnu_Hilfe_Click(sender As System.Object, e As System.EventArgs) Handles Mnu_Hilfe.Click

        WinHelp(Me, HelpContextID)

    End Sub


    Private Sub ZurückToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles Mnu_Zurück.Click
        Command10.PerformClick()
    End Sub


    ''' <summary>
    ''' Menu items below only trigger existing buttons.
    ''' </summary>
    Private Sub Mnu_HochMittelTief_Click(sender As System.Object, e As System.EventArgs) Handles Mnu_HochMittelTief.Click
        Command8.PerformClick()
    End Sub

    Private Sub StatlisteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Mnu_Ordnen.Click
        Command7.PerformClick()
    End Sub
End Class
