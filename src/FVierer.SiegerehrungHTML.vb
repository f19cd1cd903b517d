' Builds the prize-giving output for the current tournament from the prize table in Preise.dat,
' one Spielgroup at a time, first 2 and then 1. For each prize record of a group, the code sets
' the form's class, scoring and gender combo boxes and the NetKlasse/AltKlasse globals, runs
' Spielauswertung, and copies the resulting Sieger records into Gutschein.dat tagged with that
' record's criteria. Those records are then sorted into one ListView per prize record, split into
' Klasse 1 and other Klassen. When BruttovorNetto is set, a player who wins in one list is taken
' out of the other. Ranks are written with setzeSieg and each list goes to Siegerliste. The combo
' boxes, globals and FlagP saved at the start are restored at the end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NurDruck is only passed on to SiegerHTML_Total. Art = 0 sends the totals output to FSiegNeu;
    ''' any other value writes Ü.txt first and sends the totals output to FWeb.
    ''' </summary>
    Private Sub SiegerehrungHTML(ByRef NurDruck As Boolean, ByVal Art As Short)
        Dim KlassName, SpielartAlt As String
        Dim EndNr As Integer
        Dim DateiNr As Short
        Dim AussDatei As Long
        Dim TurName As String
        Dim GutsTemp As GutscheinType
        Dim SpielGr As Short
        Dim SName As String
        Dim Preise, Preise2 As PreisTyp
        Dim SiegerSatz As SiegerTyp
        Dim HTMLFelder As SiegerHTMLType
        Dim aktMaske As String
        Dim X2Stamm As Short
        Dim aktdatum As DatumTyp
        Dim Telefon As String
        Dim SaveGesHand As Boolean
        Dim SaveAltKlasse As String
        Dim SavePlatz, SaveNetKlasse As String
        Dim Hilf As Long
        Dim statusWin As Single
        Dim PreisHilf As String
        Dim SaveWertung, SaveGeschlecht, SaveKlasse As Short
        Dim Datum2 As Date
        Dim SatzNr As Long
        Dim Term3 As Boolean
        Dim SiegDatei As Long
        Dim ZweiterStamm As Integer
        Dim GutDatei, GutNr, Zaehl, i, PreisNr, LaufNr, Gruppe, SpArtAlt, Gruppe5, ZweiteWertungAk As Short
        Dim LstV1 As ListView
        Dim HilfsP As String
        Dim NurName As Boolean = True
        Dim Nr, KlassNr As Short
        Dim Hilf5(0) As String
        Dim Geschlecht(0) As Integer
        Dim NamenW(0) As String
        Dim Alter5(0) As String
        Dim Geschlecht5(0) As Integer
        Dim Krit5Word(0) As String
        Dim TableNr() As Short
        Dim KlassHilf5 As String
        Dim AnzahlW As Integer
        Dim AnzahlAuff As Short
        Dim RangAkt As Integer
        Dim KlassHilf As String
        Dim StartNr As Integer
        Dim SpMerkInd, AnzNetto, AnzNetto5, StornoAnzahl As Short
        Dim SpielartHelp As String
        Dim TeamNr As Short
        Dim TerminB, TurnierKurz As String
        Dim KlassenKommaAlt, KommaPos, Puffer, i2 As Short
        Dim VerLauf As String
        Dim LaufX As Integer
        Dim AnzAuffüll(0) As Short
        Dim AnzAuffüll5(0) As Short
        ' FlagP is captured here, before the method sets it to 2 or 3, and it is written back just
        ' before FWarte is closed.
        Dim SaveFlagP As Short = FlagP
        Dim LstV(0) As ListView
        Dim LstV5(0) As ListView
        Dim Pos, Pos5 As Short
        Dim Trenner As String
        Dim SpNamen() As String
        Dim Anzahl_Dat, ListNr As Integer
        Dim KlassenKomma As Short
        Dim StlisZahl As Integer
        Dim PlatzAlt As String
        Dim AusgFelder, Runde As Short
        Dim AnzKlassHand, AnzKlassMän As Integer
        Dim VerlängF As Short
        Dim AusfüllVg(,), AusfüllBe(,) As Integer
        Dim TempBe, RangZahl As Integer
        Dim sg() As String = {".", ",", ":"}

        ' Gutschein.dat is later extended by writing at record count + 1, so Tod is called on it
        ' before any record is appended; the same name is passed to Tod again after each group and
        ' at the very end.
        Tod("Gutschein.dat")
        Tod("SiegHTM.dat")

        ' Only record 1 of Datum.dat is read, with the record length taken from the DatumTyp
        ' structure. It supplies the tournament name, date, type and number for everything below.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(aktdatum))
        FileGet(1, aktdatum, 1)
        FileClose(1)

        ' If PrüfPreise returns False, only a message is shown. No file is built and no form state
        ' is changed.
        If PrüfPreise() = False Then
            ' Chr(187) and Chr(171) put angle quotes around the trimmed tournament name inside the
            ' two resource texts.
            HilfsP = res("524") & " " & Chr(187) & RTrim(aktdatum.Turnier) & Chr(171) & res("525")
            TerminB = "Master of Tournaments"
            Hilf = MsgBox(HilfsP, aktMaske, TerminB)
        Else
            Cursor.Current = Cursors.WaitCursor
            Tod("Sieger." & File)

            TurnierKurz = RTrim(aktdatum.Turnier)
            ' Each character is upper-cased and followed by a space unless it is ".", "," or ":".
            ' For example, "Ab.c" becomes "A B .C ".
            For Puffer = 1 To Len(TurnierKurz)
                PreisHilf = UCase(Mid(TurnierKurz, Puffer, 1))
                Trenner = " "
                For i2 = 0 To 2
                    If InStr(PreisHilf, sg(i2)) Then Trenner = ""
                Next i2
                TurName = TurName & PreisHilf & Trenner
            Next Puffer
            Datum2 = stringtoDate(aktdatum.Datum)

            ' The vw flag in Datum.dat chooses resource text 48 or 49 for the second header line.
            VerLauf = IIf(aktdatum.vw, res("48"), res("49"))
            ' These header fields are filled once and handed to every Siegerliste call for both
            ' groups.
            With HTMLFelder
                .Titel = TurnierName()
                .SiegerZeile_0 = aktdatum.Turnier
                .SiegerZeile_1 = res("39") & ": " & Turnierart(aktdatum.Turnierart) & " · " & VerLauf
                .SiegerZeile_2 = res("211") & ": " & PlatzName(aktdatum.TurnierNr)
                .SiegerZeile_3 = SchreibDat(aktdatum.Datum)
            End With

            ' The loop below drives the three combo boxes and the NetKlasse, Golfplatz and
            ' AltKlasse globals, so their current values are kept here and put back after both
            ' groups.
            DruckerAktiv = True
            SaveKlasse = ComboKlasse.SelectedIndex
            SaveWertung = ComboWertung.SelectedIndex
            SaveGeschlecht = ComboGeschlecht.SelectedIndex

            SaveNetKlasse = NetKlasse
            SavePlatz = Golfplatz
            SaveAltKlasse = AltKlasse
            Cursor.Current = Cursors.WaitCursor

            statusWin = 90

            Golfplatz = ""
            SpMerkInd = 6
            AnzahlAuff = 1
            StornoAnzahl = 0

            ' Preise.dat is opened under the fixed number 10 and stays open through the whole
            ' group, because the span scan, the per-record pass, the Klasse split and the output
            ' loop all read from it.
            ZweiterStamm = 10
            ' The Step -1 loop processes Spielgroup 2 before Spielgroup 1, so group 2's lists and
            ' totals are produced first.
            For KlassenKomma = 2 To 1 Step -1
                StartNr = 0
                Term3 = False
                FileOpen(ZweiterStamm, "Preise.dat", OpenMode.Random, , , Len(Preise))
                FileGet(ZweiterStamm, Preise, 1)

                ' The first pass only finds the span of the group. For example, if records 4, 5
                ' and 9 have this Spielgroup, StartNr is 4 and EndNr is 9. Records 6 to 8 still
                ' lie inside the span.
                For LaufNr = 1 To LOF(ZweiterStamm) / Len(Preise)
                    FileGet(ZweiterStamm, Preise, LaufNr)
                    If Preise.Spielgroup = KlassenKomma Then
                        If StartNr = 0 Then StartNr = LaufNr
                        EndNr = LaufNr
                    End If
                Next LaufNr

                ' When no record has this Spielgroup, the group produces nothing and Preise.dat is
                ' just closed again at the end of the loop body.
                If StartNr = 0 Then
                Else
                    ' Every record in the span whose Spielgroup is below 3 is evaluated here,
                    ' including a record of the other group that lies between StartNr and EndNr.
                    For LaufNr = StartNr To EndNr
                        FileGet(ZweiterStamm, Preise, LaufNr)
                        If Preise.Spielgroup < 3 Then
                            ' Spielgroup 1 selects scoring entry 1. Any other value selects entry
                            ' 0.
                            ComboWertung.SelectedIndex = IIf(Preise.Spielgroup = 1, 1, 0)
                            ' Klasse 1 or 2 picks both the class combo entry and its label. Any
                            ' other Klasse leaves the label from the previous record unchanged.
                            Select Case Preise.Klasse
                                Case 1
                                    ComboKlasse.SelectedIndex = 0
                                    KlassName = res("187")
                                Case 2
                                    ComboKlasse.SelectedIndex = 1
                                    KlassName = res("188")
                            End Select

                            KlassHilf = KlassName
                            KlassHilf5 = Preise.NettoKlassen
                            ' NetKlasse and AltKlasse are taken from this prize record's text
                            ' fields through XLeerString. Their values from before the method are
                            ' restored after both groups.
                            NetKlasse = XLeerString(KlassHilf5)
                            KlassHilf5 = Preise.Altersklassen
                            AltKlasse = XLeerString(KlassHilf5)

                            ' Each List3 entry is read for the single character after its first
                            ' "(". If an entry has no "(", InStr returns 0 and the first character
                            ' is taken. SpielartAlt keeps that character only while every entry
                            ' agrees; otherwise it becomes empty.
                            For i = 0 To List3.Items.Count - 1
                                PlatzAlt = List3.Items(i).ToString
                                SpArtAlt = InStr(List3.Items(i).ToString, "(")
                                SpielartHelp = Mid(List3.Items(i).ToString, SpArtAlt + 1, 1)
                                If i = 0 Then
                                    SpielartAlt = SpielartHelp
                                Else
                                    If SpielartHelp <> SpielartAlt Then
                                        SpielartAlt = ""
                                        Exit For
                                    End If
                                End If
                            Next

                            ' NetKlasse is read as a comma-separated list of 1-based List3
                            ' indexes, and only numbers followed by a comma are taken. For
                            ' example, "2,5," checks entries 2 and 5, while in "2,5" the 5 is
                            ' never read. Each number must lie between 1 and List3's item count.
                            KlassenKommaAlt = 1
                            ZweiteWertungAk = 0
                            Do
                                KommaPos = InStr(KlassenKommaAlt, NetKlasse, ",")
                                If KommaPos = 0 Then Exit Do

                                KlassNr = Val(Mid(NetKlasse, KlassenKommaAlt, KommaPos - KlassenKommaAlt))
                                ZweiteWertungAk = ZweiteWertungAk + 1
                                SpArtAlt = InStr(List3.Items(KlassNr - 1).ToString, "(")
                                SpielartHelp = Mid(List3.Items(KlassNr - 1).ToString, SpArtAlt + 1, 1)
                                ' The first index found in NetKlasse overwrites the result of the
                                ' List3 scan above. If NetKlasse has no comma, that scan's result
                                ' stays.
                                If ZweiteWertungAk = 1 Then
                                    SpielartAlt = SpielartHelp
                                Else
                                    If SpielartHelp <> SpielartAlt Then
                                        SpielartAlt = ""
                                        Exit Do
                                    End If
                                End If
                                KlassenKommaAlt = KommaPos + 1
                            Loop

                            SpArt = SpielartAlt 'Zuweisung an 'globalen' Spiel- Artwert

                            ' Geschlecht 2, 1 and 0 map to combo entries 0, 2 and 1. Other values
                            ' leave the combo as it was.
                            Select Case Preise.Geschlecht
                                Case 2
                                    ComboGeschlecht.SelectedIndex = 0
                                Case 1
                                    ComboGeschlecht.SelectedIndex = 2
                                Case 0
                                    ComboGeschlecht.SelectedIndex = 1
                            End Select

                            KlassHilf = KlassName

                            ' With mixed game types SpArt is empty. No Gutschein records are then
                            ' written for this prize record, and its list later stays empty.
                            If SpArt <> "" Then
                                ' Tod is called on the Sieger file just before Spielauswertung, so
                                ' the Sieger records read below come from this prize record's
                                ' evaluation only.
                                FlagP = 2
                                Tod("Sieger." & File)
                                Spielauswertung(KlassHilf)
                                Cursor.Current = Cursors.WaitCursor
                                ' Gutschein.dat is opened before FreeFile is asked again, so the
                                ' two files get different numbers.
                                GutDatei = FreeFile()
                                FileOpen(GutDatei, "Gutschein.dat", OpenMode.Random, , , Len(GutsTemp))
                                SiegDatei = FreeFile()

                                FileOpen(SiegDatei, "Sieger." & File, OpenMode.Random, , , Len(SiegerSatz))
                                ' Each Sieger record becomes exactly one Gutschein record.
                                For Zaehl = 1 To LOF(SiegDatei) / Len(SiegerSatz)

                                    FileGet(SiegDatei, SiegerSatz, Zaehl)
                                    TeamNr = SiegerSatz.TeamNr
                                    ' Turnierart 0, or Turnierart 1, 2, 6 or 8 with scoring entry
                                    ' 1, takes the name from SpielerDetails. All other cases use
                                    ' TeamName with NurName = True.
                                    If aktdatum.Turnierart = 0 Or ((aktdatum.Turnierart = 1 Or aktdatum.Turnierart = 2 _
                                       Or aktdatum.Turnierart = 6 Or aktdatum.Turnierart = 8) And ComboWertung.SelectedIndex = 1) Then
                                        'begrenzt einzeln, Mannschaft, begrenzt Mannschaft, Summen und Teamkampf
                                        SpielerDetails(TeamNr, SName, Telefon, SaveGesHand)
                                    Else
                                        SName = TeamName(TeamNr, aktdatum.TurnierNr, NurName)
                                    End If

                                    ' Besides the result data, the prize criteria NettoKlassen,
                                    ' Geschlecht, Altersklassen, Klasse and Spielgroup are copied
                                    ' in. The sorting step below matches records to lists by these
                                    ' fields.
                                    GutsTemp.LaufNr = LaufNr
                                    GutsTemp.TeamNr = TeamNr
                                    GutsTemp.SpName = SName
                                    GutsTemp.Handi = SiegerSatz.Stamm
                                    GutsTemp.GesStamm = SiegerSatz.GesStamm
                                    GutsTemp.Status = SiegerSatz.Status
                                    GutsTemp.Rang = SiegerSatz.Rang
                                    GutsTemp.BruttovorNetto = Preise.BruttovorNetto
                                    GutsTemp.PreisZahl = Preise.Anzahl
                                    GutsTemp.Preis = NetKlasse
                                    GutsTemp.Klasse = Preise.Klasse
                                    GutsTemp.Turnier = TurnierKurz
                                    GutsTemp.Altersklassen = Preise.Altersklassen
                                    GutsTemp.NettoKlassen = Preise.NettoKlassen
                                    GutsTemp.Spielgroup = Preise.Spielgroup
                                    GutsTemp.Geschlecht = Preise.Geschlecht
                                    GutsTemp.SpArt = SpArt
                                    GutsTemp.Wertung = SiegerSatz.Wertung

                                    ' The record is appended after the last one. With 7 records
                                    ' already in the file, it is written as record 8.
                                    SatzNr = LOF(GutDatei) / Len(GutsTemp) + 1
                                    FilePut(GutDatei, GutsTemp, SatzNr)
                                Next

                                FileClose(SiegDatei)
                                FileClose(GutDatei)

                                Tod("Sieger." & File)
                            End If
                        End If
                    Next LaufNr

                    ' Gutschein.dat now holds the records of every evaluated prize record in the
                    ' span, in span order, and is reopened for reading.
                    DateiNr = FreeFile()
                    FileOpen(DateiNr, "Gutschein.dat", OpenMode.Random, , , Len(GutsTemp))
                    AnzahlW = LOF(ZweiterStamm) / Len(Preise)

                    ' The first record of the span is reloaded, so BruttovorNetto, Dionys and
                    ' Spielgroup below come from it and not from the last record read.
                    FileGet(ZweiterStamm, Preise, StartNr)

                    AnzNetto = 0
                    AnzNetto5 = 0
                    ' Index 0 of these arrays is never filled, so slot n belongs to the n-th
                    ' Klasse 1 or n-th other prize record of the Spielgroup.
                    ReDim TableNr(AnzahlW), NamenW(AnzNetto), Geschlecht(AnzNetto), Geschlecht5(AnzNetto), Hilf5(AnzNetto)
                    ReDim Alter5(AnzNetto5), Krit5Word(AnzNetto5), AnzAuffüll(AnzNetto)

                    ' Prize records of the same Spielgroup are split by Klasse. Klasse 1 goes to
                    ' NamenW/Geschlecht/Hilf5/AnzAuffüll, and any other Klasse goes to
                    ' Krit5Word/Geschlecht5/Alter5/AnzAuffüll5, both in file order. AnzAuffüll
                    ' holds the number of prizes.
                    For PreisNr = 1 To LOF(ZweiterStamm) / Len(Preise2)
                        FileGet(ZweiterStamm, Preise2, PreisNr)
                        If Preise2.Spielgroup = Preise.Spielgroup Then
                            If Preise2.Klasse = 1 Then
                                AnzNetto = AnzNetto + 1
                                ReDim Preserve NamenW(AnzNetto)
                                NamenW(AnzNetto) = RTrim(Preise2.NettoKlassen)
                                ReDim Preserve Geschlecht(AnzNetto)
                                Geschlecht(AnzNetto) = Preise2.Geschlecht
                                ReDim Preserve Hilf5(AnzNetto)
                                Hilf5(AnzNetto) = RTrim(Preise2.Altersklassen)
                                ReDim Preserve AnzAuffüll(AnzNetto)
                                AnzAuffüll(AnzNetto) = Preise2.Anzahl
                                TableNr(PreisNr) = AnzNetto
                            Else
                                AnzNetto5 = AnzNetto5 + 1
                                ReDim Preserve Krit5Word(AnzNetto5)
                                Krit5Word(AnzNetto5) = RTrim(Preise2.NettoKlassen)
                                ReDim Preserve Geschlecht5(AnzNetto5)
                                Geschlecht5(AnzNetto5) = Preise2.Geschlecht
                                ReDim Preserve Alter5(AnzNetto5)
                                Alter5(AnzNetto5) = RTrim(Preise2.Altersklassen)
                                ReDim Preserve AnzAuffüll5(AnzNetto5)
                                AnzAuffüll5(AnzNetto5) = Preise2.Anzahl
                            End If
                        End If
                    Next PreisNr

                    ' With a count of 0, ReDim to -1 leaves an empty array, so the loops over that
                    ' side do nothing.
                    ReDim LstV(AnzNetto - 1)
                    ReDim LstV5(AnzNetto5 - 1)
                    For Nr = 1 To AnzNetto : LstV(Nr - 1) = New ListView : Next
                    For Nr = 1 To AnzNetto5 : LstV5(Nr - 1) = New ListView : Next

                    Anzahl_Dat = CInt(LOF(DateiNr) / Len(GutsTemp))

                    ReDim SpNamen(Anzahl_Dat)

                    For GutNr = 1 To LOF(DateiNr) / Len(GutsTemp)
                        FileGet(DateiNr, GutsTemp, GutNr)
                        SpNamen(GutNr) = GutsTemp.SpName
                        If GutsTemp.Spielgroup = KlassenKomma Then

                            ' A record joins every list whose NettoKlassen, Geschlecht and
                            ' Altersklassen match its own, so two prize records with equal
                            ' criteria both receive it. The second Add argument is the ListView
                            ' ImageKey and carries the Gutschein record number GutNr, not a rank.
                            Select Case GutsTemp.Klasse
                                Case 1
                                    For Nr = 1 To AnzNetto
                                        If NamenW(Nr) = RTrim(GutsTemp.NettoKlassen) And Geschlecht(Nr) = GutsTemp.Geschlecht And Hilf5(Nr) = RTrim(GutsTemp.Altersklassen) Then
                                            LstV(Nr - 1).Items.Add(GutsTemp.SpName, GutNr.ToString)   'Name und Rang in die Liste eintragen
                                        End If
                                    Next Nr
                                Case 2
                                    For Nr = 1 To AnzNetto5
                                        If Krit5Word(Nr) = RTrim(GutsTemp.NettoKlassen) And Geschlecht5(Nr) = GutsTemp.Geschlecht And Alter5(Nr) = RTrim(GutsTemp.Altersklassen) Then
                                            LstV5(Nr - 1).Items.Add(GutsTemp.SpName, GutNr.ToString)   'Name und Rang in die Liste eintragen
                                        End If
                                    Next Nr
                            End Select
                        End If

                    Next GutNr

                    '---------------Jetzt sind die Ranglisten in den LstV erstellt.

                    If AnzNetto > 0 Then
                        ' Cross-removal between the two sides happens only when there are Klasse 1
                        ' lists, the first one has entries, and the group's first prize record has
                        ' BruttovorNetto set.
                        If LstV(0).Items.Count > 0 Then
                            If Preise.BruttovorNetto = True Then
                                If Preise.Dionys = False Then
                                    ' Without Dionys, each Klasse 1 winner within the prize count
                                    ' removes one same-named entry from the other side. That entry
                                    ' comes from the first list and position that match.
                                    For Gruppe = 1 To AnzNetto
                                        RangAkt = 0
                                        If AnzAuffüll(Gruppe) > 0 Then
                                            Pos = 1
                                            Do
                                                If Pos > LstV(Gruppe - 1).Items.Count Then Exit Do
                                                ' Walking stops at the first entry for which StatusG
                                                ' is False, so later entries never take a place.
                                                If StatusG(DateiNr, LstV(Gruppe - 1), Pos - 1) = False Then Exit Do
                                                ' GoTo Gefunden leaves both inner loops after the
                                                ' first removal. If no match is found, execution
                                                ' simply reaches the label.
                                                For Gruppe5 = 1 To AnzNetto5
                                                    For Pos5 = 1 To LstV5(Gruppe5 - 1).Items.Count
                                                        If LstV(Gruppe - 1).Items(Pos - 1).Text = LstV5(Gruppe5 - 1).Items(Pos5 - 1).Text Then
                                                            LstV5(Gruppe5 - 1).Items.RemoveAt(Pos5 - 1)
                                                            GoTo Gefunden
                                                        End If
                                                    Next Pos5
                                                Next Gruppe5
