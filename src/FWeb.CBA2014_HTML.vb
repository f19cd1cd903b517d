' Builds a tournament table as a Word document from the template SiegerNeu.docx, saves it as a web
' page under HTML_Pfad and shows it in this form's WebBrowser. CBA2014_HTML reads the category
' from Datum.dat, fits the template's first table to the grid's rows and columns, and fills each
' cell with grid text and formatting. It then merges cells vertically using arr and horizontally
' using codes from grid column 9, and appends the EndeDokument texts before saving. The shared
' flag Eröffnet tells the error handler whether Word had opened the template, which decides
' between message 569 and Wordexists. Eignerzeile writes an owner line, with an optional logo,
' into whatever document objWord has active.
Imports System.Security.Permissions

Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form


    Sub CBA2014_HTML(ByRef Frm As Form, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal arr(,) As ModDgv.C1)

        Dim k As Integer
        Dim j As String
        Dim o As Short
        Dim erse, zwerse, n As Short, zwischen As Short
        Dim x() As Short, y() As Short
        Dim addphase As Short
        Dim c As Single
        Dim Datei As Short
        Dim arrx(30) As String
        Dim t(0 To 4) As Single
        Dim Dat As DatumTyp
        Dim bnr As Short
        Dim Msg As String, Style As String, Title As String
        Dim erg As Long
        Dim v(9) As Short
        Dim w, f, z As Short
        Dim lweite As Single
        Dim p1 As Short
        Dim lzeit(ZahlSpalten) As String
        Dim zs As String = vbLf & vbCr
        ReDim y(0)
        ReDim x(0)

        '-----------------------------------------
        On Error GoTo err_Anmeldung
        '-----------------------------------------

        Dim fname As String = "Pufferzonenanpassung (CBA)"
        With FWarteDruck
            Dim pfad As String = CurDir() & "\" & fname
            .Label1.Text = "Die " & fname & " wird erstellt...."
            .Label2.Text = ""
        End With
        Aktiviere_FWarteDruck(1, 100)

        Datei = FreeFile()
        Dim arrc(0) As String
        c = 1000
        ' Reads record 1 of Datum.dat, with the record length taken from Len(Dat), to get the
        ' category that picks the shaded column p1.
        FileOpen(Datei, "Datum.dat", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Dat))
        FileGet(Datei, Dat, 1)
        FileClose(Datei)

        ' Each category maps to one column from 3 to 8. Any other value leaves p1 at 0, so no cell
        ' is shaded.
        Select Case Dat.CSA
            Case MODULE1.CSAKategorie.MSA : p1 = 3
            Case MODULE1.CSAKategorie.PSA : p1 = 4
            Case MODULE1.CSAKategorie.PSAI : p1 = 5
            Case MODULE1.CSAKategorie.JSA_II : p1 = 6
            Case MODULE1.CSAKategorie.JSA_I : p1 = 7
            Case MODULE1.CSAKategorie.JSA_IV : p1 = 8
        End Select
        Aktiviere_FWarteDruck(10, 100) 'Text holen

        objWord = CreateObject("Word.Application")

        With objWord
            .Documents.Open(CurDir() & "\SiegerNeu.docx", , True)
            .Documents(CurDir() & "\SiegerNeu.docx").Activate()
            ' Set only after the template is open and active; an error before this point,
            ' including a failed CreateObject, reaches Wordexists instead of message 569.
            Eröffnet = True

            '1. Tabellendefinieren mit nach unten manövrieren
            Dim lt As Word.Range

            v(1) = 15
            v(2) = 15
            v(3) = 25
            v(4) = 25
            v(5) = 25
            v(6) = 25
            v(7) = 25
            v(8) = 25

            For addphase = 1 To ZahlSpalten
                lweite = lweite + v(addphase)
            Next
            ' Deletes the template's first paragraph eight times so the table moves up to the top
            ' of the document.
            For addphase = 1 To 8
                lt = .ActiveDocument.Range().Paragraphs(1).Range
                lt.Delete()
            Next

            ' Removes 9 - ZahlSpalten columns, always at index ZahlSpalten + 1 because later
            ' columns shift left. With ZahlSpalten = 5 there are four deletions.
            For addphase = ZahlSpalten + 1 To 9
                .ActiveDocument.Tables(1).Columns(ZahlSpalten + 1).Delete()
            Next

            ' Adds RowCount - 1 rows, so a table that starts with one row ends with one row per
            ' grid row.
            For addphase = 1 To Grid.RowCount - 1
                .ActiveDocument.Tables(1).Rows.Add()
            Next

            For addphase = 1 To ZahlSpalten
                .ActiveDocument.Tables(1).Columns(addphase).Width = MillimetersToPoints(v(addphase))
            Next

            ' Spaltenbreite 

            With .ActiveDocument.Tables(1).Rows
                .HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
                .Height = 14
            End With
            zwischen = 1
            For o = 1 To Grid.RowCount
                Aktiviere_FWarteDruck(o + 0, Grid.RowCount)
                For k = 1 To ZahlSpalten
                    ' Word cells are 1-based and grid cells are 0-based, hence o - 1 and k - 1.
                    j = Trim(Grid.Rows(o - 1).Cells(k - 1).Value)
                    If arr(o - 1, k - 1).RowBounded = 1 Then
                        If o = 60 Then j = ""
                    End If
                    Dim d5 As Word.Cell
                    d5 = .ActiveDocument.Tables(1).Cell(o, k)

                    With d5.Range
                        .Font.Name = "Arial"
                        .Font.Color = Word.WdColor.wdColorBlack
                        .Font.StrikeThrough = False
                        d5.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

                        ' The paragraph alignment follows the grid column's default style: centred
                        ' when the style is MiddleCenter, otherwise left.
                        If Grid.Columns(d5.ColumnIndex - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                            .Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                        Else
                            .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                        End If

                        ' A row whose column 9 is empty gets font and alignment settings but no
                        ' text. Code 107 gives bold 10 pt (12 pt on row 1). Codes below 100 give 8
                        ' pt, and other codes give 8 pt (7 pt on row 37).
                        If Not Grid.Rows(o - 1).Cells(9).Value = Nothing Then
                            Select Case Grid.Rows(o - 1).Cells(9).Value
                                Case 107
                                    .Bold = True
                                    .Font.Size = IIf(o = 1, 12, 10)
                                Case Is < 100
                                    .Bold = False
                                    .Font.Size = 8
                                Case Else
                                    .Bold = False
                                    .Font.Size = IIf(o = 37, 7, 8)
                            End Select
                            If o = 58 Then
                                .Bold = True
                                .Font.Size = 9
                            End If

                            ' From row 58 downward, only the column chosen by the category in p1
                            ' gets the fixed shading colour.
                            If o >= 58 Then
                                If k = p1 Then
                                    .Shading.BackgroundPatternColor = 14277081
                                End If
                            End If

                            .InsertBefore(j)
                        End If

                    End With
                Next

                ' A code above 100 records the row for a horizontal merge. The code minus 100 is
                ' kept in x, for example 125 becomes 25.
                If Not Grid.Rows(o - 1).Cells(9).Value = Nothing Then
                    If Grid.Rows(o - 1).Cells(9).Value > 100 Then
                        bnr = bnr + 1
                        ReDim Preserve y(bnr)
                        ReDim Preserve x(bnr)
                        y(bnr) = o                              'Zeile
                        x(bnr) = Grid.Rows(o - 1).Cells(9).Value - 100
                    End If
                End If
            Next o

            ' access to the actual arr array ...

            For f = 0 To Grid.ColumnCount - 1
                z = -1
                For n = 0 To Grid.RowCount - 1
                    If arr(n, f).RowBounded = 1 Then
                        ' z holds the Start of the first bounded row in a run. When the next row's
                        ' Start differs, the run ends and Teilnehmer rows are merged from row z +
                        ' 1. For example, Start 4 with Teilnehmer 3 merges rows 5 to 7 in column f
                        ' + 1.
                        If z = -1 Then z = arr(n, f).Start
                        If z <> arr(n + 1, f).Start Or n = Grid.ColumnCount - 1 And z = -1 Then
                            w = arr(n, f).Teilnehmer
                            'verbinden
                            zwischen = 1 + z
                            With .ActiveDocument.Tables(1)
                                .Cell(zwischen, f + 1).Merge(.Cell(zwischen + w - 1, f + 1))
                            End With
                            z = -1
                        End If
                    End If
                Next n
            Next f


            ' Runs after the vertical merges, so the column indices used there still refer to the
            ' unmerged layout. The tens digit of x gives the first column and the units digit the
            ' last: 25 gives zwerse 3 and erse 6, merging columns 3 to 6.
            For o = 1 To bnr
                erse = x(o) Mod 10 + 1
                zwerse = x(o) \ 10 + 1
                With .ActiveDocument.Tables(1)
                    .Cell(y(o), zwerse).Merge(.Cell(y(o), erse))
                End With

                Dim d5 As Word.Cell
                ' After the merge the combined cell sits at index zwerse and is left-aligned.
                d5 = .ActiveDocument.Tables(1).Cell(y(o), zwerse)
                With d5.Range
                    .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                End With
            Next o

            'Text/ Sponsoren am Ende eintragen .................................................................................................................................

            With .ActiveDocument.Range.Paragraphs(.ActiveDocument.Range().Paragraphs.Count - 1).Range

                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = False

                ' EndeDokument1 goes into the second-to-last paragraph and EndeDokument2 into the
                ' last, both in plain black 8 pt Arial.
                .InsertBefore(EndeDokument1)

            End With

            With .ActiveDocument.Range.Paragraphs(.ActiveDocument.Range().Paragraphs.Count).Range

                .Font.Name = "Arial"
                .Font.Size = 8
                .Font.Color = QBColor(0)
                .Bold = False

                .InsertBefore(EndeDokument2)
            End With


10:
            ' The document is closed and Word is shut down before the browser loads the saved
            ' file, using the name Word reported for it. Eröffnet is reset so that a later error
            ' is not treated as an open document.
            .ActiveDocument.SaveAs(HTML_Pfad & fname, 8)
            DocName = .ActiveDocument.Name
            DocNameDruck = .ActiveDocument.Name
            .ActiveDocument.Close()
            WordBeenden()
            Eröffnet = False
            Erst = True


            WebBrowser1.Navigate(HTML_Pfad & DocName)
            FStart.TopMost = False
            FWarteDruck.Hide()
            ' Shows this form modally with the browser's content, after TopMost is cleared on
            ' FStart and the progress form is hidden.
            ShowDialog()
        End With

        '------------------------------------
        Exit Sub
        '------------------------------------
err_Anmeldung:
        '------------------------------------
        FWarteDruck.Hide()
        WordBeenden()

        ' Message 569 is shown only when Word had the template open; otherwise Wordexists reports
        ' the error.
        If Eröffnet = True Then
            Eröffnet = False
            Msg = res("569")
            Style = 16
            Title = "Master of Tournaments©"
            erg = MsgBox(Msg, Style, Title)
        Else
            Wordexists()
        End If

    End Sub

    Sub Eignerzeile(ByRef objWord As Word.Application, ByVal Tab1Width As Single)


        Dim LogoDatei1 As String = ""
        ' The logo is used only when both LogoDatei(4, …) and LogoDatei(1, …) return True.
        ' LogoDatei(3, rnotice) then supplies the image path.
        Dim mLogoDatei As Boolean = LogoDatei(4, LogoDatei1)
        Dim LogoDatei2 As String = ""
        Dim FirmaLDatei As Boolean
        Const RechteKante As Single = 2
        Dim logoweite As Single
        Dim LogoGesetzt As Boolean
        Dim leerzeile, LogoWidthPoint, Logoheigth As Single
        Dim txtSize As SizeF = New SizeF
        Dim FontCliff As System.Drawing.Font
        Dim rfont As Graphics
        Dim bild As System.Drawing.Image
        Dim rnotice As String


        FontCliff = New System.Drawing.Font("Arial", 16)

        leerzeile = 2


        FirmaLDatei = mLogoDatei And LogoDatei(1, LogoDatei2)


        If FirmaLDatei Then

            ' Measuring with the form's Graphics in millimetres makes the logo height equal to the
            ' height of "B" in 16 pt Arial plus 2 mm.
            rfont = CreateGraphics()
            rfont.PageUnit = GraphicsUnit.Millimeter


            LogoDatei(3, rnotice)
            bild = Image.FromFile(rnotice)

            txtSize = rfont.MeasureString("B", FontCliff)
            Logoheigth = txtSize.Height + leerzeile

            ' Width keeps the image's aspect ratio. For a 300×100 pixel image and an 8 mm height
            ' the width is 24 mm, then converted to points.
            LogoWidthPoint = MillimetersToPoints((bild.Size.Width * Logoheigth) / bild.Size.Height)
            Logoheigth = MillimetersToPoints(Logoheigth)
            LogoGesetzt = True
            rfont.Dispose()
            bild.Dispose()


        End If


        FontCliff.Dispose()

        With objWord
            ' A tab stop 2 mm to the right of the logo, so the owner text after vbTab starts
            ' beside the picture.
            If FirmaLDatei Then .ActiveDocument.Range.Paragraphs(1).TabStops.Add(LogoWidthPoint + MillimetersToPoints(RechteKante))
            With .ActiveDocument.Range(0, 0).Paragraphs(1).Range


                logoweite = .PageSetup.LeftMargin

                ' Only a left margin between 40 and 55 points is replaced, centring a table of
                ' Tab1Width mm on a 210 mm page. A width of 170 gives a 20 mm margin.
                If logoweite >= 40 And logoweite <= 55 Then
                    .PageSetup.LeftMargin = MillimetersToPoints(((210 - Tab1Width) / 2))
                End If

                If FirmaLDatei Then

                    ' Zeile1NichtDrucken suppresses only the owner text; the logo picture is still
                    ' added.
                    If Not Zeile1NichtDrucken Then
                        .InsertBefore(vbTab & Eigner)
                    End If

                    objWord.ActiveDocument.Shapes.AddPicture(rnotice, True, True, , , LogoWidthPoint, Logoheigth)

                Else
                    If Not Zeile1NichtDrucken Then
                        .InsertBefore(Eigner)
                    End If

                End If
            End With

        End With


    End Sub


    ''' <summary>
    ''' Shows resource text 771 in a message box. CBA2014_HTML's error handler calls it when Word
    ''' never opened the template.
    ''' </summary>
    Sub Wordexists()

        Dim Msg As String, Style As String, Title As String
        Dim erg As Long

        Msg = res("771")      'Word ist nicht installiert
        Style = 16
        Title = "Master of Tournaments©"
        erg = MsgBox(Msg, Style, Title)

    End Sub


End Class
