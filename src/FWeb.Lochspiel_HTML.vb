' Builds a match-play result page by filling a Word template, saving it as HTML and showing it in
' this form's browser. Header and placing lines come from a text file, and the table body comes
' from the passed grid. The array arr marks which grid cells are joined vertically, and grid cell
' index 10 of a row can request a horizontal merge. All Word work runs under one error handler,
' which closes Word and then either shows a message or calls Wordexists, depending on the flag
' Eröffnet. The wait form FWarteDruck is labelled first, advanced during the run and hidden at the
' end or on error.
Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wertung selects the layout: "Lochspiel", "LochStart" or any other value, and "LochPaar" is
    ''' tested separately further down. ZahlSpalten is the number of table columns kept, which must
    ''' not exceed 10 because of segment. Anzahl is the number of grid rows written. XSO is a
    ''' '#'-terminated list of names that only "Lochspiel" reads.
    ''' </summary>
    Public Sub Lochspiel_HTML(ByRef Frm As Form, ByRef Grid As System.Windows.Forms.DataGridView, ByRef ZahlSpalten As Short, ByVal XSO As String, ByRef SO As String, ByRef Teilnehmer As Short, ByRef Anzahl As Short, ByVal arr(,) As ModDgv.C1, ByVal Wertung As String, Optional ByRef Tournament As Boolean = False, Optional ByVal Mannschaft As Boolean = False, Optional ByVal SpArt As String = "")

        Dim lblDatum As DatumTyp
        Dim t As Single
        Dim Dok20 As String
        Dim i, j, Z As Short
        Dim Verein As String
        Dim DName() As String
        Dim segment(10) As Short

        Dim Platz As String = vbCrLf & vbCr
        Dim WVZeile1(), WVzeile2() As Short
        ReDim WVzeile2(0)
        ReDim WVZeile1(0)
        ReDim DName(ZahlSpalten)
        Dim ZW As Short
        Dim Filenumber As Short
        Dim LastIn As Short
        Dim count As Short

        Dim SPiele() As String
        Dim ZZeile As Short

        Dim bstart As Boolean
        Dim MyVersatz As Short
        Dim GesTableHbreite As Single

        Dim strTeile(30) As String
        Dim Anfang, Ende As Short
        Dim Mannschaftsspieler() As String
        Dim sp As Short

        ' Any runtime error from here on jumps to LError, including a Word automation failure or
        ' an array index out of range.
        On Error GoTo LError
        With FWarteDruck
            ' DocNameDruck becomes the file name the HTML is saved under, and the label tells the
            ' user which list is being built.
            If Wertung = "Lochspiel" Then
                DocNameDruck = res(679)
                .Label1.Text = res(683)
            ElseIf Wertung = "LochStart" Then
                DocNameDruck = res(1033)
                .Label1.Text = res(684)
            Else
                DocNameDruck = res(1034)
                .Label1.Text = res(685)
            End If
            .Label2.Text = ""
        End With
        Aktiviere_FWarteDruck(1, 100)
        'Lade Spielernamen
        FileNumber = FreeFile()
        ReDim SPiele(0)
        GesTableHbreite = 1000
        ' Reads record 1 of the random-access file Datum.dat, using the size of DatumTyp as the
        ' record length.
        FileOpen(FileNumber, "Datum.dat", OpenMode.Random, , , Len(lblDatum))
        FileGet(FileNumber, lblDatum, 1)
        FileClose(FileNumber)
        TextAlsUtf8("Ü.txt")
        FileOpen(FileNumber, "Ü.txt", OpenMode.Input)
        ' Z counts every line, so strTeile keeps each ordinary line at its line number in the
        ' file. Lines starting with "Platz=" lose that prefix and are appended to SPiele from
        ' index 1, with ZZeile as their count. A file longer than 30 lines overruns strTeile and
        ' ends in LError.
        Do While Not EOF(FileNumber)
            Dok20 = LineInput(FileNumber)
            bstart = False
            GesTableHbreite = 0
            Z = Z + 1
            If Strings.Left(Dok20, 6) = "Platz=" Then
                Dok20 = Strings.Right(Dok20, Len(Dok20) - 6)
                ZZeile = ZZeile + 1
                ReDim Preserve SPiele(ZZeile)
                SPiele(ZZeile) = Dok20
            Else
                strTeile(Z) = Dok20
            End If
        Loop
        FileClose(FileNumber)

        LastIn = IIf(strTeile(5) = "", 4, 5)
        Aktiviere_FWarteDruck(10, 100)
        objWord = CreateObject("Word.Application")
        With objWord
            ' The template is opened read-only from the current directory, so the filled document
            ' is kept only through the SaveAs below.
            .Documents.Open(CurDir() & "\" & "SiegerNeu.docx", _
                    , True)
            .Documents.Item(CurDir() & "\" & "SiegerNeu.docx").Activate()

            ' Tells the error handler that Word had the template open.
            Eröffnet = True
            ' Column widths in millimetres per layout. Only indices 1 to ZahlSpalten are used, and
            ' for LochStart entries 7 to 9 stay 0.
            If Wertung = "Lochspiel" Then
                segment(1) = 10
                segment(2) = 42
                segment(3) = 10
                segment(4) = 13
                segment(5) = 19
                segment(6) = 42
                segment(7) = 10
                segment(8) = 13
                segment(9) = 19
            ElseIf Wertung = "LochStart" Then
                segment(1) = 10
                segment(2) = 10
                segment(3) = 15
                segment(4) = 50
                segment(5) = 30
                segment(6) = 50
            Else
                segment(1) = 10
                segment(2) = 45
                segment(3) = 12
                segment(4) = 12
                segment(5) = 17
                segment(6) = 45
                segment(7) = 12
                segment(8) = 12
                segment(9) = 17
            End If
            With .ActiveDocument
                ' t is the total width in millimetres passed to Eignerzeile. For nine Lochspiel
                ' columns it is 10+42+10+13+19+42+10+13+19 = 178.
                For i = 1 To ZahlSpalten
                    t = t + segment(i)
                Next
            End With
            Eignerzeile(objWord, t)
            MyVersatz = 0
            ' With four header lines, template paragraph 4 is removed, and MyVersatz shifts every later
            ' paragraph index down by one.
            If LastIn = 4 Then
                MyVersatz = 1
                With .ActiveDocument
                    .Range.Paragraphs(4).Range.Delete()
                End With
            End If
            ' Header line i goes in front of paragraph i+1, so paragraph 1 keeps its template
            ' content.
            For i = 1 To LastIn
                With .ActiveDocument
                    .Range.Paragraphs(1 + i).Range.InsertBefore(strTeile(i))
                End With
            Next

            'überflüssige Zeilen löschen(11)
            Select Case ZZeile
                ' Paragraph 7 - MyVersatz is treated as the first of two placing paragraphs. A
                ' single placing deletes it, and more than two insert extra paragraphs before it;
                ' 0 or 2 placings leave the template as it is.
                Case 1
                    With .ActiveDocument
                        .Range.Paragraphs(7 - MyVersatz).Range.Delete()
                    End With
                Case Is > 2
                    For Z = 3 To ZZeile
                        With .ActiveDocument
                            .Range.Paragraphs(7 - MyVersatz).Range.InsertParagraphBefore()
                        End With
                    Next
            End Select


            ' Placing j lands in paragraph LastIn+1+j, right after the header. For example, with
            ' LastIn 5 and three placings, one paragraph was inserted above and the placings fill
            ' paragraphs 7 to 9.
            For j = 1 To ZZeile
                With .ActiveDocument
                    .Range.Paragraphs(LastIn + 1 + j).Range.InsertBefore(SPiele(j))
                End With
            Next
            ' Deletes column ZahlSpalten+1 (9 - ZahlSpalten) times. Six columns means three
            ' deletions, so the loop expects nine template columns.
            For i = 9 To ZahlSpalten + 1 Step -1    'Überschüssige Spalten löschen
                .ActiveDocument.Tables.Item(1).Columns.Item(ZahlSpalten + 1).Delete()
            Next
            ' Grid row i is written to table row i+2, below the team row and the heading row.
            ' Lochspiel gets one further row at the bottom, which is filled after the data loop.
            For z = 1 To Anzahl + 1
                .ActiveDocument.Tables.Item(1).Rows.Add()
            Next
            If Wertung = "Lochspiel" Then
                .ActiveDocument.Tables.Item(1).Rows.Add()
            End If

            .ActiveDocument.Tables.Item(1).Rows.Alignment = Word.WdRowAlignment.wdAlignRowLeft
            For i = 1 To ZahlSpalten
                .ActiveDocument.Tables.Item(1).Columns.Item(i).Width = MillimetersToPoints(segment(i))
            Next
            Dim Mannschaft_Zelle(2) As String
            Dim cellterm As Word.Cell
            Dim txt2drop As Word.Range

            ' Row 2 receives the grid column names as bold headings.
            For j = 1 To ZahlSpalten
                cellterm = .ActiveDocument.Tables.Item(1).Cell(2, j)
                txt2drop = cellterm.Range
                With txt2drop.Font
                    .Name = "Arial"
                    .Size = 10
                End With
                txt2drop.Bold = -1
                txt2drop.Font.Color = Word.WdColor.wdColorBlack
                cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                Verein = Trim(Grid.Columns.Item(j - 1).Name)
                cellterm.WordWrap = False
                cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                ' Alignment follows the grid column's default alignment. Word's ColumnIndex is
                ' 1-based and grid columns are 0-based, hence the -1.
                If Grid.Columns.Item(cellterm.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    txt2drop.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                Else
                    txt2drop.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                End If
                Select Case j
                    Case 2, 6
                        ' For LochPaar, the names of columns 2 and 6 are kept for the merged team
                        ' cells in row 1, and the heading itself shows res(92). Other layouts cut
                        ' the name to the column width.
                        If Wertung = "LochPaar" Then
                            If j = 2 Then
                                Mannschaft_Zelle(1) = Verein
                            ElseIf j = 6 Then
                                Mannschaft_Zelle(2) = Verein
                            End If
                            Verein = res(92)
                        Else
                            Verein = MaxTextmm(segment(j), Verein, 10, False)
                        End If
                End Select
                txt2drop.InsertBefore(Verein)

            Next
            With .ActiveDocument.Tables.Item(1).Rows
                .HeightRule = Word.WdRowHeightRule.wdRowHeightAtLeast
                .Height = 20
            End With
            ' LastBox-2 is the grid row whose text survives inside vertically joined cells. It
            ' starts at row 1.
            Dim LastBox As Short = 3

            For i = 1 To Anzahl
                Aktiviere_FWarteDruck(i + 0, Anzahl - 1)
                For j = 1 To ZahlSpalten
                    ' Columns 2 and 6 are cut to their width plus 5 mm before the general cut
                    ' below.
                    strTeile(1) = Leerstring(Grid.Rows.Item(i - 1).Cells.Item(j - 1).Value)

                    Select Case j
                        Case 2, 6
                            strTeile(1) = MaxTextmm(segment(j) + 5, strTeile(1), 10, False)
                    End Select
                    ' A cell marked RowBounded keeps its text only in the row right after the last
                    ' divider. For example, a divider on row 4 sets LastBox to 7, so row 5 keeps
                    ' its text and rows 6 onward are blanked until the next divider.
                    If arr(i - 1, j - 1).RowBounded = 1 Then
                        If i <> LastBox - 2 Then strTeile(1) = ""
                    End If
                    cellterm = .ActiveDocument.Tables.Item(1).Cell(i + 2, j)
                    txt2drop = cellterm.Range
                    With txt2drop.Font
                        .Name = "Arial"
                        .Size = 10
                        .Color = Word.WdColor.wdColorBlack
                        .StrikeThrough = 0
                    End With
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    If Grid.Columns.Item(cellterm.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                        txt2drop.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    Else
                        txt2drop.Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    End If
                    txt2drop.Bold = 0
                    ' A row whose value at index 10 is empty or below 100 is cut to each column
                    ' width. A row above 100 is merged across columns later and keeps its full
                    ' text; exactly 100 is neither cut nor merged.
                    If Not (Grid.Rows.Item(i - 1).Cells.Item(10).Value) = Nothing Then
                        If Grid.Rows.Item(i - 1).Cells.Item(10).Value < 100 Then
                            strTeile(1) = MaxTextmm(segment(j), strTeile(1), 10, CBool(txt2drop.Bold))
                        End If
                    Else
                        strTeile(1) = MaxTextmm(segment(j), strTeile(1), 10, CBool(txt2drop.Bold))
                    End If
                    txt2drop.InsertBefore(PrüfString(strTeile(1)))
                Next

                ' Updated after the row is written, so the new LastBox applies from the next row
                ' on.
                If Grid.Rows.Item(i - 1).DividerHeight = 1 Then
                    LastBox = i + 3
                End If

                ' WVZeile1 keeps the table row and WVzeile2 the code minus 100. Both arrays start
                ' at index 1, and count is their length.
                If Not (Grid.Rows.Item(i - 1).Cells.Item(10).Value) = Nothing Then
                    If Grid.Rows.Item(i - 1).Cells.Item(10).Value > 100 Then
                        count = count + 1
                        ReDim Preserve WVZeile1(count)
                        ReDim Preserve WVzeile2(count)
                        WVZeile1(count) = i + 2
                        WVzeile2(count) = Grid.Rows.Item(i - 1).Cells.Item(10).Value - 100
                    End If
                End If
            Next

            ' Splits XSO at each '#'. "A#B#C#D#" gives four names, and any text after the last '#'
            ' is ignored. More than four names overrun Mannschaftsspieler and end in LError.
            If Wertung = "Lochspiel" Then
                Anfang = 1
                ZW = 0
                ReDim Mannschaftsspieler(4)

                Do
                    Ende = InStr(Anfang, XSO, "#")
                    If Ende = 0 Then Exit Do
                    ZW = ZW + 1
                    Mannschaftsspieler(ZW) = Mid(XSO, Anfang, Ende - Anfang)
                    Anfang = Ende + 1
                Loop

                ' Names 1 and 2 head the two halves of row 1. The closing row gets res(1156) in
                ' column 2, name 3 in column 5 and name 4 in column 9.
                With .ActiveDocument.Tables.Item(1)
                    cellterm = .Cell(1, 2)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaftsspieler(1))
                    End With

                    cellterm = .Cell(1, 6)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaftsspieler(2))
                    End With

                    cellterm = .Cell(.Rows.Count, 2)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(res(1156))
                    End With

                    cellterm = .Cell(.Rows.Count, 5)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaftsspieler(3))
                    End With

                    cellterm = .Cell(.Rows.Count, 9)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaftsspieler(4))
                    End With
                    ' The right span is merged first, because merging columns 2 to 4 would shift
                    ' the index of every cell to its right.
                    .Cell(.Rows.Count, 6).Merge(.Cell(.Rows.Count, 8))
                    .Cell(.Rows.Count, 2).Merge(.Cell(.Rows.Count, 4))
                End With

            ElseIf Wertung = "LochPaar" Then
                With .ActiveDocument.Tables.Item(1)
                    cellterm = .Cell(1, 2)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaft_Zelle(1))
                    End With

                    cellterm = .Cell(1, 6)
                    cellterm.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                    cellterm.Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    With cellterm.Range.Paragraphs.Item(1).Range
                        .Font.Name = "Arial"
                        .Font.Size = 10
                        .Font.Color = QBColor(0)
                        .Bold = -1
                        .InsertBefore(Mannschaft_Zelle(2))
                    End With
                End With
            End If
            With .ActiveDocument.Tables.Item(1)
                ' Again the right span is merged first, so that column 2 still points at its own
                ' cell for the second merge.
                .Cell(1, 6).Merge(.Cell(1, ZahlSpalten))
                .Cell(1, 2).Merge(.Cell(1, 5))
            End With
            ' Rows that follow a divider in the grid get a thick orange top border.
            For i = 1 To Anzahl
                If Grid.Rows.Item(i - 1).DividerHeight = 1 Then
                    With .ActiveDocument.Tables.Item(1).Rows.Item(i + 2).Borders.Item(Word.WdBorderType.wdBorderTop)
                        .Color = RGB(200, 128, 0)
                        .LineWidth = Word.WdLineWidth.wdLineWidth225pt
                    End With
                    LastBox = i + 3
                End If
            Next