Gefunden:
                                                RangAkt = RangAkt + 1
                                                If Pos > 1 Then
                                                    If RangNr(DateiNr, LstV(Gruppe - 1), Pos - 1) = RangNr(DateiNr, LstV(Gruppe - 1), Pos - 2) Then RangAkt = RangAkt - 1
                                                End If
                                                ' On reaching the prize count, a tie with the next
                                                ' entry extends the count. For example, with count 3
                                                ' and ranks 1,2,3,3,5 the count grows to 4 and stops
                                                ' there, because rank 5 differs. The grown
                                                ' AnzAuffüll is reused later as the output cutoff.
                                                If Pos = AnzAuffüll(Gruppe) Then
                                                    If LstV(Gruppe - 1).Items.Count > Pos Then
                                                        If RangNr(DateiNr, LstV(Gruppe - 1), Pos - 1) = RangNr(DateiNr, LstV(Gruppe - 1), Pos) Then
                                                            AnzAuffüll(Gruppe) += 1
                                                        Else
                                                            Exit Do
                                                        End If
                                                    Else
                                                        Exit Do
                                                    End If
                                                End If
                                                Pos = Pos + 1
                                            Loop
                                        End If
                                    Next Gruppe
                                Else
                                    ' The Dionys branch shows the wait window before repeating its
                                    ' rounds. FWarte is closed after both groups.
                                    FWarte.Label1.Text = res("519")
                                    Aktiviere_FWarte(LaufNr, AnzahlW)
                                    FWarte.Refresh()

                                    Runde = 1
                                    ReDim AusfüllVg(0, 0)
                                    ReDim AusfüllBe(0, 0)
                                    ' Each round rebuilds the rank tables, because removals shift
                                    ' positions. Rounds repeat until one pass finds no name shared
                                    ' within the prize places.
                                    Do
                                        AnzKlassHand = 0 : AnzKlassMän = 0
                                        ' The arrays' second dimension is sized from the longest
                                        ' list. For example, lists of 4 and 7 entries give an
                                        ' upper bound of 6.
                                        For Zaehl = 0 To (AnzNetto - 1)
                                            If LstV(Zaehl).Items.Count - 1 > AnzKlassHand Then AnzKlassHand = LstV(Zaehl).Items.Count - 1
                                        Next
                                        For Zaehl = 0 To (AnzNetto5 - 1)
                                            If LstV5(Zaehl).Items.Count - 1 > AnzKlassMän Then AnzKlassMän = LstV5(Zaehl).Items.Count - 1
                                        Next

                                        ReDim AusfüllVg(AnzNetto, AnzKlassHand)
                                        ReDim AusfüllBe(AnzNetto5, AnzKlassMän)

                                        ' Positions get competition ranks from RangNr. Values
                                        ' 10,12,12,15 yield 1,2,2,4, because a tie keeps the rank
                                        ' and TempBe adds the skipped places when the tie ends.
                                        For Gruppe = 1 To AnzNetto
                                            TempBe = 0 : RangAkt = 0

                                            For LaufX = 1 To LstV(Gruppe - 1).Items.Count
                                                RangAkt = RangAkt + 1
                                                If LaufX > 1 Then
                                                    If RangNr(DateiNr, LstV(Gruppe - 1), LaufX - 1) = RangNr(DateiNr, LstV(Gruppe - 1), LaufX - 2) Then
                                                        RangAkt = RangAkt - 1
                                                        TempBe = TempBe + 1
                                                    Else
                                                        RangAkt = RangAkt + TempBe
                                                        TempBe = 0
                                                    End If
                                                End If
                                                AusfüllVg(Gruppe - 1, LaufX - 1) = RangAkt
                                            Next LaufX
                                        Next Gruppe
                                        For Gruppe5 = 1 To AnzNetto5
                                            TempBe = 0 : RangAkt = 0

                                            For LaufX = 1 To LstV5(Gruppe5 - 1).Items.Count
                                                RangAkt = RangAkt + 1
                                                If LaufX > 1 Then
                                                    If RangNr(DateiNr, LstV5(Gruppe5 - 1), LaufX - 1) = RangNr(DateiNr, LstV5(Gruppe5 - 1), LaufX - 2) Then
                                                        RangAkt = RangAkt - 1
                                                        TempBe = TempBe + 1
                                                    Else
                                                        RangAkt = RangAkt + TempBe
                                                        TempBe = 0
                                                    End If
                                                End If
                                                AusfüllBe(Gruppe5 - 1, LaufX - 1) = RangAkt
                                            Next LaufX
                                        Next Gruppe5

                                        ' AusgFelder starts each round at 1 and drops to 0 as soon
                                        ' as a shared name is found, which forces one more round.
                                        AusgFelder = 1
                                        For Gruppe5 = 1 To AnzNetto5
                                            ' VerlängF follows this list's length as entries are
                                            ' removed, so the Pos5 walk ends at the shrunken
                                            ' count.
                                            VerlängF = LstV5(Gruppe5 - 1).Items.Count
                                            Pos5 = 1
                                            Do
                                                For Gruppe = 1 To AnzNetto
                                                    If AnzAuffüll(Gruppe) > 0 Then
                                                        Pos = 0
                                                        Do
                                                            Pos = Pos + 1
                                                            If Pos5 <= LstV5(Gruppe5 - 1).Items.Count And Pos <= LstV(Gruppe - 1).Items.Count Then
                                                                If LstV(Gruppe - 1).Items(Pos - 1).Text = LstV5(Gruppe5 - 1).Items(Pos5 - 1).Text Then   'gefunden
                                                                    AusgFelder = 0
                                                                    ' A strictly better rank on the other side removes
                                                                    ' the player from the Klasse 1 list. An equal or
                                                                    ' worse rank removes the player from the other list.
                                                                    ' For example, rank 1 there against rank 2 here
                                                                    ' drops the Klasse 1 entry.
                                                                    If AusfüllBe(Gruppe5 - 1, Pos5 - 1) < AusfüllVg(Gruppe - 1, Pos - 1) Then
                                                                        LstV(Gruppe - 1).Items.RemoveAt(Pos - 1)
                                                                        ' Exit For leaves the loop over Klasse 1 groups, so
                                                                        ' the walk continues with the next Pos5.
                                                                        Exit For
                                                                    End If
                                                                    If LstV5(Gruppe5 - 1).Items.Count >= Pos5 Then
                                                                        LstV5(Gruppe5 - 1).Items.RemoveAt(Pos5 - 1)
                                                                        VerlängF = VerlängF - 1
                                                                    End If
                                                                End If
                                                            End If
                                                            ' The same tie rule as above grows the Klasse 1
                                                            ' prize count while the entry at the cutoff shares
                                                            ' its RangNr with the next one.
                                                            If Pos = AnzAuffüll(Gruppe) Then
                                                                If LstV(Gruppe - 1).Items.Count > Pos Then
                                                                    If RangNr(DateiNr, LstV(Gruppe - 1), Pos - 1) = RangNr(DateiNr, LstV(Gruppe - 1), Pos) Then  'gehört zusammen
                                                                        AnzAuffüll(Gruppe) += 1
                                                                    Else
                                                                        Exit Do
                                                                    End If
                                                                Else
                                                                    Exit Do
                                                                End If
                                                            End If
                                                        Loop
                                                    End If
                                                Next Gruppe
                                                Pos5 = Pos5 + 1
                                            Loop While Pos5 <= VerlängF
                                        Next Gruppe5
                                    Loop Until AusgFelder = 1
                                End If
                            End If
                        End If
                    End If

                    ' Lists are matched to prize records by position in the span. The first
                    ' AnzNetto records get the Klasse 1 lists, and the rest get the other lists in
                    ' order, with AnzAuffüll5 as their cutoff.
                    ListNr = 0
                    For LaufNr = StartNr To EndNr
                        ListNr = ListNr + 1
                        If ListNr <= AnzNetto Then
                            LstV1 = LstV(ListNr - 1)
                            StlisZahl = AnzAuffüll(ListNr)
                        Else
                            LstV1 = LstV5(ListNr - AnzNetto - 1)
                            StlisZahl = AnzAuffüll5(ListNr - AnzNetto)
                        End If

                        ' Ranks are computed with the same competition scheme as the rank tables,
                        ' for example 1,2,2,4, and are stored per entry through setzeSieg. The
                        ' walk stops at the first entry for which StatusG is False.
                        RangZahl = 0 : RangAkt = 0
                        For LaufX = 1 To LstV1.Items.Count
                            If Not StatusG(DateiNr, LstV1, LaufX - 1) Then Exit For
                            RangAkt = RangAkt + 1
                            If LaufX > 1 Then
                                If RangNr(DateiNr, LstV1, LaufX - 1) = RangNr(DateiNr, LstV1, LaufX - 2) Then
                                    RangAkt = RangAkt - 1
                                    RangZahl = RangZahl + 1
                                Else
                                    RangAkt = RangAkt + RangZahl
                                    RangZahl = 0
                                End If
                            End If
                            setzeSieg(DateiNr, LstV1, LaufX - 1, RangAkt)
                            ' The walk stops after StlisZahl places, growing by one for each tie
                            ' at the cutoff. Entries below the cutoff get no rank set.
                            If LaufX = StlisZahl Then
                                If LstV1.Items.Count > LaufX Then
                                    If RangNr(DateiNr, LstV1, LaufX - 1) = RangNr(DateiNr, LstV1, LaufX) Then  'gehört zusammen
                                        StlisZahl = StlisZahl + 1
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            End If
                        Next LaufX

                        ' Each prize record's list goes to Siegerliste together with the shared
                        ' header fields, the prize record and its number. Term3 was reset to False
                        ' at the start of the group and is only passed on here.
                        Siegerliste(LstV1, GesDi, DateiNr, HTMLFelder, Preise, SpielGr, X2Stamm, aktdatum, AussDatei, TurnierKurz, Term3, LaufNr)
                    Next LaufNr

                    ' After the group's output, the prize file and Gutschein.dat are closed and
                    ' Tod is called on Gutschein.dat, so the next group starts without the
                    ' previous group's records.
                    FileClose(ZweiterStamm)
                    FileClose(DateiNr)
                    Tod("Gutschein.dat")

                    ' The totals output runs only when Term3 is True after the Siegerliste calls.
                    ' FlagP is set to 3 first, and the current group number is passed along.
                    If Term3 Then
                        FlagP = 3
                        If Art = 0 Then
                            FSiegNeu.SiegerHTML_Total(NurDruck, Gitter, 8, KlassenKomma)
                        Else
                            ' FWeb takes the day's header lines from Ü.txt, as the list's own output writes it.
                            Schreibe_Txt(AnalysiereWertung(LabelS(5).Text))
                            FWeb.SiegerHTML_Total(NurDruck, Gitter, 8, KlassenKomma)
                        End If
                    End If
                End If
                ' These closes run for every group, including one with no prize records.
                FileClose(ZweiterStamm)
                FileClose(DateiNr)
            Next KlassenKomma

            ' The saved form state is written back only after both groups are done, so the second
            ' group starts from the first group's last settings.
            NetKlasse = SaveNetKlasse
            Golfplatz = SavePlatz
            AltKlasse = SaveAltKlasse
            ComboKlasse.SelectedIndex = SaveKlasse
            ComboWertung.SelectedIndex = SaveWertung
            ComboGeschlecht.SelectedIndex = SaveGeschlecht
            DruckerAktiv = False
            FlagP = SaveFlagP

            FWarte.Close()

            ' Spielauswertung is called once more with an empty class after the combo boxes and
            ' globals have been restored.
            Spielauswertung("")
            Cursor.Current = Cursors.Default
            Tod("Gutschein.dat")
        End If
    End Sub

End Class
