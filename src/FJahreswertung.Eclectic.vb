' Builds the yearly eclectic table: for each player or team, the best result on every hole across
' the season's rounds is collected, totalled and ranked. Eclectic_Z keeps the lowest gross strokes
' per hole and can subtract a handicap scaled by the number of rounds. Eclectic_S keeps the
' highest points per hole, worked out from par, gross and, in net mode, handicap strokes. Both
' read records from Dream.dat after HoleJahr, collect distinct player numbers in ListEclectic and
' write each player's per-hole best to Eclec.dat. They then rank with Stechen.RangreiheEclectic,
' order with Sortiere_Integer and render through BildEclectic.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds each distinct player number found in Dream.dat once; its item order sets the order in
    ''' which players receive their Zeiger slots.
    ''' </summary>
    Friend WithEvents ListEclectic As System.Windows.Forms.ListBox
#Region "Eclectik"
    ''' <summary>
    ''' Returns True when a record with this Geschlecht passes the filter. ComboGeschlecht index 0
    ''' accepts every record, index 1 accepts only Geschlecht 0 and index 2 only Geschlecht 1.
    ''' Combo1 index 0 accepts regardless of gender, and so does a hidden Combo1 with a nonzero
    ''' Turnierart while CheckEclectic_CheckState is unchecked.
    ''' </summary>
    Private Function Geschlecht_JN(ByRef Geschlecht As Short, ByRef Turnierart As Short) As Boolean
        Const m As String = "Geschlecht_JN (JWertung)"
        Geschlecht_JN = False

        Select Case Me.ComboGeschlecht.SelectedIndex
            Case 0
                Geschlecht_JN = True
            Case 1
                If Geschlecht = 0 Then Geschlecht_JN = True
            Case 2
                If Geschlecht = 1 Then Geschlecht_JN = True
        End Select

        If Me.Combo1.SelectedIndex = 0 Then Geschlecht_JN = True

        If Not Me.Combo1.Visible And Not Turnierart = 0 And Me.CheckEclectic_CheckState = CheckState.Unchecked Then Geschlecht_JN = True
    End Function
