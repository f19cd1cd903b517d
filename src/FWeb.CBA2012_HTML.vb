' Builds the buffer-zone adjustment (CBA) listing as an HTML page by filling a Word template table
' from a DataGridView, then shows it in this form's web browser. The method reads a date record to
' pick a column to shade and opens the template through Word automation. It trims the table to
' ZahlSpalten columns and Grid.RowCount rows, copies and formats every cell, and merges cells
' vertically from arr and horizontally from codes in cell index 9. The result is saved as HTML
' under HTML_Pfad, Word is closed, and the form is shown modally. The shared flag Eröffnet tells
' the error handler whether the template had been opened.
Option Strict Off
Option Explicit On

Partial Friend Class FWeb
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Grid must have at least ten cells per row, because cell index 9 is read as a formatting
    ''' code. The RowBounded, Start and Teilnehmer fields of arr drive the vertical merges.
    ''' </summary>
    Public Sub CBA2012_HTML(ByRef Frm As System.Windows.Forms.Form, ByRef Grid As System.Windows.Forms.DataGridView, ByRef ZahlSpalten As Short, ByVal arr(,) As ModDgv.C1)


        ' In dieser Funktion wird die Bahnzuteilung in eine HTML Datei geschrieben
        Dim Col, Teiler As Short
        Dim breite As Single
        Dim lief As Short
        Dim Beginn As Short
        Dim di As MODULE1.DatumTyp
        Dim Antwort As Long
        Dim datei_nr As Short
        Dim PLaenge(4) As Single
        Dim p() As String
        Dim j As Short
        Dim s As String
        Dim e As String
        Dim intQB As Object
        Dim ZeileSatz() As Short
        Dim SpalteSatz() As Short
        Dim Nr_Satz As Short
        Dim wdR As Word.Rows
        Dim MyRange As Word.Range
        Dim MyCell As Word.Cell
        Dim abstand(9) As Short
        Dim geschwommen As Short
        Dim SchlussText(30) As String
        Dim BezeichnungCBA As String

        ReDim p(ZahlSpalten)

        e = vbLf & vbCr
        ReDim ZeileSatz(0), SpalteSatz(0)
        ' Any failure from here on, including Word automation errors, jumps to the handler at the
        ' end, which shuts Word down.
        On Error GoTo Err_FZeiten_DruckZeitplan

        BezeichnungCBA = "Pufferzonenanpassung (CBA)"

        Dim CBA_Dokument = CurDir() & ("\" & BezeichnungCBA)

        With FWarteDruck
            .Label1.Text = "Die " + BezeichnungCBA + " wird erstellt...."
            .Label2.Text = ""

        End With
        Aktiviere_FWarteDruck(1, 100)

        datei_nr = FreeFile()
        Dim DocArr(0) As String


        'Ermittle Datum des letzten Turniertages

        breite = 1000.0#


        ' Reads the first fixed-length record of Datum.dat from the current directory into di;
        ' only its CSA field is used below.
        FileOpen(datei_nr, "Datum.dat", OpenMode.Random, OpenAccess.Default, , Len(di))
        FileGet(datei_nr, di, 1)
        FileClose(datei_nr)

        ' Maps CSA values -4 to 1 onto columns 3 to 8, that is CSA + 7. Any other CSA leaves
        ' geschwommen at 0, so no column is shaded later.
        Select Case di.CSA + 4
            Case 0
                geschwommen = 3
            Case 1
                geschwommen = 4
            Case 2
                geschwommen = 5
            Case 3
                geschwommen = 6
            Case 4
                geschwommen = 7
            Case 5
                geschwommen = 8
        End Select


        Aktiviere_FWarteDruck(10, 100)

        objWord = CreateObject("Word.Application")

        With objWord

            ' The template is opened read-only, so the result has to be written under another
            ' name, which the SaveAs below does.
            .Documents.Open(CurDir() & "\SiegerNeu.docx", , True)
            .Documents.Item(CurDir() & "\SiegerNeu.docx").Activate()


            ' Set only once the template is open; the error handler uses it to choose between the
            ' message box and Wordexists.
            Eröffnet = True
        End With


        abstand(1) = 15
        abstand(2) = 15
        abstand(3) = 25
        abstand(4) = 25
        abstand(5) = 25
        abstand(6) = 25
        abstand(7) = 25
        abstand(8) = 25

        For Teiler = 1 To ZahlSpalten
            breite = breite + abstand(Teiler)

        Next Teiler
        For Teiler = 1 To 8


            With objWord ' Start Seite einrichten
                MyRange = .ActiveDocument.Range.Paragraphs.Item(1).Range
                With MyRange
                    .Delete()
                End With
            End With
        Next Teiler

        ' Deleting always at index ZahlSpalten + 1 works because each deletion shifts later
        ' columns left. For example, with ZahlSpalten = 6 this deletes three times and keeps
        ' columns 1 to 6 of a nine-column table.
        For Spalte = ZahlSpalten + 1 To 9


            With objWord
                .ActiveDocument.Tables.Item(1).Columns.Item(ZahlSpalten + 1).Delete()
            End With
        Next


        ' Adds Grid.RowCount - 1 rows, so a table that starts with one row ends with one row per
        ' grid row.
        For Zeile = 1 To Grid.RowCount - 1
            With objWord
                .ActiveDocument.Tables.Item(1).Rows.Add()
            End With
        Next

        For Spalte = 1 To ZahlSpalten
            With objWord
                ' Widths are given in millimetres and converted to points; for example, 25 mm
                ' becomes about 70.9 points.
                .ActiveDocument.Tables.Item(1).Columns.Item(Spalte).Width = MillimetersToPoints(abstand(Spalte))

            End With
        Next


        With objWord
            wdR = .ActiveDocument.Tables.Item(1).Rows()
            ' Every row is fixed at exactly 14 points, so the larger fonts set below do not make
            ' rows taller.
            wdR.HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
            wdR.Height = 14.0
        End With
        lief = 1

        For Zeile = 1 To Grid.RowCount

            Aktiviere_FWarteDruck(Zeile + 0, Grid.RowCount)


            For Spalte = 1 To ZahlSpalten
                ' Muss
                s = Trim(Grid.Rows(Zeile - 1).Cells((Spalte) - 1).Value)

                ' In row 50, the text of cells flagged with RowBounded = 1 is blanked.
                If arr(Zeile - 1, Spalte - 1).RowBounded = 1 Then
                    If Zeile = 50 Then
                        s = ""
                    End If
                End If
                With objWord
                    MyCell = .ActiveDocument.Tables.Item(1).Cell(Zeile, Column:=Spalte)
                    MyRange = MyCell.Range


                End With

                With MyRange.Font ' Start Absatz formateieren
                    .Name = "Arial"
                    .Color = 0 ' Word.WdColor.wdColorBlack

                    .StrikeThrough = 0
                End With
                MyCell.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter


                ' Centre alignment of the grid column is copied to the Word cell; every other
                ' alignment becomes left.
                If Grid.Columns(MyCell.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    MyRange.Paragraphs.Item(1).Alignment = 1
                Else
                    MyRange.Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                End If

                ' Rows whose code cell is empty get no text and no bold or size settings.
                If Not (Grid.Rows(Zeile - 1).Cells(9).Value = Nothing) Then
                    intQB = Grid.Rows(Zeile - 1).Cells(9).Value
                    ' Code 107 gives bold text, 12 pt in the first row and 10 pt elsewhere. Codes
                    ' below 100 give normal 8 pt text, and other codes give 8 pt, or 7 pt in row
                    ' 37.
                    If intQB = 107 Then
                        MyRange.Bold = -1
                        MyRange.Font.Size = IIf(Zeile = 1, 12, 10)
                    ElseIf intQB < 100 Then
                        MyRange.Bold = 0 'False
                        MyRange.Font.Size = 8
                    Else
                        MyRange.Bold = 0 'False
                        MyRange.Font.Size = IIf(Zeile = 37, 7, 8)
                    End If
                    ' Row 48 becomes bold 9 pt whatever its code. From row 48 on, the geschwommen
                    ' column is also shaded.
                    If Zeile = 48 Then
                        MyRange.Bold = -1 'True
                        MyRange.Font.Size = 9
                    End If
                    If Zeile >= 48 Then
                        If Spalte = geschwommen Then
                            MyRange.Shading.BackgroundPatternColor = 14277081
                        End If
                    End If
                    MyRange.InsertBefore(s)
                End If

                MyRange = Nothing

            Next

            ' Codes above 100 request a horizontal merge. The row and the code minus 100 are
            ' stored from index 1 for the pass that runs after the vertical merges.
            If Not (Grid.Rows(Zeile - 1).Cells(9).Value = Nothing) Then
                If Grid.Rows(Zeile - 1).Cells(9).Value > 100 Then
                    Nr_Satz = Nr_Satz + 1
                    ReDim Preserve ZeileSatz(Nr_Satz)
                    ReDim Preserve SpalteSatz(Nr_Satz)
                    ZeileSatz(Nr_Satz) = Zeile
                    SpalteSatz(Nr_Satz) = Grid.Rows(Zeile - 1).Cells(9).Value - 100
                End If
            End If

        Next Zeile
        ' In the vertical merge pass, consecutive arr entries with RowBounded = 1 that share one
        ' Start value form a run. Each run is merged into one cell spanning Teilnehmer rows.
        For Spalte = 0 To Grid.ColumnCount - 1
            Beginn = -1
            For Zeile = 0 To Grid.RowCount - 1
                If arr(Zeile, Spalte).RowBounded = 1 Then
                    If Beginn = -1 Then
                        Beginn = arr(Zeile, Spalte).Start
                    End If

                    ' A run ends when the next row has a different Start. Beginn is then reset, so
                    ' the next flagged row starts a new run.
                    If (Beginn <> arr(Zeile + 1, Spalte).Start) Or (((Zeile = Grid.ColumnCount - 1) And (Beginn = -1))) Then
                        'Zusammenfügen

                        Teiler = arr(Zeile, Spalte).Teilnehmer
                        lief = 1 + Beginn

                        With objWord
                            With .ActiveDocument.Tables.Item(1)
                                ' For example, Start = 4 and Teilnehmer = 3 merge Word rows 5 to 7
                                ' in column Spalte + 1.
                                .Cell(lief, Spalte + 1).Merge(.Cell(lief + Teiler - 1, Spalte + 1))

                            End With
                        End With
                        Beginn = -1
                    End If
                End If

            Next Zeile

        Next Spalte

        ' The stored value's tens digit plus one gives the first column, and its units digit plus
        ' one gives the last column. For example, code 107 leaves 7 and merges columns 1 to 8,
        ' while code 123 merges columns 3 to 4. Each merged cell is left-aligned.
        For j = 1 To Nr_Satz
            Col = SpalteSatz(j) Mod 10 + 1
            Teiler = SpalteSatz(j) \ 10 + 1
            With objWord
                With .ActiveDocument.Tables.Item(1)
                    .Cell(ZeileSatz(j), Teiler).Merge(.Cell(ZeileSatz(j), Col))
                End With
                MyCell = .ActiveDocument.Tables.Item(1).Cell(Row:=ZeileSatz(j), Column:=Teiler)
                MyRange = MyCell.Range
                With MyRange
                    .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                End With
            End With
        Next

        With objWord
            ' EndeDokument1 goes before the second-to-last paragraph and EndeDokument2 before the
            ' last one, both in plain black 8 pt Arial.
            MyRange = .ActiveDocument.Range.Paragraphs.Item(.ActiveDocument.Range.Paragraphs.Count - 1).Range
            With MyRange ' Ende
                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = 0
                .InsertBefore(EndeDokument1)
            End With
        End With

        With objWord
            MyRange = .ActiveDocument.Range.Paragraphs.Item(.ActiveDocument.Range.Paragraphs.Count).Range
            With MyRange ' Ende 2
                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = 0
                .InsertBefore(EndeDokument2)
            End With
        End With


10:
        objWord.ActiveDocument.SaveAs(HTML_Pfad & BezeichnungCBA, Word.WdSaveFormat.wdFormatHTML)


        ' The name Word gave the saved document is read back so the browser can load that exact
        ' file from HTML_Pfad.
        DocName = objWord.ActiveDocument.Name
        DocNameDruck = objWord.ActiveDocument.Name



        objWord.ActiveDocument.Close()
        WordBeenden()


        Eröffnet = False
        Erst = True
        ' ShowDialog opens the form modally, so the call returns only after the user closes the
        ' page.
        WebBrowser1.Navigate(HTML_Pfad & DocName)
        FStart.TopMost = False
        FWarteDruck.Hide()
        ShowDialog()
        Exit Sub


' On any error, the wait dialog is hidden and Word is shut down. If the template was open, a
' message with style 16, a critical icon and an OK button, is shown; otherwise Wordexists is
' called.
Err_FZeiten_DruckZeitplan:
        FWarteDruck.Hide()
        WordBeenden()
        If Eröffnet Then
            Eröffnet = False
            Dim msg As String = res("569")
            Dim style As String
            Dim title As String
            style = 16 + 0
            title = "Master of Tournaments©" ' Define title.
            ' Display message.
            Antwort = MsgBox(msg, style, title)
        Else
            Wordexists()
        End If

    End Sub


End Class
