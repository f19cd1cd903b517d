' Works out a golfer's tournament handicap and assigns them to classes and a course. Each routine
' first reads the current tournament settings from record 1 of Datum.dat. TeamHcp2001 combines
' per-player handicaps into a team value according to the tournament type, then calls
' holeNettoklasse to find the net class. HoleSpielerdaten places one player into a net class, an
' age class and a course number. It searches the StAlter table and the PlatzOrd.dat records for
' this. The remaining helpers read handicaps and player numbers from the database, format handicap
' values and treat -100 as a professional marker.
Option Strict Off
Option Explicit On
Partial Module MODULE1


    ''' <summary>
    ''' Returns the team (or single) handicap and sets Erfolg to True only when every berechneTHcp
    ''' call succeeds. Any failing call exits early, so the function returns 0 with Erfolg False.
    ''' NK, PNr, AK and SpA are passed by reference through the helper calls, so their final values
    ''' come from the last helper that wrote them.
    ''' </summary>
    Public Function TeamHcp2001(ByRef Erfolg As Boolean, ByRef ZahlT As Short, ByRef SpNr() As Short, ByRef Stamm() As Single, ByRef THcp() As Single, ByRef NR As Short, ByRef Geschlecht() As Short, ByRef Alter() As Short, ByRef SpA As String, ByRef PNr As Short, ByRef NK As Short, ByRef AK As Short, Optional ByRef EinePerson As Boolean = False, Optional ByRef FürStableford As Boolean = False, Optional ByVal Einzelwertung As Boolean = False) As Single
        ' Only TeamHcpHilfe is an array; it has four slots (0 to 3), which bounds the scramble
        ' loops below.
        Dim TeamHcpHilfe(3), TeamHcp As Single
        Dim TeamHcpScr As Single
        Dim DatumT As DatumTyp
        Dim TStamm As Single
        Dim TGeschlecht, TAlter As Short
        Dim DateiNr As Long
        Dim i, P As Short
        Dim Normal As Boolean = True
        Erfolg = False
        DateiNr = FreeFile()
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(DatumT))
        FileGet(DateiNr, DatumT, 1)
        FileClose(DateiNr)
        ' In Stableford mode the tournament type is ignored and only player NR is rated.
        If FürStableford Then
            If Not berechneTHcp(THcp(0), Stamm(NR), Alter(NR), Geschlecht(NR), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
            TeamHcp = THcp(0)
            Erfolg = True
        Else
            ' These copies of player 0's data are only used by the four-ball selection case, where
            ' HoleSpielerdaten may overwrite them.
            TStamm = Stamm(0) : TAlter = Alter(0) : TGeschlecht = Geschlecht(0)
            Select Case DatumT.Turnierart
                Case 0 '1-er
                    'Nur Add-Handi
                    If Not berechneTHcp(THcp(0), Stamm(NR), Alter(NR), Geschlecht(NR), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    TeamHcp = THcp(0)
                ' In individual scoring, or for a single person, only player 0 is rated. Otherwise
                ' both players are rated, ViererAddHandiMax adjusts them, and their sum is the
                ' team value.
                Case 6 'Ausgewählte 4er
                    If Einzelwertung Or EinePerson Then
                        If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        TeamHcp = THcp(0)
                    Else
                        For i = 0 To (ZahlT - 1)
                            If Not berechneTHcp(THcp(i), Stamm(i), Alter(i), Geschlecht(i), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        Next
                        'Add-Handis
                        ViererAddHandiMax(SpNr, THcp, DatumT.HandiViererMax)
                        'Teammittelung
                        TeamHcp = THcp(0) + THcp(1)
                    End If
                ' The two-ball, two-ball Australian and four-ball cases differ only in which
                ' low/high settings pair goes to berechneTHcpRest. With one player the team value
                ' is simply that player's handicap, and no net class is set here.
                Case 2 '2-er Add
                    'TurnierHcp Spieler1
                    If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    If ZahlT = 2 Then
                        'TurnierHcp Spieler2 (Dummy)
                        If Not berechneTHcp(THcp(1), Stamm(1), Alter(1), Geschlecht(1), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        'Add-Handis
                        berechneTHcpRest(THcp, SpNr, Einstellung.Aggregat_low, Einstellung.Aggregat_high, DatumT.HandiViererMax)
                        'Teammittelung
                        TeamHcp = THcp(0) + THcp(1)
                        holeNettoklasse(TeamHcp, NK)
                    Else
                        TeamHcp = THcp(0)
                    End If
                Case 8 '2-er Add Aus
                    'TurnierHcp Spieler1
                    If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    If ZahlT = 2 Then
                        'TurnierHcp Spieler2 (Dummy)
                        If Not berechneTHcp(THcp(1), Stamm(1), Alter(1), Geschlecht(1), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        'Add-Handis
                        berechneTHcpRest(THcp, SpNr, Einstellung.Australien_low, Einstellung.Australien_high, DatumT.HandiViererMax)
                        'Teammittelung
                        TeamHcp = THcp(0) + THcp(1)
                        holeNettoklasse(TeamHcp, NK)
                    Else
                        TeamHcp = THcp(0)
                    End If
                Case 1 '4-er Add
                    'TurnierHcp Spieler1
                    If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    If ZahlT = 2 Then
                        'TurnierHcp Spieler2 (Dummy)
                        If Not berechneTHcp(THcp(1), Stamm(1), Alter(1), Geschlecht(1), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        'Add-Handis
                        berechneTHcpRest(THcp, SpNr, Einstellung.Vierball_low, Einstellung.Vierball_high, DatumT.HandiViererMax)
                        'Teammittelung
                        TeamHcp = THcp(0) + THcp(1)
                        holeNettoklasse(TeamHcp, NK)
                    Else
                        TeamHcp = THcp(0)
                    End If
                ' Uses a weighted sum of the two handicaps with percentages from the settings:
                ' Vierer for type 3, Chapman for type 5. Example: handicaps 10 and 20 with low 60
                ' and high 40 give 10*0.6 + 20*0.4 = 14.
                Case 3, 5 '3 bzw 4 Vierer aus 
                    Dim Vierer_l, Vierer_h As Integer
                    If DatumT.Turnierart = 3 Then
                        Vierer_l = Einstellung.Vierer_low
                        Vierer_h = Einstellung.Vierer_high
                    Else
                        Vierer_l = Einstellung.Chapman_low
                        Vierer_h = Einstellung.Chapman_high
                    End If
                    'TurnierHcp Spieler1
                    If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    If ZahlT = 2 Then
                        'TurnierHcp Spieler2 (Dummy)
                        If Not berechneTHcp(THcp(1), Stamm(1), Alter(1), Geschlecht(1), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        'Add-Handis
                        TeamHcp = THcp(0) * Vierer_l / 100 + THcp(1) * Vierer_h / 100
                        ' For play type "Z" the decimals are kept, and a nine-hole tournament
                        ' halves the value. Otherwise the value is rounded with cintKor. In both
                        ' cases TurnierHandisMax applies the HandiViererGem cap.
                        If SpA = "Z" Then
                            If DatumT._9Lochturnier Then TeamHcp = TeamHcp / 2
                            TeamHcp = TurnierHandisMax(TeamHcp, DatumT.HandiViererGem)
                        Else
                            TeamHcp = TurnierHandisMax(cintKor(TeamHcp), DatumT.HandiViererGem)
                        End If
                        holeNettoklasse(TeamHcp, NK)
                    Else
                        TeamHcp = THcp(0)
                    End If
                ' With a single player, THcp(1) copies THcp(0), so the result becomes
                ' THcp(0)*(Auswahl_low+Auswahl_high)/100. With two players, HoleSpielerdaten also
                ' refreshes PNr, NK, AK and SpA from player 0's data.
                Case 4 '4-er Auswahl
                    'TurnierHcp Spieler1
                    If Not berechneTHcp(THcp(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                    If ZahlT = 2 Then
                        'TurnierHcp Spieler2 (Dummy)
                        If Not berechneTHcp(THcp(1), Stamm(1), Alter(1), Geschlecht(1), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        'einzlnen ZweierStbl einlesen und übertragen
                        If Not HoleSpielerdaten(TStamm, TAlter, TGeschlecht, PNr, NK, AK, SpA) Then Exit Function
                    Else
                        THcp(1) = THcp(0)
                    End If
                    'Add-Handis
                    TeamHcp = THcp(0) * Einstellung.Auswahl_low / 100 + THcp(1) * Einstellung.Auswahl_high / 100
                    TeamHcp = TurnierHandisMax(cintKor(TeamHcp), DatumT.HandiViererGem)
                    holeNettoklasse(TeamHcp, NK)
                ' Each player is rated, then the last rated value is repeated until the slots
                ' cover DatumT.Teilnehmer.
                Case 7 'Scramble
                    'PrüfSpieler holen
                    For i = 0 To (ZahlT - 1)
                        If Not berechneTHcp(TeamHcpHilfe(i), Stamm(i), Alter(i), Geschlecht(i), PNr, NK, AK, SpA, Normal, DatumT) Then Exit Function
                        THcp(i) = TeamHcpHilfe(i)
                    Next
                    For P = i To (DatumT.Teilnehmer - 1)
                        TeamHcpHilfe(P) = TeamHcpHilfe(i - 1)
                        THcp(P) = TeamHcpHilfe(P)
                    Next
                    ' If ScrHcpTeiler1(1) is zero, ScrHcpTeiler2 holds plain percentages.
                    ' Otherwise each share is Teiler1/Teiler2. Example: handicaps 10 and 20 with
                    ' Teiler2 values 35 and 15 give 3.5 + 3 = 6.5. TeamHcpScr starts at 0 from its
                    ' declaration.
                    If DatumT.ScrHcpTeiler1(1) = 0 Then
                        For P = 0 To (DatumT.Teilnehmer - 1)
                            TeamHcpScr = TeamHcpScr + TeamHcpHilfe(P) * DatumT.ScrHcpTeiler2(P) / 100
                        Next
                    Else
                        For P = 0 To (DatumT.Teilnehmer - 1)
                            TeamHcpScr = TeamHcpScr + TeamHcpHilfe(P) * DatumT.ScrHcpTeiler1(P) / DatumT.ScrHcpTeiler2(P)
                        Next
                    End If
                    'Hier TeamHcpKomma behandeln
                    If DatumT.ScrTeamHcpKomma And SpA = "Z" Then
                        TeamHcpScr = TurnierHandisMax(TeamHcpScr, DatumT.HandiViererGem)
                    Else
                        TeamHcpScr = TurnierHandisMax(cintKor(TeamHcpScr), DatumT.HandiViererGem)
                    End If
                    TeamHcp = TeamHcpScr
                    ' Player 0 is rated once more. If that fails, the scramble value is returned
                    ' with Erfolg still False and without a net class.
                    If Not berechneTHcp(TeamHcpHilfe(0), Stamm(0), Alter(0), Geschlecht(0), PNr, NK, AK, SpA, Normal, DatumT) Then Return TeamHcp
                    holeNettoklasse(TeamHcp, NK)
            End Select
            Erfolg = True
        End If
        TeamHcp2001 = TeamHcp
    End Function

    ''' <summary>
    ''' Converts a handicap index into course strokes using the slope (Platz.Slope), course rating
    ''' (Platz.CR) and par (Platz.PPar). -100 is a professional marker: it returns 0, or -100 when
    ''' OhnePro is set.
    ''' </summary>
    Public Function Handi_Wert(ByRef Stamm As Single, ByRef Geschlecht As Short, ByRef Tage As DatumTyp, ByRef Platz As PlatzZuordnungsTyp, Optional ByRef OhnePro As Boolean = False) As Short
        Dim IAR, HcpD, KiPNK As Single
        Dim HcpAR As Short
        Dim IARGanz As Short
        Dim sKiPNK As String
        If Stamm = -100 Then Handi_Wert = IIf(OhnePro = False, 0, -100) : Exit Function
        HcpAR = Platz.Slope : IAR = Platz.CR
        ' Below 37 the formula is applied to the exact index. Example: index 18 on slope 113,
        ' rating 72, par 72 gives 18*113/113 = 18, then (-18-72+72)*(-1) = 18.
        If Stamm < 37 Then
            HcpD = Stamm * HcpAR / 113
            If Tage._9Lochturnier Then
                HcpD = (-HcpD - IAR + Platz.PPar) * (-1)
            Else
                HcpD = (-HcpD - IAR + Platz.PPar) * (-1)
            End If

            'Kommawert ermitteln
            KiPNK = HcpD - Fix(HcpD)
            sKiPNK = Format(KiPNK, "0.00000")
            KiPNK = KiP(sKiPNK)
            ' Negative values (plus handicaps) round away from zero only when the fraction is
            ' strictly above 0.5, so -2.5 stays -2. Positive values already round up at 0.5, so
            ' 2.5 becomes 3.
            If HcpD < 0 Then
                If Math.Abs(KiPNK) > 0.5 Then
                    Handi_Wert = Fix(HcpD) + 1 * Math.Sign(KiPNK)
                Else
                    Handi_Wert = Fix(HcpD)
                End If
            Else
                If Math.Abs(KiPNK) >= 0.5 Then
                    Handi_Wert = Fix(HcpD) + 1 * Math.Sign(KiPNK)
                Else
                    Handi_Wert = Fix(HcpD)
                End If
            End If
        Else
            ' From 37 upward, the course adjustment is computed for index 36 and rounded with
            ' CInt. The strokes above 36 are then added one to one. On slope 113, rating 72, par
            ' 72, index 40 gives 36 + 40 - 36 = 40.
            HcpD = 36 * HcpAR / 113
            IARGanz = CInt(-HcpD - IAR + Platz.PPar) * (-1)
            Handi_Wert = (Stamm + IARGanz - 36)
        End If

    End Function

    ''' <summary>
    ''' Assigns net class NK with its play type SpA, age class AK and course number PNr for one
    ''' player. Returns True only when a PlatzOrd.dat record matches; otherwise it returns False.
    ''' </summary>
    Public Function HoleSpielerdaten(ByRef Stamm As Single, ByRef Alter As Short, ByRef Geschlecht As Short, ByRef PNr As Short, ByRef NK As Short, ByRef AK As Short, ByRef SpA As String, Optional ByRef MannEinzel As Boolean = Nothing) As Boolean
        Dim rs1 As OleDb.OleDbDataReader
        Dim T1, A1, A2 As String
        Dim DatumT As DatumTyp
        Dim DateiNr As Long
        Dim PlatzRecord As PlatzZuordnungsTyp
        Dim Stbl As Single
        Dim M As Boolean
        Dim Gm As Short
        Dim MannEinzelLokal As Boolean
        Dim V(), H() As Single
        Dim maxStbl As Short = 6

        ReDim V(maxStbl), H(maxStbl)
        Dim SpArt(5), SpArtE(5) As String
        Dim N2, P As Short
        DateiNr = FreeFile()
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(DatumT))
        FileGet(DateiNr, DatumT, 1)
        FileClose(DateiNr)
        ' Types 1, 2 and 8 use the team class tables with flag M unless MannEinzel asks for
        ' individual scoring. Type 0 always uses individual tables; type 6 follows MannEinzel.
        Select Case DatumT.Turnierart
            Case 1, 2, 8
                If Not IsNothing(MannEinzel) Then MannEinzelLokal = MannEinzel
                If Not MannEinzelLokal Then M = True
            Case 6
                If Not IsNothing(MannEinzel) Then MannEinzelLokal = MannEinzel
            Case 0
                MannEinzelLokal = True
            Case Else
                MannEinzelLokal = False
        End Select
        If Not MannEinzelLokal Then
            ' Geschlecht 0, or class setting 3, selects the men's handicap bands. Every other case
            ' selects the women's bands. NettoKl fills N2 and the lower and upper bounds V and H.
            If Geschlecht = 0 Or DatumT.Klasse = 3 Then
                NettoKl(M, Gm, N2, V, H, DatumT.KlHandi_m, DatumT.Datum)
            Else
                NettoKl(M, Gm, N2, V, H, DatumT.KlHandi_f, DatumT.Datum)
            End If
        Else
            If Geschlecht = 0 Or DatumT.KlasseE = 3 Then
                NettoKl(M, Gm, N2, V, H, DatumT.KlHandiE_m, DatumT.Datum)
            Else
                NettoKl(M, Gm, N2, V, H, DatumT.KlHandiE_f, DatumT.Datum)
            End If
        End If
        T1 = "" : NK = 0
        SpArt(0) = DatumT.SpArt_0 : SpArt(1) = DatumT.SpArt_1 : SpArt(2) = DatumT.SpArt_2 : SpArt(3) = DatumT.SpArt_3
        SpArt(4) = DatumT.SpArt_4 : SpArt(5) = DatumT.SpArt_5
        SpArtE(0) = DatumT.SpArtE_0 : SpArtE(1) = DatumT.SpArtE_1 : SpArtE(2) = DatumT.SpArtE_2 : SpArtE(3) = DatumT.SpArtE_3
        SpArtE(4) = DatumT.SpArtE_4 : SpArtE(5) = DatumT.SpArtE_5
        ' The loop does not stop at a match, so if bands overlap the last matching class wins. T1
        ' becomes a token such as " 3,", which is later searched for in the course's NettoKlassen
        ' list.
        For P = 1 To N2
            Stbl = H(P)
            ' If the top band's upper bound equals HandiMax/10, it is widened to 99 so higher
            ' indexes still fall into it.
            If P = N2 And H(P) = Einstellung.HandiMax / 10 Then Stbl = 99
            If Stamm >= V(P) And Stamm <= Stbl Then
                T1 = " " + P.ToString() + ","
                NK = P
                ' SpArt(NK-1) and SpArtE(NK-1) are the play types of class NK, taken from the team
                ' or individual list.
                If Not MannEinzelLokal Then SpA = SpArt(NK - 1) Else SpA = SpArtE(NK - 1)
            End If
        Next
        If T1 = "" Then 'Nur für Sicherheit, hätte keine Bedeutung
            HoleSpielerdaten = False
            Exit Function
        End If
        ' A1 stays "-" when Alter is 0 or no age band matches. Otherwise it becomes a token such
        ' as "2,", which is searched for in the course's age class list.
        AK = 0 : A1 = "-"
        If Alter > 0 Then
            ' Rows with Geschlecht 2 apply to both sexes. The first row whose age range contains
            ' Alter decides AK.
            commandC.CommandText = "SELECT Altervon, Alterbis, Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & "and (Geschlecht = " & Geschlecht & " or Geschlecht = 2)"
            rs1 = commandC.ExecuteReader

            While rs1.Read
                If Alter >= rs1("Altervon") And Alter <= rs1("Alterbis") Then
                    A1 = rs1("Klasse").ToString() + ","
                    AK = rs1("Klasse")
                    Exit While
                End If
            End While
            rs1.Close()
        End If
        DateiNr = FreeFile()
        FileOpen(DateiNr, "PlatzOrd.dat", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(PlatzRecord))

        ' Scans the fixed-length course records in order and takes the first one that fits. A
        ' record fits when it belongs to this tournament, has gender 2 or the player's gender, and
        ' has age and net class lists that are empty or contain A1 and T1. A nonzero InStr
        ' position counts as a match.
        For P = 1 To FileSystem.LOF(DateiNr) / Len(PlatzRecord)
            FileGet(DateiNr, PlatzRecord, P)
            A2 = Trim(PlatzRecord.Altersklassen)
            If DatumT.TurnierNr = PlatzRecord.TurnierNr And (PlatzRecord.Geschlecht = 2 Or PlatzRecord.Geschlecht = Geschlecht) Then
                If (LeerString(PlatzRecord.Altersklassen) Or InStr(A2, A1)) Then
                    If (LeerString(PlatzRecord.NettoKlassen) Or InStr(PlatzRecord.NettoKlassen, T1)) Then
                        PNr = PlatzRecord.PNr
                        HoleSpielerdaten = True
                        FileClose(DateiNr)
                        Exit Function
                    End If
                End If
            End If
        Next
        FileClose(DateiNr)

    End Function

    ''' <summary>
    ''' Finds the net class for a given handicap, usually a team value. It always uses the men's
    ''' bands; M is set only for tournament types 1, 2 and 8. NK stays 0 when no band contains the
    ''' value.
    ''' </summary>
    Public Sub holeNettoklasse(ByRef Stamm As Single, ByRef NK As Short)
        Dim DatumT As DatumTyp
        Dim i, N2 As Short
        Dim DateiNr As Long
        Dim Stbl As Single
        Dim M As Boolean = False
        Dim Gm As Short
        Dim V(), H() As Single
        Dim maxStbl As Short = 6

        ReDim V(maxStbl), H(maxStbl)
        Dim SpArt(5), SpArtE(5) As String

        Dim T1 As String = ""
        DateiNr = FreeFile()
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(DatumT))
        FileGet(DateiNr, DatumT, 1)
        FileClose(DateiNr)

        Select Case DatumT.Turnierart - 1
            Case 0, 1, 7 'Add
                M = True
        End Select
        NettoKl(M, Gm, N2, V, H, DatumT.KlHandi_m, DatumT.Datum)
        T1 = "" : NK = 0
        SpArt(0) = DatumT.SpArt_0 : SpArt(1) = DatumT.SpArt_1 : SpArt(2) = DatumT.SpArt_2 : SpArt(3) = DatumT.SpArt_3
        SpArt(4) = DatumT.SpArt_4 : SpArt(5) = DatumT.SpArt_5

        SpArtE(0) = DatumT.SpArtE_0 : SpArtE(1) = DatumT.SpArtE_1 : SpArtE(2) = DatumT.SpArtE_2 : SpArtE(3) = DatumT.SpArtE_3
        SpArtE(4) = DatumT.SpArtE_4 : SpArtE(5) = DatumT.SpArtE_5

        For i = 1 To N2
            Stbl = H(i)
            If i = N2 And H(i) = Einstellung.HandiMax / 10 Then Stbl = 99
            If Stamm >= V(i) And Stamm <= Stbl Then
                T1 = " " + i.ToString() + ","
                NK = i
            End If
        Next
        If T1 = "" Then 'Nur für Sicherheit, hätte keine Bedeutung
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns the gender field of the first course record in PlatzOrd.dat.
    ''' </summary>
    Public Function GeschlechtPlatz1() As Short
        Dim PlatzRecord As PlatzZuordnungsTyp
        Dim DateiNr As Long
        DateiNr = FreeFile()
        FileOpen(DateiNr, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzRecord))
        FileGet(DateiNr, PlatzRecord, 1)
        FileClose(DateiNr)
        GeschlechtPlatz1 = PlatzRecord.Geschlecht
    End Function

    ''' <summary>
    ''' Builds a two-line information box from resource texts 926 and 927. Texts 862 and 844 are set
    ''' in guillemets (Chr(171) and Chr(187)).
    ''' </summary>
    Public Sub DemoMeldung()
        Dim Antwort As Long
        Dim Meldung, Stil, Titel As String
        Dim Zeile1 As String = res("926")
        Dim Zeile2 As String
        Zeile2 = res("927") & " " & Chr(171) & res("862") & Chr(187) & ", " & Chr(171) & res("844") & Chr(187)
        Meldung = Zeile1 & vbLf & Zeile2
        Titel = "Master of Tournaments©"
        Stil = MsgBoxStyle.Information
        Antwort = MsgBox(Meldung, Stil, Titel)
    End Sub

    ''' <summary>
    ''' Reads the index for a name from the player pool, or from the current tournament's name list
    ''' when AusTurnier is set. If several rows match, the last row read wins; with none it returns
    ''' 0.
    ''' </summary>
    Public Function HcpVonName(ByRef SpName As String, Optional ByRef AusTurnier As Boolean = Nothing) As Single
        Dim HcpX As Single
        ' commandC is shared, so its parameters are cleared before and after use; otherwise the
        ' single "?" placeholder would pick up stale values. A null name is sent as an empty
        ' string.
        commandC.Parameters.Clear()
        If Not AusTurnier Then
            commandC.CommandText = "Select Stamm from Poolfile where FileNr = " & Val(File) & " and Name = ?"
        Else
            commandC.CommandText = "Select Stamm from Namelist where FileNr = " & Val(File) & " and Name = ? and TurnierNr = " & TurnAktuellNr
        End If
        commandC.Parameters.AddWithValue("@Name", If(SpName, ""))
        dataReader1 = commandC.ExecuteReader
        While dataReader1.Read
            HcpX = dataReader1("Stamm")
        End While
        dataReader1.Close()
        commandC.Parameters.Clear()
        HcpVonName = HcpX
    End Function
    ''' <summary>
    ''' Formats an index with one decimal. Negative values are shown as plus handicaps, so -2.3
    ''' becomes "+2.3". The -100 marker shows as "-100.0", or as "Pro" when MitPro is set.
    ''' </summary>
    Public Function SStamm(ByRef Stamm As Single, Optional ByRef MitPro As Boolean = False) As String
        If Stamm < 0 Then
            SStamm = String.Format("{0:+0.0}", Math.Abs(Stamm))
            If Stamm = -100 Then SStamm = IIf(MitPro = False, String.Format("{0:0.0}", Stamm), "Pro")
        Else
            SStamm = String.Format("{0:0.0}", Stamm)
        End If
    End Function

    ''' <summary>
    ''' The descending sort puts the highest player number first, so only one row is read.
    ''' SpielerNrMax stays 0 for an empty pool.
    ''' </summary>
    Public Sub Spielernummern()
        Dim dataReader1B As OleDb.OleDbDataReader
        SpielerNrMax = 0
        commandC.CommandText = "SELECT Nr FROM Poolfile WHERE FileNr = " & Val(File) & " ORDER BY Nr DESC"
        dataReader1B = commandC.ExecuteReader
        While dataReader1B.Read
            SpielerNrMax = dataReader1B("Nr")
            Exit While
        End While
        dataReader1B.Close()
    End Sub
    ''' <summary>
    ''' Treats blank text, a lone "-", or text starting with Chr(0) as empty. Anything else returns
    ''' the default False.
    ''' </summary>
    Public Function LeerString(ByVal TString As String) As Boolean
        If Trim(TString) = "" Then LeerString = True : Exit Function
        If Trim(TString) = "-" Then LeerString = True : Exit Function
        If Left(TString, 1) = Chr(0) Then LeerString = True : Exit Function
    End Function

    ''' <summary>
    ''' Values below -99 (the -100 professional marker) count as 0. Every other value passes
    ''' unchanged.
    ''' </summary>
    Public Function Bereinige_ProStamm(ByRef Wert As Single) As Single
        If Wert < -99 Then
            Bereinige_ProStamm = 0
        Else
            Bereinige_ProStamm = Wert
        End If
    End Function

End Module