#End Region
#Region "Eclectic (Z)"
    ''' <summary>
    ''' Gross eclectic: each player keeps the lowest positive gross per hole over all Status 0
    ''' records. The value 25 marks a hole never played and 26 marks a skipped short-course hole.
    ''' The table is written to Eclec.dat, ranked, and passed to BildEclectic.
    ''' </summary>
    Public Sub Eclectic_Z(ByRef NurSpieler As Boolean, ByRef a As String, ByRef Zahl As Short, ByRef Flag As String, ByRef SO As String)
        Const m As String = "Eclectic_Z (JWertung)"
        Dim Namen(Zahl) As String
        Dim Sp, r, k, Zeiger As Short
        Dim Datei1, Datei2 As Integer
        Dim Eintrag(,) As Short, NameVor() As Short, SpNr() As Short, Laufneu() As Short, Laufalt() As Short
        Dim Html(), HTeamNr(), Status() As String, Ziffer As String
        Dim Runden(,) As Single, Guete() As Single
        Dim Gewinn(), GA456Brutto(), GeStamm(), SpielerHandi(), GA456Stamm() As Single
        Dim TN(,) As Short, Erste() As Boolean
        Dim AktuellerName As String
        Dim Kyf As Single
        Dim Eclec As EclecticStech
        Dim Kor As Integer
        Dim Eclectic_ As Eclectic
        Dim i2 As Short
        Dim b As Boolean
        Dim SpielerNrn(Zahl) As Short

        'Einstellen der Bereinigung
        Dim Anzahl9 As Integer = IIf(Eclectic9Loch, 8, 17)
        ' Anzahl9 is the last hole index (8 for a 9-hole eclectic, 17 for 18 holes). Bereinige1
        ' divides the handicap deduction, so a 9-hole table deducts half of it.
        Dim Bereinige1 As Integer = IIf(Eclectic9Loch, 2, 1)
        Dim Stech As New Stechen

        'Selektiert Runden (wenn neue)
        Dim FloFak As Short = ZahlRunden()

        'High-Eclec
        If FloFak = 1 Then
            ' Kyf scales the deduction by the round count from ZahlRunden: 1 round gives 1, 2 give
            ' 5/6, 3 give 0.8, 4 give 0.75, 5 give 2/3 and 6 or more give 0.5. A count below 1
            ' leaves Kyf at 0, so nothing is deducted.
            Kyf = 1
        ElseIf FloFak = 2 Then
            Kyf = 0.8333333!
        ElseIf FloFak = 3 Then
            Kyf = 0.8!
        ElseIf FloFak = 4 Then
            Kyf = 0.75
        ElseIf FloFak = 5 Then
            Kyf = 0.6666667!
        ElseIf FloFak >= 5 Then
            Kyf = 0.5
        End If

        If Combo1.SelectedIndex = 0 Then
            'Teamwertung
            HoleTeamNrn(SpielerNrn)
        Else
            'Einzelwertung
            HoleSpielerNrn(SpielerNrn)
        End If

        'Spielernummern kopieren
        If Not Flag = "" And MFlag > 0 Then
            ' Kopiere runs only when Flag is non-empty and MFlag is positive.
            Kopiere(NurSpieler, Zahl, SpielerNrn, False)
        End If

        'Einlesen Daten
        Tod("Dream.dat")
        ' Both files go through Tod before HoleJahr. Dream.dat is opened only after HoleJahr
        ' returns, so the loops read the records present at that point.
        Tod("Eclec.dat")
        HoleJahr(NurSpieler, Runden, Guete, Laufalt, NameVor, Zeiger, "", 0, 6, Zahl, SpielerNrn, TN)
        'Dies in der EClu -> Feld Gewinn() zurückschaufeln
        'Brutto -> feld Eintrag()

        Datei1 = FreeFile()
        FileOpen(Datei1, "Dream.dat", OpenMode.Random, , , Len(Eclectic_))
        Datei2 = FreeFile()

        'Liste der SpielerNr erstellen
        ListEclectic.Items.Clear()
        ' Random-mode records are numbered from 1, and LOF divided by the fixed record length
        ' gives their count.
        For r = 1 To LOF(Datei1) / Len(Eclectic_)
            FileGet(Datei1, Eclectic_, r)
            'Ist Nummer schon erfaßt
            If Me.ListEclectic.FindStringExact(CStr(Eclectic_.SpNr), -1) = -1 Then
                ListEclectic.Items.Add(Eclectic_.SpNr)
            End If
        Next r

        ReDim Status(ListEclectic.Items.Count)
        ReDim HTeamNr(ListEclectic.Items.Count)
        ' Every array is sized to the player count and used from index 1, so index 0 stays unused.
        ' Eintrag always has columns 0 to 17, even for a 9-hole table.
        ReDim SpNr(ListEclectic.Items.Count), Laufneu(ListEclectic.Items.Count), Eintrag(ListEclectic.Items.Count, 17), Erste(ListEclectic.Items.Count), NameVor(ListEclectic.Items.Count), Gewinn(ListEclectic.Items.Count), GA456Brutto(ListEclectic.Items.Count), Html(ListEclectic.Items.Count), GeStamm(ListEclectic.Items.Count), SpielerHandi(ListEclectic.Items.Count), GA456Stamm(ListEclectic.Items.Count)

        FileOpen(Datei2, "Eclec.dat", OpenMode.Random, , , Len(Eclec))

        ' Each player triggers a full rescan of Dream.dat, so the work grows with players times
        ' records.
        For Sp = 1 To Me.ListEclectic.Items.Count
            'jede Spielerin initiliasieren

            i2 = i2 + 1
            'Fortschrittbalken
            If i2 = 10 Then
                i2 = 0
                ' Every tenth player, unless FlagP is set, the wait form shows 40 + Sp/Zahl*30,
                ' moving from 40 toward 70. For example, Sp 20 of Zahl 40 gives 55.
                If FlagP = 0 Then Aktiviere_FWarte(40 + Sp / Zahl * 30, 100)
            End If

            AktuellerName = ""
            'Bereinigtes Handicap bestimmen
            For r = 1 To LOF(Datei1) / Len(Eclectic_)
                'Bereinige welche Wochen?
                'Stamm und Handi ohne Bereinigung übernehmen
                'Brutto übernehmen wenn gespielt, sonst !9'er

                FileGet(Datei1, Eclectic_, r)


                If Eclectic_.SpNr = Val(Me.ListEclectic.Items(Sp - 1)) Then
                    'SpielerNummer stimmt
                    If Not Erste(Sp) Then
                        ' The first matching record allocates the next Zeiger slot. Zeiger, not
                        ' Sp, indexes every per-player array and is also the Eclec.dat record
                        ' number. Holes start at 25 so that any real score is lower.
                        Erste(Sp) = True
                        Zeiger = Zeiger + 1
                        NameVor(Zeiger) = Zeiger
                        SpNr(Zeiger) = Eclectic_.SpNr


                        For k = 0 To Anzahl9
                            Eintrag(Zeiger, k) = 25 '-> nicht teilgenommen
                        Next k
                    End If

                    If Eclectic_.Status = 0 Then
                        'zuerst alles '9'-en
                        For k = 0 To Anzahl9
                            ' On a short course, a short hole with gross 0 becomes 26 and is shown
                            ' as "/". Otherwise a positive gross below the stored value replaces
                            ' it, so a gross of 0 never counts as a score.
                            If Tage.ShortCourse And Tage.ShortHoles(k) = 1 And Eclectic_.Brutto(k) = 0 Then
                                Eintrag(Zeiger, k) = 26
                            ElseIf Eclectic_.Brutto(k) > 0 And Eclectic_.Brutto(k) < Eintrag(Zeiger, k) Then
                                Eintrag(Zeiger, k) = Eclectic_.Brutto(k)
                            End If
                        Next k
                    End If

                    ' Datum is compared as a string, and the record with the greatest Datum
                    ' supplies the handicap. AktuellerName holds that Datum.
                    If Eclectic_.Datum > AktuellerName Then
                        AktuellerName = Eclectic_.Datum
                        GA456Stamm(Zeiger) = Eclectic_.Stamm
                        Select Case Eclectic_.Turnierart
                            ' Turnierart 3, 4, 5 and 7 take Stamm, and all other kinds take Handi.
                            ' GeStamm stores the value after Bereinige_ProStamm, while
                            ' SpielerHandi keeps it unchanged.
                            Case 3, 4, 5, 7
                                'Einzel
                                GeStamm(Zeiger) = Bereinige_ProStamm(Eclectic_.Stamm)
                                SpielerHandi(Zeiger) = Eclectic_.Stamm
                            Case Else
                                'Vorgabe
                                GeStamm(Zeiger) = Bereinige_ProStamm(Eclectic_.Handi)
                                SpielerHandi(Zeiger) = Eclectic_.Handi
                        End Select
                    End If
                End If
            Next r

            If Erste(Sp) Then
                b = False
                For k = 0 To Anzahl9
                    ' Values below 26 are summed, so an unplayed 25 also adds to the total until b
                    ' replaces the total with 1000 below.
                    If Eintrag(Zeiger, k) < 26 Then Gewinn(Zeiger) = Gewinn(Zeiger) + Eintrag(Zeiger, k)
                    If Eintrag(Zeiger, k) = 25 Then b = True
                    Ziffer = IIf(Eintrag(Zeiger, k) = 26, "/", Eintrag(Zeiger, k)).ToString()
                    Html(Zeiger) = Html(Zeiger) & Ziffer & " "
                    ' In 18-hole mode a dash separates holes 1 to 9 from holes 10 to 18 in the
                    ' display row.
                    If k = 8 And Not Eclectic9Loch Then Html(Zeiger) = Html(Zeiger) & "- "
                Next k

                ' Net mode subtracts the scaled handicap. For example, GeStamm 20 with Kyf 0.8
                ' takes off 16 on 18 holes and 8 on a 9-hole table.
                If Flag = "N" Then Gewinn(Zeiger) = Gewinn(Zeiger) - GeStamm(Zeiger) * Kyf * 1 / Bereinige1
                HTeamNr(Zeiger) = SHandi(GeStamm(Zeiger) * Kyf * 1 / Bereinige1, False, False)
                ' HTeamNr receives SHandi's text for the same scaled value. GeStamm is then
                ' replaced by KiP of that text, and this replaced value is what RangreiheEclectic
                ' receives.
                GeStamm(Zeiger) = KiP(HTeamNr(Zeiger), False)

                If b Then
                    ' A player with any hole never played gets a total of 1000 and an empty score
                    ' row.
                    Gewinn(Zeiger) = 1000 : Html(Zeiger) = ""
                End If
                ' GA456Brutto stores the negated stroke total, so fewer strokes give a higher
                ' value for ranking.
                GA456Brutto(Zeiger) = -Gewinn(Zeiger)

                ' ReDim creates fresh zeroed arrays. Vor is copied from the record Eclectic_ holds
                ' after the scan, and Brutto is filled only up to Anzahl9, leaving the rest at 0.
                ReDim Eclec.Vor(17), Eclec.Brutto(17)
                For k = 0 To 17
                    Eclec.Vor(k) = Eclectic_.Vor(k)
                Next k
                For k = 0 To Anzahl9
                    Eclec.Brutto(k) = Eintrag(Zeiger, k)
                Next k
                FilePut(Datei2, Eclec, Zeiger)
            End If
        Next Sp

        'Rangreihe bilden
        FileClose(Datei1)
        FileClose(Datei2)
        With FRunden
            ' If several options are checked, the later check wins; if none is checked, Kor stays
            ' 0.
            If .RBStechenOhne.Checked Then Kor = 2
            If .RB_StechSchwLei.Checked Then Kor = 0
            If .RB_StechLetzte.Checked Then Kor = 1
            If .RBStechenSchwer.Checked Then Kor = 3
        End With
        ' Ranking runs only when the Zahl argument is positive.
        If Zahl > 0 Then Stech.RangreiheEclectic(Kor, "Z", Zeiger, NameVor, GA456Brutto, Laufneu, a, GeStamm)


        ' NameVor is reset to identity before sorting, and Gewinn is rebuilt as the negation of
        ' GA456Brutto so BildEclectic shows stroke totals.
        For r = 1 To Zeiger
            NameVor(r) = r
            Gewinn(r) = -GA456Brutto(r)
        Next r
        'Rangfolge festlegen
        Sortiere_Integer(Zeiger, Laufneu, NameVor)
        'nur Gewonnene Runden und Handicap am Schluß

        BildEclectic(a, SO, Flag, Zeiger, NameVor, SpNr, HTeamNr, Gewinn, Html, SpielerHandi, GA456Stamm, Laufneu)

        ' Only Dream.dat goes through Tod here; Eclec.dat is left as written.
        Tod("Dream.dat")

    End Sub
#End Region
#Region "Eclectic (S)"
    ''' <summary>
    ''' Points eclectic: each hole scores Par + 2 - gross, plus the handicap strokes from Vor9 when
    ''' Flag is "N", floored at 0. The highest value per hole over the year is kept. The value -1
    ''' marks an unplayed hole and -2 a skipped short-course hole.
    ''' </summary>
    Public Sub Eclectic_S(ByRef NurSpieler As Boolean, ByRef a As String, ByRef Zahl As Short, ByRef Flag As String, ByRef SO As String)
        Const m As String = "Eclectic_S (JWertung)"
        Dim Namen(Zahl) As String
        Dim Datei1, Datei2 As Integer, SpielerNrn(Zahl) As Short
        Dim Vor9(17) As Short
        Dim Sp, r, k, Zeiger As Short
        Dim Eintrag(,) As Short, NameVor() As Short, SpNr() As Short, Laufneu() As Short, Laufalt() As Short
        Dim Html(), HTeamNr(), Status() As String, Ziffer As String
        Dim Runden(,) As Single, Guete() As Single, GeRang() As Single
        Dim Gewinn(), GA456Brutto(), GeStamm() As Single
        Dim TN(,) As Short, Erste() As Boolean
        Dim AktuellerName As String
        Dim Eclec As EclecticStech
        Dim Kor As Integer
        Dim Eclectic_ As Eclectic
        Dim i2 As Short
        Dim Bereinigt As Boolean
        Dim anzahl As Short
        Dim Stamm As Single
        Dim Doppelte As Boolean

        'Einstellen der Bereinigung
        Dim Anzahl9 As Integer = IIf(Eclectic9Loch, 8, 17)
        ' Same hole range and divisor as in Eclectic_Z; Bereinige1 is not used further here.
        Dim Bereinige1 As Integer = IIf(Eclectic9Loch, 2, 1)
        Dim Stech As New Stechen

        If Combo1.SelectedIndex = 0 Then
            'Teamwertung
            HoleTeamNrn(SpielerNrn)
        Else
            'Einzelwertung
            HoleSpielerNrn(SpielerNrn)
        End If

        'Spielernummern kopieren
        If Not Flag = "" And MFlag > 0 Then
            Kopiere(NurSpieler, Zahl, SpielerNrn, False)
        End If

        'Archivdateien töten;
        Tod("Dream.dat")
        Tod("Eclec.dat")

        'Einlesen Daten
        If FlagP = 0 Then Aktiviere_FWarte(40, 100)
        HoleJahr(NurSpieler, Runden, Guete, Laufalt, NameVor, Zeiger, "", 0, 6, Zahl, SpielerNrn, TN)

        Datei1 = FreeFile()
        FileOpen(Datei1, "Dream.dat", OpenMode.Random, , , Len(Eclectic_))
        Datei2 = FreeFile()

        'Liste der SpielerNr erstellen
        ListEclectic.Items.Clear()
        For r = 1 To LOF(Datei1) / Len(Eclectic_)
            FileGet(Datei1, Eclectic_, r)
            'Ist Nummer schon erfaßt
            If Me.ListEclectic.FindStringExact(CStr(Eclectic_.SpNr), -1) = -1 Then
                ListEclectic.Items.Add(Eclectic_.SpNr)
            End If
        Next r

        ReDim Status(ListEclectic.Items.Count)
        ReDim HTeamNr(ListEclectic.Items.Count), GeRang(ListEclectic.Items.Count), SpNr(ListEclectic.Items.Count), Laufneu(ListEclectic.Items.Count), Eintrag(ListEclectic.Items.Count, 17), Erste(ListEclectic.Items.Count), NameVor(ListEclectic.Items.Count), Gewinn(ListEclectic.Items.Count), Html(ListEclectic.Items.Count), GA456Brutto(ListEclectic.Items.Count), GeStamm(ListEclectic.Items.Count)

        FileOpen(Datei2, "Eclec.dat", OpenMode.Random, , , Len(Eclec))

        For Sp = 1 To Me.ListEclectic.Items.Count
            'jede Spielerin initiliasieren

            i2 = i2 + 1
            'Fortschrittbalken
            If i2 = 10 Then
                i2 = 0
                If FlagP = 0 Then Aktiviere_FWarte(40 + Sp / Zahl * 30, 100)
            End If

            AktuellerName = ""
            'Bereinigtes Handicap bestimmen
            For r = 1 To LOF(Datei1) / Len(Eclectic_)
                'Bereinige welche Wochen?
                'Stamm und Handi ohne Bereinigung übernehmen
                'Brutto übernehmen wenn gespielt, sonst !9'er

                FileGet(Datei1, Eclectic_, r)

                If Eclectic_.SpNr = Val(Me.ListEclectic.Items(Sp - 1)) Then
                    'SpielerNummer stimmt
                    If Not Erste(Sp) Then
                        Erste(Sp) = True
                        Zeiger = Zeiger + 1
                        NameVor(Zeiger) = Zeiger
                        SpNr(Zeiger) = Eclectic_.SpNr


                        For k = 0 To Anzahl9
                            ' Holes start at -1 so that any score, including 0 points, replaces
                            ' the marker.
                            Eintrag(Zeiger, k) = -1 '-> nicht teilgenommen
                        Next k
                    End If

                    If Eclectic_.Status = 0 Then
                        Select Case Eclectic_.Turnierart
                            Case 3, 4, 5, 7 : Stamm = Eclectic_.Stamm
                            Case Else : Stamm = Eclectic_.Handi
                        End Select
                        ' Handicap refills Vor9 for every contributing record, so net points on
                        ' each hole use that round's handicap strokes.
                        Handicap(Stamm, Eclectic_.Vor, Vor9)
                        'zuerst alles '9'-en
                        For k = 0 To Anzahl9
                            If Tage.ShortCourse And Tage.ShortHoles(k) = 1 And Eclectic_.Brutto(k) = 0 Then
                                ' A short hole with gross 0 becomes -2, shown as "/". A later
                                ' played round can still overwrite it, because any points value is
                                ' higher.
                                Eintrag(Zeiger, k) = -2
                            ElseIf Eclectic_.Brutto(k) > 0 Then
                                If Flag = "N" Then
                                    ' For example, par 4 with gross 5 and one stroke in Vor9 gives
                                    ' 2 points in net mode. A gross of 7 with no strokes gives -1,
                                    ' which is raised to 0.
                                    anzahl = Eclectic_.Par(k) + 2 - Eclectic_.Brutto(k) + Vor9(k)
                                Else
                                    anzahl = Eclectic_.Par(k) + 2 - Eclectic_.Brutto(k)
                                End If
                                If anzahl < 0 Then anzahl = 0
                                If anzahl > Eintrag(Zeiger, k) Then Eintrag(Zeiger, k) = anzahl
                            ElseIf Eclectic_.Brutto(k) = 0 Then
                                ' A gross of 0 on a normal hole still counts as played, with 0
                                ' points, which clears the unplayed marker.
                                If 0 > Eintrag(Zeiger, k) Then Eintrag(Zeiger, k) = 0
                            End If
                        Next k
                    End If
                    If Eclectic_.Datum > AktuellerName Then
                        AktuellerName = Eclectic_.Datum
                        ' From the latest Datum, GeStamm always takes Stamm. GA456Brutto takes
                        ' Stamm or Handi depending on Turnierart, and this value is the one ranked
                        ' and shown.
                        GeStamm(Zeiger) = Eclectic_.Stamm
                        Select Case Eclectic_.Turnierart
                            Case 3, 4, 5, 7
                                'Einzel
                                GA456Brutto(Zeiger) = Eclectic_.Stamm
                            Case Else
                                'Vorgabe
                                GA456Brutto(Zeiger) = Eclectic_.Handi
                        End Select
                    End If
                End If
            Next r

            If Erste(Sp) Then
                Bereinigt = False
                For k = 0 To Anzahl9
                    ' Only values of 0 or more are summed. Any remaining -1 sets Bereinigt.
                    If Eintrag(Zeiger, k) >= 0 Then Gewinn(Zeiger) = Gewinn(Zeiger) + Eintrag(Zeiger, k)
                    If Eintrag(Zeiger, k) = -1 Then Bereinigt = True
                    Ziffer = IIf(Eintrag(Zeiger, k) = -2, "/", Eintrag(Zeiger, k)).ToString()
                    Html(Zeiger) = Html(Zeiger) & Ziffer & " "
                    If k = 8 And Not Eclectic9Loch Then Html(Zeiger) = Html(Zeiger) & "- "
                Next k

                If Eclectic_.Turnierart = 0 Then
                    ' The Turnierart of the record held after the scan decides which value SHandi
                    ' formats. Doppelte is never assigned here, so it is passed as False.
                    HTeamNr(Zeiger) = SHandi(GeStamm(Zeiger), Doppelte, True)
                Else
                    HTeamNr(Zeiger) = SHandi(GA456Brutto(Zeiger), Doppelte, False)
                End If

                If Bereinigt Then
                    ' A total of -1000 places players with an unplayed hole below any real points
                    ' total.
                    Gewinn(Zeiger) = -1000 : Html(Zeiger) = ""
                End If

                ReDim Eclec.Vor(17), Eclec.Brutto(17)
                For k = 0 To 17
                    Eclec.Vor(k) = Eclectic_.Vor(k)
                Next k

                For k = 0 To Anzahl9
                    Eclec.Brutto(k) = Eintrag(Zeiger, k)
                Next k
                FilePut(Datei2, Eclec, Zeiger)

            End If
        Next Sp

        'Rangreihe bilden
        FileClose(Datei1)
        FileClose(Datei2)
        With FRunden
            If .RBStechenOhne.Checked Then Kor = 2
            If .RB_StechSchwLei.Checked Then Kor = 0
            If .RB_StechLetzte.Checked Then Kor = 1
            If .RBStechenSchwer.Checked Then Kor = 3
        End With
        ' Gewinn holds the points, where higher is better, and GA456Brutto supplies the handicap
        ' passed with them.
        If Zeiger > 0 Then Stech.RangreiheEclectic(Kor, "S", Zeiger, NameVor, Gewinn, Laufneu, a, GA456Brutto)

        For r = 1 To Zeiger
            NameVor(r) = r
        Next r
        ' Sortiere_Integer orders NameVor by the positions that RangreiheEclectic wrote into
        ' Laufneu.
        Sortiere_Integer(Zeiger, Laufneu, NameVor)
        'nur Gewonnene Runden und Handicap am Schluß
        BildEclectic(a, SO, Flag, Zeiger, NameVor, SpNr, HTeamNr, Gewinn, Html, GA456Brutto, GeStamm, Laufneu)

        Tod("Dream.dat")

    End Sub
