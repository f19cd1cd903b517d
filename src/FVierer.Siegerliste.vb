' Reads player records from the random-access file fg, using the record number stored in each
' ListView item's ImageKey, and writes winner rows into SiegHTM.dat. gosubListe and Siegerliste
' first fill the header lines of the SiegerHTMLType template once (rating, scoring mode, gender,
' age classes). They then copy that template into one SiegH record per winner and append it.
' setzeSieg stores the Sieg marker that Siegerliste later filters on. The remaining routines look
' up team member names in TeamFile.dat, start the score views, and refresh the tee images in Grid3
' from Liste.dat.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Only the length of this array is used here: UBound + 1 gives 7, the offset into TeeListe for
	''' rows tagged "C" in Erstelle_Listliste.
	''' </summary>
	Private Tee_F() As System.Drawing.Brush = {Brushes.Black, Brushes.White, Brushes.Yellow, Brushes.Blue, Brushes.Red, Brushes.Orange, Brushes.Green}
	Private TeeListe As System.Windows.Forms.ImageList
	
    ''' <summary>
    ''' Reads one record, changes its Sieg field and writes it back to the same record number. The
    ''' ImageKey of the list item is the record number in fg, and CInt requires it to be numeric.
    ''' </summary>
    Public Sub setzeSieg(ByVal fg As Integer, ByVal List As System.Windows.Forms.ListView, ByVal ItemNr As Integer, ByVal SiegNr As Integer)

        Dim Gutschein As GutscheinType
        Dim BNr As Integer
        BNr = CInt(List.Items(ItemNr).ImageKey)
        FileGet(fg, Gutschein, BNr)
        Gutschein.Sieg = SiegNr
        FilePut(fg, Gutschein, BNr)
    End Sub
    ''' <summary>
    ''' Reads the record behind the list item and returns its Rang field unchanged.
    ''' </summary>
    Public Function RangNr(ByVal fg As Integer, ByVal List As System.Windows.Forms.ListView, ByVal ItemNr As Integer) As Integer

        Dim Gutschein As GutscheinType
        Dim BNr As Integer

        BNr = CInt(List.Items(ItemNr).ImageKey)
        FileGet(fg, Gutschein, BNr)
        RangNr = Gutschein.Rang

    End Function
    ''' <summary>
    ''' Returns True only for Status 0; every other status code, such as 1, 2 or 3 (shown below as
    ''' NR, DQ and res(510)), gives False.
    ''' </summary>
    Public Function StatusG(ByVal fg As Integer, ByVal List As System.Windows.Forms.ListView, ByVal ItemNr As Integer) As Boolean
        'Gibt Status als Punkt aus
        Dim Gutschein As GutscheinType
        Dim BNr As Integer
        ' Val turns a non-numeric key into a number instead of raising an error, unlike the CInt
        ' conversion in the two methods above.
        BNr = CInt(Val(List.Items(ItemNr).ImageKey))
        FileGet(fg, Gutschein, BNr)

        If Gutschein.Status = 0 Then
            StatusG = True
        Else
            StatusG = False
        End If
    End Function
    ''' <summary>
    ''' Appends one SiegHTM.dat row for each place in the prize range, in list order. The list must
    ''' already be sorted by placing. ErfolgS becomes True once a row is written, and GesDi returns
    ''' the size used for the working arrays.
    ''' </summary>
    Private Sub gosubListe(ByVal List As System.Windows.Forms.ListView, ByRef GesDi As Short, ByVal fg As Short, ByVal SiegerHTMUr As SiegerHTMLType, ByVal Preis As PreisTyp, ByVal Lauf As Short, ByVal SuL As Short, ByVal Tage As DatumTyp, ByVal FSieg As Integer, ByVal TName As String, ByRef ErfolgS As Boolean, ByVal il As Short)
        Dim Gutschein As GutscheinType
        Dim Stand As String
        Dim SiegH As SiegerHTMLType
        Dim Alter As String
        Dim Zahl As Long
        Dim Platz As String
        Dim Gesamt() As Single
        Dim Gesamtmm As String
        Dim Status() As Short
        Dim GoodMember() As Single
        Dim i As Short
        Dim Ves As Short
        Dim SpielerNr() As String
        Dim WNr As Short
        Dim PreisZahl As Short
        Dim SZaehl As Short
        Dim TNa() As Short
        Dim TeamNr() As Short
        Dim ANr As Short
        Dim AltKlass As String
        Dim iv As Short
        Dim i2 As Short
        Dim i3 As Short
        Dim Brutto As String
        Dim Stechen As String
        Dim Ges As String
        Dim TNr As Short
        Dim Ergebnis As String
        Dim Siege() As Integer
        Dim Vier As Boolean
        ' With an empty list nothing is read or written, and GesDi and ErfolgS keep the values the
        ' caller passed in.
        Dim ListLeer As Boolean = (List.Items.Count = 0)
        If ListLeer Then
        Else
            ' GesDi is the larger of prize count and list size, so the 1-based arrays fit every
            ' index read below; for example, Anzahl 3 with 10 items gives 10.
            GesDi = IIf(Preis.Anzahl > List.Items.Count, Preis.Anzahl, List.Items.Count)
            ReDim GoodMember(GesDi), Gesamt(GesDi), SpielerNr(GesDi), TNa(GesDi), _
                  TeamNr(GesDi), Status(GesDi), Siege(GesDi)

            ' All header texts come from the record of the first list item.
            FileGet(fg, Gutschein, CInt(Val(List.Items(0).ImageKey)))
            Brutto = IIf(Gutschein.Klasse = 1, res(187), res(188))
            '''''''''''Netto Bruttovergabe mit Bruttoklasse   08.01.2005
            Dim BruttovBetont As String = IIf(Gutschein.BruttovorNetto And Brutto = res(187), _
                        " (" & res(180) & ")", "")
            '''''''''''Ende
            NetKlasse = Gutschein.Preis 'für Platzdatei
            ' SiegerHTMUr is a ByVal structure, so these assignments change only the local copy
            ' that is later copied into each SiegH. Lauf is also ByVal, so its counting stays
            ' inside this method.
            With SiegerHTMUr
                .WertungZeile_0 = Gutschein.Wertung
                Stand = IIf(Preis.Spielgroup = 1, res(57), res(58))
                Lauf += 1
                .WertungZeile_1 = res(503) & ": " & Stand
                Lauf += 1
                .WertungZeile_2 = Art(Gutschein.SpArt)
                Select Case Preis.Geschlecht
                    Case 0 : Stand = res(143)
                    Case 1 : Stand = res(144)
                    Case 2 : Stand = res(142)
                End Select
                Lauf += 1
                .WertungZeile_3 = res(151) & ": " & Stand
                'Altersklasse
                i2 = 1
                Alter = ""
                AltKlasse = Gutschein.Altersklassen
                ' Takes only entries that are followed by a comma. "2,5," yields classes 2 and 5,
                ' while "2,5" yields only 2.
                Do
                    iv = InStr(i2, AltKlasse, ",") : If iv = 0 Or Len(AltKlasse) = 0 Then Exit Do
                    ANr = Val(Mid$(AltKlasse, i2, iv - i2))
                    i2 = iv + 1
                    Alter = Alter & Langform_Alter(ANr) & ", "
                Loop
                ' Removes the trailing ", " from the joined names, or uses res(507) when no class
                ' was found.
                If Alter = "" Then Alter = res(507) Else _
                    Alter = VB.Left(Alter, (Len(Alter) - 2))
                Lauf += 1
                .WertungZeile_4 = res(145) & ": " & Alter
                'Sieger?????
                Lauf += 1

                SZaehl = 0 : WNr = 0
                'Schleife für Siegermeldung
                PreisZahl = IIf(Gutschein.PreisZahl > List.Items.Count, List.Items.Count, Gutschein.PreisZahl)
                'Starte am ersten Preis soviele  Plätze weiter
                If PreisZahl = List.Items.Count Then
                    ' Example with 10 items and PreisZahl 3: Plazierung 2 gives Ves 2, and
                    ' Plazierung 8 gives Ves 7 because 8 + 3 exceeds 10. When PreisZahl is 10, Ves
                    ' is 0.
                    Ves = 0
                Else
                    If Preis.Plazierung + PreisZahl > List.Items.Count Then
                        Ves = List.Items.Count - PreisZahl
                    Else
                        Ves = Preis.Plazierung
                    End If
                End If
                ' SuL reads one record beyond the output range. It can only be 1 when Ves is 0 and
                ' PreisZahl is below the item count, so PreisZahl + Ves + SuL never exceeds the
                ' list size.
                If Preis.Plazierung = 0 Then
                    SuL = IIf(PreisZahl < List.Items.Count, 1, 0)
                Else
                    SuL = 0
                End If
                ' The arrays are 1-based, so list item i - 1 fills slot i.
                For i = 1 To PreisZahl + Ves + SuL
                    FileGet(fg, Gutschein, CInt(Val(List.Items(i - 1).ImageKey)))
                    SpielerNr(i) = Gutschein.SpName
                    GoodMember(i) = Gutschein.Handi
                    Gesamt(i) = Gutschein.GesStamm
                    Status(i) = Gutschein.Status
                    Platz = RTrim$(Gutschein.Wertung)
                    TNa(i) = Gutschein.TeamNr
                    Siege(i) = Gutschein.Sieg
                Next

                'Sub HoleAusgabe
                FSieg = FreeFile()
                ' SiegHTM.dat is opened with the SiegH record length and is not emptied, so rows
                ' from earlier calls stay in front of the new ones.
                FileOpen(FSieg, "SiegHTM.dat", OpenMode.Random, , , Len(SiegH))

                For i = 1 To PreisZahl + Ves
                    'Ergebnis eintragen
                    Stechen = ""
                    ' Status codes 1 to 3 replace the numeric total with a text; any other code
                    ' shows GesStamm.
                    Select Case Status(i)
                        Case 1 : Ergebnis = "NR"
                        Case 2 : Ergebnis = "DQ"
                        Case 3 : Ergebnis = res(510)
                        Case Else : Ergebnis = Gesamt(i).ToString
                    End Select
                    ' A total of plus or minus 1000 in Spielgroup 2 is shown as "-.-" and
                    ' overrides the status text.
                    If Math.Abs(Gesamt(i)) = 1000 And Preis.Spielgroup = 2 Then Ergebnis = "-.-"
                    If Tage.Turnierart = 6 And Preis.Spielgroup = 2 Then Ges = "--" Else _
                        Ges = SHandi(GoodMember(i))
                    ' A blank name turns the name, handicap and result all into "--".
                    If Trim$(SpielerNr(i)) = "" Then
                        SpielerNr(i) = "--" : Ges = "--" : Ergebnis = "--"
                    End If
                    Lauf += 1
                    SZaehl += 1
                    ' Example with PreisZahl 3 and Ves 2: the rows read res(561), "2. res(561)",
                    ' "3. res(561)", "4. res(562)" and "5. res(562)".
                    Select Case SZaehl
                        Case 1 : Gesamtmm = res(561)
                        Case Is <= PreisZahl : Gesamtmm = Format(SZaehl, "") & ". " & res(561)
                        Case Else : Gesamtmm = Format(SZaehl, "") & ". " & res(562)
                    End Select
                    ' Marks a tie with res(560) when the following row has an equal total, both
                    ' statuses are 0 and both names are filled. The last row of the range has no
                    ' follower and is never marked.
                    If i < PreisZahl + Ves Then
                        'Stechen
                        Vier = Trim$(SpielerNr(i)) <> "" And Trim$(SpielerNr(i + 1)) <> "" _
                               And Gesamt(i) = Gesamt(i + 1) And Status(i) = 0 And Status(i + 1) = 0
                        If Vier Then Stechen = res(560)
                    End If
                    ' Copying the template here gives every row the same header lines before its
                    ' own fields are set.
                    SiegH = SiegerHTMUr
                    WNr += 1
                    SiegH.TeamNr = TNa(i)
                    SiegH.Gewinner = Gesamtmm
                    SiegH.Stechen_Renamed = Stechen
                    SiegH.SpVg = res(493)
                    SiegH.Brutto = Brutto
                    SiegH.NameSieger = SpielerNr(i)
                    SiegH.Hcp = Ges
                    SiegH.Ergebnis = Ergebnis
                    SiegH.SiegerNr = WNr
                    SiegH.Zahlsieger = PreisZahl + Ves
                    SiegH.PreisNr = il
                    SiegH.Sieg = Siege(i)
                    ' Appends the row after the last existing record: for a file of 4 records,
                    ' Zahl is 5.
                    Zahl = LOF(FSieg) / Len(SiegH) + 1
                    FilePut(FSieg, SiegH, Zahl)
                    ErfolgS = True
                    If i = PreisZahl + Ves Then Exit For
                Next
                FileClose(FSieg)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Like gosubListe, but it writes a row for every list record whose Sieg is above 0, whatever
    ''' the prize count or placing. It never sets SiegerNr, Zahlsieger, Gewinner or Stechen, so
    ''' those keep the template values, and it takes the gender from the record instead of from
    ''' Preis.
    ''' </summary>
    Private Sub Siegerliste(ByVal List As System.Windows.Forms.ListView, ByRef GesDi As Short, ByVal fg As Short, ByVal SiegerHTMUr As SiegerHTMLType, ByVal Preis As PreisTyp, ByVal Lauf As Short, ByVal SuL As Short, ByVal Tage As DatumTyp, ByVal FSieg As Integer, ByVal TName As String, ByRef ErfolgS As Boolean, ByVal il As Short)
        '22.08.2005 in Vierer kopiert setzt Vierer-Sieger ohne Punkt
        Dim Gutschein As GutscheinType
        Dim Stand As String
        Dim SiegH As SiegerHTMLType
        Dim Alter As String
        Dim Zahl As Long
        Dim Gesamtmm() As Single
        Dim Gesamt() As Single
        Dim Status() As Short
        Dim i As Short
        Dim Ves As Short
        Dim SpielerNr() As String
        Dim ANr As Short
        Dim AltKlass As String
        Dim iv As Short
        Dim i2 As Short
        Dim i3 As Short
        Dim Brutto As String
        Dim Stechen As String
        Dim Ges As String
        Dim TNr As Short
        Dim zahl1 As String
        Dim Ergebnis As String
        Dim Siege() As Integer

        Dim ListLeer As Boolean = (List.Items.Count = 0)
        If ListLeer Then
        Else
            GesDi = IIf(Preis.Anzahl > List.Items.Count, Preis.Anzahl, List.Items.Count)
            ReDim Gesamtmm(GesDi), Gesamt(GesDi), SpielerNr(GesDi), Status(GesDi), Siege(GesDi)
            FileGet(fg, Gutschein, CInt(Val(List.Items(0).ImageKey)))
            Brutto = IIf(Gutschein.Klasse = 1, res(187), res(188))
            '''''''''''Netto Bruttovergabe mit Bruttoklasse   08.01.2005
            Dim BruttovBetont As String = IIf(Gutschein.BruttovorNetto And Brutto = res(187), _
                        " (" & res(180) & ")", "")
            '''''''''''Ende
            NetKlasse = Gutschein.Preis 'für Platzdatei
            With SiegerHTMUr
                .WertungZeile_0 = Gutschein.Wertung
                Stand = IIf(Preis.Spielgroup = 1, res(57), res(58))
                Lauf += 1
                .WertungZeile_1 = res(503) & ": " & Stand
                Lauf += 1
                .WertungZeile_2 = Art(Gutschein.SpArt)
                Select Case Gutschein.Geschlecht
                    Case 0 : Stand = res(143)
                    Case 1 : Stand = res(144)
                    Case 2 : Stand = res(142)
                End Select
                Lauf += 1
                .WertungZeile_3 = res(151) & ": " & Stand
                'Altersklasse
                i2 = 1
                Alter = ""
                AltKlasse = Gutschein.Altersklassen
                Do
                    iv = InStr(i2, AltKlasse, ",") : If iv = 0 Or Len(AltKlasse) = 0 Then Exit Do
                    ANr = Val(Mid$(AltKlasse, i2, iv - i2))
                    i2 = iv + 1
                    Alter = Alter & Langform_Alter(ANr) & ", "
                Loop
                If Alter = "" Then Alter = res(507) Else _
                Alter = VB.Left(Alter, (Len(Alter) - 2))
                Lauf += 1
                .WertungZeile_4 = res(145) & ": " & Alter

                FSieg = FreeFile()
                FileOpen(FSieg, "SiegHTM.dat", OpenMode.Random, , , Len(SiegH))

                For i = 0 To List.Items.Count - 1
                    FileGet(fg, Gutschein, CInt(Val(List.Items(i).ImageKey)))
                    ' Sieg is the marker that setzeSieg writes; records with 0 or a negative value
                    ' are skipped.
                    If Gutschein.Sieg > 0 Then
                        SiegH = SiegerHTMUr
                        With SiegH
                            Select Case Gutschein.Status
                                Case 1 : .Ergebnis = "NR"
                                Case 2 : .Ergebnis = "DQ"
                                Case 3 : .Ergebnis = res(510)
                                Case Else
                                    .Ergebnis = Gutschein.GesStamm.ToString
                            End Select
                            If Math.Abs(Gutschein.GesStamm) = 1000 And Preis.Spielgroup = 2 Then .Ergebnis = "-.-"
                            If Tage.Turnierart = 6 And Preis.Spielgroup = 2 Then .Hcp = "--" Else _
                                    .Hcp = SHandi(Gutschein.Handi)
                            .NameSieger = Gutschein.SpName
                            ' All three assignments after Then belong to the single-line If, so a
                            ' filled name keeps its handicap and result.
                            If Trim$(.NameSieger) = "" Then .NameSieger = "--" : .Hcp = "--" : .Ergebnis = "--"
                            .TeamNr = Gutschein.TeamNr
                            .SpVg = res(493)
                            .Brutto = Brutto
                            .PreisNr = il
                            .Sieg = Gutschein.Sieg
                            ' Appends in the same way as gosubListe, after the last existing
                            ' record.
                            Zahl = LOF(FSieg) / Len(SiegH) + 1
                            FilePut(FSieg, SiegH, Zahl)
                            ErfolgS = True
                        End With
                    End If
                Next
                FileClose(FSieg)
            End With

        End If
    End Sub
    ''' <summary>
    ''' Returns True when the gross class is blank, or when the trimmed net class appears anywhere
    ''' inside it as a substring. For example, "AB" accepts "B".
    ''' </summary>
    Public Function PrüfSpielKlasse(ByRef SpielKlasseBrutto As String, ByRef PreisNettoKlassen As String) As Boolean
        Dim SpBrutto, NettoKlasse As String
        If Trim$(SpielKlasseBrutto) = "" Then Return True

        SpBrutto = Trim$(SpielKlasseBrutto)
        NettoKlasse = Trim$(PreisNettoKlassen)
        'PreisNettoKlasse in grosser Spielklasse?
        If InStr(SpBrutto, NettoKlasse) <> 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Scans TeamFile.dat from the first record and uses only the first record with a matching
    ''' TeamNr. It reads up to four member numbers and stops at the first 0. It returns an empty
    ''' string when the file is missing or no team matches.
    ''' </summary>
    Public Function TeamName(ByRef TeamNr As Short, ByRef TurnierNr As Short, Optional ByRef NameLang As Boolean = False) As String
        Dim TeamNe As TeamNeutyp
        Dim i As Short
        Dim SpielerName1 As String
        Dim sName, vName As String
        Dim i2, Anz As Integer
        Dim SpielerNr As Short
        Dim FNam As Long = FreeFile()
        Dim team As String = ""
        Dim temp As String
        Dim sz As String = ", "
        Dim TeamFile As String = "TeamFile.dat"
        TeamName = ""
        If Not Exists(TeamFile) Then Exit Function
        FileOpen(FNam, "TeamFile.dat", OpenMode.Random, , , Len(TeamNe))
        Anz = LOF(FNam) / Len(TeamNe)
        For i2 = 1 To Anz
            FileGet(FNam, TeamNe, i2)
            If TeamNr = TeamNe.TeamNr Then
                ' The short form passes the stored name through KurzName. The long form expects
                ' "Surname, Firstname" and rebuilds it as "Firstname Surname".
                For i = 0 To 3
                    If TeamNe.SpNr(i) = 0 Then Exit For
                    SpielerNr = TeamNe.SpNr(i)
                    If Not NameLang Then
                        team = team & KurzName(SpielerName(SpielerNr)) & sz
                    Else
                        SpielerName1 = SpielerName(SpielerNr)
                        sName = VB.Left(SpielerName1, InStr(SpielerName1, ",") - 1)
                        ' Len - comma position - 1 characters skips the comma and the single
                        ' character after it, and Trim removes any further spaces.
                        vName = Trim(VB.Right(SpielerName1, Len(SpielerName1) - InStr(SpielerName1, ",") - 1))
                        temp = team & vName & " " & sName & sz
                        team = temp

                    End If
                Next
                Exit For
            End If
        Next
        FileClose(FNam)
        ' Cuts off the final ", " separator; when no member was added, the result stays empty.
        If Len(team) >= Len(sz) Then TeamName = VB.Left(team, Len(team) - Len(sz))
    End Function
    ''' <summary>
    ''' This menu item shows scores for the number range 5000 to 10000; Mnu_32 covers 1 to 4999.
    ''' </summary>
    Private Sub Mnu_31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_31.Click

        ScoresAll(5000, 10000)

    End Sub
    ''' <summary>
    ''' Reads the tournament record, asks HoleJahrES to build Dream.dat for the current tournament
    ''' and the number range IU to IO, and then shows FScore18_9 modally.
    ''' </summary>
    Public Sub ScoresAll(ByVal IU As Integer, ByVal IO As Integer)
        Dim FNr As Long
        Dim Ent As Object
        Dim TNr() As Integer
        Dim kSt As New Stechen
        Dim Stil As Object
        Dim ItemNr As Integer
        Dim GutscheinTyp As GutscheinType
        Dim Datum As DatumTyp
        Dim Gefunden As Boolean
        Dim Titel As Object
        Dim PfadOut As String
        Dim SPfad As Object
        Dim NewMDI As String
        Dim STeller As Short
        Dim STeller2 As Short
        Dim pvK As Integer
        Dim pnK As Integer
        Dim PreisTeller As Short
        Dim Wert As Integer
        Dim Wert2 As Integer
        Dim Spieler() As Short
        Dim sna() As Short
        Dim Gesamm() As Short
        Dim pvKo() As Short
        Dim pnKo() As Short
        Dim StatusT() As Short
        Dim Extra() As Short

        ' Uses the fixed file number 1, so no other file may be open on number 1 at this point.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        FileClose(1)
        ' For Turnierart 6, only the range starting at 5000 is refused with message res(526); the
        ' 1 to 4999 range continues.
        If Datum.Turnierart = 6 And IU = 5000 Then Ent = res(526) : Stil = MsgBoxStyle.Information : Titel = res(115) : FNr = MsgBox(Ent, Stil, Titel) : Exit Sub
        'Laden der Daten
        PfadOut = "Dream.dat"
        Tod(PfadOut)
        ' TNr is 1-based, and slot 1 holds the current tournament.
        ReDim TNr(1)
        TNr(1) = TurnAktuellNr
        kSt.HoleJahrES(TNr, STeller, Spieler, pvKo, pnKo, StatusT, sna, Gesamm, 0, "", 0, 7, IU, IO, 0, Extra, Nothing, "")
        kSt = Nothing
        PfadOut = "Dream.dat"
        ' The view opens only if Dream.dat exists after HoleJahrES; otherwise res(880) is shown
        ' and the method returns.
        If Not Exists(PfadOut) Then Cursor.Current = Cursors.Default : Ent = res(880) : Stil = MsgBoxStyle.Information : Titel = res(115) : FNr = MsgBox(Ent, Stil, Titel) : Exit Sub
        'Anzeige der Daten
        Dim T As Long = Top
        ' Moves this form below the bottom of the screen while the dialog is open, and restores
        ' the saved Top afterwards.
        Top = Screen.PrimaryScreen.Bounds.Height + 50
        Call FScore18_9.FLoad()
        FuelleCombo9_18N()
        FStart.TopMost = False
        FScore18_9.ShowDialog()
        Top = CInt(T)
    End Sub
    Private Sub Mnu_32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_32.Click
        ScoresAll(1, 4999)
    End Sub
    Private Sub Mnu_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Help.Click
        WinHelp(Me, HelpContextID)
    End Sub
    Private Sub Mnu_Sieger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Sieger.Click
        SiegerDruck()
    End Sub
    ''' <summary>
    ''' Refreshes the tee image in column 0 of Grid3 for each record of Liste.dat, record B going to
    ''' row B - 1. It returns at once when Grid3 is disabled. Grid3 needs at least as many rows as
    ''' the file has records.
    ''' </summary>
    Public Sub Erstelle_Listliste()
        Dim Tol As Integer
        Dim TFile As Integer
        Dim List As ListeType
        Dim NeueListe As ListeType
        Dim Gesamtsumme As Short
        Dim V, B As Short
        Dim GO, gr As Integer
        Dim PfadOut As String
        Dim textgrösse As New System.Drawing.SizeF
        Dim i As Short
        Dim ss As Object
        Dim Tiefinabschnitt As Integer
        If Not Me.Grid3.Enabled Then Exit Sub
        Golfplatz = ""
        TFile = FreeFile()
        FileOpen(TFile, "Liste.dat", OpenMode.Random, , , Len(List))
        ' The record count is the file length divided by the record length.
        Gesamtsumme = LOF(TFile) / Len(List)

        For B = 1 To Gesamtsumme
            Tiefinabschnitt = 0
            FileGet(TFile, List, B)

            ' A BildNr of -1 is treated as image 0.
            If List.BildNr = -1 Then List.BildNr = 0
            ' Rows tagged "C" use the second block of images, offset by 7. For example, BildNr 2
            ' shows image 9, and the row's PlatzNr is added to Golfplatz.
            If Grid3(0, B - 1).Tag = "C" Then
                Tiefinabschnitt = UBound(Tee_F) + 1
                Golfplatz = Golfplatz & " " & List.PlatzNr.ToString & ", "
            End If
            Grid3.Rows(B - 1).Height = List3.ItemHeight
            Grid3(0, B - 1).Value = TeeListe.Images(List.BildNr + Tiefinabschnitt)
            Grid3.Refresh()
        Next
        FileClose(TFile)
    End Sub

End Class
