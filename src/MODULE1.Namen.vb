' Looks up course, player and team data through the shared OleDb commands commandC and commandD,
' and turns handicaps, names and tournament records into display values and scores. Course data
' comes from two queries filling fixed-size arrays in a PlatzTyp. Player names come from Poolfile,
' or from Namelist for the current tournament, filtered by the current file number. Team names are
' built from shortened player names. Tournament and round numbers come from scanning DatumTyp
' records, and Stableford points and playing handicaps come from chaining the handicap helpers.
Option Strict Off
Option Explicit On
imports System.IO
imports Microsoft.VisualBasic
imports System.Math
imports System.Data.OleDb


Partial Module MODULE1

    ''' <summary>
    ''' Every array is re-sized before querying, so all slots exist and read as zero when no row
    ''' matches. Gefunden reports only whether PlatzDat had a row. If several rows match, the last
    ''' one wins. NR has 28 slots but only 0 to 26 are filled.
    ''' </summary>
    Public Sub HolePlatz(ByRef PName As String, ByRef Platz As PlatzTyp, Optional ByRef Gefunden As Boolean = False)
        Dim FeldNr, Low, High As Integer

        Gefunden = False
        ' Tee-rating arrays are 3 by 7, matching the High 0..2 and Low 0..6 loops below.
        ReDim Platz.CR_m(2, 6)
        ReDim Platz.CR_f(2, 6)
        ReDim Platz.Slope_m(2, 6)
        ReDim Platz.Slope_f(2, 6)
        ReDim Platz.Par(26)
        ReDim Platz.Vor1(26)
        ReDim Platz.Vor2(26)
        ReDim Platz.NR(27)
        ReDim Platz.Laenge(6, 26)

        commandC.CommandText = "SELECT * FROM PlatzDat Where Name = ?"
        commandC.Parameters.Clear()
        commandC.Parameters.AddWithValue("?", If(PName, ""))
        Dim reader As OleDbDataReader = commandC.ExecuteReader()
        While reader.Read()
            Gefunden = True
            Platz.Name = reader("Name")
            Platz.PStandard = reader("PStandard")
            Platz.PPar = reader("PPar")
            Platz.Bahnen = reader("Bahnen")
            Platz.BahnenName = reader("BahnenName")
            For High = 0 To 2
                For Low = 0 To 6
                    ' Column names are built as prefix, High, underscore, Low; for example, High=1
                    ' and Low=4 reads "CR_m1_4". A DBNull value is stored as 0.
                    If Not System.DBNull.Value.Equals(reader("CR_m" & High.ToString & "_" & Low.ToString)) Then
                        Platz.CR_m(High, Low) = reader("CR_m" & High.ToString & "_" & Low.ToString)
                    Else
                        Platz.CR_m(High, Low) = 0
                    End If
                    If Not System.DBNull.Value.Equals(reader("CR_f" & High.ToString & "_" & Low.ToString)) Then
                        Platz.CR_f(High, Low) = reader("CR_f" & High.ToString & "_" & Low.ToString)
                    Else
                        Platz.CR_f(High, Low) = 0
                    End If
                    If Not System.DBNull.Value.Equals(reader("Slope_m" & High.ToString & "_" & Low.ToString)) Then
                        Platz.Slope_m(High, Low) = reader("Slope_m" & High.ToString & "_" & Low.ToString)
                    Else
                        Platz.Slope_m(High, Low) = 0
                    End If
                    If Not System.DBNull.Value.Equals(reader("Slope_f" & High.ToString & "_" & Low.ToString)) Then
                        Platz.Slope_f(High, Low) = reader("Slope_f" & High.ToString & "_" & Low.ToString)
                    Else
                        Platz.Slope_f(High, Low) = 0
                    End If
                Next Low
            Next High

            ' Per-hole columns run from suffix 0 to 26, giving 27 entries each, the same as the
            ' array bounds.
            For FeldNr = 0 To 26
                If Not System.DBNull.Value.Equals(reader("Par_" & FeldNr.ToString)) Then
                    Platz.Par(FeldNr) = reader("Par_" & FeldNr.ToString)
                Else
                    Platz.Par(FeldNr) = 0
                End If
                If Not System.DBNull.Value.Equals(reader("Vor1_" & FeldNr.ToString)) Then
                    Platz.Vor1(FeldNr) = reader("Vor1_" & FeldNr.ToString)
                Else
                    Platz.Vor1(FeldNr) = 0
                End If
                If Not System.DBNull.Value.Equals(reader("Vor2_" & FeldNr.ToString)) Then
                    Platz.Vor2(FeldNr) = reader("Vor2_" & FeldNr.ToString)
                Else
                    Platz.Vor2(FeldNr) = 0
                End If
                If Not System.DBNull.Value.Equals(reader("Nr_" & FeldNr.ToString)) Then
                    Platz.NR(FeldNr) = reader("Nr_" & FeldNr.ToString)
                Else
                    Platz.NR(FeldNr) = 0
                End If
            Next FeldNr
        End While
        ' The first reader is closed before commandC is reused for the second query.
        reader.Close()

        commandC.CommandText = "SELECT * FROM Distanzen Where Platzname = ?"
        commandC.Parameters.Clear()
        commandC.Parameters.AddWithValue("?", If(PName, ""))
        reader = commandC.ExecuteReader()
        While reader.Read()
            For Low = 0 To 6
                For High = 0 To 26
                    ' Low and High are joined with no separator; for example, Low=2 and High=15
                    ' reads "Distanz_215". Low is always one digit, so the names stay unambiguous.
                    If Not System.DBNull.Value.Equals(reader("Distanz_" & Low.ToString & High.ToString)) Then
                        Platz.Laenge(Low, High) = reader("Distanz_" & Low.ToString & High.ToString)
                    Else
                        Platz.Laenge(Low, High) = 0
                    End If
                Next High
            Next Low
        End While

        reader.Close()
        ' Leaves commandC with no parameters for the next caller.
        commandC.Parameters.Clear()
    End Sub


    ''' <summary>
    ''' Returns the Zahl-th name in the "·"-separated list from wandlePlatzfolge. For example,
    ''' "A·B·C" with Zahl=2 gives "B". If Zahl is larger than the count, or zero or below, the last
    ''' name is returned, because each pass overwrites the result before the count check.
    ''' </summary>
    Public Function PlatzNameNeun(ByRef Zahl As Short, ByRef PlFolge As String) As String
        Dim NamenFolge As String
        Dim Pos, NextPos, Counter As Short

        PlatzNameNeun = ""
        NamenFolge = wandlePlatzfolge(PlFolge, False)
        ' The appended separator makes the final name a token like the others. An empty list
        ' becomes "·" and yields "".
        NamenFolge = RTrim(NamenFolge) & "·"

        Pos = 1
        Counter = 0
        Do
            NextPos = InStr(Pos, NamenFolge, "·")
            If NextPos = 0 Then Exit Do
            Counter = Counter + 1
            PlatzNameNeun = RTrim(Mid(NamenFolge, Pos, NextPos - Pos))

            If Counter = Zahl Then
                Exit Do
            End If

            Pos = NextPos + 1
        Loop
    End Function

    ''' <summary>
    ''' -100 marks a pro and is shown as "0" or "Pro". Otherwise, whole values print without
    ''' decimals unless Stammvorg is set. Negative values print as a plus sign with the absolute
    ''' value; for example, -2.5 gives "+2.5", 12 gives "12", and 12 with Stammvorg gives "12.0".
    ''' The decimal separator follows the current culture.
    ''' </summary>
    Public Function SHandi(ByRef Hcp As Single, Optional ByRef MitPro As Boolean = False, Optional ByRef Stammvorg As Boolean = False) As String

        If Hcp = -100 Then
            SHandi = IIf(Not MitPro, "0", "Pro")
            Exit Function
        End If

        ' Equality with its CShort conversion holds only for whole numbers; for example, 12.4
        ' converts to 12 and fails the check.
        If Hcp = CShort(Hcp) And Not Stammvorg Then
            If Hcp < 0 Then
                SHandi = String.Format("{0:+0}", Abs(Hcp))
            Else
                SHandi = String.Format("{0:0}", Hcp)
            End If
        Else
            If Hcp < 0 Then
                SHandi = String.Format("{0:+0.0}", Abs(Hcp))
            Else
                SHandi = String.Format("{0:0.0}", Hcp)
            End If
        End If

    End Function


    ''' <summary>
    ''' NurDat switches from Poolfile to Namelist for the current tournament. The last matching row
    ''' wins, and "" is returned when none matches. Lang keeps the trailing spaces of the stored
    ''' name.
    ''' </summary>
    Public Function SpielerName(ByRef SpNr As Short, Optional ByRef Lang As Boolean = False, Optional ByRef NurDat As Boolean = False) As String
        Dim reader As OleDbDataReader
        
        SpielerName = ""
        If NurDat Then
            commandC.CommandText = "Select Name from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & SpNr & ""
        Else
            commandC.CommandText = "Select Name from Poolfile where FileNr = " & Val(File) & " and Nr = " & SpNr & ""
        End If
        reader = commandC.ExecuteReader
        While reader.Read()
            If Not Lang Then
                SpielerName = RTrim(reader("Name"))
            Else
                SpielerName = reader("Name")
            End If
        End While

        reader.Close()

    End Function


    ''' <summary>
    ''' Returns Nr of the last row whose name matches. With no match, the function's default 0 is
    ''' returned. Only the name is passed as a parameter.
    ''' </summary>
    Public Function SpielerNr_Name(ByRef SpName As String, Optional ByRef NurDat As Boolean = False) As Short
        Dim reader As OleDbDataReader

        If NurDat Then
            commandC.CommandText = "Select Nr from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Name = ?"
        Else
            commandC.CommandText = "Select Nr from Poolfile where FileNr = " & Val(File) & " and Name = ?"
        End If
        commandC.Parameters.Clear()
        commandC.Parameters.AddWithValue("?", If(SpName, ""))
        reader = commandC.ExecuteReader
        While reader.Read()
            SpielerNr_Name = reader("Nr")
        End While

        reader.Close()
        commandC.Parameters.Clear()

    End Function


    ''' <summary>
    ''' Returns 0 for status 1 or 3. For non-pros in single play, each played hole scores par + 2 -
    ''' gross + strokes received, floored at 0. For example, par 4, gross 5 and 1 stroke give 2.
    ''' Holes with no gross score, and short-course holes, add nothing.
    ''' </summary>
    Public Function Stabelford_Pkt(ByRef Rang As RangTyp, ByRef Tage As DatumTyp) As Short
        Dim Loch, Schlag As Short
        Dim Handis(17) As Short
        Dim THcp(0), THcp2(0) As Single
        Dim SpA, TurnName As String
        Dim SpNr(3), AK(0), NK(0) As Short
        Dim Gefunden As Boolean
        Dim MitPro As Boolean
        Dim KurzLoch As Boolean
        Dim THcpSt As Single
        Dim Plz As PlatzZuordnungsTyp
        Dim Nr, Max, Anzahl As Short

        Stabelford_Pkt = 0
        If Rang.Status = 1 Or Rang.Status = 3 Then Exit Function               'Ausgeschlossen oder Laufzeitspieler

        If Rang.SpArt <> "P" Then          'Kein Pro

            If Tage.Turnierart = 0 Or Team_Einzel(Tage.Turnierart) Then
                ReDim THcp(0)
                ReDim THcp2(0)
                ReDim AK(0)
                ReDim NK(0)
                ' Through NameVonNr's ByRef parameters, THcp(0) receives Stamm, AK(0) receives
                ' Geschlecht, Gefunden receives the Pro flag, and NK(0) receives XAlter, all from
                ' the tournament's Namelist.
                TurnName = NameVonNr(Rang.NR, , THcp(0), AK(0), Gefunden, NK(0), True)

                ' The one-player handicap result is passed as an integer to Handicap. Nr is passed
                ' by reference and then selects the course passed to HolePlatzDat.
                THcpSt = TeamHcp2001(MitPro, 1, SpNr, THcp, THcp2, 0, AK, NK, SpA, Nr, Anzahl, Max, False, True, True)
                HolePlatzDat(Nr, Plz)
                Handicap(CShort(THcpSt), Plz.Vor, Handis)

                ' A 9-hole tournament scores holes 0 to 8 only.
                For Loch = 0 To IIf(Tage._9Lochturnier, 8, 17)
                    Schlag = 0
                    KurzLoch = False
                    If Tage.ShortCourse And Tage.ShortHoles(Loch) = 1 Then
                        KurzLoch = True
                    End If
                    If Rang.Brutto(Loch) > 0 And Not KurzLoch Then
                        ' Handis(Loch) acts as the strokes received on this hole, taken from
                        ' Plz.Vor via Handicap.
                        Schlag = Plz.Par(Loch) + 2 - Rang.Brutto(Loch) + Handis(Loch)
                        If Schlag < 0 Then Schlag = 0
                        Stabelford_Pkt = Stabelford_Pkt + Schlag
                    End If
                Next Loch
            End If

            ' The 18 is added for every 9-hole tournament, including team formats where no holes
            ' were scored above.
            Stabelford_Pkt = IIf(Tage._9Lochturnier, Stabelford_Pkt + 18, Stabelford_Pkt)
        Else

            ' Pros get their net point total plus 36, with no per-hole calculation.
            Stabelford_Pkt = Rang.GesPktNetto + 36
        End If

    End Function


    ''' <summary>
    ''' Uses commandD rather than commandC, because TeamName_TeamNr calls this while its commandC
    ''' reader is still open. All four slots are queried. The trailing ZTrenn is then cut off.
    ''' </summary>
    Public Function TeamName_Nr(ByRef SpNr() As Short, ByRef ZTrenn As String) As String
        Dim SpielerName As String
        Dim Zaehler As Integer
        Dim reader As OleDbDataReader

        TeamName_Nr = ""
        For Zaehler = 0 To 3
            commandD.CommandText = "Select Name from Poolfile where FileNr = " & Val(File) & " and Nr = " & SpNr(Zaehler) & ""
            reader = commandD.ExecuteReader
            While reader.Read()
                SpielerName = SpielerName & KurzName(reader("Name")) & ZTrenn
            End While
            reader.Close()
        Next Zaehler

        ' If no player row was found, the text is never assigned and the result stays "".
        If SpielerName <> "" Then TeamName_Nr = Left(SpielerName, Len(SpielerName) - Len(ZTrenn))
    End Function

    ''' <summary>
    ''' Keeps the text up to two characters past the first comma and adds a period; for example,
    ''' "Doe, John" becomes "Doe, J.". Without a comma, P is 0, so "Smith" becomes "Sm.".
    ''' </summary>
    Public Function KurzName(ByVal Namen As String) As String
        Dim P As Short

        P = InStr(Namen, ",")
        KurzName = Left(Namen, P + 2) & "."
    End Function

    ''' <summary>
    ''' Reads SpNr_1..SpNr_4 of the matching Teamlist row into SpNr(0..3) and builds the name from
    ''' them. TeamNr is overwritten by reference with the stored value.
    ''' </summary>
    Public Function TeamName_TeamNr(ByRef TeamNr As Short, ByRef ZTrenn As String) As String
        Dim SpNr(3), Zaehler As Short
        Dim reader As OleDbDataReader

        TeamName_TeamNr = ""

        commandC.CommandText = "Select * from Teamlist where FileNr = " & Val(File) & " and TeamNr = " & TeamNr & ""
        reader = commandC.ExecuteReader
        While reader.Read()
            TeamNr = reader("TeamNr")
            For Zaehler = 0 To 3
                SpNr(Zaehler) = reader("SpNr_" & (Zaehler + 1).ToString)
            Next Zaehler
            TeamName_TeamNr = TeamName_Nr(SpNr, ZTrenn)
        End While
        reader.Close()
    End Function

    ''' <summary>
    ''' Returns the trimmed name and fills the ByRef outputs from the last matching row. The outputs
    ''' keep their incoming values when no row matches. A DBNull XAlter becomes 0.
    ''' </summary>
    Public Function NameVonNr(ByRef NR As Short, _
    Optional ByRef Club As String = Nothing, _
    Optional ByRef Hcp As Single = 0, _
    Optional ByRef Geschlecht As Short = 0, _
    Optional ByRef StatusPro As Boolean = False, _
    Optional ByRef Alter As Short = 0, _
    Optional ByRef AusTurnier As Boolean = False) As String

        Dim reader As OleDbDataReader

        NameVonNr = ""

        If AusTurnier Then
            commandC.CommandText = "Select * from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & NR & ""
        Else
            commandC.CommandText = "Select * from Poolfile where FileNr = " & Val(File) & " and Nr = " & NR & ""
        End If
        reader = commandC.ExecuteReader
        While reader.Read()
            NameVonNr = RTrim(reader("Name"))
            Club = reader("Club")
            Hcp = reader("Stamm")
            Geschlecht = reader("Geschlecht")
            StatusPro = reader("Pro")
            Alter = IIf(Not System.DBNull.Value.Equals(reader("XAlter")), reader("XAlter"), 0)
        End While
        reader.Close()

    End Function

    ''' <summary>
    ''' Scans the random-access file "Datum." &amp; File, with records the size of DatumTyp, and
    ''' returns the highest TurnierNr plus 1. Records dated "00.00.00" are ignored. If the file is
    ''' missing or holds no dated record, the result is 1.
    ''' </summary>
    Public Function NeueTurnierNr() As Short
        Dim datei As Long
        Dim Datum As DatumTyp
        Dim Satz, Satzzahl As Short

        NeueTurnierNr = 0

        If Exists("Datum." & File) Then
            datei = FreeFile()
            FileOpen(datei, "Datum." & File, OpenMode.Random, , , Len(Datum))
            Satzzahl = LOF(datei) / Len(Datum)
            For Satz = 1 To Satzzahl
                FileGet(datei, Datum, Satz)
                If Datum.Datum <> "00.00.00" Then
                    If Datum.TurnierNr > NeueTurnierNr Then NeueTurnierNr = Datum.TurnierNr
                End If
            Next Satz
            FileClose(datei)
        End If
        NeueTurnierNr = NeueTurnierNr + 1
    End Function

    ''' <summary>
    ''' Reads file number 1, which the caller must already have opened with DatumTyp-sized records.
    ''' With Sprache "D", "3. Runde" gives 3. With "E", a name starting with "Round" is parsed after
    ''' that word, so "Round 4" gives 4. Returns the highest round plus 1, or 1 when none is found.
    ''' </summary>
    Public Function NächsteRunde() As Short
        Dim DATUM As DatumTyp
        Dim n, Neu, Anzahl As Short
        Dim Turniername As String
        Dim Gefunden As Boolean

        Anzahl = LOF(1) / Len(DATUM)

        For n = 1 To Anzahl
            FileGet(1, DATUM, n)
            If DATUM.Datum <> "00.00.00" Then
                Gefunden = True
                Turniername = Trim(DATUM.Turnier)
                If Sprache = "D" Then
                    Neu = InStr(Turniername, ". Runde")
                    ' Requiring a position above 1 ensures there is some text before ". Runde" to
                    ' parse as the number.
                    If Neu > 1 Then
                        Neu = Val(Left(Turniername, Neu - 1))
                        If Neu > NächsteRunde Then
                            NächsteRunde = Neu
                        End If
                    End If
                ElseIf Sprache = "E" Then
                    Neu = InStr(Turniername, "Round")
                    If Neu = 1 Then
                        ' Dropping the five characters of "Round" leaves " 4", which Val reads as
                        ' 4.
                        Neu = Val(Right(Turniername, Len(Turniername) - 5))
                        If Neu > NächsteRunde Then
                            NächsteRunde = Neu
                        End If
                    End If
                End If
            End If
        Next n

        NächsteRunde = NächsteRunde + 1
    End Function

    ''' <summary>
    ''' Unlike TeamName_Nr, this stops at the first zero player number. Each name comes from
    ''' SpielerName via commandC, shortened by KurzName.
    ''' </summary>
    Public Function TeamName(ByRef TeamNr As Short, ByRef SpNr() As Short, ByRef ZTrenn As String) As String
        Dim I As Short

        TeamName = ""
        For I = 0 To 3
            If SpNr(I) = 0 Then Exit For
            TeamName = TeamName & KurzName(SpielerName(SpNr(I))) & ZTrenn
        Next I
        If TeamName <> "" Then TeamName = Left(TeamName, Len(TeamName) - Len(ZTrenn))
    End Function

    ''' <summary>
    ''' Returns False when HoleSpielerdaten fails, leaving H1 unchanged. Otherwise, H1 is the
    ''' playing handicap, or 0 for a Stamm of -100 or below.
    ''' </summary>
    Public Function berechneTHcp(ByRef H1 As Single, ByRef Stamm_NR As Single, ByRef Alter_NR As Short, ByRef Geschlecht_NR As Short, _
    ByRef PNr As Short, ByRef NK As Short, ByRef AK As Short, ByRef SpA As String, ByRef MitPro As Boolean, Tage As DatumTyp) As Boolean
        Dim Plz As PlatzZuordnungsTyp

        berechneTHcp = True
        If Not HoleSpielerdaten(Stamm_NR, Alter_NR, Geschlecht_NR, PNr, NK, AK, SpA, True) Then

            berechneTHcp = False
            Exit Function
        End If
        HolePlatzDat(PNr, Plz)
        If Stamm_NR > -100 Then
            ' Stamm_NR is capped at HandiMax/10; for example, 540 caps at 54.0. Because Stamm_NR
            ' is ByRef, the cap also changes the caller's value.
            Stamm_NR = IIf(Stamm_NR > Einstellung.HandiMax / 10, Einstellung.HandiMax / 10, Stamm_NR)
            H1 = TurnierHandisMax(Stamm_NR, Tage.StammIndivMax)
            H1 = Handi_Wert(H1, Geschlecht_NR, Tage, Plz, MitPro)

            If Tage.Turnierart <> 7 Then
                ' Scaled by the ratio RG(1)/RG(2) for every tournament type except 7; for example,
                ' 20 with 3/4 gives 15 before RechtsHalbOffen.
                H1 = RechtsHalbOffen(H1 * Tage.RG(1) / Tage.RG(2), 1)
            End If
            H1 = TurnierHandisMax(H1, Tage.HandiIndivMax)
        Else
            H1 = 0
        End If

    End Function

    ''' <summary>
    ''' Handles a pair of players. The copy is sorted together with the index array A. Then Hcp(0)
    ''' is scaled by Einstellung_low percent and Hcp(1) by Einstellung_high percent, while values of
    ''' -100 or below stay unscaled. For example, 20 at 60 percent becomes 12.
    ''' </summary>
    Public Sub berechneTHcpRest(ByRef THcp() As Single, ByRef SpNr() As Short, Einstellung_low As Integer, Einstellung_high As Integer, Tage_HandiViererMax As Single)
        ' Hcp is a copy of THcp, so sorting and scaling Hcp leave THcp untouched until the
        ' write-back.
        Dim Hcp() As Single = CType(THcp.Clone(), Single())
        Dim I As Short
        Dim A(1) As Short

        ' A starts as 0, 1, so after sorting it records each value's position.
        For I = 0 To 1
            A(I) = I
        Next I

        Sortiere_SingleM(0, 1, Hcp, A, 1)

        If Hcp(0) > -100 Then
            Hcp(0) = Hcp(0) * Einstellung_low / 100
        End If

        If Hcp(1) > -100 Then
            Hcp(1) = Hcp(1) * Einstellung_high / 100
        End If

        For I = 0 To 1
            ' THcp(I) takes the scaled value at A(I), converted by cintKor, before the Vierer cap
            ' is applied.
            THcp(I) = cintKor(Hcp(A(I)))
        Next I
        ViererAddHandiMax(SpNr, THcp, Tage_HandiViererMax)
    End Sub


End Module
