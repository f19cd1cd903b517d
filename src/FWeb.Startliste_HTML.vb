' Builds a start list as an HTML page from a Word template and shows it in this form's WebBrowser1
' as a modal dialog. It reads one record from Datum.dat, then reads heading lines and "Platz="
' lines from Ü.txt and writes them into the template's paragraphs. It cuts the template table down
' to ZahlSpalten columns and fills it with a header row plus one row per GridStart row. Vertical
' groups marked in arr are then merged. The objWord instance and the Eröffnet flag are shared with
' the handler at label 2, which uses Eröffnet to choose between a message box and Wordexists.
Option Explicit On

Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form

    Public Sub Startliste_HTML(ByRef Frm As Form, ByRef GridStart As DataGridView,
                               ByRef ZahlSpalten As Short, ByVal XSO As String, ByRef SO As String,
                               ByRef Teilnehmer As Short, ByRef Anzahl As Short, ByVal arr(,) As C1, ByRef WertArt As String)

        Dim TabLeer As Object
        Dim x As Long
        Dim DateiHTML As String
        Dim Datei1 As Short
        Dim Zeile As String
        Dim i As Short
        Dim S As Integer
        Dim TabFormate As Object
        Dim TAbbruch As String
        Dim Abbruch As Short
        Dim Spalten() As String
        Dim Space(4) As Single
        Dim TextYSO As String
        Dim Zeilen As Short
        Dim Spalte As Short
        Dim ZuSpalten As Short
        Dim TabText As String
        Dim X1 As Short
        Dim DRange As Word.Range
        Dim C As Word.Cell
        Dim Versuch As Short
        Dim PA(7) As Short
        Dim GesBreite As Single
        Dim TextVor As String
        Dim ExtraTitel As Boolean
        Dim BreiteZeilen As Boolean
        Dim TText As String
        Dim ZaehlT() As Short
        Dim LeseZeile As String
        Dim Platz(0) As String
        Dim SpMer As Short
        Dim TopZeile As Short
        Dim Zeile1 As Short
        Dim Sieger As DatumTyp
        Dim NrTextBreite As Single
        Dim Kopfzeilen(10) As String
        ReDim Spalten(ZahlSpalten)
        TextVor = Chr(10) & Chr(13)
        ReDim ZaehlT(0)
        ' From here on, any runtime error, including a failing Word automation call or an index
        ' beyond an array bound, jumps to label 2.
        On Error GoTo 2
        ' The handle taken here is reused for Ü.txt below, and label 2 closes it whenever it is
        ' above zero.
        Datei1 = CShort(FreeFile())
        ' The record length is the size of the DatumTyp structure, so FileGet reads exactly the
        ' first record into Sieger.
        FileOpen(Datei1, "Datum.dat", OpenMode.Random, , , Len(Sieger))
        FileGet(Datei1, Sieger, 1)
        FileClose(Datei1)
        ExtraTitel = True
        ZaehlT(0) = -1

        DateiHTML = res("822")

        ' Sets the captions of the wait form; Aktiviere_FWarteDruck is then called with 1 of 100,
        ' later 10 of 100, and finally once per grid row with the row index and the row count.
        With FWarteDruck
            .Label1.Text = res("1030")
            .Label2.Text = ""
        End With

        Call Aktiviere_FWarteDruck(1, 100)

        TabFormate = New Object() {Word.WdTableFormat.wdTableFormat3DEffects1, TabLeer, Word.WdTableFormat.wdTableFormat3DEffects3,
            Word.WdTableFormat.wdTableFormatClassic1, Word.WdTableFormat.wdTableFormatClassic2, Word.WdTableFormat.wdTableFormatClassic3, Word.WdTableFormat.wdTableFormatClassic4,
            Word.WdTableFormat.wdTableFormatColorful1, Word.WdTableFormat.wdTableFormatColorful2, Word.WdTableFormat.wdTableFormatColorful3,
            Word.WdTableFormat.wdTableFormatColumns1, Word.WdTableFormat.wdTableFormatColumns2, Word.WdTableFormat.wdTableFormatColumns3, Word.WdTableFormat.wdTableFormatColumns4, Word.WdTableFormat.wdTableFormatColumns5,
            Word.WdTableFormat.wdTableFormatContemporary, Word.WdTableFormat.wdTableFormatElegant,
            Word.WdTableFormat.wdTableFormatGrid1, Word.WdTableFormat.wdTableFormatGrid2, Word.WdTableFormat.wdTableFormatGrid3, Word.WdTableFormat.wdTableFormatGrid4,
            Word.WdTableFormat.wdTableFormatGrid5, Word.WdTableFormat.wdTableFormatGrid6, Word.WdTableFormat.wdTableFormatGrid7, Word.WdTableFormat.wdTableFormatGrid8,
            Word.WdTableFormat.wdTableFormatList1, Word.WdTableFormat.wdTableFormatList2, Word.WdTableFormat.wdTableFormatList3, Word.WdTableFormat.wdTableFormatList4,
            Word.WdTableFormat.wdTableFormatList5, Word.WdTableFormat.wdTableFormatList6, Word.WdTableFormat.wdTableFormatList7, Word.WdTableFormat.wdTableFormatList8,
            Word.WdTableFormat.wdTableFormatNone, Word.WdTableFormat.wdTableFormatProfessional,
            Word.WdTableFormat.wdTableFormatSimple1, Word.WdTableFormat.wdTableFormatSimple2, Word.WdTableFormat.wdTableFormatSimple3,
            Word.WdTableFormat.wdTableFormatSubtle1, Word.WdTableFormat.wdTableFormatSubtle2,
            Word.WdTableFormat.wdTableFormatWeb1, Word.WdTableFormat.wdTableFormatWeb2, Word.WdTableFormat.wdTableFormatWeb3}

        ' The file is passed to TextAlsUtf8 before it is opened with LineInput.
        TextAlsUtf8("Ü.txt")
        FileOpen(Datei1, "Ü.txt", OpenMode.Input)
        Do Until EOF(Datei1)
            LeseZeile = LineInput(Datei1) 'bereits gelesene Zeile abspeichern
            BreiteZeilen = False
            NrTextBreite = 0

            ' i counts every line, including "Platz=" lines, so Kopfzeilen(i) keeps the line's
            ' position in the file and leaves gaps where Platz lines stood; a non-Platz line after
            ' the tenth line exceeds Kopfzeilen(10) and ends at label 2.
            i += 1
            ' For a line such as "Platz=A", the first 6 characters are stripped, Abbruch becomes
            ' the count of such lines, and Platz(1..Abbruch) holds "A" and its successors;
            ' Platz(0) stays unused.
            If Strings.Left(LeseZeile, 6) = "Platz=" Then
                LeseZeile = Strings.Right(LeseZeile, Len(LeseZeile) - 6)
                Abbruch += 1
                ReDim Preserve Platz(Abbruch)
                Platz(Abbruch) = LeseZeile
            Else
                Kopfzeilen(i) = LeseZeile
            End If
        Loop

        FileClose(Datei1)

        Zeilen = CShort(IIf(Kopfzeilen(5) = "", 4, 5))

        ' PA holds column widths in millimetres, indexed 1 to 7: "S" gives seven widths totalling
        ' 180 mm and "L" gives six totalling 190 mm; any other WertArt leaves all widths at zero,
        ' and ZahlSpalten above 7 exceeds PA.
        Select Case WertArt
            Case "S"
                PA(1) = 15
                PA(2) = 15
                PA(3) = 20
                PA(4) = 55
                PA(5) = 15
                PA(6) = 10
                PA(7) = 50
            Case "L"
                PA(1) = 15
                PA(2) = 15
                PA(3) = 15
                PA(4) = 60
                PA(5) = 25
                PA(6) = 60
        End Select

        ' With "S" and ZahlSpalten = 7 the sum is 15+15+20+55+15+10+50 = 180; this total goes to
        ' Eignerzeile.
        For Spalte = 1 To ZahlSpalten
            GesBreite = GesBreite + PA(Spalte)
        Next Spalte

        Call Aktiviere_FWarteDruck(10, 100)

        ' Starts a new Word instance through COM late binding; it is quit again before the HTML
        ' page is shown.
        objWord = CType(CreateObject("Word.Application"), Word.Application)

        With objWord
            ' The third argument opens the template read-only, so the result can only be kept
            ' through the SaveAs below; activating it by full name makes ActiveDocument refer to
            ' it.
            .Documents.Open(CurDir() & "\SiegerNeu.docx", , True)
            .Documents.Item(CurDir() & "\SiegerNeu.docx").Activate()
            ' Set only after the template is open, so label 2 shows a message box for failures
            ' from here on and calls Wordexists for failures before.
            Eröffnet = True
            Call Eignerzeile(objWord, GesBreite)

            Dim NrRow As Short = 0
            ' With only four headings the template's fourth paragraph is removed, and NrRow = 1
            ' shifts every later fixed paragraph index down by one.
            If Zeilen = 4 Then
                NrRow = 1
                DRange = .ActiveDocument.Range().Paragraphs.Item(4).Range
                With DRange
                    .Delete()
                End With
            End If

            ' The headings fill paragraphs 2 to Zeilen + 1, leaving paragraph 1 of the template
            ' untouched; for example, Zeilen = 5 fills paragraphs 2 to 6.
            For Spalte = 1 To Zeilen
                DRange = .ActiveDocument.Range().Paragraphs.Item(1 + Spalte).Range
                With DRange
                    .InsertBefore(Kopfzeilen(Spalte))
                End With
            Next

            ' Adjusts the run of paragraphs starting at 7 - NrRow to Abbruch lines: 2 leaves it as
            ' it is, 1 deletes one paragraph, and 4 inserts 4 - 2 = 2 more; 0 changes nothing and
            ' fills nothing.
            Select Case Abbruch
                Case 1
                    DRange = .ActiveDocument.Range().Paragraphs.Item(7 - NrRow).Range
                    With DRange
                        .Delete()
                    End With
                Case Is > 2
                    For Spalte = 3 To Abbruch
                        DRange = .ActiveDocument.Range().Paragraphs.Item(7 - NrRow).Range
                        With DRange
                            .InsertParagraphBefore()
                        End With
                    Next
            End Select

            ' Platz(k) goes before paragraph Zeilen + 1 + k, which for k = 1 is paragraph 7 with
            ' five headings and 6 with four, the same start as 7 - NrRow above.
            For Spalte = 1 To Abbruch
                DRange = .ActiveDocument.Range().Paragraphs.Item(Zeilen + 1 + Spalte).Range
                With DRange
                    .InsertBefore(Platz(Spalte))
                End With
            Next

            ' Runs 9 - ZahlSpalten times and always deletes column ZahlSpalten + 1, because each
            ' deletion moves the next column into that index; with ZahlSpalten = 7, column 8 is
            ' deleted twice.
            For Spalte = ZahlSpalten + 1 To 9
                .ActiveDocument.Tables.Item(1).Columns.Item(ZahlSpalten + 1).Delete()
            Next

            With .ActiveDocument.Tables.Item(1).Rows
                .Alignment = Word.WdRowAlignment.wdAlignRowLeft
            End With

            For Spalte = 1 To ZahlSpalten
                ' The widths from PA are converted from millimetres to Word points.
                .ActiveDocument.Tables.Item(1).Columns.Item(Spalte).Width = MillimetersToPoints(PA(Spalte))
            Next

            X1 = 1

            ' The header row takes its captions from grid column names with an offset of X1 = 1,
            ' so table column 3 takes grid column 2; column 1 is then overwritten with res(1132).
            ' Columns 5 and 6 take res captions, and column 7 takes the name of column 5 of
            ' FStartliste's grid rather than of the passed GridStart.
            For Spalte = 1 To ZahlSpalten
                C = .ActiveDocument.Tables.Item(1).Cell(1, Spalte)

                If Spalte = 5 Then
                    X1 = 2
                    With C.Range
                        .Font.Name = "Arial" : .Font.Size = 10 : .Bold = True : .Font.Color = Word.WdColor.wdColorBlack
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        TabText = res(444)
                        C.WordWrap = False
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        ' Word's ColumnIndex is 1-based, so table column 5 copies the alignment of
                        ' grid column 4; column 6 below is always centred and column 7 always
                        ' left-aligned.
                        If GridStart.Columns.Item(C.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        Else
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        End If
                        .InsertBefore(TabText)
                    End With

                ElseIf Spalte = 6 Then
                    X1 = 2
                    With C.Range
                        .Font.Name = "Arial" : .Font.Size = 10 : .Bold = True : .Font.Color = Word.WdColor.wdColorBlack
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        TabText = res(445)
                        C.WordWrap = False
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        .InsertBefore(TabText)
                    End With

                ElseIf Spalte = 7 Then
                    X1 = 2
                    With C.Range
                        .Font.Name = "Arial" : .Font.Size = 10 : .Bold = True : .Font.Color = Word.WdColor.wdColorBlack
                        TabText = FStartliste.GridStart.Columns(5).Name
                        C.WordWrap = False
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        .InsertBefore(TabText)
                    End With

                Else
                    With C.Range
                        .Font.Name = "Arial" : .Font.Size = 10 : .Bold = True : .Font.Color = Word.WdColor.wdColorBlack
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        TabText = Trim(GridStart.Columns.Item(CShort(Spalte - X1)).Name)
                        If Spalte = 1 Then TabText = res(1132)
                        C.WordWrap = False
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        If GridStart.Columns.Item(C.ColumnIndex - X1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        Else
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        End If
                        .InsertBefore(TabText)
                    End With
                End If

            Next

            ' The exact 18 pt height covers only the rows that exist at this point; each data row
            ' added later is set to 16 pt on its own.
            With .ActiveDocument.Tables.Item(1).Rows
                .HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
                .Height = 18
            End With

            X1 = 1 : SpMer = 0 : TopZeile = 1 : Zeile1 = 1
            Dim TopIndex As Short

            ' TopZeile starts at the header row and is incremented before each Rows.Add, so grid
            ' row k (1-based) lands in table row k + 1.
            For TopIndex = 1 To GridStart.RowCount
                Call Aktiviere_FWarteDruck(CShort(TopIndex + 0), GridStart.RowCount)

                TopZeile = CShort(TopZeile + 1)
                With .ActiveDocument.Tables.Item(1)
                    .Rows.Add()
                    .Rows.Item(TopZeile).Height = 16
                End With

                For S = 1 To ZahlSpalten
                    Zeile = ""

                    ' Inside a vertical group only the row whose index equals the group's Start
                    ' gets text, so the cell formed later by Merge holds one value; for a group
                    ' with Start 2 spanning rows 2 to 4, rows 3 and 4 stay empty.
                    If arr(TopIndex - 1, S - 1).RowBounded = 1 Then
                        If TopIndex - 1 = arr(TopIndex - 1, S - 1).Start Then
                            Zeile = CStr(GridStart.Rows(TopIndex - 1).Cells(S - 1).Value)
                        End If
                    Else
                        Zeile = CStr(GridStart.Rows(TopIndex - 1).Cells(S - 1).Value)
                    End If

                    Select Case S
                        ' The two text columns are passed through MaxTextmm with the column width
                        ' plus 3 mm and size 10, which matches the font set below.
                        Case 4, 7 'die beiden Textspalten
                            Zeile = MaxTextmm(PA(S) + 3, Zeile, 10, False)
                    End Select

                    C = .ActiveDocument.Tables.Item(1).Cell(TopZeile, S)
                    With C.Range
                        .Font.Name = "Arial" : .Font.Size = 10 : .Font.Color = Word.WdColor.wdColorBlack : .Bold = 0
                        C.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        If GridStart.Columns.Item(C.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        Else
                            .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        End If
                        .InsertBefore(Zeile)
                    End With

                Next S

                SpMer = 0

            Next
            Dim S1, S2 As Short
            Dim Den As Short
            Versuch = 0

            ' Merging runs only after all text is written, so the cell addresses used while
            ' filling are not shifted. Table row = 2 + Start, because row 1 is the header and
            ' Start is a 0-based grid index; for example, Start 3 with Teilnehmer 2 merges table
            ' rows 5 and 6 in column S1 + 1.
            For S1 = 0 To GridStart.ColumnCount - 1
                ZuSpalten = -1

                For S2 = 0 To GridStart.RowCount - 1
                    If arr(S2, S1).RowBounded = 1 Then

                        If ZuSpalten = -1 Then ZuSpalten = arr(S2, S1).Start

                        ' VB's Or does not short-circuit, so arr(S2 + 1, S1) is read even on the
                        ' last grid row; arr needs at least RowCount + 1 rows, or the index error
                        ' ends at label 2.
                        If ZuSpalten <> arr(S2 + 1, S1).Start _
                            Or (S2 = GridStart.ColumnCount - 1 And ZuSpalten = -1) _
                                Or S2 = GridStart.RowCount - 1 Then
                            Den = arr(S2, S1).Teilnehmer : Zeile1 = CShort(2 + ZuSpalten)
                            If Den > 1 Then
                                With .ActiveDocument.Tables.Item(1)
                                    .Cell(Zeile1, S1 + 1).Merge(.Cell(Zeile1 + Den - 1, S1 + 1))
                                End With
                            End If
                            ' Resetting to -1 lets the next RowBounded cell start a new group with
                            ' its own Start.
                            ZuSpalten = -1
                        End If
                    End If
                Next S2
            Next S1

            ' The last two paragraphs of the document receive EndeDokument1 and EndeDokument2 in
            ' Arial 8; QBColor(0) is black.
            DRange = .ActiveDocument.Range().Paragraphs.Item(.ActiveDocument.Range.Paragraphs.Count - 1).Range
            With DRange
                .Font.Name = "Arial" : .Font.Size = 8 : .Font.Color = QBColor(0) : .Bold = 0
                .InsertBefore(EndeDokument1)
            End With

            DRange = .ActiveDocument.Range().Paragraphs.Item(.ActiveDocument.Range.Paragraphs.Count).Range
            With DRange
                .Font.Name = "Arial" : .Font.Size = 8 : .Font.Color = QBColor(0) : .Bold = 0
                .InsertBefore(EndeDokument2)
            End With
10:
            ' Writes the filled document as HTML under HTML_Pfad plus the name taken from
            ' res("822"); the read-only template file itself is not changed.
            .ActiveDocument.SaveAs(HTML_Pfad & DateiHTML _
                                    , FileFormat:=Word.WdSaveFormat.wdFormatHTML)

            ' Read after SaveAs, so DocName is the HTML file's name, which is used for Navigate
            ' below.
            DocName = .ActiveDocument.Name
            DocNameDruck = .ActiveDocument.Name

            .ActiveDocument.Close()
            .Quit()
            ' After this point an error reaches label 2 with Eröffnet False and ends in Wordexists
            ' instead of the message box.
            Eröffnet = False
        End With

        Erst = True
        WebBrowser1.Navigate(HTML_Pfad & DocName)
        FStart.TopMost = False
        FWarteDruck.Hide()
        ' Shows this form modally with the loaded page; objWord is cleared only after the dialog
        ' is closed.
        Me.ShowDialog()
        objWord = Nothing

        Exit Sub

2:
        ' Datei1 is above zero only once FreeFile has run.
        If Datei1 > 0 Then FileClose(Datei1)
        FWarteDruck.Hide()
        WordBeenden()
        If Eröffnet Then
            Eröffnet = False
            TAbbruch = res("569")
            ' The style goes through a string and back to an Integer; 16 is the
            ' MsgBoxStyle.Critical value, shown with the text from res("569").
            TText = CStr(16)
            TextYSO = "Master of Tournaments©"

            x = MsgBox(TAbbruch, CInt(TText), TextYSO)
        Else
            Call Wordexists()
        End If
    End Sub

End Class
