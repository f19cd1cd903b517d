' Decides which yearly ranking entries a player qualifies for, keeps the game-type labels of the
' class list in step with the current settings, and breaks ties in the year ranking. Prüfe filters
' one ranking row against the form's team, club, gender, age-class and net-class selections.
' RevidiereKlassenSpArt writes the game type into each List3 label, and SpArt_OK later reads the
' checked labels back into SpArt. Stechen_J1 and StechenE append tied players to Laufneu and
' Rangfolge through the shared counter G. Stechen_J1 uses earlier tournament ranks, StechenE uses
' closing holes and then handicap, and Stechen_J3 gives the whole group one shared rank.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic
Partial Class FJahreswertung

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents List3 As System.Windows.Forms.CheckedListBox
    Public WithEvents ComboGeschlecht As System.Windows.Forms.ComboBox
    Public WithEvents ComboClub As System.Windows.Forms.ComboBox
    Friend WithEvents LV_List2 As System.Windows.Forms.ListView
#End Region


    ''' <summary>
    ''' Copies of the first six List3 labels, filled by RevidiereKlassenSpArt only when
    ''' Einzelwertung is set.
    ''' </summary>
    Private List3Items(5) As String
    ''' <summary>
    ''' Path of the random-access file of DatumTyp records; StechenE sizes its tournament array from
    ''' its length and PrüfeTurnierzuordnung reads records from it.
    ''' </summary>
    Dim DatumFile As String
    ''' <summary>
    ''' NetKlasse and AltKlasse hold tokens such as " 3," that Prüfe searches with InStr; an empty
    ''' string turns that filter off.
    ''' </summary>
    Dim NetKlasse As String
    Dim AltKlasse As String


    ''' <summary>
    ''' Returns True only if every check passes; each Exit Function leaves the default False.
    ''' Because NettoKlasse is ByRef, a pro entry also changes the caller's value to 7.
    ''' </summary>
    Private Function Prüfe(ByRef RangNr As Short, ByRef TurnNr As Short, ByRef DTurnNr As Short, ByRef Turnierart As Short, ByRef Geschlecht As Short, ByRef AlterKlasse As Short, ByRef NettoKlasse As Short, ByRef NurSpieler As Boolean, ByRef RangSpArt As String, ByRef RangPro As Boolean, ByVal MannNr As Integer) As Boolean

        Dim Judge, Tag As Boolean
        Dim S, ClubText, Str5 As String
        Dim Z As ListViewItem

        ' A zero rank means no result, and a row from a different tournament than DTurnNr is
        ' skipped.
        If RangNr = 0 Then Exit Function
        If TurnNr <> DTurnNr Then Exit Function
        ' For team-capable tournament types, rank numbers from 5000 up are accepted when Combo1 is
        ' on its first entry, and only numbers below 5000 otherwise.
        If Team_Einzel(Turnierart) Then
            If Combo1.SelectedIndex = 0 Then
                If RangNr < 5000 Then Exit Function
            Else
                If RangNr >= 5000 Then Exit Function
            End If
        End If
        ' The game-type match is only enforced when neither Check1 nor the eclectic option is
        ' ticked, since those set SpArt themselves in SpArt_OK.
        If Check1_CheckState = 0 And CheckEclectic_CheckState = 0 Then
            If RangSpArt <> SpArt Then Exit Function
        End If

        'ClubAbfrage
        If ComboClub.SelectedIndex > 0 Then
            ' In team mode the club entry is looked up by its text in LV_List2, and its ImageKey
            ' must equal MannNr. A club with no entry in the list rejects the row.
            If Tage.Mannschaft And TageMannschaft = False Then
                Z = LV_List2.FindItemWithText(ComboClub.Items(ComboClub.SelectedIndex).ToString, False, 0, False)
                If Z Is Nothing = False Then
                    If MannNr <> Val(Z.ImageKey) Then Exit Function
                Else
                    Exit Function
                End If
            Else
                ' In individual mode the player's club is read from Poolfile and compared with
                ' trailing blanks trimmed. When both team flags are set, no club check is made.
                If Tage.Mannschaft = False Then
                    commandC.CommandText = _
                    "SELECT Club FROM Poolfile WHERE FileNr = " & Val(File) & " and Nr = " & RangNr & ""
                    dataReader1 = commandC.ExecuteReader()

                    While dataReader1.Read()
                        ClubText = RTrim(dataReader1("Club"))
                    End While
                    dataReader1.Close()

                    If ClubText <> RTrim(ComboClub.Text) Then Exit Function
                End If
            End If
        End If


        ' Index 0 accepts both genders, 1 accepts Geschlecht 0 and 2 accepts Geschlecht 1. The
        ' next two lines can still accept the row regardless of gender.
        Select Case ComboGeschlecht.SelectedIndex
            Case 0
                Tag = True
            Case 1
                If Geschlecht = 0 Then Tag = True
            Case 2
                If Geschlecht = 1 Then Tag = True

        End Select
       
        If Combo1.SelectedIndex = 0 Then Tag = True
        If Combo1.Visible = False And Turnierart <> 0 And CheckEclectic_CheckState = 0 Then Tag = True
        If Tag = False Then Exit Function

        ' AlterKlasse 3 gives " 3,", which must occur in AltKlasse. The leading blank and trailing
        ' comma keep " 1," from matching inside " 11,".
        S = " " & AlterKlasse.ToString & ","
        If InStr(AltKlasse, S) = 0 And AltKlasse <> "" Then Exit Function
        ' Pro entries are always checked as net class 7, the seventh List3 entry.
        If RangPro Then
            NettoKlasse = 7
        End If
        Str5 = " " & NettoKlasse.ToString & ","
        If InStr(NetKlasse, Str5) = 0 And NetKlasse <> "" Then Exit Function

        Judge = True
        Prüfe = Judge

    End Function
    ''' <summary>
    ''' Rebuilds the seven List3 labels as class name plus the game type in parentheses. SpArt_OK
    ''' depends on that parenthesised letter, so the labels must be refreshed before it runs.
    ''' </summary>
    Private Sub RevidiereKlassenSpArt()

        Dim i As Short
        Dim Farr(6) As String, PutText As String

        Farr(0) = res("167") & " A"
        Farr(1) = res("167") & " B"
        Farr(2) = res("167") & " C"
        Farr(3) = res("167") & " D"
        Farr(4) = res("167") & " E"
        Farr(5) = res("167") & " F"
        Farr(6) = "Pro"

        ' Check1 marks every class with the same text, and eclectic mode marks every class with Z
        ' or S, chosen by Option3.
        If Check1_CheckState = 1 Then
            For i = 0 To 6
                List3.Items.Item(i) = Farr(i) & " (" & res("606") & ")"
            Next
        ElseIf CheckEclectic_CheckState = 1 Then
            PutText = IIf(Option3_Checked, "Z", "S")
            For i = 0 To 6
                List3.Items.Item(i) = Farr(i) & " (" & PutText & ")"
            Next
        Else
            ' The Pro entry reuses the game type of class A from the same set.
            If Combo1.SelectedIndex = 1 Then
                List3.Items.Item(0) = Farr(0) & " (" & Tage.SpArtE_0 & ")"
                List3.Items.Item(1) = Farr(1) & " (" & Tage.SpArtE_1 & ")"
                List3.Items.Item(2) = Farr(2) & " (" & Tage.SpArtE_2 & ")"
                List3.Items.Item(3) = Farr(3) & " (" & Tage.SpArtE_3 & ")"
                List3.Items.Item(4) = Farr(4) & " (" & Tage.SpArtE_4 & ")"
                List3.Items.Item(5) = Farr(5) & " (" & Tage.SpArtE_5 & ")"
                List3.Items.Item(6) = Farr(6) & " (" & Tage.SpArtE_0 & ")"
            Else
                List3.Items.Item(0) = Farr(0) & " (" & Tage.SpArt_0 & ")"
                List3.Items.Item(1) = Farr(1) & " (" & Tage.SpArt_1 & ")"
                List3.Items.Item(2) = Farr(2) & " (" & Tage.SpArt_2 & ")"
                List3.Items.Item(3) = Farr(3) & " (" & Tage.SpArt_3 & ")"
                List3.Items.Item(4) = Farr(4) & " (" & Tage.SpArt_4 & ")"
                List3.Items.Item(5) = Farr(5) & " (" & Tage.SpArt_5 & ")"
                List3.Items.Item(6) = Farr(6) & " (" & Tage.SpArt_0 & ")"
            End If
            ' List3 has seven items, so the loop copies indices 0 to 5 and leaves out Pro.
            If Einzelwertung Then
                List3.Refresh()
                For i = 0 To List3.Items.Count - 2
                    List3Items(i) = List3.Items(i)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Derives SpArt from the checked classes. It becomes "" when checked classes differ in game
    ''' type or when Pro conflicts with class A.
    ''' </summary>
    Private Sub SpArt_OK()

        Dim SpArtOK As Boolean = True
        Dim InOrdnung As Boolean
        Dim Angekreuzt As Boolean
        Dim Position As Short
        Dim i As Short
        Dim Ziff, Löch As String
        Dim Ziff2 As String

        If Check1_CheckState = 1 Then SpArt = "S" : Exit Sub
        If CheckEclectic_CheckState = 1 Then
            SpArt = IIf(Option3_Checked, "Z", "S")
            Exit Sub
        End If

        ' Ziff is the character right after "(" in the first label. With "(S)" it is "S".
        Position = InStr(List3.Items.Item(0).ToString, "(")
        Ziff = Mid(List3.Items.Item(0).ToString, Position + 1, 1)
        InOrdnung = True
        For i = 1 To 6
            Position = InStr(List3.Items.Item(i).ToString, "(")
            ' InOrdnung stays True only if all seven labels carry the same letter as class A.
            If Mid(List3.Items.Item(i).ToString, Position + 1, 1) = Ziff = False Then InOrdnung = False
        Next
        For i = 0 To 6
            Position = InStr(List3.Items.Item(i).ToString, "(")
            Löch = Mid(List3.Items.Item(i).ToString, Position + 1, 1)

            ' The first checked item fixes Ziff2, and any later checked item with another letter
            ' aborts with an empty SpArt.
            If List3.GetItemChecked(i) Then
                If SpArtOK Then
                    SpArtOK = False
                    Angekreuzt = True
                    Ziff2 = Löch
                Else
                    If Löch = Ziff2 = False Then
                        SpArt = ""
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' With nothing checked and all labels equal, Löch still holds item 6's letter, which then
        ' equals Ziff.
        If InOrdnung And Angekreuzt = False Then Ziff2 = Löch
        SpArt = Ziff2
        ' Pro takes class A's game type, so a checked Pro entry with a different SpArt is
        ' rejected.
        If List3.GetItemChecked(6) Then
            If SpArt = Ziff = False Then
                SpArt = ""
                Exit Sub
            End If
        End If

    End Sub


    ''' <summary>
    ''' Breaks a tie among Laufalt(i1..j1-1) by their ranks in the tournaments, going backwards from
    ''' Turnierzahl to 0. Each decided player is appended at Laufneu(G) and stops the work once G
    ''' reaches AnzahlGewinner.
    ''' </summary>
    Private Sub Stechen_J1(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufalt() As Short, ByRef Laufneu() As Short, ByRef Rang(,) As Short, ByRef Turnierzahl As Short, ByRef Lauf As Short, ByRef Rangfolge() As Short)

        Dim LzePl As Short
        Dim EndeTurnier As Short
        Dim z As Short
        Dim Rückrechnung As Short
        Dim i As Short

        ' TempALauf is 1-based and holds the j1-i1 tied players. SetOut marks players already
        ' placed.
        Dim TempALauf(Lauf) As Short
        Dim SetOut(Lauf) As Short
        Dim Werte(j1 - i1) As Single

        'Arrays aufbauen
        z = 0
        For i = i1 To j1 - 1
            z = z + 1
            TempALauf(z) = Laufalt(i)
        Next i

Wiederholen:
        LzePl = 0
        EndeTurnier = j1 - i1

        ' Example: ranks 2, 2, 5 in the latest tournament leave the first two tied, so EndeTurnier
        ' becomes 2. If the previous tournament gives them 4 and 1, the player with 1 wins.
        For Rückrechnung = Turnierzahl To 0 Step -1

            For i = 1 To EndeTurnier
                ' Placed players get 8000 so that they sort behind every real rank. Once all are
                ' placed there is nothing left to decide.
                If SetOut(TempALauf(i)) = 1 Then
                    Werte(i) = 8000
                    LzePl = LzePl + 1
                    If LzePl = EndeTurnier Then Exit Sub

                Else
                    Werte(i) = Rang(TempALauf(i), Rückrechnung)
                End If
            Next
            ' The scan below treats the sorted values as ascending, with the best (lowest) rank
            ' first.
            MODULE1.Arraysort(1, EndeTurnier, Werte, TempALauf, 1, 1)

            ' If no break occurs, i ends at EndeTurnier, so a fully tied group keeps its size.
            ' With a single player the loop is skipped and i is 1.
            For i = 1 To EndeTurnier - 1
                If Werte(i) < Werte(i + 1) Then GoTo AusWertung
            Next

AusWertung:
            ' A unique leader is placed, and the search restarts over all tournaments for the
            ' remaining players. The sort has reordered TempALauf, and SetOut keeps the winner
            ' out.
            If i = 1 Then       'Gewinner gefunden

                G = G + 1
                SetOut(TempALauf(i)) = 1
                Laufneu(G) = TempALauf(i)
                Rangfolge(G) = G
                If G = AnzahlGewinner Then Exit Sub
                GoTo Wiederholen
            End If
            ' Only the leading tied group goes on to the next older tournament.
            EndeTurnier = i
        Next

        'gleicher Rang
        z = G + 1
        ' Players still tied after tournament 0 all receive the same rank z = G + 1, while G still
        ' moves by one per player.
        For i = 1 To EndeTurnier
            If SetOut(TempALauf(i)) <> 1 Then
                G = G + 1
                SetOut(TempALauf(i)) = 1
                Laufneu(G) = TempALauf(i)
                Rangfolge(G) = z
                LzePl = LzePl + 1
            End If
        Next i


        ' Repeats while the tied group held fewer unplaced players than its size.
        If LzePl < EndeTurnier Then GoTo Wiederholen

    End Sub

    ''' <summary>
    ''' Appends every player of the range with the shared rank G + 1, with no tie-break.
    ''' </summary>
    Private Sub Stechen_J3(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufalt() As Short, ByRef Laufneu() As Short, ByRef Rangfolge() As Short)

        Dim z As Short
        Dim i As Short

        z = G + 1
        For i = i1 To j1 - 1
            G = G + 1
            Laufneu(G) = Laufalt(i)
            Rangfolge(G) = z
        Next i

    End Sub

    ''' <summary>
    ''' Breaks a tie between LaufIndex(i1..j1-1) by score over shrinking sets of closing holes, then
    ''' by Handi. Each decided player is appended at Laufneu(G), and Gesetzt and LaufGefunden are
    ''' updated.
    ''' </summary>
    Private Sub StechenE(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef LaufGefunden As Short, ByRef Gesetzt() As Short, ByRef LaufIndex() As Short, ByRef AnzahlGewinner As Short, ByRef Laufalt() As Short, ByRef Laufneu() As Short, _
                       ByRef Turnierzahl As Short, ByRef Lauf As Short, ByRef Rangfolge() As Short, ByRef SpArt As String, ByRef Preistrennung As String, ByRef Nummer() As Short, ByRef Handi() As Single)

        Dim Datum As DatumTyp
        Dim k As Short
        Dim dat As Long
        Dim Rang As Rangtyp
        Dim Punkte As Short
        Dim Anzahl As Short = j1 - i1
        Dim i As Short
        Dim j As Short
        Dim b As Short
        Dim l As Short
        Dim m As Short
        Dim n As Short
        Dim Loch As Short
        Dim Start As Short
        Dim z As Short
        Dim LzePl As Short
        Dim kmax As Short
        Dim lmax As Short
        Dim i2 As Integer
        Dim Turnier() As Short
        Dim PZ(Anzahl) As PlatzZuordnungsTyp
        Dim laufName As String
        Dim PreistrennungTemp As String

        Dim OBhcp(Lauf, 8) As Short
        Dim LochZahl(4) As Short
        Dim Wertung(Anzahl) As Single
        Dim w_Laufalt(Lauf) As Short
        Dim HandiWerte(Lauf) As Single
        Dim CrHcp(Lauf, 8) As Short
        Dim O As New Stechen
        ' One slot per record that the date file holds.
        ReDim Turnier(FileLen(DatumFile) / Len(Datum))
        Dim NetPar(88) As Short
        Dim lcr(17) As Short

        ' Turnier is filled here, and PrüfeTurnierzuordnung reads it as pairs of record numbers.
        TurnierReihenfolge(DatumFile, Turnier, Nothing)
        ' Hole index limits: 18-hole play compares holes 0-8, 0-5, 0-2, then 0 only, which is 9,
        ' 6, 3 and 1 hole. 9-hole play compares 6, 3 and 1 hole.
        If Tage._9Lochturnier = False Then
            LochZahl(0) = 8
            LochZahl(1) = 5
            LochZahl(2) = 2
            LochZahl(3) = 0
            lmax = 3
        Else
            LochZahl(0) = 5
            LochZahl(1) = 2
            LochZahl(2) = 0
            lmax = 2

        End If
        kmax = 0
        LzePl = 0

        ' Loads each tied player's year record and the matching tournament's course data.
        ' w_Laufalt keeps the original order so that PZ can be found again after LaufIndex is
        ' sorted.
        For i = i1 To j1 - 1
            w_Laufalt(i) = LaufIndex(i)
            command.CommandText = "Select * from Jahr where FileNr = " & Val(File) & " and Nr = " & Nummer(LaufIndex(i)) & ""
            dataReader = command.ExecuteReader()

            While dataReader.Read()
                ' Only the first record that belongs to tournament Turnierzahl is used, because
                ' Exit While stops the read there.
                If PrüfeTurnierzuordnung(Turnier, Turnierzahl, dataReader("TurnierNr"), Datum) Then
                    HolePlatzFile(dataReader("TurnierNr"), dataReader("PNr"), PZ(i))
                    Reihenfolge(LaufIndex(i), OBhcp, PZ(i).Vor, Datum._9Lochturnier)
                    ' For stroke play with res("188") separation, res("187") is passed to
                    ' HoleLöcher instead, and the handicap is added afterwards per hole set.
                    If SpArt = "Z" And Preistrennung = res("188") Then
                        PreistrennungTemp = res("187")
                    Else
                        PreistrennungTemp = Preistrennung
                    End If

                    For i2 = 0 To 17
                        Rang.Brutto(i2) = Convert.ToInt16(dataReader("Brutto_" & i2.ToString))
                        Rang.Netto(i2) = Convert.ToInt16(dataReader("Netto_" & i2.ToString))
                    Next
                    ReDim lcr(17)

                    ' The course-rating adjustment lcr is filled only for res("187") separation.
                    ' lcr was reset above, so other cases pass zeros.
                    If Preistrennung = res("187") Then
                        If Datum.CrAusgleich = 3 Or Datum.CrAusgleich = 1 And SpArt <> "Z" Then
                            Hole_crAusgleich(Datum._9Lochturnier, PZ(i).CrDelta, PZ(i).Vor, lcr)
                        End If
                    End If
                    ' Fills the player's row of CrHcp with the hole scores in the order given by
                    ' OBhcp.
                    O.HoleLöcher(Datum.ShortCourse, Datum.ShortHoles, PreistrennungTemp, Datum.Stechen_Renamed, SpArt, LaufIndex(i), CrHcp, Rang, OBhcp, Datum._9Lochturnier, lcr, 0)
                    Exit While
                End If
            End While
            dataReader.Close()
        Next i
rausch:
        FileClose(dat)

' Restarts after each decision with the full group. Placed players score -2000 so that they sort
' last.
Wiederholen:
        LzePl = 0
        kmax = Anzahl

        For l = 0 To lmax
            ' Finds PZ for this player through w_Laufalt, because LaufIndex has been reordered by
            ' earlier sorts.
            For j = 1 To kmax
                For b = 1 To kmax
                    If LaufIndex(j) = w_Laufalt(b) Then
                        k = b
                        laufName = PZ(k).Name
                    End If
                Next b
                If Gesetzt(LaufIndex(j)) = 1 Then
                    Wertung(j) = -2000
                    LzePl = LzePl + 1
                    If LzePl = kmax Then Exit Sub
                Else
                    Wertung(j) = 0
                    ' A zero score counts -1 in P mode and 0 otherwise.
                    For Loch = 0 To LochZahl(l)
                        If CrHcp(LaufIndex(j), Loch) = 0 Then
                            If SpArt = "P" Then Punkte = -1 Else Punkte = 0
                        Else
                            Select Case SpArt
                                ' Strokes are negated so that, as in the other modes, a higher
                                ' value is better.
                                Case "Z"
                                    Punkte = CrHcp(LaufIndex(j), Loch) * -1
                                ' Points are par + 2 minus the score, but never below 0. Par 4
                                ' with a score of 5 gives 1 point.
                                Case "S"
                                    Punkte = PZ(k).Par(OBhcp(LaufIndex(j), Loch)) + 2 - CrHcp(LaufIndex(j), Loch)
                                    If Punkte < 0 Then Punkte = 0
                                ' Compares the score with par: under par gives 1, par gives 0,
                                ' over par gives -1.
                                Case "P"
                                    Select Case PZ(k).Par(OBhcp(LaufIndex(j), Loch)) - CrHcp(LaufIndex(j), Loch)
                                        Case Is > 0
                                            Punkte = 1
                                        Case 0
                                            Punkte = 0
                                        Case Is < 0
                                            Punkte = -1
                                    End Select
                            End Select
                        End If
                        Wertung(j) = Wertung(j) + Punkte
                    Next Loch
                End If
            Next j

            ' Adds the handicap share for the holes compared. With 9 holes and Handi 18, 9 * 18 /
            ' 18 adds 9.
            If SpArt = "Z" And Preistrennung = res("188") Then
                For m = 1 To kmax
                    Wertung(m) = Wertung(m) + (LochZahl(l) + 1) * Handi(LaufIndex(m)) / 18
                Next m
            End If

            ' Sorted descending, so the best value comes first.
            O.ArraysortV(1, kmax, Wertung, LaufIndex, 1, -1)

            ' j ends at the last player tied with the leader, or at kmax if all are tied.
            For j = 1 To kmax - 1
                If Wertung(j) > Wertung(j + 1) Then Exit For
            Next

            ' A single leader is placed, and the comparison starts again from the longest hole
            ' set.
            If j = 1 Then       'Gewinner gefunden
                G = G + 1
                Gesetzt(LaufIndex(j)) = 1
                Laufneu(G) = LaufIndex(j)
                Rangfolge(G) = G
                LaufGefunden = LaufGefunden + 1
                If G = AnzahlGewinner Then Exit Sub
                GoTo Wiederholen
            End If
            ' Only the leading tied group goes on to the shorter hole set.
            kmax = j
        Next l

        ' Players still tied after one hole are ordered by handicap.
        For n = 1 To kmax
            HandiWerte(n) = Handi(LaufIndex(n))
        Next n

        ' res("188") sorts handicaps ascending and res("187") sorts them descending.
        Select Case Preistrennung
            Case res("188")
                MODULE1.Arraysort(1, kmax, HandiWerte, LaufIndex, 1, 1)
            Case res("187")
                MODULE1.Arraysort(1, kmax, HandiWerte, LaufIndex, 1, -1)
        End Select

        ' Walks runs of equal handicap from Start, placing single players one at a time and whole
        ' runs with a shared rank.
        Start = 1
        Do
            For j = Start To kmax - 1
                If HandiWerte(j) <> HandiWerte(j + 1) Then Exit For
            Next

            If j = Start Then
                G = G + 1
                Gesetzt(LaufIndex(j)) = 1
                Laufneu(G) = LaufIndex(j)
                Rangfolge(G) = G
                LaufGefunden = LaufGefunden + 1
                Start = Start + 1
                ' When one player is left, that player is placed too, and the hole comparison
                ' restarts for the rest.
                If Start = kmax Then
                    z = G + 1
                    G = G + 1
                    Gesetzt(LaufIndex(Start)) = 1
                    Laufneu(G) = LaufIndex(Start)
                    Rangfolge(G) = z
                    LaufGefunden = LaufGefunden + 1
                    GoTo Wiederholen
                End If
            Else
                'gleicher Rang
                z = G + 1
                ' Equal handicaps share rank z. AnzahlGewinner is raised below so that a tied
                ' group is never cut off.
                For i = Start To j
                    G = G + 1
                    Gesetzt(LaufIndex(i)) = 1
                    LaufGefunden = LaufGefunden + 1
                    Laufneu(G) = LaufIndex(i)
                    Rangfolge(G) = z
                Next i
                Start = j + 1
                If G > AnzahlGewinner Then AnzahlGewinner = G
            End If

            ' Stops when enough winners are placed or when the whole group has been handled.
            If G = AnzahlGewinner Or Start > Anzahl Then Exit Do
            If Start > kmax Then GoTo Wiederholen
        Loop
    End Sub

    ''' <summary>
    ''' Checks whether tournament TurnierNr is at position Turnierzahl of DatumSatz, and returns the
    ''' record that was read through datum.
    ''' </summary>
    Private Function PrüfeTurnierzuordnung(ByVal DatumSatz() As Short, ByRef Turnierzahl As Short, ByRef TurnierNr As Short, ByRef datum As DatumTyp) As Boolean

        Dim dat As Short
        Dim Zeiger As Short
        Dim i As Short

        dat = FreeFile()
        ' Each position owns two entries: Turnierzahl 0 reads indices 1 and 2, and Turnierzahl 2
        ' reads 5 and 6.
        Zeiger = (Turnierzahl + 1) * 2 - 1
        FileOpen(dat, DatumFile, OpenMode.Random, , , Len(datum))
        For i = Zeiger To Zeiger + 1
            If DatumSatz(i) > 0 Then
                FileGet(dat, datum, DatumSatz(i))
                ' Entries of 0 are skipped. On a mismatch datum still holds the last record that
                ' was read.
                If datum.TurnierNr = TurnierNr Then
                    PrüfeTurnierzuordnung = True
                    Exit For
                End If
            End If
        Next
        FileClose(dat)

    End Function


End Class