12:
            ' Festlegen der verbundenen Zellen
            Dim diffc As Short
            Dim vmerge As Short
            ' For each column, a run of RowBounded entries sharing one Start becomes a single
            ' cell. The merge happens where the next entry's Start differs, which reads arr(Z+1),
            ' so arr needs Anzahl+2 rows. For example, Start 4 with Teilnehmer 3 merges table rows
            ' 7 to 9, because grid index k sits in table row k+3.
            For sp = 0 To ZahlSpalten - 1
                diffc = -1
                For Z = 0 To Anzahl
                    If arr(Z, sp).RowBounded = 1 Then
                        If diffc = -1 Then diffc = arr(Z, sp).Start
                        If Not (diffc = arr(Z + 1, sp).Start) Or ((Z = Anzahl) And (diffc = -1)) Then
                            vmerge = arr(Z, sp).Teilnehmer
                            LastBox = 3 + diffc
                            If vmerge > 1 Then
                                ' Until the handler is restored after this merge, errors resume at
                                ' the next statement instead of jumping to LError. A merge that Word
                                ' refuses is therefore skipped.
                                On Error Resume Next
                                With .ActiveDocument.Tables.Item(1)
                                    .Cell(LastBox, sp + 1).Merge(.Cell(LastBox + vmerge - 1, sp + 1))
                                End With
                                On Error GoTo LError
                            End If
                            diffc = -1
                        End If
                    End If
                Next
            Next

            ' The code splits into tens and units, which give the first and last column. For
            ' example, 125 leaves 25, which merges columns 3 to 6 of that row. These merges come
            ' after the vertical ones, so the column indices used above still held.
            For i = 1 To count
                Dim cellkorr As Short = WVzeile2(i) Mod 10
                Dim zeilekorr As Short = WVzeile2(i) \ 10
                With .ActiveDocument.Tables.Item(1)
                    .Cell(WVZeile1(i), zeilekorr + 1).Merge(.Cell(WVZeile1(i), cellkorr + 1))
                End With
                cellterm = .ActiveDocument.Tables.Item(1).Cell(WVZeile1(i), zeilekorr + 1)
                txt2drop = cellterm.Range
                txt2drop.Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            Next

            ' The second-to-last paragraph receives EndeDokument1 and the last one EndeDokument2,
            ' both in 8-point Arial.
            With .ActiveDocument.Paragraphs.Item(.ActiveDocument.Paragraphs.Count - 1).Range
                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = 0
                .InsertBefore(EndeDokument1)
            End With
            With .ActiveDocument.Paragraphs.Item(.ActiveDocument.Paragraphs.Count).Range
                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = 0
                .InsertBefore(EndeDokument2)
            End With
