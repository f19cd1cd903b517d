' Builds a winners list for one play group in a Word table, saves it as HTML, and then either
' prints it or shows it in this form's web browser. SiegerHTML_Total first checks Preise.dat for a
' prize of the group and returns before Word is started if there is none. It then fills the header
' paragraphs of the SiegerNeu.docx template from Ü.txt. For each matching prize record it writes
' the evaluation parameters to Transfer.dat, calls FVierer.Spielauswertung, and copies Grid rows
' into table 1, highlighting teams that SiegHTM.dat marks as winners for that prize. The Eröffnet
' flag records whether Word has opened the template, and the error exit uses it to choose between
' an error message and the Word check.
Partial Friend Class FWeb
	Inherits System.Windows.Forms.Form
	

    ''' <summary>
    ''' Grid supplies the rows and column headers that are copied. ZahlSpalten is the table column
    ''' count: column 1 holds the win marker and columns 2 to ZahlSpalten take grid columns 0 to
    ''' ZahlSpalten-2. Because Spalten only goes up to index 8, a larger ZahlSpalten raises an error
    ''' and lands in Ausgang. NurDruck together with PrinterTrue selects printing instead of
    ''' on-screen display.
    ''' </summary>
    Sub SiegerHTML_Total(ByRef NurDruck As Boolean, ByRef Grid As DataGridView, ByRef ZahlSpalten As Short, ByVal Spielgruppe As Short)

        Dim WertMin As Single

        ' Len of each of these record variables sets the fixed record length for its random-access
        ' file, and LOF divided by that length gives the record count.
        Dim PlatzZuordnung As PlatzZuordnungsTyp
        Dim Preis As PreisTyp
        Dim SiegerHTM As SiegerHTMLType
        Dim CRWert As Single

        Dim Datum As DatumTyp

        Dim Z As String
        Dim ZZ As String

        Dim TextZeile As String
        Dim TextZeileW As String
        Dim KopfZeile As Boolean = True

        Dim WortTab As String
        Dim SpielAusw As Boolean

        Dim ZeilenzahlReally As Short
        Dim I As Short

        Dim SiegerStart As Short
        Dim SiegerEnde As Short
        ' Column widths in millimetres for indexes 1 to 8. Index 0 is not read.
        Dim Spalten(8) As Short

        Dim Y As Short
        Dim Tristrich As Short

        Dim RangeP As Word.Range

        Dim ParursRangeOriginal As Word.Range
        Dim ParursRangeClone As Word.Range
        Dim ParursRangeKurz1 As Word.Range

        Dim Einzel As Short
        Dim Y1 As Short

        Dim ZeileSieg As Short

        Dim StringPasend As String

        Dim PfadName As String

        Dim PreisNr As Short
        Dim PreisImport As Boolean

        Dim DateiHandle As Integer
        Dim DateiHandle1 As Long

        Dim HTML_Datei As Long

        Dim ÜSchrift() As String

        Dim Dateiname As String

        Dim CzeileS As Word.Cell

        Dim KopfMeldung As Short

        Dim AC As Boolean

        Dim NameÜSchrift As String
        Dim zeilenzahl As Short

        Dim Bodenzahl As Short

        Dim AUS As Boolean
        Dim Aufsteiger As Short
        Dim Puffer As Short

        Dim SiegAnzeigeGlobal As Single

        Dim Turniername As String
        Dim TurnierDatum As Date

        Dim ZSieg As String

        Dim WorthinzuVerein As String

        Dim ZeileSiegOben As Short
        Dim ZeileSiegUnten As Short
        Dim PufferVerein As String
        Dim SiegANZeile As Short
        Dim Start As Short
        Dim KlErgebnisname As String
        Dim TeamNummer As Short
        Dim TextLeer() As String

        Dim NamePufferzone As String
        Dim PufferTextZeile(0) As String

        Dim X As Integer
        Dim X1 As Short
        Dim Zwickmühle As Short
        Dim Altersklasse As String
        Dim NettoKlasse As String
        Dim Spielklasse As String
        Dim Aufstiegsgarantie As Short
        Dim AlleinMar As Short
        Dim I1 As Short
        Dim TristrichH As Boolean
        Dim MannschaftsSieg As Integer
        Dim HTM_Information As String

        ' SpielAusw stays True until the table layout and header have been built, which happens
        ' once, for the first prize that gets evaluated. SiegANZeile starts at 2 because row 1
        ' holds the column headers. SiegAnzeigeGlobal starts at 1000 so that the CR scan below can
        ' lower it.
        SpielAusw = True
        SiegANZeile = 2
        SiegAnzeigeGlobal = 1000
        TextZeileW = "     "

        ' Every runtime error from here on, including a failed Word start or a bad List3 index,
        ' jumps to Ausgang.
        On Error GoTo Ausgang

        ' Stays False until Word has the template open, so Ausgang can tell a Word start failure
        ' apart from a later error.
        Eröffnet = False

        '----------------------------------SiegerhTML-Preise Matschen
        DateiHandle = FreeFile()
        FileOpen(DateiHandle, "Preise.dat", OpenMode.Random, , , Len(Preis))
        Y1 = 0
        ' Pre-scan. Y1 becomes 1 at the first record whose Spielgroup matches. If there is none,
        ' the method returns with no document and no open files.
        For ZeileSieg = 1 To LOF(DateiHandle) / Len(Preis)
            FileGet(DateiHandle, Preis, ZeileSieg)
            If Preis.Spielgroup = Spielgruppe Then
                Y1 = 1
                Exit For
            End If
        Next
        FileClose(DateiHandle)
        If Y1 = 0 Then Exit Sub

        ' DateiHandle is reused here after FileClose. Only record 1 of Datum.dat is read.
        FileOpen(DateiHandle, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(DateiHandle, Datum, 1)
        FileClose(DateiHandle)
        '----------------------------------

        If Datum.CrAusgleich > 0 Then 'Aufstiegsgarantie
            ' Finds the smallest CR in PlatzOrd.dat. For example, CR values 12.4, 9.8 and 15 leave
            ' 9.8. An empty file, or CR values all 1000 or above, leave 1000.
            FileOpen(DateiHandle, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzZuordnung))
            For I = 1 To LOF(DateiHandle) / Len(PlatzZuordnung)
                FileGet(DateiHandle, PlatzZuordnung, I)
                If PlatzZuordnung.CR < SiegAnzeigeGlobal Then
                    SiegAnzeigeGlobal = PlatzZuordnung.CR
                End If
            Next
            FileClose(DateiHandle)

            ' For SpArt_0 "Z", CrAusgleich 1 or 2 gives footer variant 1 and 3 gives variant 2,
            ' while any other positive value leaves 0 and no footer. Every other SpArt_0 gets
            ' variant 2.
            Select Case Datum.SpArt_0
                Case "Z"
                    If Datum.CrAusgleich = 1 Or Datum.CrAusgleich = 2 Then
                        Aufstiegsgarantie = 1
                    End If
                    If Datum.CrAusgleich = 3 Then
                        Aufstiegsgarantie = 2
                    End If
                Case Else
                    Aufstiegsgarantie = 2
            End Select

        End If

        ReDim ÜSchrift(0)
        ReDim TextLeer(30)
        'SiegerhTML-Preise Matschen----------------------------
        TextAlsUtf8("Ü.txt")
        FileOpen(DateiHandle, "Ü.txt", OpenMode.Input)
        Do Until EOF(DateiHandle)
            WortTab = LineInput(DateiHandle)
            AUS = False
            WertMin = 0
            Bodenzahl += 1
            ' Both "Platz=" and "Pufferzone=" lines lose their prefix and are appended to ÜSchrift
            ' in file order. For example, "Platz=1-3" stores "1-3". Any other line goes to
            ' TextLeer at its own line number.
            If Strings.Left(WortTab, 6) = "Platz=" Then
                WortTab = Strings.Right(WortTab, Len(WortTab) - 6)
                ZeilenzahlReally += 1
                ReDim Preserve ÜSchrift(ZeilenzahlReally)
                ÜSchrift(ZeilenzahlReally) = WortTab
            Else
                If Strings.Left(WortTab, 11) = "Pufferzone=" Then
                    WortTab = Strings.Right(WortTab, Len(WortTab) - 11)
                    ZeilenzahlReally += 1
                    ReDim Preserve ÜSchrift(ZeilenzahlReally)
                    ÜSchrift(ZeilenzahlReally) = WortTab
                Else
                    TextLeer(Bodenzahl) = WortTab
                End If
            End If
        Loop
        FileClose(DateiHandle)

        Bodenzahl = IIf(TextLeer(5) = "", 4, 5)

        Aktiviere_FWarteDruck(10, 100)

        NamePufferzone = IIf(Datum.Datum < "20120101", res("501") & " ", res("502") & " ")

        ' Zeilenzahl is the number of grid rows per team: 1 for play group 1, otherwise
        ' Datum.Teilnehmer. It scales the winner and extra row counts and the vertical merge
        ' height.
        If Spielgruppe = 1 Then
            Zeilenzahl = 1
        Else
            Zeilenzahl = Datum.Teilnehmer
        End If

        Cursor.Current = Cursors.WaitCursor

        Turniername = RTrim(Datum.Turnier)
        TurnierDatum = stringtoDate(Datum.Datum)
        HTM_Information = IIf(Datum.vw, res("549"), res("550"))

        Aktiviere_FWarteDruck(1, 100)

        ' The template is opened read-only, so the result is only written through SaveAs to a new
        ' HTML file.
        Dateiname = CurDir() & "\SiegerNeu.docx"

        FWarteDruck.Label1.Text = res("519")
        FWarteDruck.Label2.Text = ""

        Aktiviere_FWarteDruck(5, 100)

        Cursor.Current = Cursors.WaitCursor

        ' Word is late-bound through CreateObject. Activating the template by name makes every
        ' following ActiveDocument call refer to it.
        objWord = CreateObject("Word.Application")
        With objWord
            .Documents.Open(FileName:=Dateiname, ReadOnly:=True)

            .Documents.Item(Dateiname).Activate()
        End With

        Eröffnet = True

        'Spaltenbreite des Documents----------------------------------

        If Zeilenzahl = 1 Then

            Spalten(1) = 8
            Spalten(2) = 8
            Spalten(3) = 50
            Spalten(4) = 33
            Spalten(5) = 20
            Spalten(6) = 15
            Spalten(7) = 15
            Spalten(8) = 20

        Else

            Spalten(1) = 8
            Spalten(2) = 8
            Spalten(3) = 50
            Spalten(4) = 33
            Spalten(5) = 20
            Spalten(6) = 15
            Spalten(7) = 15
            Spalten(8) = 20

        End If

        ' CRWert starts at 0 and sums the widths in use. With ZahlSpalten 6 it is 8+8+50+33+20+15
        ' = 134, so Eignerzeile receives 139.
        For I = 1 To ZahlSpalten
            CRWert = CRWert + Spalten(I)
        Next

        Eignerzeile(objWord, CRWert + 5)

        '-------------------------------------------------------------

        DateiHandle = FreeFile()
        FileOpen(DateiHandle, "SiegHTM.dat", OpenMode.Random, , , Len(SiegerHTM))
        FileGet(DateiHandle, SiegerHTM, 1)
        FileClose(DateiHandle)
        '----------------------------------SiegerhTML-Preise Matschen

        AlleinMar = 0
        ' With only 4 header texts, template paragraph 4 is removed. AlleinMar = 1 then shifts
        ' every later fixed paragraph index down by one.
        If Bodenzahl = 4 Then
            AlleinMar = 1
            RangeP = objWord.ActiveDocument.Range.Paragraphs.Item(4).Range
            With RangeP
                .Delete()
            End With
        End If

        ' Header texts go into paragraphs 2 to Bodenzahl+1. Paragraph 1 is left as it is.
        For I = 1 To Bodenzahl
            RangeP = objWord.ActiveDocument.Range.Paragraphs.Item(1 + I).Range
            With RangeP
                .InsertBefore(TextLeer(I))
            End With
        Next

        ' The template is treated as holding two heading paragraphs starting at paragraph 7 -
        ' AlleinMar. One entry deletes one of them, more than two inserts the extra ones, and 0 or
        ' 2 entries change nothing.
        Select Case ZeilenzahlReally
            Case 1
                RangeP = objWord.ActiveDocument.Range.Paragraphs.Item(7 - AlleinMar).Range
                With RangeP
                    .Delete()
                End With
            Case Is > 2
                For I = 3 To ZeilenzahlReally
                    RangeP = objWord.ActiveDocument.Range.Paragraphs.Item(7 - AlleinMar).Range
                    With RangeP
                        .InsertParagraphBefore()
                    End With
                Next
        End Select


        ' The first heading lands in paragraph Bodenzahl+2. That is 7 with 5 header lines and 6
        ' with 4 header lines, matching 7 - AlleinMar above.
        For I = 1 To ZeilenzahlReally
            RangeP = objWord.ActiveDocument.Range.Paragraphs.Item(Bodenzahl + 1 + I).Range
            With RangeP
                .InsertBefore(ÜSchrift(I))
            End With
        Next

        ' A fixed file number keeps Preise.dat open for the whole prize loop, while FreeFile
        ' handles for SiegHTM.dat are opened and closed inside it.
        DateiHandle1 = 10 'SiegerhTML

        '----------------------------------SiegerhTML-Preise Matschen

        FileOpen(DateiHandle1, "Preise.dat", OpenMode.Random, , , Len(Preis))

        ' PreisNr is the record number in Preise.dat, and SiegHTM records are linked to a prize by
        ' this number.
        For PreisNr = 1 To LOF(DateiHandle1) / Len(Preis)
            FileGet(DateiHandle1, Preis, PreisNr)
            If Preis.Spielgroup = Spielgruppe Then

                PreisImport = True

                ' The FVierer combo boxes are set from the prize record before Spielauswertung
                ' runs.
                FVierer.ComboWertung.SelectedIndex = IIf(Preis.Spielgroup = 1, 1, 0)

                ' Klasse values other than 1 or 2 leave the combo box and KlErgebnisname as the
                ' previous prize left them (empty for the first).
                Select Case Preis.Klasse
                    Case 1
                        FVierer.ComboKlasse.SelectedIndex = 0
                        KlErgebnisname = res("187")
                    Case 2
                        FVierer.ComboKlasse.SelectedIndex = 1
                        KlErgebnisname = res("188")
                End Select

                Spielklasse = KlErgebnisname

                NameÜSchrift = XLeerString(Preis.NettoKlassen)
                Altersklasse = XLeerString(Preis.Altersklassen)

                ' ZZ becomes the character after "(" if every List3 item has the same one,
                ' otherwise "". The parse below overwrites this whenever NettoKlassen holds at
                ' least one comma-terminated number.
                For I = 0 To FVierer.List3.Items.Count - 1
                    ' For "Brutto (A)", X is 8 and Z is "A". Without a "(", InStr gives 0 and Mid
                    ' takes the first character.
                    X = InStr(FVierer.List3.Items(I), "(")
                    Z = Mid(FVierer.List3.Items(I), X + 1, 1)
                    If I = 0 Then
                        ZZ = Z
                    Else
                        If Z <> ZZ Then
                            ZZ = ""
                            Exit For
                        End If
                    End If
                Next

                ' NettoKlassen is read as comma-terminated 1-based List3 indexes. For "2,5," items
                ' 1 and 4 are checked, and a final number without a trailing comma is ignored. ZZ
                ' keeps the shared letter or becomes "" on the first mismatch.
                I = 1
                Zwickmühle = 0
                Do
                    X1 = InStr(I, NameÜSchrift, ",")
                    If X1 = 0 Then
                        Exit Do
                    End If
                    Y = Val(Mid(NameÜSchrift, I, X1 - I))
                    Zwickmühle += 1
                    X = InStr(FVierer.List3.Items(Y - 1).ToString, "(")
                    Z = Mid(FVierer.List3.Items(Y - 1).ToString, X + 1, 1)
                    If Zwickmühle = 1 Then
                        ZZ = Z
                    Else
                        If Z <> ZZ Then
                            ZZ = ""
                            Exit Do
                        End If
                    End If
                    I = X1 + 1
                Loop
                ' Only a non-empty NettoKlasse leads to an evaluation and to table output for this
                ' prize.
                NettoKlasse = ZZ

                ' Geschlecht 2, 1 and 0 map to combo indexes 0, 2 and 1.
                Select Case Preis.Geschlecht
                    Case 2
                        FVierer.ComboGeschlecht.SelectedIndex = 0
                    Case 1
                        FVierer.ComboGeschlecht.SelectedIndex = 2
                    Case 0
                        FVierer.ComboGeschlecht.SelectedIndex = 1
                End Select

                Spielklasse = KlErgebnisname
                If NettoKlasse <> "" Then

                    ' Transfer.dat is rewritten in Output mode with the four values. WriteLine
                    ' quotes the strings and separates them with commas, and Spielauswertung runs
                    ' only after the file is closed.
                    PfadName = "Transfer.dat"
                    Tod(PfadName)

                    HTML_Datei = FreeFile()
                    FileOpen(HTML_Datei, "Transfer.dat", OpenMode.Output)
                    WriteLine(HTML_Datei, Spielklasse, NameÜSchrift, Altersklasse, NettoKlasse)
                    FileClose(HTML_Datei)

                    FVierer.Spielauswertung(Spielklasse)

                    ' The column trimming, sizing and header text are done only for the first
                    ' evaluated prize. Later prizes reuse the same table.
                    If SpielAusw = True Then
                        SpielAusw = False
                        ' The loop limits are evaluated once and each pass deletes whatever is
                        ' currently the last column. With 8 template columns and ZahlSpalten 6,
                        ' two columns go and 6 remain.
                        For I = ZahlSpalten + 1 To objWord.ActiveDocument.Tables.Item(1).Columns.Count
                            objWord.ActiveDocument.Tables.Item(1).Columns.Item(objWord.ActiveDocument.Tables.Item(1).Columns.Count).Delete()
                        Next
                        For I = 1 To ZahlSpalten
                            ' The millimetre widths are converted to points for Word.
                            objWord.ActiveDocument.Tables.Item(1).Columns.Item(I).Width = MillimetersToPoints(Spalten(I))
                        Next
                        With objWord.ActiveDocument.Tables.Item(1).Rows
                            ' All rows get an exact height of 18 points, so long text is cut
                            ' rather than wrapping the row.
                            .HeightRule = Word.WdRowHeightRule.wdRowHeightExactly
                            .Height = 18
                        End With
                        With objWord.ActiveDocument.Tables.Item(1).Rows
                            .Alignment = Word.WdRowAlignment.wdAlignRowLeft
                        End With
                        'Tabellenkopf einsetzen:
                        For X = 1 To ZahlSpalten - 1
                            ' Table header cell X+1 takes the name of grid column X-1, and its
                            ' centring copies that grid column's default alignment.
                            CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(1, X + 1)
                            With CzeileS.Range
                                .Font.Name = "Arial"
                                .Font.Size = 10
                                .Font.Color = Word.WdColor.wdColorBlack
                                .Font.StrikeThrough = False
                                .Bold = False
                                .Font.Color = Word.WdColor.wdColorBlack
                                CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                                CzeileS.WordWrap = False
                                CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                                If Grid.Columns(X - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                                    .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                                Else
                                    .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                                End If
                                .InsertBefore(Grid.Columns(X - 1).Name)
                            End With
                        Next
                        'Tabellenkopf einsetzen
                        CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(1, 1)
                        With CzeileS.Range
                            .Font.Name = "Arial"
                            .Font.Size = 10
                            .Font.Color = Word.WdColor.wdColorBlack
                            .Font.StrikeThrough = False
                            .Font.Color = Word.WdColor.wdColorBlack
                            CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                            CzeileS.WordWrap = False
                            CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                            .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                            .InsertBefore(res("566"))
                        End With
                    End If
                End If

                ' SiegerStart is the first data row for this prize, one below the prize heading
                ' row, and is where the vertical merges begin.
                SiegerStart = SiegANZeile + 1

                SiegerEnde = 0
                Aufsteiger = 0
                KopfMeldung = 0
                Puffer = 0
                MannschaftsSieg = 0

                DateiHandle = FreeFile()
                FileOpen(DateiHandle, "SiegHTM.dat", OpenMode.Random, , , Len(SiegerHTM))
                ' SiegerEnde is the winners' row quota. For example, 3 records for this prize with
                ' Zeilenzahl 2 give 6 rows.
                For I = 1 To LOF(DateiHandle) / Len(SiegerHTM)
                    FileGet(DateiHandle, SiegerHTM, I)
                    If SiegerHTM.PreisNr = PreisNr Then
                        SiegerEnde = SiegerEnde + Zeilenzahl
                    End If
                Next

                ' Aufsteiger is the quota of non-winner rows shown after the winners. For example,
                ' Plazierung 2 with Zeilenzahl 2 gives 4.
                Aufsteiger = Preis.Plazierung * Zeilenzahl

                ' Adds the row for the prize heading. Each grid row below adds one more row.
                objWord.ActiveDocument.Tables.Item(1).Rows.Add()

                Tristrich = 1
                Y = 0
                PufferVerein = ""
                TeamNummer = 0

                For I = 1 To Grid.RowCount

                    objWord.ActiveDocument.Tables.Item(1).Rows.Add()
                    If I = 1 Then
                        ' Takes the first SiegHTM record of this prize for the heading text. If
                        ' none matches, SiegerHTM holds the last record read.
                        For Einzel = 1 To LOF(DateiHandle) / Len(SiegerHTM)
                            FileGet(DateiHandle, SiegerHTM, Einzel)
                            If SiegerHTM.PreisNr = PreisNr Then
                                Exit For
                            End If
                        Next
                        With objWord.ActiveDocument.Tables.Item(1)
                            ' The heading row is merged across all columns and split into two
                            ' paragraphs. The first shows Brutto and WertungZeile_0 at 16 points,
                            ' with null characters removed. The second shows WertungZeile_2 to _4
                            ' at 9 points.
                            .Cell(SiegANZeile, 1).Merge(.Cell(SiegANZeile, ZahlSpalten))
                        End With
                        CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(SiegANZeile, 1)
                        With CzeileS
                            With .Range.Paragraphs.Item(1).Range
                                .InsertParagraphAfter()
                                .Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            End With

                            .Range.Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            .Range.Paragraphs.Item(2).Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            ParursRangeOriginal = .Range.Paragraphs.Item(1).Range

                            With ParursRangeOriginal
                                .Font.Name = "Arial"
                                .Font.Size = 16
                                .Bold = 0
                                .Underline = False
                                .InsertBefore(RTrim(SiegerHTM.Brutto) & " " & RTrim(Replace(SiegerHTM.WertungZeile_0, vbNullChar, "")))
                            End With

                            ParursRangeKurz1 = .Range.Paragraphs.Item(2).Range
                            With ParursRangeKurz1
                                .Font.Name = "Arial"
                                .Font.Size = 9
                                .Bold = 0
                                .Shading.Texture = 0
                                .Underline = False
                                .InsertBefore(RTrim(SiegerHTM.WertungZeile_2) & " - " & RTrim(SiegerHTM.WertungZeile_3) & " - " & RTrim(SiegerHTM.WertungZeile_4))
                            End With
                        End With
                    End If
                    '--------------------------------------------------------------------------------------
                    SiegANZeile = SiegANZeile + 1

                    AC = False
                    ' Progress runs from the grid row number up to the combined winner and extra
                    ' row quotas.
                    Aktiviere_FWarteDruck(I, SiegerEnde + Aufsteiger)

                    ' AC becomes True when this prize has a record with Sieg above 0 for the team
                    ' number in grid cell 11. StringPasend and Y change only when the team number
                    ' differs from the previous row's, so later rows of the same team keep the
                    ' last marker.
                    For I1 = 1 To LOF(DateiHandle) / Len(SiegerHTM)
                        FileGet(DateiHandle, SiegerHTM, I1)
                        If SiegerHTM.PreisNr = PreisNr And SiegerHTM.Sieg > 0 And SiegerHTM.TeamNr = Grid.Rows(I - 1).Cells(11).Value Then
                            AC = True
                            If Grid.Rows(I - 1).Cells(11).Value <> TeamNummer Then
                                Y = Y + 1
                                TeamNummer = Grid.Rows(I - 1).Cells(11).Value

                                ' A team whose Sieg equals the previous winning team's Sieg gets
                                ' "*" in place of the number. Sieg values 1, 2, 2 show "1", "2",
                                ' "*". The first winner never gets "*", because MannschaftsSieg
                                ' starts at 0 and Sieg is above 0.
                                If SiegerHTM.Sieg = MannschaftsSieg Then
                                    StringPasend = "*"
                                Else
                                    StringPasend = SiegerHTM.Sieg
                                End If

                                MannschaftsSieg = SiegerHTM.Sieg
                                Exit For
                            End If
                        End If
                    Next

                    ' Cell 1 of a winning row gets texture 100 (solid shading). Other rows are
                    ' reset to 0.
                    If AC = True Then

                        CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(SiegANZeile, 1)
                        With CzeileS
                            ParursRangeClone = .Range
                            With ParursRangeClone
                                .Shading.Texture = 100
                            End With
                        End With

                    Else

                        CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(SiegANZeile, 1)
                        With CzeileS
                            ParursRangeClone = .Range
                            With ParursRangeClone
                                .Shading.Texture = 0
                            End With
                        End With

                    End If

                    For X = 1 To ZahlSpalten - 1

                        ' In a RowBounded column, only the first row of a team block (row
                        ' Tristrich) keeps its text, so the cells merged later show the value
                        ' once.
                        TextZeile = Trim(Grid.Rows(I - 1).Cells(X - 1).Value)
                        If arrG2(I - 1, X - 1).RowBounded = 1 Then
                            If I <> Tristrich Then
                                TextZeile = ""
                            End If
                        End If

                        CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(SiegANZeile, X + 1)
                        With CzeileS.Range
                            .Font.Name = "Arial"
                            .Font.Size = 10
                            .Font.Color = Word.WdColor.wdColorBlack
                            .Font.StrikeThrough = False

                            CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter

                            ' ColumnIndex - 2 maps table column X+1 back to grid column X-1 for
                            ' alignment and header boldness.
                            If Grid.Columns(CzeileS.ColumnIndex - 2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                                .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                            Else
                                .Paragraphs.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            End If

                            If Grid.Columns(CzeileS.ColumnIndex - 2).HeaderCell.Style.Font.Bold = True Then
                                .Bold = True
                            Else
                                .Bold = False
                            End If

                            If AC = True Then
                                .Bold = True
                                .Shading.Texture = 100
                            Else
                                .Shading.Texture = 0
                            End If

                            ' Table columns 3 and 4 (widths 50 and 33 mm) are shortened by
                            ' MaxTextmm at 10 points, taking bold into account because bold text
                            ' is wider.
                            TristrichH = .Bold

                            Select Case X
                                Case 2, 3
                                    TextZeile = MaxTextmm(Spalten(X + 1), TextZeile, 10, TristrichH)
                            End Select


                            .InsertBefore(TextZeile)

                        End With

                        ' The win marker goes into column 1 only on the X = 1 pass, and only on
                        ' the first row of a team block or on every row for singles.
                        If AC = True And X = 1 And (I = Tristrich Or Zeilenzahl = 1) Then

                            CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(SiegANZeile, 1)
                            With CzeileS.Range
                                .Font.Name = "Arial"
                                .Font.Size = 10
                                .Font.Color = Word.WdColor.wdColorBlack
                                .Font.StrikeThrough = False
                                CzeileS.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                                .Paragraphs.Item(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                                .Bold = True
                                .Shading.Texture = 100
                                .InsertBefore(StringPasend)
                            End With

                        End If

                        'DividerHeigt - Trennstrich
                        If Grid.Rows(I - 1).DividerHeight = 1 Then
                            ' A DividerHeight of 1 marks the last row of a team, so the next grid
                            ' row starts a new block.
                            Tristrich = I + 1
                        End If
                    Next

                    PufferVerein = WorthinzuVerein

                    ' Winning rows count toward KopfMeldung and other rows toward Puffer. Once
                    ' both quotas are met, no further grid rows are written; for example, this
                    ' happens after 6 winner rows and 4 other rows.
                    If AC = True Then
                        KopfMeldung += 1
                    Else
                        Puffer = Puffer + 1
                    End If

                    If KopfMeldung >= SiegerEnde And Puffer >= Aufsteiger Then
                        Start = I + 1
                        If I < Grid.RowCount Then GoTo 10
                    End If

                Next

                ' Reached only when every grid row was written. In that case the merge pass covers
                ' all rows.
                Start = Grid.RowCount

10:
                ZeileSiegOben = SiegerStart

                ' At each block end (DividerHeight 1), the RowBounded columns are merged over
                ' Zeilenzahl rows from SiegerStart, and column 1 as well when the first grid
                ' column is RowBounded. With Zeilenzahl 2 starting at row 3, rows 3 to 4 are
                ' merged and the next block starts at 5.
                For I = 1 To Start

                    If Grid.Rows(I - 1).DividerHeight = 1 Then

                        For X = 1 To ZahlSpalten - 1
                            If arrG2(I - 1, X - 1).RowBounded = 1 Then

                                With objWord.ActiveDocument.Tables.Item(1)
                                    .Cell(SiegerStart, X + 1).Merge(.Cell(SiegerStart + Zeilenzahl - 1, X + 1))

                                    If X = 1 Then
                                        .Cell(SiegerStart, X).Merge(.Cell(SiegerStart + Zeilenzahl - 1, X))
                                    End If

                                End With

                            End If
                        Next

                        SiegerStart = SiegerStart + Zeilenzahl

                    End If

                Next

                '----------------------------------SiegerhTML-Preise Matschen
                FileClose(DateiHandle)
                '----------------------------------

                SiegANZeile = SiegANZeile + 1

            End If
        Next

        '----------------------------------SiegerhTML-Preise Matschen
        FileClose(DateiHandle1)
        '----------------------------------

        If Aufstiegsgarantie > 0 Then
            ' The footer row is merged across the table and given three paragraphs, each with a
            ' tab stop at 50 points. Variant 1 uses texts 962 and 963. Variant 2 uses 964, then
            ' 965 with the smallest CR to one decimal in the current culture, for example 9.8,
            ' followed by 966.
            objWord.ActiveDocument.Tables.Item(1).Rows.Add()
            ZeileSiegUnten = objWord.ActiveDocument.Tables.Item(1).Rows.Count
            With objWord.ActiveDocument.Tables.Item(1)
                .Cell(ZeileSiegUnten, 1).Merge(.Cell(ZeileSiegUnten, ZahlSpalten))
            End With
            CzeileS = objWord.ActiveDocument.Tables.Item(1).Cell(ZeileSiegUnten, 1)
            With CzeileS
                With .Range.Paragraphs.Item(1).Range
                    .InsertParagraphAfter()
                    .InsertParagraphAfter()
                    .Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                End With

                With .Range.Paragraphs.Item(1)
                    .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    .TabStops.Add(50)
                End With
                With .Range.Paragraphs.Item(2)
                    .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    .TabStops.Add(50)
                End With
                With .Range.Paragraphs.Item(3)
                    .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                    .TabStops.Add(50)
                End With
                ParursRangeOriginal = .Range.Paragraphs.Item(1).Range

                With ParursRangeOriginal
                    .Font.Name = "Arial"
                    .Font.Size = 10
                    .Bold = 0
                    .Underline = False
                    .InsertBefore(vbTab & res("961"))
                End With

                ParursRangeKurz1 = .Range.Paragraphs.Item(2).Range
                With ParursRangeKurz1
                    .Font.Name = "Arial"
                    .Font.Size = 10
                    .Bold = 0
                    .Shading.Texture = 0
                    .Underline = False
                    If Aufstiegsgarantie = 1 Then
                        .InsertBefore(res("187") & ":" & vbTab & res("962"))
                    Else
                        .InsertBefore(res("187") & ":" & vbTab & res("964"))
                    End If
                End With

                ParursRangeKurz1 = .Range.Paragraphs.Item(3).Range
                With ParursRangeKurz1
                    .Font.Name = "Arial"
                    .Font.Size = 10
                    .Bold = 0
                    .Shading.Texture = 0
                    .Underline = False
                    If Aufstiegsgarantie = 1 Then
                        .InsertBefore(vbTab & res("963"))
                    Else
                        .InsertBefore(vbTab & res("965") & " " & String.Format("{0:0.0}", SiegAnzeigeGlobal) & res("966"))
                    End If
                End With
            End With
        End If

        ' The closing text goes in front of the document's last paragraph at 8 points.
        With objWord.ActiveDocument.Range.Paragraphs.Item(objWord.ActiveDocument.Range.Paragraphs.Count).Range
            .Font.Name = "Arial"
            .Font.Size = 8
            .Font.Color = QBColor(0)
            .Bold = 0
            .InsertBefore(EndeDokument)
        End With

        '----------------------------------

11:
        ' The HTML file is written to HTML_Pfad under the res("514") name, and DocName takes that
        ' saved name for the steps below.
        objWord.ActiveDocument.SaveAs(FileName:=HTML_Pfad & res("514"), FileFormat:=Word.WdSaveFormat.wdFormatHTML, ReadOnlyRecommended:=True)
        DocName = objWord.ActiveDocument.Name
        DocNameDruck = objWord.ActiveDocument.Name


        ' Printing needs both NurDruck and PrinterTrue. After printing, Word is closed and the
        ' saved HTML path is passed to Tod. Otherwise the HTML file is shown in WebBrowser1 and
        ' this form is opened modally, with the code continuing only after the dialog closes.
        If NurDruck And PrinterTrue = True Then

            objWord.ActiveDocument.PrintOut(Range:=Word.WdPrintOutRange.wdPrintAllDocument)

            objWord.ActiveDocument.Close()
            WordBeenden()
            Tod(HTML_Pfad & DocName)
        Else
            objWord.ActiveDocument.Close()
            WordBeenden()
            Eröffnet = False
            WebBrowser1.Navigate(HTML_Pfad & DocName)
            FStart.TopMost = False
            FWarteDruck.Hide()
            Me.ShowDialog()
        End If

        Eröffnet = False
        FWarteDruck.Hide()
        Exit Sub

Ausgang:
        FWarteDruck.Hide()
        ' FileClose without arguments closes every file opened with FileOpen, including file
        ' number 10 if the error happened inside the prize loop.
        FileClose()
        WordBeenden()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' Eröffnet is set once Word has opened the template. Style 16 shows the critical icon.
        If Eröffnet Then
            Eröffnet = False
            Z = res("569")
            ZZ = 16
            ZSieg = "Master of Tournaments©"
            I = MsgBox(Z, ZZ, ZSieg)
        Else
            Wordexists() 'PrüfungObdasWordinstalliertistundrichtigfunktioniert
        End If

    End Sub


End Class
