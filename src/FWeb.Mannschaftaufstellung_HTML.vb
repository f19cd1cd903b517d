' Builds a team line-up ("Mannschaftsaufstellung") as an HTML page through Word automation and
' shows it in this form's WebBrowser1. The Word template SiegerNeu.docx gets its heading
' paragraphs from Ü.txt and its first table gets a header row of grid column names. For every team
' in FMannschaft.ComboBox1 the table then gets a title row and one row per grid row. After all
' teams, divider borders and vertical cell merges are applied per team block, using the block
' start rows collected in w(), before the document is saved as HTML. Any runtime error jumps to
' L4, which closes Word and reports the problem.
Option Strict Off
Option Explicit On

Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
    Sub Mannschaftaufstellung_HTML(ByRef Frm As Form, ByRef Grid As DataGridView, ByVal arr(,) As ModDgv.C1)
        Dim Dateiname, DateinameKomplet As String
        Dim F1, Anz_Sp, Anz_zeile, zeile, i, anz_spalte, Anz_Mannschaften As Short
        Dim RowHeight(4) As Single
        Dim vert As Short, Platz() As String
        Dim ZeilendTrenner As Short
        Dim k As Short
        Dim j As Integer
        Dim RowBoundCount As Short
        Dim Leerzeile As String
        Dim Titel As String
        Dim w() As Short = New Short() {0}
        Dim AnzZeilen, AnzSpalten, AktSpalte As Short
        Dim mst As String
        Dim Sp(7) As Short
        Dim Wert As String, EndWert As String
        Dim WinBreite As Single
        Dim Spaltenbreite As Single
        Dim myTexte(10) As String
        Dim Zelle As Word.Cell
        Dim errorid As Long
        Dim spalten As Short = 4
        Leerzeile = vbLf + vbCr
        On Error GoTo L4
        Titel = "Mannschaftsaufstellung"
        Dateiname = Titel
        DateinameKomplet = CurDir() & "\" & Dateiname
        With FWarteDruck
            .Label1.Text = res("651")
            .Label2.Text = ""
        End With
        ' Progress starts at 1 of 100 and moves to 10 of 100 once the text file is read; later it
        ' is reset per grid row.
        Aktiviere_FWarteDruck(1, 100)
        F1 = FreeFile()
        Const DtValue As Long = 1
        Dim PosValue As Long
        Dim Wert2 As MODULE1.DatumTyp
        '---------------------------
        FileOpen(F1, "Datum.dat", OpenMode.Random, , , Len(Wert2))
        ' Reads record 1 of Datum.dat, with the record length taken from the size of the structure
        ' it fills.
        FileGet(F1, Wert2, DtValue)
        FileClose(F1)
        '----------------------------------------
        ReDim Platz(0)
        TextAlsUtf8("Ü.txt")
        FileOpen(F1, "Ü.txt", OpenMode.Input)
        Do Until EOF(F1)
            Wert = LineInput(F1)
            Dim neu As Boolean = False
            Dim Dgvpos As Single = 0
            ' AnzZeilen counts every line, including "Platz=" lines, so a plain text line lands in
            ' myTexte at its line number in the file; a file longer than 10 lines makes the index
            ' exceed myTexte and goes to L4.
            AnzZeilen = AnzZeilen + 1
            ' Lines starting with "Platz=" lose that prefix and are collected in Platz from index
            ' 1; AnzSpalten counts them.
            If Microsoft.VisualBasic.Left(Wert, 6) = "Platz=" Then
                Wert = Microsoft.VisualBasic.Right(Wert, Len(Wert) - 6)
                AnzSpalten += 1
                ReDim Preserve Platz(AnzSpalten)
                Platz(AnzSpalten) = Wert
            Else
                myTexte(AnzZeilen) = Wert
            End If
        Loop
        FileClose(F1) 'Datei schließen
        ' From here AnzZeilen means the number of heading lines used: 5 if the fifth text line has
        ' content, otherwise 4.
        AnzZeilen = IIf(myTexte(5) = "", 4, 5)
        Aktiviere_FWarteDruck(10, 100)
        objWord = CreateObject("Word.Application")
        With objWord
            ' The template is opened read-only, so it stays unchanged; the result is written under
            ' a new name by SaveAs.
            .Documents.Open(CurDir() & "\SiegerNeu.docx", , True)
            .Documents(CurDir() & "\SiegerNeu.docx").Activate
            Eröffnet = True
            'Erstellung einer neuen Zeile mit Eignerdaten
            Sp(1) = 15 : Sp(2) = 60 : Sp(3) = 15 : Sp(4) = 60
            For i = 1 To spalten
                WinBreite += Sp(i)
            Next
            Eignerzeile(objWord, WinBreite)
            anz_spalte = 0
            ' With only four heading lines the template's fourth paragraph is removed, and
            ' anz_spalte = 1 shifts the later paragraph indexes down by one.
            If AnzZeilen = 4 Then
                anz_spalte = 1
                With .ActiveDocument.Range.Paragraphs(4).Range
                    .Delete()
                End With
            End If
            ' Heading text i goes into paragraph i + 1.
            For i = 1 To AnzZeilen
                With .ActiveDocument.Range.Paragraphs(1 + i).Range
                    .InsertBefore(myTexte(i))
                End With
            Next
            ' The template holds two paragraphs for place lines, starting at paragraph 7 (6 after
            ' a deletion). One place line drops one of them; for example four place lines insert
            ' two more, giving four.
            Select Case AnzSpalten
                Case 1
                    With .ActiveDocument.Range.Paragraphs(7 - anz_spalte).Range
                        .Delete()
                    End With
                Case Is > 2
                    For i = 3 To AnzSpalten
                        With .ActiveDocument.Range.Paragraphs(7 - anz_spalte).Range
                            .InsertParagraphBefore()
                        End With
                    Next
            End Select
            For i = 1 To AnzSpalten
                ' Place line i goes into paragraph AnzZeilen + 1 + i; with 5 heading lines the
                ' first place line goes to paragraph 7, with 4 to paragraph 6, matching the index
                ' used above.
                With .ActiveDocument.Range.Paragraphs(AnzZeilen + 1 + i).Range
                    .InsertBefore(Platz(i))
                End With
            Next
            ' Always deletes column 5, so five passes cut a nine-column table down to the four
            ' columns used.
            For i = spalten + 1 To 9
                .ActiveDocument.Tables(1).Columns(spalten + 1).Delete()
            Next
            With .ActiveDocument.Tables(1).Rows
                ' 0 is wdAlignRowLeft, so the table rows are aligned to the left.
                .Alignment = 0
            End With
            For i = 1 To spalten
                .ActiveDocument.Tables(1).Columns(i).Width = MillimetersToPoints(Sp(i))
            Next i
            For i = 1 To spalten
                Zelle = .ActiveDocument.Tables(1).Cell(1, i)
                With Zelle.Range
                    With .Font
                        .Name = "Arial"
                        .Size = 10
                    End With
                    .Bold = False
                    .Font.Color = Word.WdColor.wdColorBlack
                    Zelle.VerticalAlignment = 1
                    mst = Trim(Grid.Columns(i - 1).Name)
                    'text to cell one
                    Zelle.WordWrap = False
                    Zelle.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                    ' Word columns are 1-based and grid columns 0-based, hence ColumnIndex - 1; a
                    ' grid column styled MiddleCenter gives a centred cell, any other gives left.
                    If Grid.Columns(Zelle.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter Else .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    .InsertBefore(mst)
                End With
            Next
            With .ActiveDocument.Tables(1).Rows
                .HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
                .Height = 16
            End With
            For Anz_Mannschaften = 0 To FMannschaft.ComboBox1.Items.Count - 1
                FMannschaft.ComboBox1.SelectedIndex = Anz_Mannschaften
                ' AnzSpalten is reused here as the table row of this team's title row, the first
                ' of the rows added next. For example, with only the header row present, the title
                ' row is 2 and grid row 1 goes to table row 3.
                AnzSpalten = .ActiveDocument.Tables(1).Rows.Count + 1
                ' Adds one title row plus one row per grid row.
                For i = 1 To Grid.RowCount + 1
                    .ActiveDocument.Tables(1).Rows.Add()
                Next i
                ' zeile - 2 marks the grid row that starts the current group; group 1 starts at
                ' row 1.
                zeile = 3 'nur bei Ausgabedatei
                For k = 1 To Grid.RowCount
                    Aktiviere_FWarteDruck(k + 0, Grid.RowCount)
                    For j = 1 To spalten
                        With Grid
                            Wert = Trim(.Rows(k - 1).Cells(j - 1).Value)
                            Select Case j
                                Case 2, 4
                                    Wert = MaxTextmm(Sp(j), Wert, 10, False)
                            End Select
                            ' In a row-bound cell only the first row of its group keeps its value;
                            ' the others are blanked, because they are later merged into that
                            ' first row.
                            If arr(k - 1, j - 1).RowBounded = 1 Then
                                If k = zeile - 2 Then
                                Else
                                    Wert = ""
                                End If
                            End If
                        End With
                        Zelle = .ActiveDocument.Tables(1).Cell(k + AnzSpalten, j)
                        With Zelle.Range
                            With .Font
                                .Name = "Arial"
                                .Size = 10
                                .Color = Word.WdColor.wdColorBlack
                                .StrikeThrough = False
                            End With
                            Zelle.VerticalAlignment = 1
                            If Grid.Columns(Zelle.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter Else .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            .Bold = False
                            .InsertBefore(Wert)
                        End With
                    Next j
                    ' A row with DividerHeight 1 closes a group, so zeile becomes k + 3 and the
                    ' group start moves to k + 1.
                    If Grid.Rows(k - 1).DividerHeight = 1 Then zeile = k + 3
                Next k
                With .ActiveDocument.Tables(1)
                    ' The title row is merged across all four columns into one cell that holds the
                    ' team name.
                    .Cell(AnzSpalten, 1).Merge(.Cell(AnzSpalten, spalten))
                End With
                With .ActiveDocument.Tables(1).Cell(AnzSpalten, 1)
                    With .Range.Paragraphs(1).Range
                        ' A second paragraph is added to the title cell and set to 2 pt below,
                        ' giving a thin gap under the 12 pt team name.
                        .InsertParagraphAfter()
                        .Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                    End With
                    .Range.Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    .Range.Paragraphs(2).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    With .Range.Paragraphs(1).Range
                        With .Font
                            .Name = "Arial"
                            .Size = 12
                        End With
                        .Bold = False
                        .Underline = Word.WdUnderline.wdUnderlineNone
                        .InsertBefore(FMannschaft.ComboBox1.Text)
                    End With
                    With .Range.Paragraphs(2).Range
                        With .Font
                            .Name = "Arial"
                            .Size = 2
                        End With
                        .Bold = False
                        .Shading.Texture = Word.WdTextureIndex.wdTextureNone
                        .Underline = Word.WdUnderline.wdUnderlineNone
                    End With
                End With
                ' Anz_zeile counts the teams, and w(n) keeps the title row of team n; w(0) stays
                ' unused.
                Anz_zeile = Anz_zeile + 1
                ReDim Preserve w(Anz_zeile)
                w(Anz_zeile) = AnzSpalten
            Next Anz_Mannschaften
            For Anz_Sp = 1 To Anz_zeile Step 1
                For k = 1 To Grid.RowCount
                    If Grid.Rows(k - 1).DividerHeight = 1 Then
                        ' Each group-closing row in every team block gets a 1.5 pt grey bottom
                        ' border; the row number is the grid row plus the block's title row.
                        With .ActiveDocument.Tables(1).Rows.Item(k + w(Anz_Sp)).Borders.Item(Word.WdBorderType.wdBorderBottom)
                            .Color = 6316128
                            .LineWidth = Word.WdLineWidth.wdLineWidth150pt
                        End With
                    End If
                Next
            Next
            For Anz_Sp = 1 To Anz_zeile Step 1
                For k = 1 To Grid.RowCount
                    If Grid.Rows(k - 1).DividerHeight = 1 Then
                        For j = 1 To spalten
                            ' Row k ends its group, so the merge reaches up to the group's first row.
                            RowBoundCount = arr(k - 1, j - 1).Teilnehmer
                            ' For example, a group of 3 ending at k = 5 merges table row 5 + w
                            ' with row 3 + w in each bound column.
                            If arr(k - 1, j - 1).RowBounded = 1 Then .ActiveDocument.Tables(1).Cell(k + w(Anz_Sp), j).Merge(.ActiveDocument.Tables(1).Cell(k + w(Anz_Sp) - RowBoundCount + 1, j))
                        Next
                    End If
                Next
            Next
            ' The second-to-last and last paragraphs of the document receive EndeDokument1 and
            ' EndeDokument2 in 8 pt black Arial.
            With .ActiveDocument.Range.Paragraphs(.ActiveDocument.Range.Paragraphs.Count - 1).Range
                With .Font
                    .Name = "Arial"
                    .Size = 8
                    .Color = QBColor(0)
                End With
                .Bold = False
                .InsertBefore(EndeDokument1)
            End With
            With .ActiveDocument.Range.Paragraphs(.ActiveDocument.Range.Paragraphs.Count).Range
                With .Font
                    .Name = "Arial"
                    .Size = 8
                    .Color = QBColor(0)
                End With
                .Bold = False
                .InsertBefore(EndeDokument2)
            End With
10:         .ActiveDocument.SaveAs(FileName:=HTML_Pfad & Dateiname, FileFormat:=Word.WdSaveFormat.wdFormatHTML)
            ' The name Word assigned on saving is what the browser navigates to afterwards.
            DocName = .ActiveDocument.Name
            DocNameDruck = .ActiveDocument.Name
            .ActiveDocument.Close()
            .Quit()
        End With
        objWord = Nothing
        Eröffnet = False
        Erst = True
        WebBrowser1.Navigate(HTML_Pfad & DocName)
        FStart.TopMost = False
        FWarteDruck.Hide()
        Me.ShowDialog()
        Exit Sub
' Eröffnet is True only after the template was opened, so such an error shows message res("569")
' with style 16 (critical icon); an error before that point calls Wordexists instead.
L4:     FWarteDruck.Hide()
        If Not objWord Is Nothing Then
            objWord.Quit(False)
            objWord = Nothing
        End If
        If Eröffnet Then
            Eröffnet = False
            'Datei vorhanden
            Dim txt32 As String = res("569")
            Dim style1 As String = 16
            Dim Title As String = "Master of Tournaments©"
            errorid = MsgBox(txt32, style1, Title)
            Exit Sub
        Else
            Wordexists()
            Exit Sub
        End If
    End Sub
End Class