#End Region
#Region "sortießt nur"
    ''' <summary>
    ''' Fills Laufneu(Anzahl1..Anzahl2) with the Laufalt entries ordered by their Gerangte value:
    ''' ascending when Kor is 1, descending when Kor is -1. Gerangte is indexed by the ids stored in
    ''' Laufalt, not by position. For example, ids 1, 2, 3 with scores 5, 3, 7 and Kor 1 give 2, 1,
    ''' 3.
    ''' </summary>
    Private Sub SortiereWoche2(ByRef Anzahl1 As Short, ByRef Anzahl2 As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef Laufneu() As Short, ByRef Kor As Short)
        Const m As String = "SortiereWoche2 (JWertung)"
        Dim Ziel, Ziel_ As Short
        Dim Alt, Neu As Short, Lauf() As Single
        Dim Lauf_ As Single, MaxSt As Short

        For Neu = Anzahl1 To Anzahl2
            ' MaxSt starts at 0 and becomes the largest id, so Lauf can be indexed by every id.
            If Laufalt(Neu) > MaxSt Then MaxSt = Laufalt(Neu)
        Next Neu

        ReDim Lauf(MaxSt)
        For Alt = Anzahl1 To Anzahl2
            Lauf(Laufalt(Alt)) = Gerangte(Laufalt(Alt))
        Next Alt

        For Ziel_ = Anzahl1 To Anzahl2
            Alt = Ziel_
            ' Selection step: the entry at the current position is the starting candidate, and
            ' every other position in the range is compared against it.
            Lauf_ = Lauf(Laufalt(Ziel_))

            For Ziel = Anzahl1 To Anzahl2
                If Not Ziel_ = Ziel Then
                    ' The strict comparison means a candidate is kept on ties.
                    If Lauf(Laufalt(Ziel)) * Kor < Lauf_ * Kor Then
                        Lauf_ = Lauf(Laufalt(Ziel))
                        Alt = Ziel
                    End If
                End If
            Next Ziel
            Laufneu(Ziel_) = Laufalt(Alt)
            ' Marks the chosen id as used. 9999*Kor multiplied by Kor equals 9999, so used ids
            ' compare largest and are not picked again while real scores stay below 9999. With Kor
            ' 0 every product is 0, so Laufneu receives Laufalt unchanged.
            Lauf(Laufalt(Alt)) = 9999 * Kor
        Next Ziel_
    End Sub
#End Region
End Class
