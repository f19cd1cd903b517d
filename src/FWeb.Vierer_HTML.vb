' Renders the current ranking grid as an HTML page built through Word and shows it in the form's
' browser. Vierer_HTML reads heading lines and place lines from Ü.txt, and in some cases the open
' day from Datum.dat and the smallest CR value from PlatzOrd.dat. It then fills the SiegerNeu.docx
' template through late-bound Word: heading paragraphs, then a table with a header row, a merged
' title row, one row per grid row and an optional note row. Cell merges come from the group data
' in arrG1 and from codes above 100 in grid cell 8. The result is saved as HTML under HTML_Pfad,
' Word is shut down and the form opens modally on that page, while any runtime error jumps to
' HTML_FEHLER, which reads the shared Eröffnet flag.
Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
    Public Sub Vierer_HTML(ByRef Frm As Form, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal XSO As String, ByRef SO As String, ByRef Teilnehmer As Short, ByRef Anzahl As Short, ByVal arr(,) As ModDgv.C1, ByVal Wertung As String, Optional ByRef Tournament As Boolean = False, Optional ByVal Mannschaft As Boolean = False, Optional ByVal SpArt As String = "", Optional kurz As Boolean = False)
        'Sperre mit Rahmen oder senkrecht

        Dim Rzk, ZeileRzk, DeltaLine As Short
        Dim Crausgleich As Boolean
        Dim zpWildcard As Short

        Dim Dat As DatumTyp
        Dim PlZ As PlatzZuordnungsTyp
        Dim Doppel As Boolean
        Dim CR0 As Single ' Cross-Ranking älteste Meister
        Dim Zelle As Word.Cell

        On Error GoTo HTML_FEHLER
        Crausgleich = IIf(InStr(LCase(Wertung), LCase(res("187"))) <> 0, True, False)

        Dim aktdt As String = TurnierName() & " " & SO

        Dim aktTurnier As String
        If Tournament = False Then
            aktTurnier = res("504")    'Sieger
        Else
            aktTurnier = res("570")    'Gewinner
        End If

        If Mannschaft Then aktTurnier = res("101")

        ' HTMLAus is both the file name the page is saved under in HTML_Pfad and the name shown in
        ' the wait form; res 101 for team lists overrides the choice made by Tournament.
        Dim HTMLAus As String = aktTurnier

        Dim Pfad As String
        Dim Eingabe As String
        Dim Datei As Short
        Dim Pz() As String ' Zwischenablage
        Dim Tx(30) As String
        Dim Zeile As Short
        Dim PzFeld As Single ' 1000 = Pufferzone

        Pfad = CurDir() & "\" & HTMLAus

        FWarteDruck.Label1.Text = res("572") & " " & HTMLAus & " " & res("571")
        FWarteDruck.Label2.Text = ""
        Aktiviere_FWarteDruck(1, 100)
        ' One free file handle is reused for Datum.dat, PlatzOrd.dat and Ü.txt, each opened and
        ' closed in turn.
        Datei = FreeFile()

        ReDim Pz(0)
        ' PzFeld starts at 1000 so that the first CR value read replaces it; if PlatzOrd.dat holds
        ' no record it stays 1000 and is printed that way in the note.
        PzFeld = 1000

        Dim cwert As String = LCase(res("187"))

        ' Datum.dat (the open day) is read only for the note below: a list over the series (season
        ' ranking) may have no day open.
        If InStr(LCase(Wertung), cwert) Then
        FileOpen(Datei, "Datum.dat", OpenMode.Random, , , Len(Dat))
        FileGet(Datei, Dat, 1)
        FileClose(Datei)
        End If
        ' Only when Wertung contains the text of resource 187 and the open day has CrAusgleich
        ' above zero, the loop keeps the smallest PlZ.CR over records 1 to LOF / record length;
        ' records with 12.5, 8.0 and 9.5 give PzFeld 8.0.
        If Dat.CrAusgleich > 0 And InStr(LCase(Wertung), cwert) Then
            FileOpen(Datei, "PlatzOrd.dat", OpenMode.Random, , , Len(PlZ))
            For Rzk = 1 To LOF(Datei) / Len(PlZ)
                FileGet(Datei, PlZ, Rzk)
                If PlZ.CR < PzFeld Then
                    PzFeld = PlZ.CR
                End If
            Next
            FileClose(Datei)

            ' DeltaLine selects the note under the table: 0 means no note row, 1 uses texts 962
            ' and 963, and 2 uses texts 964 to 966 with PzFeld. With SpArtE_0 "Z" a CrAusgleich
            ' above 3 leaves it at 0; any other SpArtE_0 gives 2.
            Select Case Dat.SpArtE_0
                Case "Z"
                    If Dat.CrAusgleich = 1 Or Dat.CrAusgleich = 2 Then
                        DeltaLine = 1
                    End If
                    If Dat.CrAusgleich = 3 Then
                        DeltaLine = 2
                    End If
                Case Else
                    DeltaLine = 2
            End Select

        End If


        TextAlsUtf8("Ü.txt")
        FileOpen(Datei, "Ü.txt", OpenMode.Input)
        ' Lines prefixed Platz= or Pufferzone= lose the prefix and go to Pz(1..ZeileRzk) in file
        ' order. Every other line lands in Tx at its own line number, counting prefixed lines too,
        ' so Tx(6) is always the sixth line of the file. Tx ends at index 30, so a plain line past
        ' the 30th raises an error that goes to HTML_FEHLER.
        Do While Not EOF(Datei)
            Eingabe = LineInput(Datei)
            Doppel = False
            CR0 = 0
            Zeile += 1
            If Strings.Left(Eingabe, 6) = "Platz=" Then
                Eingabe = Strings.Right(Eingabe, Len(Eingabe) - 6)
                ZeileRzk += 1
                ReDim Preserve Pz(ZeileRzk)
                Pz(ZeileRzk) = Eingabe
            Else
                If Strings.Left(Eingabe, 11) = "Pufferzone=" Then
                    Eingabe = Strings.Right(Eingabe, Len(Eingabe) - 11)
                    ZeileRzk += 1
                    ReDim Preserve Pz(ZeileRzk)
                    Pz(ZeileRzk) = Eingabe
                Else
                    Tx(Zeile) = Eingabe
                End If
            End If
        Loop

        FileClose(Datei)

        ' A blank fifth line means four heading lines, and this also decides below whether a
        ' template paragraph is removed.
        Dim ZeileWin As Short = IIf(Tx(5) = "", 4, 5)
        Aktiviere_FWarteDruck(10, 100)
        objWord = CreateObject("Word.Application")

        ' The template is opened read-only; the output is written only through the SaveAs to HTML
        ' further down.
        objWord.Documents.Open(CurDir() & "\SiegerNeu.docx", ReadOnly:=True)
        objWord.Documents.Item(CurDir() & "\SiegerNeu.docx").Activate()

        ' Set once Word holds the template; the error handler uses it to choose between a message
        ' box and Wordexists.
        Eröffnet = True


        Dim bggesamt As Single
        ' Widths in millimetres for table columns 1 to 7, with index 0 unused. The short team
        ' layout sets four widths and the tournament layouts six, so any later column reads 0.
        Dim bg(7) As Short 'Breite Spalte Highscore

        If Not Tournament Then
            If Teilnehmer = 1 And Mannschaft = False Then
                bg(1) = 15
                bg(2) = 50
                bg(3) = 40
                bg(4) = 20
                bg(5) = 20
                bg(6) = 20
                bg(7) = 20

            Else
                If Teilnehmer = 1 And Mannschaft = True And kurz = False Then
                    bg(1) = 15
                    bg(2) = 25
                    bg(3) = 65
                    bg(4) = 15
                    bg(5) = 15
                    bg(6) = 25
                    bg(7) = 25
                Else
                    If Teilnehmer = 1 And Mannschaft = True And kurz = True Then
                        bg(1) = 15
                        bg(2) = 120
                        bg(3) = 30
                        bg(4) = 30
                    Else
                        bg(1) = 15
                        bg(2) = 50
                        bg(3) = 40
                        bg(4) = 20
                        bg(5) = 20
                        bg(6) = 20
                        bg(7) = 20
                    End If
                End If
            End If
        Else
            If Teilnehmer = 1 Then
                bg(1) = 15
                bg(2) = 55
                bg(3) = 15
                bg(4) = 15
                bg(5) = 65
                bg(6) = 20
            Else
                bg(1) = 15
                bg(2) = 55
                bg(3) = 15
                bg(4) = 15
                bg(5) = 65
                bg(6) = 20
            End If
        End If
        ' ZahlSpalten above 7 would index past bg and send control to the error handler.
        For Rzk = 1 To ZahlSpalten
            bggesamt = bggesamt + bg(Rzk)
        Next
        Eignerzeile(objWord, bggesamt)

        Dim ZeileRef As Short

        ' With four heading lines the template's fourth paragraph is deleted, and ZeileRef = 1
        ' moves each later fixed paragraph index up by one.
        If ZeileWin = 4 Then
            ZeileRef = 1
            objWord.ActiveDocument.Range.Paragraphs(4).Range.Delete()
        End If

        ' Heading line k goes before paragraph k + 1, so template paragraph 1 keeps its own
        ' content.
        For Rzk = 1 To ZeileWin
            objWord.ActiveDocument.Range.Paragraphs(1 + Rzk).Range.InsertBefore(Tx(Rzk))
        Next
        ' The indices assume two template paragraphs for the place lines, starting at 7 -
        ' ZeileRef. One entry deletes one of them, more than two inserts ZeileRzk - 2 paragraphs
        ' (four entries add two), and with no entry both stay empty.
        Select Case ZeileRzk
            Case 1
                objWord.ActiveDocument.Range.Paragraphs(7 - ZeileRef).Range.Delete()
            Case Is > 2
                For Rzk = 3 To ZeileRzk
                    objWord.ActiveDocument.Range.Paragraphs(7 - ZeileRef).Range.InsertParagraphBefore()
                Next
        End Select

        ' Place line k is written at paragraph ZeileWin + 1 + k, right after the heading lines.
        For Rzk = 1 To ZeileRzk
            objWord.ActiveDocument.Range.Paragraphs(ZeileWin + 1 + Rzk).Range.InsertBefore(Pz(Rzk))
        Next
        ' Spalten löschen, die über ZahlSpalten hinausgehen
        For Rzk = ZahlSpalten + 1 To 9
            ' The loop assumes a nine-column template table; each pass deletes the column right
            ' after the last kept one, so ZahlSpalten 6 runs it three times.
            objWord.ActiveDocument.Tables(1).Columns(ZahlSpalten + 1).Delete()
        Next
        ' With the template's row this gives row 1 as header, row 2 as merged title and rows 3 to
        ' RowCount + 2 for the grid; a note adds row RowCount + 3.
        For Rzk = 1 To Grid.RowCount + 1
            objWord.ActiveDocument.Tables(1).Rows.Add()
        Next
        If DeltaLine > 0 Then
            objWord.ActiveDocument.Tables(1).Rows.Add()
        End If
        With objWord.ActiveDocument.Tables(1).Rows
            .Alignment = 0
        End With

        For Rzk = 1 To ZahlSpalten
            objWord.ActiveDocument.Tables(1).Columns(Rzk).Width = MillimetersToPoints(bg(Rzk))
        Next Rzk

        For Rzk = 1 To ZahlSpalten
            ' Header cells get the grid column's Name, with bold from the header style font and
            ' centring from the column's default alignment; Word columns count from 1 and grid
            ' columns from 0, hence ColumnIndex - 1.
            Zelle = objWord.ActiveDocument.Tables(1).Cell(1, Rzk)
            With Zelle.Range
                With .Font
                    .Name = "Arial"
                    .Size = 10
                End With
                If Grid.Columns(Zelle.ColumnIndex - 1).HeaderCell.Style.Font IsNot Nothing Then
                    .Bold = Grid.Columns(Zelle.ColumnIndex - 1).HeaderCell.Style.Font.Bold
                Else
                    .Bold = False
                End If

                .Font.Color = vbBlack
                Zelle.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

                Dim ErsetzenDurch As String = Trim(Grid.Columns(Rzk - 1).Name)

                Zelle.WordWrap = False
                Zelle.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                If Grid.Columns(Zelle.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                Else
                    .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                End If
                .InsertBefore(ErsetzenDurch)
            End With
        Next Rzk

        With objWord.ActiveDocument.Tables(1).Rows
            ' Applies to all rows present now, the title and note rows included.
            .HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
            .Height = 16
        End With
        ' aktZl is the Word row where the current divider block starts: 3 for the first grid row,
        ' then the row after each divider, so aktZl - 2 is that block's first grid row number.
        Dim aktZl As Short = 3
        Dim Däp(0) As Short
        Dim Spa(0) As Short
        Dim Ende As Integer
        Dim Artist As String

        For ZeileRzk = 1 To Grid.RowCount
            With Grid
                Aktiviere_FWarteDruck(ZeileRzk + 0, .RowCount)
                For Ende = 1 To ZahlSpalten
                    ' The value is cut to the column width here for the text columns of each
                    ' layout (team: 3, single: 2 and 3, tournament: 2), and again below unless
                    ' cell 8 holds a code of 100 or more.
                    Artist = Trim(Grid.Rows(ZeileRzk - 1).Cells(Ende - 1).Value)

                    If Not Tournament Then
                        If Mannschaft Then
                            Select Case Ende
                                Case 3
                                    Artist = MaxTextmm(bg(Ende), Artist, 10, False)
                            End Select
                        Else
                            Select Case Ende
                                Case 2, 3
                                    Artist = MaxTextmm(bg(Ende), Artist, 10, False)
                            End Select
                        End If
                    Else
                        Select Case Ende
                            Case 2
                                Artist = MaxTextmm(bg(Ende), Artist, 10, False)
                        End Select
                    End If

                    ' In a cell marked RowBounded = 1 the text stays only on the first row of the
                    ' current divider block; after a divider under grid row 4, aktZl is 7, so row
                    ' 5 keeps its text and the following rows are blanked.
                    If arr(ZeileRzk - 1, Ende - 1).RowBounded = 1 AndAlso ZeileRzk <> aktZl - 2 Then
                        Artist = ""
                    End If

                    ' Grid row ZeileRzk fills Word row ZeileRzk + 2, below the header and title
                    ' rows.
                    Zelle = objWord.ActiveDocument.Tables(1).Cell(ZeileRzk + 2, Ende)
                    With Zelle.Range
                        With .Font
                            .Name = "Arial"
                            .Size = 10
                            .Color = vbBlack
                            .StrikeThrough = False
                        End With

                        Zelle.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        If Grid.Columns(Zelle.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                            .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        Else
                            .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        End If

                        If Grid.Columns(Zelle.ColumnIndex - 1).HeaderCell.Style.Font IsNot Nothing Then
                            .Bold = Grid.Columns(Zelle.ColumnIndex - 1).HeaderCell.Style.Font.Bold
                        Else
                            .Bold = False
                        End If

                        ' For team lists the row's own font replaces the column's bold, and a
                        ' struck-out row font strikes the text unless it was blanked above.
                        If Mannschaft Then
                            If Grid.Rows(ZeileRzk - 1).DefaultCellStyle.Font IsNot Nothing Then
                                .Bold = Grid.Rows(ZeileRzk - 1).DefaultCellStyle.Font.Bold
                            Else
                                .Bold = False
                            End If
                            If Grid.Rows(ZeileRzk - 1).DefaultCellStyle.Font IsNot Nothing AndAlso Grid.Rows(ZeileRzk - 1).DefaultCellStyle.Font.Strikeout And Artist <> "" Then
                                .Font.StrikeThrough = True
                            End If
                        End If


                        ' Cell 8 is read whatever ZahlSpalten is, so each grid row needs at least
                        ' nine cells. Empty or below 100 gives a second cut using the final bold
                        ' state; 100 or more skips it.
                        If Not Grid.Rows(ZeileRzk - 1).Cells(8).Value = Nothing Then
                            If Grid.Rows(ZeileRzk - 1).Cells(8).Value < 100 Then
                                Artist = MaxTextmm(bg(Ende), Artist, 10, .Bold)
                            End If
                        Else
                            Artist = MaxTextmm(bg(Ende), Artist, 10, .Bold)
                        End If
                        .InsertBefore(Artist)
                    End With

                Next Ende

                ' A divider row makes the next grid row, Word row ZeileRzk + 3, the start of a new
                ' block.
                If Grid.Rows(ZeileRzk - 1).DividerHeight = 1 Then
                    aktZl = ZeileRzk + 3
                End If
                ' A code above 100 records a horizontal merge: Spa keeps the Word row and Däp the
                ' code minus 100, whose tens and units digits give the first and last 0-based
                ' column.
                If Not Grid.Rows(ZeileRzk - 1).Cells(8).Value = Nothing Then
                    If Grid.Rows(ZeileRzk - 1).Cells(8).Value > 100 Then
                        zpWildcard += 1
                        ReDim Preserve Spa(zpWildcard)
                        ReDim Preserve Däp(zpWildcard)
                        Spa(zpWildcard) = ZeileRzk + 2
                        Däp(zpWildcard) = Grid.Rows(ZeileRzk - 1).Cells(8).Value - 100
                    End If
                End If
            End With
        Next ZeileRzk

        With objWord.ActiveDocument.Tables(1)
            ' Row 2 becomes one cell across all columns holding Tx(6) in 14 point and Tx(7) in 8
            ' point.
            .Cell(2, 1).Merge(.Cell(2, ZahlSpalten))
        End With

        With objWord.ActiveDocument.Tables(1).Cell(2, 1)
            With .Range.Paragraphs(1).Range
                ' The second paragraph is created before either is filled, so Paragraphs(1) and
                ' (2) below address title and subtitle.
                .InsertParagraphAfter()
                .Collapse(0)
            End With
            .Range.Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            .Range.Paragraphs(2).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft

            With .Range.Paragraphs(1).Range
                With .Font
                    .Name = "Arial"
                    .Size = 14
                End With
                .Bold = False
                .Underline = False
                .InsertBefore(Tx(6))
            End With
            With .Range.Paragraphs(2).Range
                With .Font
                    .Name = "Arial"
                    .Size = 8
                End With
                .Bold = False
                .Shading.Texture = Word.WdTextureIndex.wdTextureNone
                .Underline = False
                .InsertBefore(Tx(7))
            End With
        End With

        For ZeileRzk = 1 To Grid.RowCount
            ' Each divider row gets a 1.5 point bottom border in that colour.
            If Grid.Rows(ZeileRzk - 1).DividerHeight = 1 Then
                With objWord.ActiveDocument.Tables(1).Rows(ZeileRzk + 2).Borders(Word.WdBorderType.wdBorderBottom)
                    .Color = 6316128
                    .LineWidth = Word.WdLineWidth.wdLineWidth150pt
                End With
                aktZl = ZeileRzk + 3
            End If
        Next

        If DeltaLine > 0 Then
            With objWord.ActiveDocument.Tables(1)
                ' The note row sits right under the last grid row and spans the whole table; both
                ' paragraphs get a tab stop at 50 points so the texts after vbTab line up.
                .Cell(Grid.RowCount + 3, 1).Merge(.Cell(Grid.RowCount + 3, ZahlSpalten))
            End With
            With objWord.ActiveDocument.Tables(1).Cell(Grid.RowCount + 3, 1)
                With .Range.Paragraphs(1).Range
                    .InsertParagraphAfter()
                    .Collapse(0)
                End With
                With .Range.Paragraphs(1)
                    .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft

                    .TabStops.Add(Position:=50)
                End With
                With .Range.Paragraphs(2)
                    .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft

                    .TabStops.Add(Position:=50)
                End With

                With .Range.Paragraphs(1).Range
                    With .Font
                        .Name = "Arial"
                        .Size = 10
                    End With
                    .Bold = False
                    .Shading.Texture = Word.WdTextureIndex.wdTextureNone
                    .Underline = False
                    If DeltaLine = 1 Then
                        .InsertBefore(res("187") & ":" & vbTab & "  " & res("962"))
                    Else
                        .InsertBefore(res("187") & ":" & vbTab & "  " & res("964"))
                    End If
                End With

                With .Range.Paragraphs(2).Range
                    With .Font
                        .Name = "Arial"
                        .Size = 10
                    End With
                    .Bold = False
                    .Shading.Texture = Word.WdTextureIndex.wdTextureNone
                    .Underline = False
                    If DeltaLine = 1 Then
                        .InsertBefore(vbTab & res("963"))
                    Else
                        ' PzFeld is written with one decimal in the current culture's format, so 8
                        ' becomes 8.0 or 8,0.
                        .InsertBefore(vbTab & res("965") & " " & String.Format("{0:0.0}", PzFeld) & res("966"))
                    End If
                End With
            End With
        End If

        ' Vertical merges per grid column: while rows are marked RowBounded = 1, ZlMerge holds the
        ' group's Start; when the next row's Start differs, Teilnehmer rows from Word row 3 +
        ' Start are merged. Start 4 with Teilnehmer 2 merges Word rows 7 and 8 in that column.
        For sp0 = 0 To Grid.ColumnCount - 1
            Dim ZlMerge As Short = -1
            For sp1 = 0 To Grid.RowCount - 1
                If arrG1(sp1, sp0).RowBounded = 1 Then
                    If ZlMerge = -1 Then
                        ZlMerge = arrG1(sp1, sp0).Start
                    End If
                    If ZlMerge <> arrG1(sp1 + 1, sp0).Start Or sp1 = Grid.ColumnCount - 1 And ZlMerge = -1 Then
                        Dim spw As Short = arrG1(sp1, sp0).Teilnehmer
                        aktZl = 3 + ZlMerge
                        If spw > 1 Then
                            With objWord.ActiveDocument.Tables(1)
                                .Cell(aktZl, sp0 + 1).Merge(.Cell(aktZl + spw - 1, sp0 + 1))
                            End With
                        End If
                        ZlMerge = -1
                    End If
                End If
            Next
        Next

        ' The short team layout keeps its cells unmerged across columns and gets no footer lines.
        If Teilnehmer = 1 And Mannschaft = True And kurz = True Then
            'nicht löschen
        Else
            For s2 = 1 To zpWildcard
                ' Cell value 125 gives Däp 25, so spy 3 and spx 6, and Word columns 3 to 6 of row
                ' Spa are merged and left aligned.
                Dim spx As Short = Däp(s2) Mod 10 + 1
                Dim spy As Short = Däp(s2) \ 10 + 1
                With objWord.ActiveDocument.Tables(1)
                    .Cell(Spa(s2), spy).Merge(.Cell(Spa(s2), spx))
                    With .Cell(Spa(s2), spy).Range
                        .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    End With
                End With
            Next

            ' EndeDokument1 and EndeDokument2 go before the document's last two paragraphs, in 8
            ' point black.
            With objWord.ActiveDocument.Range.Paragraphs(objWord.ActiveDocument.Range.Paragraphs.Count - 1).Range
                With .Font
                    .Name = "Arial"
                    .Size = 8
                    .Color = QBColor(0)
                End With
                .Bold = False
                .InsertBefore(EndeDokument1)
            End With
            With objWord.ActiveDocument.Range.Paragraphs(objWord.ActiveDocument.Range.Paragraphs.Count).Range
                With .Font
                    .Name = "Arial"
                    .Size = 8
                    .Color = QBColor(0)
                End With
                .Bold = False
                .InsertBefore(EndeDokument2)
            End With
        End If

10:     objWord.ActiveDocument.SaveAs(HTML_Pfad & HTMLAus, Word.WdSaveFormat.wdFormatHTML)

        ' DocName is the name Word gave the saved HTML file; the browser loads it from HTML_Pfad.
        DocName = objWord.ActiveDocument.Name
        DocNameDruck = objWord.ActiveDocument.Name

        objWord.ActiveDocument.Close()
        WordBeenden()
        ' Cleared once Word is closed, so an error from here on leads the handler to Wordexists
        ' instead of a message box.
        Eröffnet = False
        Erst = True

        WebBrowser1.Navigate(HTML_Pfad & DocName)

        FStart.TopMost = False
        FWarteDruck.Hide()

        ' The form opens modally after the page is requested; Exit Sub keeps the handler from
        ' running on success.
        ShowDialog()
        Exit Sub

HTML_FEHLER:
        ' Err and Erl are read before the cleanup calls, which could otherwise overwrite them.
        Dim Fehlertext As String = Err.Description
        Dim Fehlerzeile As Integer = Erl()

        FWarteDruck.Hide()
        WordBeenden()

        ' With Word having had the template open, the error is shown in a box with the critical
        ' icon (style 16); otherwise Wordexists is called.
        If Eröffnet = True Then
            Eröffnet = False

            Dim Message, Style, Title As String, Response As Long
            ' Erl gives the last numeric line label passed, and the SaveAs line is the only one
            ' carrying a label (10). An error at the save or after it therefore shows text 569,
            ' and earlier errors show Err.Description.
            If Fehlerzeile = 10 Then
                Message = res("569")    'Die gewünschte Datei ist bereits geöffnet!
            Else
                Message = Fehlertext
            End If
            Style = 16
            Title = "Master of Tournaments©"

            ' Display message.
            Response = MsgBox(Message, Style, Title)

        Else
            Wordexists()
        End If

    End Sub
End Class