10:
        End With
        ' After SaveAs, the active document is the HTML file, so DocName and DocNameDruck take its
        ' name.
        objWord.Documents.Item(CurDir() & "\" & "SiegerNeu.docx").SaveAs(HTML_Pfad & DocNameDruck, Word.WdSaveFormat.wdFormatHTML)
        DocName = objWord.ActiveDocument.Name
        DocNameDruck = objWord.ActiveDocument.Name

        objWord.ActiveDocument.Close()
        objWord.Quit()
        Eröffnet = False
        Erst = True
        ' The browser loads the saved page, and the form is then shown modally while FStart no
        ' longer stays on top.
        WebBrowser1.Navigate(HTML_Pfad & DocName)
        FStart.TopMost = False
        FWarteDruck.Hide()
        Me.ShowDialog()
        Exit Sub
LError:
        ' Word is closed and the wait form is hidden before the user is told anything.
        WordBeenden()
        FWarteDruck.Hide()
        If Eröffnet Then
            Eröffnet = False
            Dim emsg As String = res(569)
            ' Style 16 is the critical-error icon of MsgBox.
            Dim stil As String = 16
            Dim titel As String = res(8)
            Dim ergebnis As Long = MsgBox(emsg, stil, titel)
        Else
            Wordexists()
        End If

    End Sub
End Class
