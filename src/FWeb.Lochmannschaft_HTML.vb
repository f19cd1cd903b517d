' Builds an HTML results page from a DataGridView by filling a Word template through COM
' automation, then shows that page in the form's WebBrowser1. Header texts from Ü.txt go into the
' template's opening paragraphs. Column names and cell texts go into the template's first table,
' whose cells are then merged according to markers in the grid and in arrG1. The result is saved
' as HTML under HTML_Pfad. The shared objWord and Eröffnet tell the error handler whether Word
' must be quit without saving, and Word is closed before the form is shown modally.
Option Strict Off
Option Explicit On

Imports walb = Microsoft.Office.Interop.Word

Partial Class FWeb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True once the HTML file has been saved and Word has been quit.
    ''' </summary>
    Dim Erst As Boolean

    ''' <summary>
    ''' Copies the first ZahlSpalten grid columns, at most nine since the template table and Spalte
    ''' hold nine. XSO and SO become titles of the first table row, and Teilnehmer picks column 5
    ''' (value 1) or 6 as the column whose bold follows J.
    ''' </summary>
    Sub Lochmannschaft_HTML(ByRef Frm As Form, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal XSO As String, ByRef SO As String, ByRef Teilnehmer As Short, ByRef Anzahl As Short, ByVal arr As ModDgv.C1(,), ByVal Wertung As String, Optional ByRef Tournament As Boolean = False, Optional ByVal Mannschaft As Boolean = False, Optional ByVal SpArt As String = "")

        Dim Trennung As String = vbLf & vbCr

        Dim J As Boolean
        Dim Spalte() As Short
        Dim E As Single

        Dim dx(4) As Single
        Dim ZeileZelle(ZahlSpalten) As String
        Dim S As Short
        Dim F As Short
        Dim lngWert As Long
        Dim Titel As String
        Dim k As Short

        Dim ru As Short
        Dim G1 As Short
        Dim U1 As Short

        Dim Einheit As String
        Dim br1 As Short
        Dim Formatierung As Boolean

        Dim str1 As String
        Dim Pufferzeile As Short

        Dim dataTyp As MODULE1.DatumTyp ' Datentyp
        Dim dat As MODULE1.DatumTyp
        Dim Titel1 As String
        Dim Zeile As String
        Dim w As Short
        Dim Größe As Single
        Dim Anzah As Short
        Dim XLOch(0) As Short
        Dim YLOCH(0) As Short
        Dim XLA(0) As Short
        Dim YLA(0) As Short

        Dim KSTZ1 As Short
        Dim dummy11 As Short
        Dim TabGr As Short
        Dim CGrow As Short
        Dim GrowLaut As Short
        Dim Stlängen(30) As String

        Dim u2 As Short
        Dim AnzahlEG As Short
        Dim Kopfzelle As String
        Dim Typ As String

        ' Any runtime error from here on jumps to Fehler, which closes channel k and shuts Word
        ' down if it was started.
        On Error GoTo Fehler
        Titel = TurnierName() & " " & SO
        Einheit = res("690")
        ' Einheit is also the file name later given to the saved HTML page.
        str1 = CurDir() & "\" & Einheit
        FWarteDruck.Label1.Text = res("683")
        FWarteDruck.Label2.Text = ""
        Call Aktiviere_FWarteDruck(1, 100)

        k = FreeFile()

        Dim Übergabe() As String : ReDim Übergabe(0)
        Dim PufferZonenPlatz As Short

        E = 1000.0#

        ' The record length comes from Len(dataTyp), so the structure must match the record size
        ' in Datum.dat.
        FileOpen(k, "Datum.dat", OpenMode.Random, , , Len(dataTyp))
        FileGet(k, dat, 1)
        FileClose(k)

        TextAlsUtf8("Ü.txt")
        FileOpen(k, "Ü.txt", OpenMode.Input)
        ' br1 counts every line, including Platz= and Pufferzone= lines, so Stlängen(n) holds line
        ' n of the file; Ü.txt must have at most 30 lines since Stlängen ends at index 30.
        Do Until EOF(k)
            Zeile = LineInput(k)
            Formatierung = False
            Größe = 0
            br1 = br1 + 1
            ' Both prefixed kinds are stripped and appended to Übergabe from index 1 in file
            ' order, so a line "Platz=X" stores "X".
            If Strings.Left(Zeile, 6) = "Platz=" Then
                Zeile = Strings.Right(Zeile, Len(Zeile) - 6)
                PufferZonenPlatz = PufferZonenPlatz + 1

                ReDim Preserve Übergabe(PufferZonenPlatz)
                Übergabe(PufferZonenPlatz) = Zeile
            ElseIf Strings.Left(Zeile, 11) = "Pufferzone=" Then
                Zeile = Strings.Right(Zeile, Len(Zeile) - 11)
                PufferZonenPlatz = PufferZonenPlatz + 1
                ReDim Preserve Übergabe(PufferZonenPlatz)
                Übergabe(PufferZonenPlatz) = Zeile
            Else
                Stlängen(br1) = Zeile
            End If
        Loop
        FileClose(k)
        Pufferzeile = IIf(Stlängen(5) = "", 4, 5)

        Call Aktiviere_FWarteDruck(10, 100)

        ' The template is opened read-only (third argument True), so it stays unchanged and the
        ' output is written only through SaveAs.
        objWord = CreateObject("Word.Application")
        objWord.Documents.Open(CurDir() & "\SiegerNeu.docx", , True)
        objWord.Documents.Item(CurDir() & "\SiegerNeu.docx").Activate()
        ' From here the error handler quits Word instead of calling Wordexists.
        Eröffnet = True

        ' Widths in millimetres for the nine template columns; index 0 is unused.
        ReDim Spalte(9)

        Spalte(1) = 10
        Spalte(2) = 45
        Spalte(3) = 10
        Spalte(4) = 13
        Spalte(5) = 21
        Spalte(6) = 45
        Spalte(7) = 10
        Spalte(8) = 13
        Spalte(9) = 21

        ' For ZahlSpalten = 5 the total is 10+45+10+13+21 = 99 mm, passed to Eignerzeile.
        For S = 1 To ZahlSpalten
            w = w + Spalte(S)
        Next S

        Call Eignerzeile(objWord, w)


        AnzahlEG = 0
        ' With only four header lines, template paragraph 4 is deleted, and AnzahlEG = 1 shifts
        ' the paragraph positions used below up by one.
        If Pufferzeile = 4 Then
            AnzahlEG = 1

            Dim Paragraph As Word.Range
            Paragraph = objWord.ActiveDocument.Range.Paragraphs.Item(4).Range
            With Paragraph
                .Delete()
            End With
        End If


        ' Header line S goes into paragraph S+1, so paragraph 1 is left as it is.
        For S = 1 To Pufferzeile
            Dim Paragraph As Word.Range

            Paragraph = objWord.ActiveDocument.Range.Paragraphs.Item(S + 1).Range

            With Paragraph
                .InsertBefore(Stlängen(S))
            End With
        Next S


        ' The template has two paragraphs for Übergabe entries, starting at 7-AnzahlEG: one entry
        ' deletes one of them, and more than two insert the rest (four entries add two); zero or
        ' two change nothing.
        Select Case PufferZonenPlatz
            Case 1
                Dim Paragraph As Word.Range

                Paragraph = objWord.ActiveDocument.Range.Paragraphs.Item(7 - AnzahlEG).Range

                With Paragraph
                    .Delete()
                End With
            Case Is > 2
                For S = 3 To PufferZonenPlatz
                    Dim Paragraph As Word.Range

                    Paragraph = objWord.ActiveDocument.Range.Paragraphs.Item(7 - AnzahlEG).Range

                    With Paragraph
                        .InsertParagraphBefore()
                    End With
                Next S
        End Select


        For S = 1 To PufferZonenPlatz
            Dim Paragraph As Word.Range

            ' Entry S lands in paragraph Pufferzeile+1+S, so the first entry is paragraph 7 with
            ' five header lines and 6 with four, matching 7-AnzahlEG.
            Paragraph = objWord.ActiveDocument.Range.Paragraphs.Item(Pufferzeile + 1 + S).Range

            With Paragraph
                .InsertBefore(Übergabe(S))
            End With

        Next S
        ' Each deletion shifts the next column into position ZahlSpalten+1, so repeating it
        ' 9-ZahlSpalten times removes all surplus columns.
        For S = ZahlSpalten + 1 To 9
            objWord.ActiveDocument.Tables.Item(1).Columns.Item(ZahlSpalten + 1).Delete()
        Next S
        ' Table row 1 holds the titles, row 2 the column names, and grid row S goes into table row
        ' S+2.
        For S = 1 To Grid.RowCount + 1
            objWord.ActiveDocument.Tables.Item(1).Rows.Add()
        Next S

        If Anzah > 0 Then
            objWord.ActiveDocument.Tables.Item(1).Rows.Add()
        End If

        With objWord.ActiveDocument.Tables.Item(1).Rows
            .Alignment = walb.WdRowAlignment.wdAlignRowLeft
        End With
        ' Breite der Zellen setzen
        For S = 1 To ZahlSpalten
            ' Spalte is in millimetres and Word widths are in points, hence MillimetersToPoints.
            objWord.ActiveDocument.Tables.Item(1).Columns.Item(S).Width = MillimetersToPoints(Spalte(S))

        Next S


        Dim oTableCell As Word.Cell
        ' Cells (1,2) and (1,6) become the heads of the blocks that the first two XLA/YLA entries
        ' merge over columns 2–5 and 6–9.
        oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(1, 2)

        With oTableCell.Range
            .Font.Name = "Arial"
            .Font.Size = 10
            .Bold = True
            .Font.Color = walb.WdColor.wdColorBlack
            oTableCell.VerticalAlignment = walb.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            .Paragraphs.Item(1).Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
            .InsertBefore(XSO)
        End With

        oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(1, 6)

        With oTableCell.Range
            .Font.Name = "Arial"
            .Font.Size = 10
            .Bold = True
            .Font.Color = walb.WdColor.wdColorBlack
            oTableCell.VerticalAlignment = walb.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            .Paragraphs.Item(1).Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
            .InsertBefore(SO)
        End With

        For S = 1 To ZahlSpalten
            oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(2, S)

            With oTableCell.Range
                .Font.Name = "Arial"
                .Font.Size = 10
                ' In plain individual mode, column 5 or 6 takes J's bold and the next column the
                ' opposite, and all other columns are plain; in tournament or team mode every
                ' header cell is bold.
                If Tournament = False And Mannschaft = False Then
                    Select Case S
                        Case CInt(IIf(Teilnehmer = 1, 5, 6))
                            .Bold = J
                        Case CInt(IIf(Teilnehmer = 1, 5, 6)) + 1
                            .Bold = Not J
                        Case Else
                            .Bold = 0
                    End Select
                Else
                    .Bold = True
                End If

                .Font.Color = walb.WdColor.wdColorBlack
                oTableCell.VerticalAlignment = walb.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                ' The header text is the grid column's Name, not its HeaderText.
                Kopfzelle = Trim(Grid.Columns(S - 1).Name)
                oTableCell.WordWrap = False
                oTableCell.VerticalAlignment = walb.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                ' Only MiddleCenter grid columns are centred; every other alignment becomes left.
                If Grid.Columns(oTableCell.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    .Paragraphs.Item(1).Alignment = walb.WdParagraphAlignment.wdAlignParagraphCenter
                Else
                    .Paragraphs.Item(1).Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
                End If

                .InsertBefore(Kopfzelle)
            End With
        Next

        ' Every row is fixed at 16 points, so text cannot grow a row; MaxTextmm shortens texts to
        ' fit the column width instead.
        With objWord.ActiveDocument.Tables.Item(1).Rows
            .HeightRule = walb.WdRowHeightRule.wdRowHeightExactly
            .Height = 16
        End With


        ' Each XLA/YLA pair is a table row and a span code whose tens digit plus one is the first
        ' column and units digit plus one the last: 58 means columns 6 to 9, 14 means 2 to 5.
        TabGr = 2
        GrowLaut = GrowLaut + 1
        ReDim Preserve XLA(GrowLaut)
        ReDim Preserve YLA(GrowLaut)

        XLA(GrowLaut) = 1
        YLA(GrowLaut) = 58

        GrowLaut = GrowLaut + 1
        ReDim Preserve XLA(GrowLaut)
        ReDim Preserve YLA(GrowLaut)

        XLA(GrowLaut) = 1
        YLA(GrowLaut) = 14


        For S = 1 To Grid.RowCount
            Aktiviere_FWarteDruck(S, Grid.RowCount)

            For F = 1 To ZahlSpalten
                Kopfzelle = Trim(Grid.Rows(S - 1).Cells(F - 1).Value)

                ' Texts in columns 2 and 6 are cut to the column width when cell 12 is zero or
                ' empty, since Val of empty text gives 0.
                Select Case F
                    Case 2, 6
                        If Val(Grid.Rows(S - 1).Cells(12).Value) = 0 Then Kopfzelle = MaxTextmm(Spalte(F), Kopfzelle, 10, False)
                End Select

                ' Cells inside a RowBounded block are left blank unless column 10 holds 2.
                If arr(S - 1, F - 1).RowBounded = 1 AndAlso Val(Grid.Rows(S - 1).Cells(10).Value) <> 2 Then
                    Kopfzelle = ""
                End If

                oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(S + 2, F)
                With oTableCell.Range
                    .Font.Name = "Arial"
                    .Font.Size = 10
                    .Font.Color = walb.WdColor.wdColorBlack
                    .Font.StrikeThrough = 0
                    oTableCell.VerticalAlignment = walb.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                    If Grid.Columns(oTableCell.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                        .Paragraphs.Item(1).Alignment = walb.WdParagraphAlignment.wdAlignParagraphCenter
                    Else
                        .Paragraphs.Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
                    End If
                    ' Data cells follow the same bold rule as the header in individual mode, but
                    ' are plain in tournament or team mode unless a team row's font is bold.
                    If Tournament = False And Mannschaft = False Then
                        Select Case F

                            Case CInt(IIf(Teilnehmer = 1, 5, 6))
                                .Bold = J
                            Case CInt(IIf(Teilnehmer = 1, 5, 6)) + 1
                                .Bold = Not J
                            Case Else
                                .Bold = 0
                        End Select
                    Else
                        .Bold = 0
                    End If
                    If Mannschaft = True Then
                        If Grid.Rows(S - 1).DefaultCellStyle.Font.Bold Then
                            .Bold = True
                        End If
                        ' Strikethrough is applied only to non-empty text.
                        If Grid.Rows(S - 1).DefaultCellStyle.Font.Strikeout And Kopfzelle <> "" Then
                            .Font.StrikeThrough = True
                        End If
                    End If

                    ' Cell 12 is checked first and cell 13 only when 12 is empty. A marker below
                    ' 100 cuts the text to the column width at the cell's current bold, a marker
                    ' above 100 leaves it whole for a merged span, and with both empty the text is
                    ' always cut.
                    If Not (Grid.Rows(S - 1).Cells(12).Value = Nothing) Then
                        If Grid.Rows(S - 1).Cells(12).Value < 100 Then
                            Kopfzelle = MaxTextmm(Spalte(F), Kopfzelle, 10, .Bold)
                        End If
                    ElseIf Not (Grid.Rows(S - 1).Cells(13).Value = Nothing) Then
                        If Grid.Rows(S - 1).Cells(13).Value < 100 Then
                            Kopfzelle = MaxTextmm(Spalte(F), Kopfzelle, 10, .Bold)
                        End If
                    Else
                        Kopfzelle = MaxTextmm(Spalte(F), Kopfzelle, 10, .Bold)
                    End If
                    .InsertBefore(Kopfzelle)
                End With
            Next

            If Grid.Rows(S - 1).DividerHeight = 1 Then
                KSTZ1 = S + 2
            End If

            ' A marker above 100 queues a horizontal merge of this table row, with the value minus
            ' 100 using the same tens/units code: 123 gives 23, so columns 3 to 4.
            If Not (Grid.Rows(S - 1).Cells(12).Value = Nothing) Then
                If Grid.Rows(S - 1).Cells(12).Value > 100 Then
                    CGrow = CGrow + 1
                    ReDim Preserve XLOch(CGrow)
                    ReDim Preserve YLOCH(CGrow)

                    XLOch(CGrow) = S + 2
                    YLOCH(CGrow) = Grid.Rows(S - 1).Cells(12).Value - 100

                End If
            End If

            ' Cell 13 markers join XLA/YLA after the two title-row entries, while cell 12 markers
            ' go into XLOch/YLOCH.
            If Not (Grid.Rows(S - 1).Cells(13).Value = Nothing) Then
                If Grid.Rows(S - 1).Cells(13).Value > 100 Then
                    GrowLaut = GrowLaut + 1
                    ReDim Preserve XLA(GrowLaut)
                    ReDim Preserve YLA(GrowLaut)

                    XLA(GrowLaut) = S + 2
                    YLA(GrowLaut) = Grid.Rows(S - 1).Cells(13).Value - 100

                End If
            End If
        Next S

        ' Runs only after all rows are filled, giving each row whose grid DividerHeight is 1 a
        ' thick dark-grey bottom border.
        For S = 1 To Grid.RowCount
            If Grid.Rows(S - 1).DividerHeight = 1 Then
                With objWord.ActiveDocument.Tables.Item(1).Rows.Item(S + 2).Borders.Item(walb.WdBorderType.wdBorderBottom)
                    .Color = walb.WdColor.wdColorGray625
                    .LineWidth = walb.WdLineWidth.wdLineWidth150pt
                End With
                KSTZ1 = S + 2
            End If
        Next S

        ' For each column, consecutive RowBounded entries sharing one Start are merged vertically
        ' once the next entry's Start differs. The merge runs from table row 3+Start down
        ' Teilnehmer rows, so Start 4 with Teilnehmer 3 merges rows 7 to 9.
        For G1 = 0 To Grid.ColumnCount - 1
            U1 = -1
            For u2 = 0 To Grid.RowCount - 1
                If arrG1(u2, G1).RowBounded = 1 Then
                    If U1 = -1 Then
                        U1 = arrG1(u2, G1).Start
                    End If
                    If U1 <> arrG1(u2 + 1, G1).Start Or (u2 = Grid.ColumnCount - 1 And U1 = -1) Then
                        F = arrG1(u2, G1).Teilnehmer
                        KSTZ1 = 3 + U1
                        If F > 1 Then
                            With objWord.ActiveDocument.Tables.Item(1)
                                .Cell(KSTZ1, G1 + 1).Merge(.Cell(KSTZ1 + F - 1, G1 + 1))
                            End With
                        End If

                        U1 = -1
                    End If
                End If
            Next

        Next
        ' For YLA = 14: dummy11 = 4, ru = 1+1 = 2, dummy11 = 5, so cells 2 through 5 of that row
        ' are merged.
        For S = 1 To GrowLaut
            dummy11 = YLA(S) Mod 10
            ru = YLA(S) \ 10 + 1
            dummy11 = dummy11 + 1
            With objWord.ActiveDocument.Tables.Item(1)
                .Cell(CInt(XLA(S)), CInt(ru)).Merge(.Cell(CInt(XLA(S)), CInt(dummy11)))
            End With

            ' The merged cell keeps the first cell's position and is set left-aligned.
            oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(CInt(XLA(S)), CInt(ru))
            With oTableCell.Range
                .Paragraphs.Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
            End With
        Next

        For S = 1 To CGrow
            dummy11 = YLOCH(S) Mod 10
            ru = YLOCH(S) \ 10 + 1
            dummy11 = dummy11 + 1
            With objWord.ActiveDocument.Tables.Item(1)
                .Cell(CInt(XLOch(S)), CInt(ru)).Merge(.Cell(CInt(XLOch(S)), CInt(dummy11)))
            End With

            oTableCell = objWord.ActiveDocument.Tables.Item(1).Cell(CInt(XLOch(S)), CInt(ru))
            With oTableCell.Range
                .Paragraphs.Alignment = walb.WdParagraphAlignment.wdAlignParagraphLeft
            End With
        Next
        ' The two closing texts go into the second-to-last and last paragraphs, in 8-point black
        ' Arial.
        With objWord.ActiveDocument.Range.Paragraphs.Item(objWord.ActiveDocument.Range.Paragraphs.Count - 1).Range
            .Font.Name = "Arial"
            .Font.Size = 8
            .Font.Color = QBColor(0)
            .Bold = 0
            .InsertBefore(EndeDokument1)
        End With

        With objWord.ActiveDocument.Range.Paragraphs.Item(objWord.ActiveDocument.Range.Paragraphs.Count).Range
            .Font.Name = "Arial"
            .Font.Size = 8
            .Font.Color = QBColor(0)
            .Bold = 0
            .InsertBefore(EndeDokument2)
        End With

        ' The name is read after SaveAs, so DocName is the saved HTML file's name, which the
        ' browser then opens.
        objWord.ActiveDocument.SaveAs(HTML_Pfad & Einheit, walb.WdSaveFormat.wdFormatHTML)
        DocName = objWord.ActiveDocument.Name
        DocNameDruck = objWord.ActiveDocument.Name
        ' Word is closed and quit before the modal form opens, and Eröffnet is cleared so the
        ' handler does not touch it again.
        objWord.ActiveDocument.Close()
        objWord.Quit()
        Eröffnet = False
        Erst = True

        ' Datei eindeutig lokal anschauen:
        WebBrowser1.Navigate(HTML_Pfad & DocName)


        ' FStart no longer stays on top, so the modal form can appear above it.
        FStart.TopMost = False

        FWarteDruck.Hide()
        ' Blocks until this form is closed.
        Me.ShowDialog()


        ' Keeps the normal path out of the error handler.
        Exit Sub
Fehler:
        ' Closes channel k in case the error struck while a file was open.
        FileClose(k)
        Call FWarteDruck.Hide()
        ' With Word running, shows text res("569") with style 16 (critical icon, OK button) and
        ' quits Word without saving; otherwise Wordexists is called.
        If Eröffnet = True Then
            Titel = res("569")
            Typ = 16
            Titel1 = "Master of Tournaments©"
            lngWert = MsgBox(Titel, Typ, Titel1)
            objWord.Quit(walb.WdSaveOptions.wdDoNotSaveChanges)
            Eröffnet = False
        Else
            Wordexists()
        End If

    End Sub


End Class
