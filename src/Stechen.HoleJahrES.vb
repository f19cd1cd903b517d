' Builds per-season golf statistics from a Jahr score table, walking tournaments in the order that
' Turnierreihenfolge writes into an array of record numbers for the "Datum." & File date file.
' HoleJahrES reads every date record, scans the score rows for that tournament, and, depending on
' FlagA, counts course-specific rounds per player, accumulates one player's hole and nine-hole
' totals into Einzel.dat and XPL.dat, or appends matching rounds to Dream.dat. BerechneDream
' relies on Dream.dat from that third path, reduces it to per-hole best and worst gross scores,
' then deletes it. SpeziPlatz1 and SpeziPlatz2 look up a course assignment record in "PlatzOrd." &
' File by tournament, course number and displayed name.
Partial Friend Class Stechen
  ''' <summary>
  ''' FlagA chooses the mode: 3 counts rounds per participant in Sp, 5 builds one player's
  ''' statistics, and 6 or 7 copy rounds to Dream.dat; any other value reads the data but does
  ''' nothing with it.
  ''' </summary>
  Public Sub HoleJahrES(ByVal selectedRounds() As Integer, ByRef xPNr As Short, ByRef Einz() As Short, ByRef Su() As Short, ByRef SuR() As Short, ByRef SuP() As Short, ByRef Sp() As Short, ByRef Laufalt() As Short, ByRef Anzahl As Short, ByRef SpNa As String, ByRef GefNr As Short, ByRef FlagA As Short, ByRef IU As Single, ByRef IO As Single, ByRef Teilnehmerzahl As Short, ByRef Nummer() As Short, Optional ByRef PName As Object = Nothing, Optional ByRef SpArtx As String = "")

    Dim da As DatumTyp
    Dim dd As EinzelTyp
    Dim PY550, pzt As PlatzZuordnungsTyp
    Dim ErzRang As Short
    Dim booAll As Boolean
    Dim BruSu, NetSu As Short
    Dim SuBruV, SuBruR, SuBruP, SuNetV, SuNetR, SuNetP, HdCapSum As Single
    Dim i As Short
    Dim ia As Short
    Dim x As Short
    Dim Abweichung As Single
    Dim Schnitt As Single
    Dim EinzBrut(), EinzNetto() As Short
    Dim tbhd() As Short
    Dim BruSuR, BruSuP, NetSuR, NetSuP, EinzahlSp As Short
    Dim XPL As Short
    Dim Handiwert As Single
    Dim MasterFile As Long
    Dim PlatzZeiger As Short
    Dim TestPNr(Teilnehmerzahl) As Short
    Dim HP(17) As Short
    Dim HPAnz(17) As Short
    Dim RP(18) As Short
    ' One slot per date record. Turnierreihenfolge fills it with record numbers in play order, and
    ' a zero ends the list.
    Dim Datum1(FileLen("Datum." & File) / Len(da)) As Short


    Tod("Dream.dat")
    Turnierreihenfolge("Datum." & File, Datum1, selectedRounds)
    ErzeugeRangPkt(RP)

    FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(da))

    x = 0
    Anzahl = 0
    EinzahlSp = 0
    ' The upper bound is the number of date records; the loop stops earlier at the first zero
    ' entry in Datum1.
    For PlatzZeiger = 1 To LOF(1) / Len(da) '20190111

      If Datum1(PlatzZeiger) = 0 Then Exit For
      FileGet(1, da, Datum1(PlatzZeiger)) 'Datum1 mit PlatzZeiger ersetzt

      ' The same query runs again for each tournament, so rows are matched to the current
      ' tournament by the TurnierNr checks in each case.
      command.CommandText = "Select * from Jahr where FileNr = " & Val(File) & " and TurnierNr > 0"
      dataReader = command.ExecuteReader()

      Do While dataReader.Read = True

        Select Case FlagA

          Case 3

            If (dataReader.Item("NR") > 0 And dataReader.Item("NR") < 5000 And dataReader.Item("TurnierNr") = da.TurnierNr) Then

              ' If NR is not in Nummer, i ends at Teilnehmerzahl + 1, which is why the increment
              ' below also tests i <= Teilnehmerzahl.
              For i = 1 To Teilnehmerzahl
                If Nummer(i) = dataReader.Item("NR") Then Exit For
              Next i
              HolePlatzFile(da.TurnierNr, dataReader.Item("PNr"), PY550)
              If SpeziPlatz1(da.TurnierNr, dataReader.Item("PNr"), PName, pzt) And i <= Teilnehmerzahl Then Sp(i) += 1

            End If


          Case 5
            '**********
            'Name oder Platz
            '**********
            If GefNr = dataReader.Item("NR") And dataReader.Item("TurnierNr") = da.TurnierNr And Not da._9Lochturnier And Not da.Resultonly Then
              ' Only rounds on the course whose name and hole sequence match PName are counted,
              ' and pzt keeps the last matched course entry for the output below.
              If SpeziPlatz1(da.TurnierNr, dataReader.Item("PNr"), PName, pzt) Then

                ' Reallocated for each round so that handicap strokes from an earlier round are
                ' not reused.
                ReDim tbhd(17)
                If dataReader.Item("NR") >= 5000 Then
                  Handiwert = Bereinige_ProStamm(dataReader.Item("Stamm"))
                Else
                  Handiwert = Bereinige_ProStamm(dataReader.Item("TeamHandi_0"))
                End If
                ErzRang = 1
                booAll = True
                ' Only rounds with Status 0 feed the sums, averages and round count.
                If dataReader.Item("Status") = 0 Then '20181213
                  ReDim EinzBrut(17), EinzNetto(17)

                  EinzahlSp += 1
                  NetSuP = 0 : BruSuP = 0

                  For i = 0 To 17

                    EinzBrut(i) = dataReader.Item("Brutto_" & i.ToString)
                    EinzNetto(i) = dataReader.Item("Netto_" & i.ToString)

                    ' A gross of 0 marks an unplayed hole. The player's handicap strokes are
                    ' computed once per round, at the first such hole, and the hole is then scored
                    ' as par plus strokes plus 2. For example, par 4 with 1 stroke gives gross 7
                    ' and net 6.
                    If EinzBrut(i) = 0 Then

                      If booAll Then
                        booAll = False
                        HolePlatzFile(da.TurnierNr, dataReader.Item("PNr"), PY550)
                        Handicap(Handiwert, PY550.Vor, tbhd)
                      End If
                      EinzBrut(i) = PY550.Par(i) + tbhd(i) + 2
                      EinzNetto(i) = EinzBrut(i) - tbhd(i)
                    End If

                    ' Holes flagged in ShortHoles are left out of the per-hole averages and all
                    ' gross and net totals.
                    If EinzBrut(i) > 0 And da.ShortHoles(i) = 0 Then
                      HP(i) += EinzBrut(i)
                      HPAnz(i) += 1

                      NetSuP += EinzNetto(i)
                      BruSuP += EinzBrut(i)
                    End If

                    ' The running totals after hole index 8 are the front nine, and the back nine
                    ' is total minus front. For example, front 42 and total 85 give a back nine of
                    ' 43.
                    If i = 8 Then
                      NetSu = NetSuP
                      BruSu = BruSuP
                    End If
                  Next i
                  NetSuR = NetSuP - NetSu
                  BruSuR = BruSuP - BruSu
                  SuBruV += BruSu : SuBruR += BruSuR : SuBruP += BruSuP
                  SuNetV += NetSu : SuNetR += NetSuR : SuNetP += NetSuP

                  ' Adds the raw handicap column, not the value passed through Bereinige_ProStamm.
                  HdCapSum = IIf(dataReader.Item("NR") >= 5000, HdCapSum + dataReader.Item("Stamm"), HdCapSum + dataReader.Item("TeamHandi_0"))
                End If

              End If
            End If

          Case 6, 7

            ' PrüfFlag drops result-only tournaments, then requires the exact player number for
            ' mode 6 or a number within IU..IO for mode 7.
            If PrüfFlag(FlagA, da.Resultonly, GefNr, dataReader.Item("Nr"), dataReader.Item("TurnierNr"), da.TurnierNr, IU, IO) Then

              FileOpen(3, "Dream.dat", OpenMode.Random, , , Len(dd))
              ' The record count serves as the last record number, so writing at ia + 1 appends
              ' the round.
              ia = LOF(3) / Len(dd)
              ' Reallocating clears every hole, so a nine-hole round keeps zeros for holes 9 to 17
              ' because XPL stops at index 8.
              ReDim dd.Netto(17), dd.Brutto(17), dd.TeamNr(3)
              XPL = IIf(da._9Lochturnier, 8, 17)
              dd._9LochTurnier = da._9Lochturnier
              dd.Turnier = da.Turnier

              dd.Turnierart = da.Turnierart
              dd.TurnierNr = da.TurnierNr
              dd.SpNr = dataReader.Item("NR")
              dd.Farbe = dataReader.Item("Farbe")
              dd.PNr = dataReader.Item("PNr")
              dd.Datum = da.Datum

              ' A non-empty SpArtx overrides the play type stored in the row.
              dd.SpArt = IIf(SpArtx <> "", SpArtx, dataReader.Item("SpArt")) '20140413

              dd.GesBrutto = dataReader.Item("GesBrutto")
              dd.GesNetto = dataReader.Item("GesNettostamm")
              dd.GesPktBrutto = dataReader.Item("GesPktBrutto")
              dd.GesPktNetto = dataReader.Item("GesPktNetto")
              dd.Status = dataReader.Item("Status")
              dd.Stamm = dataReader.Item("Stamm")
              If dataReader.Item("NR") >= 5000 Then
                dd.Handi = dataReader.Item("Stamm")
              Else
                dd.Handi = dataReader.Item("TeamHandi_0")
              End If

              For i = 0 To XPL
                dd.Brutto(i) = dataReader.Item("Brutto_" & i.ToString)
                dd.Netto(i) = dataReader.Item("Netto_" & i.ToString)
              Next i

              For i = 0 To 3
                dd.TeamNr(i) = dataReader.Item("TeamNr_" & i.ToString)
              Next i

              FilePut(3, dd, ia + 1)
              FileClose(3)
            End If


        End Select
      Loop
      dataReader.Close()
    Next PlatzZeiger
    ' With no arguments, FileClose closes every open file, including the date file.
    FileClose()

    If FlagA = 5 Then
      Tod("XPL.dat")
      MasterFile = FreeFile()
      ' Stores the course entry from the last SpeziPlatz1 match, or an empty record if no round
      ' matched.
      FileOpen(MasterFile, "XPL.dat", OpenMode.Random, , , Len(pzt)) ' XPL.Dat
      FilePut(MasterFile, pzt, 1)
      FileClose(MasterFile)
      Tod("Einzel.dat") 'Einzel.dat
      FileOpen(1, "Einzel.dat", OpenMode.Output)
      ' Summary line: player name and number, rank, course number, number of counted rounds,
      ' handicap sum, then gross and net totals for the front nine, back nine and full round.
      WriteLine(1, "", "", "", "", SpNa, GefNr, ErzRang, xPNr, EinzahlSp, HdCapSum, SuBruV, SuBruR, SuBruP, SuNetV, SuNetR, SuNetP)
      If EinzahlSp > 0 Then
        For i = 0 To 17
          ' The per-hole average is taken over the counted rounds that included this hole. Its
          ' deviation is measured against the par of the last matched course entry.
          Schnitt = If(HPAnz(i) > 0, HP(i) / HPAnz(i), 0)
          Abweichung = Schnitt - pzt.Par(i)
          WriteLine(1, Schnitt, Abweichung)
        Next i
      End If
      FileClose(1)
    End If


  End Sub

  Private Function PrüfFlag(ByVal FlagA As Integer, ByVal resultOnly As Boolean, ByVal GefNr As Integer, ByVal datareadNr As Integer, ByVal datareadTNr As Integer, ByVal TNr As Integer, ByVal IU As Integer, ByVal IO As Integer) As Boolean
    PrüfFlag = False
    '20180819 da.Resultonly dazu
    If resultOnly Or Not datareadTNr = TNr Then Exit Function

    If FlagA = 6 Then
      If GefNr <> datareadNr Then
        Exit Function
      End If
    ElseIf FlagA = 7 Then
      If Not (datareadNr >= IU And datareadNr <= IO) Then
        Exit Function
      End If
    End If
    PrüfFlag = True
  End Function

  ''' <summary>
  ''' Returns True on the first PlatzOrd entry whose tournament and course number match and whose
  ''' name, followed by its hole sequence after a space when it has one, equals the trimmed PName.
  ''' For example, "Nord" with sequence text "1-9" matches "Nord 1-9". The matched entry is returned
  ''' in SpezPlatz.
  ''' </summary>
  Private Function SpeziPlatz1(ByRef TurnierNr As Short, ByRef PNr As Short, ByRef PName As String, ByRef SpezPlatz As PlatzZuordnungsTyp) As Boolean
    Dim pzt As PlatzZuordnungsTyp
    Dim Platz, Txt As String
    Dim i As Short
    '20180418
    SpeziPlatz1 = False
    '20180418

    Dim MasterFile As Integer

    MasterFile = FreeFile()
    FileOpen(MasterFile, "PlatzOrd." & File, OpenMode.Random, , , Len(pzt)) '20180418
    Dim PlatzAnz As Short
    PlatzAnz = LOF(MasterFile) / Len(pzt) '20180418
    For i = 1 To PlatzAnz
      FileGet(MasterFile, pzt, i)
      Platz = wandlePlatzfolge(pzt.Platzfolge, True)
      Txt = IIf(Platz = "", "", " ")
      If pzt.TurnierNr = TurnierNr And pzt.PNr = PNr And (RTrim(pzt.Name) & Txt & Platz = Trim(PName)) Then '20180418
        SpeziPlatz1 = True
        SpezPlatz = pzt
        FileClose(MasterFile)
        Exit Function
      End If
    Next i
    FileClose(MasterFile)
  End Function

  ''' <summary>
  ''' Works like SpeziPlatz1, but the displayed name may match any selected ListBox item, compared
  ''' after trimming trailing spaces.
  ''' </summary>
  Private Function SpeziPlatz2(ByRef TurnierNr As Short, ByRef PNr As Short, ByVal List As ListBox, ByRef SpezPlatz As PlatzZuordnungsTyp) As Boolean
    Dim pzt As PlatzZuordnungsTyp
    Dim Platz, Txt As String
    Dim i, k As Short
    '20180418
    SpeziPlatz2 = False
    '20180418

    Dim MasterFile As Integer

    MasterFile = FreeFile()

    FileOpen(MasterFile, "PlatzOrd." & File, OpenMode.Random, , , Len(pzt)) '20180418
    Dim PlatzAnz As Short
    PlatzAnz = LOF(MasterFile) / Len(pzt) '20180418
    For i = 1 To PlatzAnz
      FileGet(MasterFile, pzt, i)
      If pzt.TurnierNr = TurnierNr And pzt.PNr = PNr Then
        For k = 0 To List.Items.Count - 1

          If List.GetSelected(k) = True Then
            Platz = wandlePlatzfolge(pzt.Platzfolge, True)
            Txt = IIf(Platz = "", "", " ")

            If RTrim(List.Items(k).ToString) = RTrim(pzt.Name) & Txt & Platz Then
              SpeziPlatz2 = True
              SpezPlatz = pzt
              ' The file is closed before each early return, because the closing call at the end
              ' of the function is skipped.
              FileClose(MasterFile)
              Exit Function
            End If
          End If
        Next k
      End If
    Next i
    FileClose(MasterFile)
  End Function

  Public Sub BerechneDream(ByVal selectedRounds() As Integer, ByVal List As ListBox, ByRef GefNr As Short, ByRef Rdn As Short, ByRef DTx1 As String, ByRef DTx As String, ByRef NTx1 As String, ByRef NTx As String)


    Rdn = 0
    ' Dream sets Rdn. Zero means there is nothing to evaluate, and the output strings are then
    ' left unchanged.
    Dream(selectedRounds, GefNr, List, Rdn)


    If Rdn = 0 Then Exit Sub


    Dim MinBr(17), MaxNe(17), DreamScore, NightScore, idx As Short
    Dim DFileNr As Long
    Dim DText As String
    Dim Text As String
    Dim RpBrutto As Short
    Dim i As Short
    Dim dd As EinzelTyp

    For i = 0 To 17
      ' 1000 acts as a sentinel for holes with no positive gross score yet. MaxNe starts at 0.
      MinBr(i) = 1000
    Next

    DFileNr = FreeFile()
    FileOpen(DFileNr, "Dream.dat", OpenMode.Random, , , Len(dd))

    For idx = 1 To LOF(DFileNr) / Len(dd)
      FileGet(DFileNr, dd, idx)
      ' Only Status 0 rounds count. Positive gross values set the per-hole minimum, and any
      ' non-negative value can raise the maximum.
      If dd.Status = 0 Then
        For i = 0 To 17
          If (dd.Brutto(i) > 0) And (dd.Brutto(i) < MinBr(i)) Then
            MinBr(i) = dd.Brutto(i)
          End If
          If (dd.Brutto(i) >= 0) And (dd.Brutto(i) > MaxNe(i)) Then
            MaxNe(i) = dd.Brutto(i)
          End If
        Next i
      End If
    Next idx

    FileClose(DFileNr)

    ' Dream.dat is removed after reading, so rounds added by HoleJahrES are evaluated only once.
    Kill("Dream.dat")


    For i = 0 To 17
      ' If any hole has no positive gross score, the sub ends here and none of the four output
      ' strings is set.
      If MinBr(i) = 1000 Then Exit Sub
      DreamScore += MinBr(i)
    Next i
    DTx1 = "Dreamscore: " & DreamScore.ToString
    DTx = "("


    For i = 0 To 17
      If MinBr(i) = 0 Then
        DText = "/"
      Else
        RpBrutto = MinBr(i)
        DText = RpBrutto.ToString
      End If
      ' Hole values are joined with "·". After index 8, the trailing separator is replaced by " -
      ' ", and the final one by ")". This gives "(a·…·i - j·…·r)".
      DTx = DTx & DText & "·"


      If i = 8 Then
        DTx = Left(DTx, Len(DTx) - 1) & " - "
      End If
    Next i
    DTx = Left(DTx, Len(DTx) - 1) & ")"

    For i = 0 To 17
      ' The nightmare score adds each hole's highest gross score. Holes with no score add 0 and
      ' are shown as "/".
      NightScore += MaxNe(i)
    Next i

    NTx1 = "Nightmarescore: " & NightScore.ToString
    NTx = "("


    For i = 0 To 17
      If MaxNe(i) = 0 Then
        Text = "/"
      Else
        RpBrutto = MaxNe(i)
        Text = RpBrutto.ToString
      End If
      NTx = NTx & Text & "·"
      If i = 8 Then
        NTx = Left(NTx, Len(NTx) - 1) & " - "
      End If
    Next i
    NTx = Left(NTx, Len(NTx) - 1) & ")"


  End Sub

End Class
