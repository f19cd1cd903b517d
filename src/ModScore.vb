''' <summary>
''' Fills and totals the score card form FScore for one player or team, using tournament settings
''' read from record 1 of Datum.dat. Rechne works out one hole: its net score, its colour and its
''' two point fields; the form's game tag in label5(6).Tag selects numeric points for "Z" and "S" or
''' +/- signs for "P". BerechneSummen then adds the holes into front-nine and back-nine totals, or,
''' for handicap-with-decimals team play, replaces them with one net total. Dream builds a best-ball
''' card from Dream.dat and runs that same per-hole then totals sequence. ErzeugeFScore prepares the
''' form for the mode in MFlag and alternates the search dialog with score entry until MFlag becomes
''' -1.
''' </summary>
Module ModScore
    ''' <summary>
    ''' Both labels first take LblFore's current text in colour QBColor(3). LblFore then switches to
    ''' QBColor(15) and LblBack to QBColor(0) before both receive NeuTxt, so the two labels end with
    ''' the same text in different colours.
    ''' </summary>
    Sub LabelText(ByRef LblFore As System.Windows.Forms.Label, ByRef LblBack As System.Windows.Forms.Label, ByRef NeuTxt As String)
        Dim AktTxt As String = LblFore.Text
        LblFore.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(3))
        LblBack.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(3))
        LblFore.Text = AktTxt
        LblBack.Text = AktTxt
        LblFore.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(15))
        LblBack.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
        LblBack.Text = NeuTxt
        LblFore.Text = NeuTxt
    End Sub

    ''' <summary>
    ''' Start=True skips writing the gross, net and subtotal labels, but GesNetto and the handicap
    ''' text are still refreshed below.
    ''' </summary>
    Sub BerechneSummen(ByVal SpNr As Short, Optional ByVal Start As Boolean = False)
        Dim Zusatz As Integer
        Dim br, j, ne, PBr, PNe As Short

        Dim Brutto1, Brutto2, Netto1, Netto2 As Short
        Dim Dr As DatumTyp
        Dim FN As Long

        FN = FreeFile()
        FileOpen(FN, "Datum.dat", OpenMode.Random, , , Len(Dr))
        FileGet(FN, Dr, 1)
        FileClose(FN)
        ' loch is the last hole index, so the loops run 0..8 for a nine-hole tournament and 0..17
        ' otherwise.
        Dim loch As Integer = CInt(IIf(Dr._9Lochturnier = True, 8, 17))

        For j = 0 To CShort(loch)
            Brutto1 = CShort(Brutto1 + Val(FScore.Score(j).Text))
            Netto1 = CShort(Netto1 + Val(FScore.netto(j).Text))
            ' "Z" and "S" add the numeric point texts, while "P" counts each "+" as 1 and each "-"
            ' as -1, so holes showing +, -, + add up to 1. Val("") is 0, so empty holes add
            ' nothing.
            Select Case FScore.label5(6).Tag
                Case "Z"
                    Brutto2 = CShort(Brutto2 + Val(FScore.PB(j).Text))
                    Netto2 = CShort(Netto2 + Val(FScore.PN(j).Text))
                Case "S"
                    Brutto2 = CShort(Brutto2 + Val(FScore.PB(j).Text))
                    Netto2 = CShort(Netto2 + Val(FScore.PN(j).Text))
                Case "P"
                    If FScore.PB(j).Text = "+" Then Brutto2 += 1
                    If FScore.PN(j).Text = "+" Then Netto2 += 1
                    If FScore.PB(j).Text = "-" Then Brutto2 -= 1
                    If FScore.PN(j).Text = "-" Then Netto2 -= 1
            End Select
            ' At index 8 the running sums become the front-nine values and restart at zero, so
            ' after the loop Brutto1, Netto1, Brutto2 and Netto2 hold back-nine sums only. For
            ' example, front-nine scores totalling 42 give br=42. In a nine-hole tournament the
            ' back-nine sums stay 0.
            If j = 8 Then
                br = Brutto1
                ne = Netto1
                If Not Brutto2 = 0 Then PBr = Brutto2
                If Not Netto2 = 0 Then PNe = Netto2
                Brutto1 = 0
                Netto1 = 0
                Brutto2 = 0
                Netto2 = 0
            End If
        Next
        If Start = False Then
            FScore.Label20.Text = LTrim(br)
            FScore.Label16.Text = LTrim(Brutto1)
            FScore.GesBru.Text = LTrim(br + Brutto1)
            FScore.Label19.Text = LTrim(ne)
            FScore.Label24.Text = FScore.Label20.Text
            FScore.Label25.Text = FScore.Label19.Text
            FScore.Label23.Text = LTrim(Netto1)
            FScore.GesNetto.Text = LTrim(ne + Netto1)
        End If

        ' This runs even when Start is True: a net total of zero or below, for example with no net
        ' entries yet, shows as blank.
        If ne + Netto1 > 0 Then
            FScore.GesNetto.Text = LTrim(ne + Netto1)
        Else
            FScore.GesNetto.Text = ""
        End If

        ' And binds tighter than Or, so ScrTeamHcpKomma only qualifies Turnierart 7, while 3 and 5
        ' pass on their own; in every case the tag must also be "Z".
        If (Dr.Turnierart = 3 Or Dr.Turnierart = 5 Or Dr.Turnierart = 7 And Dr.ScrTeamHcpKomma) And _
            FScore.label5(6).Tag = "Z" Then
            Dim temp As String = (String.Format("{0:0.0}", Val(FScore.Hcp.Tag)))

            ' The net total is gross minus this handicap with one decimal. For example, 80 gross
            ' and handicap 12.4 format to "67.6" before KiP.
            Dim Hcp_Value As Single = KiP(temp)
            If br + Brutto1 - Hcp_Value > 0 Then
                FScore.GesNetto.Text = KiP(String.Format("{0:0.0}", br + Brutto1 - Hcp_Value))
            Else
                FScore.GesNetto.Text = ""
            End If

            ' In this mode per-hole points, net scores and stroke marks are blanked, as are the
            ' point subtotal labels.
            For j = 0 To loch
                FScore.PB(j).Text = ""
                FScore.PN(j).Text = ""
                FScore.netto(j).Text = ""
                FScore.Strich(j).Text = ""
            Next

            ' Zwischensummenfelder löschen
            FScore.L_PB1N.Text = ""
            FScore.L_PB2N.Text = ""
            FScore.L_PN1N.Text = ""
            FScore.L_PN2N.Text = ""
            FScore.L_PBOut.Text = ""
            FScore.L_PNOut.Text = ""
            FScore.Label28.Text = ""
            FScore.Label29.Text = ""
            FScore.Label26.Text = FScore.Label18.Text
        Else
            If Not Start Then
                ' On a nine-hole tournament without "P", 18 is added to the net points total.
                ' There Netto2 was reset to 0 at index 8, so 15 points over the nine holes show as
                ' 33.
                If Dr._9Lochturnier And FScore.label5(6).Tag <> "P" Then Zusatz = 18
                ' PBr and PNe keep 0 when the front nine summed to zero, since they are only
                ' assigned for non-zero sums.
                FScore.L_PB1N.Text = PBr.ToString
                FScore.L_PB2N.Text = Brutto2.ToString
                FScore.L_PN1N.Text = PNe.ToString
                FScore.L_PN2N.Text = Netto2.ToString
                FScore.L_PBOut.Text = PBr.ToString
                FScore.L_PNOut.Text = PNe.ToString
                FScore.Label28.Text = LTrim(PBr + Brutto2)
                FScore.Label29.Text = LTrim(PNe + Netto2 + Zusatz)
                FScore.Label26.Text = FScore.Label18.Text
            End If
        End If

        ' The handicap text is rewritten from Hcp.Tag on every path.
        FScore.Hcp.Text = SHandi(CType(Val(FScore.Hcp.Tag), Single))
    End Sub

    ''' <summary>
    ''' Index is the hole, PlPar its par and Strich the strokes received there. Holes marked 1 in
    ''' ShortHoles on a short course return at once, leaving every field of that hole untouched.
    ''' </summary>
    Sub Rechne(ByRef Index As Short, ByRef PlPar As Short, ByRef Strich As Short, Optional ByRef KeinePkte As Boolean = False)
        Dim HT, B, Punkte As Short
        Dim HandiPoints, BruttoPts, NettoPts As String

        Dim FN As Long
        FN = FreeFile()
        Dim Dat As DatumTyp
        FileOpen(FN, "Datum.dat", OpenMode.Random, , , Len(Dat))
        FileGet(FN, Dat, 1)
        FileClose(FN)
        If Dat.ShortCourse And Dat.ShortHoles(Index) = 1 Then
            Exit Sub
        End If

        HandiPoints = Microsoft.VisualBasic.Left(LTrim(FScore.label5(9).Tag), 4)

        ' Net is score minus strokes, so a 5 with 1 stroke gives 4.
        B = CShort(Val(FScore.Score(Index).Text) - Strich)
        FScore.netto(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
        ' Scores below par get colour 12, others colour 9; "-" is excluded because Val("-") is 0.
        If Val(FScore.Score(Index).Text) < PlPar And FScore.Score(Index).Text <> "-" Then
            FScore.Score(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
        Else
            FScore.Score(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(9))
        End If
        ' A positive score with strokes at or above it shows " 0". Otherwise SchreibScore with
        ' Ohne=True turns zero or negative values, such as those from a blank or "-" score, into
        ' "-".
        If B <= 0 And Val(FScore.Score(Index).Text) > 0 Then
            FScore.netto(Index).Text = " 0"
        Else
            FScore.netto(Index).Text = SchreibScore(B, True)
        End If
        If Val(FScore.Score(Index).Text) > 0 Then

            Select Case FScore.label5(6).Tag
                Case "Z", "S"

                    ' Points are par + 2 - score, plus the strokes for net. For par 4, score 5 and
                    ' 1 stroke, that is net 2 and gross 1. The blanking test compares text, not
                    ' numbers, and clears a result of "0".
                    NettoPts = (PlPar + 2 - Val(FScore.Score(Index).Text) + Strich).ToString
                    BruttoPts = (PlPar + 2 - Val(FScore.Score(Index).Text)).ToString
                    If NettoPts <= "0" Then NettoPts = ""
                    If BruttoPts <= "0" Then BruttoPts = ""
                Case "P"
                    ' HT is the net margin and Punkte the gross margin. A positive margin gives
                    ' "+" and a negative one gives "-", while a margin of 0 leaves the string
                    ' unassigned. For example, par 4, score 4 and 1 stroke give net "+" and no
                    ' gross sign.
                    HT = CShort(PlPar - Val(FScore.Score(Index).Text) + Strich)
                    Punkte = CShort(PlPar - Val(FScore.Score(Index).Text))
                    If HT < 0 Or Val(FScore.Score(Index).Text) = 0 Then
                        NettoPts = "-"
                    End If
                    If HT > 0 Then NettoPts = "+"
                    If Punkte < 0 Or Val(FScore.Score(Index).Text) = 0 Then
                        BruttoPts = "-"
                    End If
                    If Punkte > 0 Then BruttoPts = "+"
            End Select
        End If
        ' This runs after the points step, so a "-" score forces both signs to "-" in "P" mode,
        ' and an empty score clears both fields.
        Select Case FScore.Score(Index).Text
            Case "-"
                If FScore.label5(6).Tag = "P" Then
                    BruttoPts = "-"
                    NettoPts = "-"
                End If
            Case ""
                BruttoPts = ""
                NettoPts = ""
        End Select
        ' With KeinePkte the net score and colours still update, but PB and PN keep their old
        ' text.
        If Not KeinePkte Then
            FScore.PB(Index).Text = BruttoPts
            FScore.PN(Index).Text = NettoPts
        End If
    End Sub

    ''' <summary>
    ''' Geschlecht 0 selects res(171); any other value selects res(170).
    ''' </summary>
    Function AbschlagSex(ByVal Geschlecht As Short) As String
        Return CStr(IIf(Geschlecht = 0, res(171), res(170)))
    End Function

    ''' <summary>
    ''' Only records with Status 0 count toward the best gross per hole. Gross values of 0 or less
    ''' are ignored, and 1000 marks a hole with no value yet. StartHt and D come from the last
    ''' record read, whatever its status.
    ''' </summary>
    Function Dream() As Boolean
        Dim Ind, INi As Short
        Dim B As Long
        Dim StartHt As Single
        Dim P As Integer
        Dim Slo As Short

        Dim D As EinzelTyp
        Dim PlZu As PlatzZuordnungsTyp
        Dim Sieger As SpielerTyp
        Dim GPar As Short
        Dim Points As String
        Dim Best(17), Hand(17) As Short

        Ind = 0
        Do
            Best(Ind) = 1000
            Ind = CShort(Ind + 1)
        Loop Until Ind > 17


        FileOpen(1, "Dream.dat", OpenMode.Random, , , Len(D))
        ' The record count is file length divided by record size. An empty file skips the loop, so
        ' every hole keeps 1000 and the function shows the message and returns False.
        INi = CShort(LOF(1) / Len(D))
        For Slo = 1 To INi
            FileGet(1, D, Slo)
            If D.Status = 0 Then
                Ind = 0
                Do
                    If D.Brutto(Ind) > 0 And D.Brutto(Ind) < Best(Ind) Then Best(Ind) = D.Brutto(Ind)
                    Ind = CShort(Ind + 1)
                Loop Until Ind > 17

            End If
            StartHt = D.Handi
        Next Slo
        FileClose(1)
        Ind = 0
        Do
            If Best(Ind) = 1000 Then
                Points = res(711)
                Dim sTemp1 As String = CStr(64)
                Dim sTemp2 As String = res(115)
                B = MsgBox(Points, sTemp1, sTemp2)
                Return False
            End If
            Ind = CShort(Ind + 1)
        Loop Until Ind > 17
        SpielerDatei(0, Sieger)

        ' The card is always shown with game tag "S", so points come out numeric.
        D.SpArt = "S"
        P = FreeFile()
        FileOpen(P, "PP.dat", OpenMode.Random, , , Len(PlZu))
        FileGet(P, PlZu, 1)
        FileClose(P)
        With FScore.Image1
            .Visible = True
            ' Farbe counts from 1, while the tee image list index counts from 0.
            .BackgroundImage = FStart.IL_Tees.Images.Item(PlZu.Farbe - 1)
        End With
        FScore.label5(5).Text = "Dreamscore"
        FScore.label5(6).Tag = D.SpArt
        FScore.label5(9).Tag = D.Datum
        FScore.label5(7).Text = Fuelle(ExUnd(PlZu.Name))
        FScore.label5(0).Text = MaxLabel(FScore, FScore.label5(0).Font, 325, Fuelle(ExUnd(TurnierName())))
        FScore.label5(8).Text = "Tee " & AbschlagSex(PlZu.AbschlagGeschlecht) & ":"
        FScore._Label6_0.Text = PlatzNameNeun(1, PlZu.Platzfolge)
        FScore._Label6_1.Text = PlatzNameNeun(2, PlZu.Platzfolge)
        Ind = 0
        Do
            FScore.Par(Ind).Text = PlZu.Par(Ind).ToString
            GPar = CShort(GPar + PlZu.Par(Ind))
            ' GPar holds the front-nine par sum at index 8; Par2 then gets the full total minus
            ' that, for example 72 - 36 = 36.
            If Ind = 8 Then FScore.Par1.Text = LTrim(GPar)
            FScore.Vor(Ind).Text = PlZu.Vor(Ind).ToString
            FScore.label2(Ind).Text = PlZu.NR(Ind).ToString
            Ind = CShort(Ind + 1)
        Loop Until Ind > 17
        FScore.Label4.Text = FScore.Par1.Text
        FScore.Par2.Text = (GPar - Val(FScore.Par1.Text)).ToString

        ' Numbers below 5000 show a player name; higher numbers are resolved as a team.
        If Sieger.NR < 5000 Then
            FScore.label5(1).Text = MaxLabel(FScore, FScore.label5(1).Font, 325, res(92) & ": " & ExUnd(Trim(Sieger.Name)))
        Else
            FScore.label5(1).Text = MaxLabel(FScore, FScore.label5(1).Font, 325, "Team: " & ExUnd(Trim(TeamName_TeamNr(Sieger.NR, ", "))))
        End If
        FScore.Hcp.Tag = CStr(StartHt)
        FScore.label5(4).Text = res(445) & " " & SHandi(StartHt, True, False)
        ' CShort rounds the stored handicap to a whole number before Hand is filled per hole.
        Handicap(CShort(Val(FScore.Hcp.Tag)), PlZu.Vor, Hand)
        Ind = 0
        Do
            FScore.Score(Ind).Text = SchreibScore(Best(Ind), True)
            ' TStrich is given Hand+1, so 0 strokes show nothing, 1 shows "/", 2 shows "//", 3
            ' shows "///", 4 shows "XX" and -1 shows "-".
            FScore.Strich(Ind).Text = TStrich(CShort(Hand(Ind) + 1))
            Rechne(Ind, CShort(Val(FScore.Par(Ind).Text)), Hand(Ind), False)
            Ind = CShort(Ind + 1)
        Loop Until Ind > 17
        ' Totals are written only after all 18 holes went through Rechne, because BerechneSummen
        ' reads their point and net fields.
        BerechneSummen(Sieger.NR)
        Versetze_Handi(D.SpArt)
        Return True
    End Function

    ''' <summary>
    ''' Every total label and per-hole field is made visible again, undoing Versetze_Handi. A
    ''' Zahllöcher other than 9 or 18 loads neither layout.
    ''' </summary>
    Sub ErzeugeFScore(ByVal Zahllöcher As Integer, Optional ByRef IU As Short = 0, Optional ByRef IO As Short = 0)
        Dim TeamIdx As Short
        Dim Dr As DatumTyp
        Dim fv As Long
        Dim i As Short
        Dim teamTu As New ValteVio.Stechen
        Dim Hin, Tit As String
        Dim Rueck(17) As Short
        Dim Ind As Short

        FScore.Label25.Visible = True
        FScore.Label27.Visible = True
        FScore.Label23.Visible = True
        FScore.Label26.Visible = True
        FScore.Label18.Visible = True
        FScore.Label22.Visible = True
        FScore.Label17.Visible = True
        FScore.Label19.Visible = True
        FScore.Label21.Visible = True
        FScore.Label28.Visible = True
        FScore.Label29.Visible = True

        Select Case Zahllöcher
            Case 9
                FScore.Lade9()

            Case 18
                FScore.Lade18()
        End Select

        For Ind = 0 To Zahllöcher - 1
            With FScore
                .netto(Ind).Visible = True
                .PB(Ind).Visible = True
                .PN(Ind).Visible = True
                .Strich(Ind).Visible = True
                .Score(Ind).ReadOnly = False
            End With
        Next Ind
        FScore.NR.Visible = True
        FScore.NA.Visible = True
        FScore.DQ.Visible = True
        FScore.NR_Value(False)
        FScore.NA_Value(False)
        FScore.DQ_Value(False)
        FScore.NRDQ.Visible = False
        FScore.Command1.Visible = True
        FScore.Image1.Visible = False
        i = 307
        FScore.Command4.Visible = True
        FScore.Command4.Text = res("2")
        FScore.label5(1).Visible = True
        FScore.label5(9).Visible = False
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Dr))
        FileGet(1, Dr, 1)
        FileClose(1)

        ' In mode 1, entry needs a name list, then a team for any Turnierart other than 0, then
        ' Mannflight.dat for team play. Each failure shows a message and leaves, and a reply of 6
        ' (Yes) opens the matching setup dialog where one exists.
        Select Case MFlag
            'TEAMS
            Case 1
                If Not DB_Exists("Namelist", TurnAktuellNr) Then
                    Hin = res(532)
                    Tit = CStr(36)
                    Dim sTemp As String = res(115)
                    fv = MsgBox(Hin, CInt(Tit), sTemp)
                    If fv = 6 Then FStart.RufNamen()
                    Return
                End If

                If Dr.Turnierart <> 0 Then
                    If teamTu.Teamexists(Dr.TurnierNr, TeamIdx) = False Then
                        Hin = res(533)
                        Tit = CStr(36)
                        Dim sTemp As String = res(115)
                        fv = MsgBox(Hin, CInt(Tit), sTemp)
                        If fv = 6 Then FTeam.ShowDialog()
                        teamTu = Nothing
                        Exit Sub
                    End If
                End If

                If Dr.Mannschaft = True Then
                    If Exists("Mannflight.dat") = False Then
                        Hin = res(534)
                        Tit = CStr(36)
                        Dim sTemp As String = res(115)
                        fv = MsgBox(Hin, CInt(Tit), sTemp)
                        teamTu = Nothing
                        Exit Sub
                    End If
                End If

                teamTu = Nothing
                FScore.Command1.Text = res(108)
                FSucheingabe.Tag = "1"
                ' NUR RESULTS
            Case 2
                FScore.label5(1).Visible = False
                FScore.Command1.Text = res(108)
                FSucheingabe.Tag = "1"

            Case 3
                FScore.label5(1).Visible = False
                FScore.Command1.Text = res(264)
                FScore.NR.Visible = False
                FScore.NA.Visible = False
                FScore.DQ.Visible = False
                FSucheingabe.Tag = "1"
                ' Mode 3 locks every score field for reading only.
                For Ind = 0 To Zahllöcher - 1
                    FScore.Score(Ind).ReadOnly = True
                Next
        End Select

        CenterF(FScore)
        FScore.label5(7).Height = 18
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' The search dialog reopens after each card and the loop ends only when MFlag is -1 after
        ' it closes. Resultonly decides whether results or the score card is shown.
        Select Case MFlag
            Case 1 To 3
                DatenChange = False
                Do
                    FStart.TopMost = False
                    FSucheingabe.ShowDialog()
                    If MFlag = -1 Then Exit Do
                    FStart.TopMost = False
                    If Dr.Resultonly Then
                        FResults.ShowDialog()
                    Else
                        FScore.ShowDialog()
                    End If
                Loop
                ' On leaving score entry after a card was saved or deleted the ranking is made
                ' anew (with the day's play-off rule and, on a qualifying day, the handicap
                ' update) and the round is saved (table Jahr).
                If DatenChange Then
                    Dim Rangliste As New ValteVio.Stechen
                    Dim DtM As New Dateienmanager
                    Dim Erfolg As Boolean
                    Dim FZahl As Short
                    If Team_Einzel(Dr.Turnierart) Then Rangliste.ErstelleRangdat_V(Erfolg, FZahl)
                    Rangliste.ErstelleRangdat(File, False, False)
                    DtM.Speicher_Spiel()
                    If Dr.Mannschaft Then DtM.Speicher_Mannschaft()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Each record's Turnier field is listed, and the slot number is passed as the list view item's
    ''' image key. Dream.dat must hold at least one record: with none, the combo is empty and
    ''' setting SelectedIndex to 0 raises ArgumentOutOfRangeException.
    ''' </summary>
    Sub FuelleCombo9_18()
        Dim SuchEl As EinzelTyp
        Dim Slot, Ende As Short

        FScore18_9.Combo2.Items.Clear()
        FScore18_9.LV_List2.Items.Clear()

        FileOpen(1, "Dream.dat", OpenMode.Random, , , Len(SuchEl))
        Ende = CShort(LOF(1) / Len(SuchEl))
        For Slot = 1 To Ende
            FileGet(1, SuchEl, Slot)
            FScore18_9.Combo2.Items.Add(SuchEl.Turnier)
            FScore18_9.LV_List2.Items.Add(SuchEl.Turnier, Slot.ToString)
        Next Slot
        FileClose(1)
        FScore18_9.Combo2.SelectedIndex = 0
    End Sub

    Sub FuelleCombo9_18N()
        Dim SuchEl As EinzelTyp
        Dim Slot, Ende As Short

        FScore18_9.Combo2.Items.Clear()
        FScore18_9.LV_List2.Items.Clear()

        FileOpen(1, "Dream.dat", OpenMode.Random, , , Len(SuchEl))
        Ende = CShort(LOF(1) / Len(SuchEl))
        For Slot = 1 To Ende
            FileGet(1, SuchEl, Slot)

            ' Numbers below 5000 list the player name; others list the team by TeamNr.
            If SuchEl.SpNr < 5000 Then
                FScore18_9.Combo2.Items.Add(Trim(SpielerName(SuchEl.SpNr, False, False)))
                FScore18_9.LV_List2.Items.Add(Trim(SpielerName(SuchEl.SpNr, False, False)), Slot.ToString)
            Else
                FScore18_9.Combo2.Items.Add(TeamName_Nr(SuchEl.TeamNr, ", "))
                FScore18_9.LV_List2.Items.Add(TeamName_Nr(SuchEl.TeamNr, ", "), Slot.ToString)
            End If
        Next Slot
        FileClose(1)
        FScore18_9.Combo2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Status other than 0 leaves the result at 0. Bru is never assigned, so it is 0 and the first
    ''' test depends on Handicap alone.
    ''' </summary>
    Function GewNP(ByVal Datum As String, ByRef Geschlecht As Short, ByRef Status As Short, ByRef GesBru As Short, ByRef Nettopkt As Short, ByRef SpArt As String, ByRef PPar As Short, ByRef CR_m As Short, ByRef CR_f As Short, ByVal Handi As Short) As Short
        Dim Bru, Handicap As Short

        ' Geschlecht 0 uses the men's rating, anything else the women's.
        Dim CR As Short = CShort(IIf(Geschlecht = 0, CR_m, CR_f))

        If Status = 0 Then
            Select Case SpArt
                Case "Z"
                    ' For example, 40 net points with PPar 72 and CR 72 give 36 + 72 - 72 - 40 =
                    ' -4, so the result is 36 + 4 = 40.
                    Handicap = CShort(36 + PPar - CR - Nettopkt)
                Case "S"
                    Handicap = CShort(36 + PPar - CR - Nettopkt)
                Case "P"
                    Handicap = CShort((Nettopkt * -1) + PPar - CR)
            End Select

            ' A margin below -10 always yields 46. With Handi 40 and a margin of -5, 5 exceeds 3,
            ' so the result is 36 + 3 = 39. A game tag outside Z, S and P leaves the margin 0 and
            ' gives 36.
            If Bru <= 36 And Handicap < -10 Then
                GewNP = 46
            ElseIf Handi > 36 And Handicap * -1 > (Handi - 37) Then
                GewNP = 36 + Handi - 37
            Else
                GewNP = CShort(36 + (Handicap * -1))
            End If
        End If
    End Function

    ''' <summary>
    ''' This uses the same mode test as BerechneSummen and only hides fields, here for all 18 holes;
    ''' ErzeugeFScore is what shows them again.
    ''' </summary>
    Sub Versetze_Handi(ByRef SpArt As String)
        Dim i As Short
        Dim Dr As DatumTyp

        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Dr))
        FileGet(1, Dr, 1)
        FileClose(1)

        If (Dr.Turnierart = 3 Or Dr.Turnierart = 5 Or Dr.Turnierart = 7 And Dr.ScrTeamHcpKomma) And _
            SpArt = "Z" Then
            FScore.Label25.Visible = False
            FScore.Label27.Visible = False
            FScore.Label23.Visible = False
            FScore.Label26.Visible = False
            FScore.Label18.Visible = False
            FScore.Label22.Visible = False
            FScore.Label17.Visible = False
            FScore.Label19.Visible = False
            FScore.Label21.Visible = False
            FScore.Label28.Visible = False
            FScore.Label29.Visible = False

            For i = 0 To 17

                FScore.netto(i).Visible = False
                FScore.PB(i).Visible = False
                FScore.PN(i).Visible = False
                FScore.Strich(i).Visible = False

            Next
        End If

    End Sub

    ''' <summary>
    ''' Values outside 0..5 return "" from the initial assignment.
    ''' </summary>
    Function TStrich(ByRef NR As Short) As String

        TStrich = ""

        Select Case NR
            Case 0
                TStrich = "-"
            Case 1
                TStrich = ""
            Case 2
                TStrich = "/"
            Case 3
                TStrich = "//"
            Case 4
                TStrich = "///"
            Case 5
                TStrich = "XX"
        End Select

    End Function

    ''' <summary>
    ''' Without Ohne, single digits get a leading space, so 7 gives " 7" and 12 stays "12", and zero
    ''' or below gives "". With Ohne, digits stay unpadded and zero or below gives "-".
    ''' </summary>
    Function SchreibScore(ByVal Wert As Short, Optional ByRef Ohne As Boolean = False) As String
        SchreibScore = Wert.ToString
        If Ohne = False Then
            If Wert < 10 Then SchreibScore = " " & SchreibScore
            If Wert <= 0 Then SchreibScore = ""
        Else
            If Wert < 10 Then SchreibScore = SchreibScore
            If Wert <= 0 Then SchreibScore = "-"
        End If
    End Function
End Module
