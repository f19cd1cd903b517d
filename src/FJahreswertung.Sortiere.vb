Option Strict Off
Option Explicit On
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	
    Public Sub Arraysort(ByRef von As Short, ByRef bis As Short, ByRef Laufneu As Short, ByRef Array1(,) As Single, ByRef Kor As Short)
        '---------------------------------------------------------------------------------------------------
        ' sorts the array of Array1 in increasing or decreasing order
        ' Kor = 1: sortieren von klein nach groß
        ' Kor = -1: sortieren von groß nach klein
        '---------------------------------------------------------------------------------------------------
        Dim Puffer As Single
        Dim i As Short
        Dim j, m, Min As Short
        Dim n As Single

        m = von

        ' This is a selection sort over positions von to bis of row Laufneu only. Multiplying by
        ' Kor turns the ascending comparison into a descending one. The sort is not stable.
        For i = m To bis - 1
            Min = i
            n = Array1(Laufneu, i)
            For j = i + 1 To bis
                If Array1(Laufneu, j) * Kor < n * Kor Then
                    Min = j
                    n = Array1(Laufneu, j)
                End If
            Next j
            Puffer = Array1(Laufneu, i)
            Array1(Laufneu, i) = Array1(Laufneu, Min)
            Array1(Laufneu, Min) = Puffer
        Next i
    End Sub

    Private Sub HoleTeamNrn(ByRef TeamNummer() As Short)
        Dim i As Integer
        Dim Reader As System.Data.OleDb.OleDbDataReader

        ' holt die Teamliste
        commandC.CommandText = "SELECT TeamNr From Teamlist where FileNr = " & Val(File) & ""
        Reader = commandC.ExecuteReader
        Do While Reader.Read
            ' Team numbers are stored from index 1, and index 0 is never written.
            i = i + 1
            TeamNummer(i) = Reader.Item("TeamNr")
        Loop

        Reader.Close()

    End Sub

    Private Sub HoleTeamNamen(ByRef Turnierart As Short, ByRef Datum As String, ByRef TeamNummer As Short, ByRef TeamNamen() As String, ByRef TeamHandi() As Single, ByRef EinzelStamm() As Single, ByRef EinzelNr As Short, ByRef StatusPro() As Boolean, ByRef Teamzahl As Short, Optional ByVal MitClub As Boolean = False, Optional ByRef Club() As String = Nothing)
        Dim i As Short
        Dim Clubname As String

        ' tragts Teamnamen in ein Feld TeamNamen(3) in der Reihenfolge der Nr 
        command.CommandText = "Select Stamm, TeamNr_0, TeamNr_1, TeamNr_2, TeamNr_3, " & "TeamHandi_0, TeamHandi_1, TeamHandi_2, TeamHandi_3 from Jahr where FileNr = " & Val(File) & " and Nr = " & CStr(TeamNummer) & ""

        dataReader = command.ExecuteReader
        Do While dataReader.Read
            ' The slots are filled in order up to the first empty member (TeamNr 0 or less).
            ' Teamzahl is then the count of filled slots, 0 to 4. If no row matches, Teamzahl is
            ' left unchanged.
            For i = 0 To 3
                If dataReader.Item("TeamNr_" & i.ToString) > 0 Then
                    TeamNamen(i) = NameVonNr(dataReader.Item("TeamNr_" & i.ToString), Clubname, 0, 0, StatusPro(i), 0, False)
                    ' Club is written only when MitClub is set, so the array must be passed in
                    ' that case.
                    If MitClub Then
                        Club(i) = Clubname
                    End If
                    ' Per-member handicaps are used only for tournament type 6 with the first
                    ' combo choice. The second choice gives every member the single handicap
                    ' EinzelStamm(EinzelNr). Otherwise the row's Stamm is used.
                    If (Turnierart = 6) And (Combo1.SelectedIndex = 0) Then
                        TeamHandi(i) = dataReader.Item("TeamHandi_" & i.ToString)
                    ElseIf Combo1.SelectedIndex = 1 Then
                        TeamHandi(i) = EinzelStamm(EinzelNr)
                    Else
                        TeamHandi(i) = dataReader.Item("Stamm")
                    End If
                Else
                    Exit For
                End If
            Next i
            Teamzahl = i
        Loop

        dataReader.Close()

    End Sub

    Private Sub Kopiere(ByRef NurSpieler As Boolean, ByRef Anzahl As Short, ByRef Nummer() As Short, ByVal NegativeRangNr As Boolean)
        Dim Satz As DatumTyp
        Dim Platz As PlatzZuordnungsTyp
        Dim Sortarr(,) As Short
        Dim SortTag1(,) As Short
        Dim SortTag2(,) As Short
        Dim RGPunkte() As Short
        Dim i, m, sMFlag As Short
        Dim anzdat As Short
        Dim Dateilauf() As Short
        Dim Puffer(17) As Short

        Dim Sp(5) As Short

        Dim anzeigen As Boolean

        sMFlag = All("Poolfile")

        ' Wieviel Datensätze sind in der Datei
        anzdat = FileLen(DatumFile) / Len(Satz)

        ReDim Sortarr(Anzahl, anzdat)
        ReDim SortTag1(Anzahl, anzdat)
        ReDim SortTag2(Anzahl, anzdat)
        ReDim RGPunkte(18)
        Dim Anz(Anzahl) As Short

        ReDim Dateilauf(anzdat)
        ' Festlegen, ob ein Turnier oder mehr als 6 Spieler oder mehr als "GesamtSpt" Satz
        command.CommandText = "Select * from TurnierDat WHERE FileNr = " & Val(File)
        dataReader = command.ExecuteReader
        ' If TurnierDat has more than one row for the file, Sp and Puffer keep the values of the
        ' last row.
        Do While dataReader.Read
            For m = 0 To 5
                Sp(m) = dataReader.Item("Sp_" & m.ToString)
            Next
            For m = 0 To 17
                Puffer(m) = dataReader.Item("RG_" & m.ToString)
            Next
        Loop
        dataReader.Close()

        ' SELECT INTO fails if the table already exists, so any old Trashneu is dropped first. The
        ' error when there is none is ignored.
        command.CommandText = "DROP TABLE Trashneu"
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        ' erzeugen einer neuen Arbeitstabelle
        command.CommandText = "SELECT * INTO Trashneu " & "FROM Jahr WHERE FileNr = " & Val(File) & ""
        command.ExecuteNonQuery()

        ' die Datei den Turnieren entsprechen sortieren
        Turnierreihenfolge(DatumFile, Dateilauf, Nothing)
        ' feststellen, wie die Nummer zur Sortierung WE oder RG zustande kommt
        If TournamentWertArt = "W" Then
            ErzeugeRangPkt(RGPunkte)
        End If
        ' die sortierte Datei von vorne nach hinten abarbeiten
        FileOpen(1, DatumFile, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Satz))
        For i = 1 To LOF(1) / Len(Satz)
            ' Um die richtige Dateiposition festzustellen: 
            ' Bestimmen der Position des Records mit der Turniernummer j
            If Dateilauf(i) = 0 Then
                Exit For
            End If
            FileGet(1, Satz, Dateilauf(i))
            command.CommandText = "Select * From Trashneu WHERE TurnierNr = " & Satz.TurnierNr & ""
            dataReader = command.ExecuteReader
            Do While dataReader.Read
                anzeigen = Me.Prüfe(dataReader.Item("NR"), dataReader.Item("TurnierNr"), Satz.TurnierNr, Satz.Turnierart, dataReader.Item("Geschlecht"), dataReader.Item("AlterKlasse"), dataReader.Item("NettoKlasse"), NurSpieler, dataReader.Item("SpArt"), dataReader.Item("Pro"), dataReader.Item("MannNr"))

                If anzeigen = True Then
                    For m = 1 To Anzahl
                        ' The match uses Abs because a result that was marked as uncounted carries
                        ' a negated Nr.
                        If Nummer(m) = System.Math.Abs(dataReader.Item("NR")) Then Exit For
                    Next m
                    If m > Anzahl Then Continue Do
                    Anz(m) = Anz(m) + 1
                    SortTag1(m, Anz(m)) = dataReader.Item("TurnierNr")
                    SortTag2(m, Anz(m)) = dataReader.Item("NR")
                    ' von der DATEI holen!!!!
                    HolePlatzFile(Satz.TurnierNr, dataReader.Item("PNr"), Platz)
                    ' On 9-hole tournaments par is halved before the points are computed.
                    If Satz._9Lochturnier Then Platz.PPar = Platz.PPar / 2
                    If Flag = "N" Then
                        If TournamentWertArt = "W" Then

                            ' A result with status 3 scores 0 ranking points. Every other status
                            ' gets the game points plus the rank points for its place.
                            If dataReader.Item("Status") <> 3 Then
                                Sortarr(m, Anz(m)) = PktNettospiel(dataReader.Item("SpArt"), Platz.PPar, Sp, dataReader.Item("Status"), dataReader.Item("GesNettostamm"), dataReader.Item("GesPktNetto"), Satz._9Lochturnier) + RangPunkte(dataReader.Item("RangNettoSpart"), RGPunkte)
                            Else
                                Sortarr(m, Anz(m)) = 0
                            End If
                        Else
                            Select Case dataReader.Item("Status")
                                Case 1
                                    ' Status 1, 2 and 3 get 1000, 1010 and 1020, with the sign
                                    ' taken from Multi. In stroke mode ("Z", ascending) they are
                                    ' 1000, 1010 and 1020 and sort last. In the other modes
                                    ' (descending) they are -1000, -1010 and -1020 and also sort
                                    ' last, status 3 behind 2 behind 1.
                                    Sortarr(m, Anz(m)) = 1000 * Multi(TournamentWertArt)
                                Case 2
                                    Sortarr(m, Anz(m)) = 1010 * Multi(TournamentWertArt)
                                Case 3
                                    Sortarr(m, Anz(m)) = 1020 * Multi(TournamentWertArt)
                                Case Else
                                    Select Case dataReader.Item("SpArt")
                                        Case "Z"
                                            Sortarr(m, Anz(m)) = dataReader.Item("GesNettostamm")
                                        Case "S"
                                            Sortarr(m, Anz(m)) = dataReader.Item("GesPktNetto")
                                        Case Else
                                            Sortarr(m, Anz(m)) = dataReader.Item("GesPktNetto")
                                    End Select
                            End Select
                        End If 'Wertart "W"
                    Else ' Flag = "B"
                        If TournamentWertArt = "W" Then
                            If dataReader.Item("Status") <> 3 Then
                                Sortarr(m, Anz(m)) = PktBruttospiel(dataReader.Item("SpArt"), Platz.PPar, Sp, dataReader.Item("Status"), dataReader.Item("GesBrutto"), dataReader.Item("GesPktBrutto"), Satz._9Lochturnier) + RangPunkte(dataReader.Item("RangBruttoSpArt"), RGPunkte)
                            Else
                                Sortarr(m, Anz(m)) = 0
                            End If
                        Else
                            Select Case dataReader.Item("Status")
                                Case 1
                                    Sortarr(m, Anz(m)) = 1000 * Multi(TournamentWertArt)
                                Case 2
                                    Sortarr(m, Anz(m)) = 1010 * Multi(TournamentWertArt)
                                Case 3
                                    Sortarr(m, Anz(m)) = 1020 * Multi(TournamentWertArt)
                                Case Else
                                    ' When the course-rating adjustment is on, point games ("P")
                                    ' keep gross points and all other games use the adjusted
                                    ' result.
                                    If Satz.CrAusgleich Then
                                        Select Case dataReader.Item("SpArt")
                                            Case "P"
                                                Sortarr(m, Anz(m)) = dataReader.Item("GesPktBrutto")
                                            Case Else
                                                Sortarr(m, Anz(m)) = dataReader.Item("crErgebnis")
                                        End Select
                                    Else
                                        Select Case dataReader.Item("SpArt")
                                            Case "Z"
                                                Sortarr(m, Anz(m)) = dataReader.Item("GesBrutto")
                                            Case Else
                                                Sortarr(m, Anz(m)) = dataReader.Item("GesPktBrutto")
                                        End Select
                                    End If
                            End Select
                        End If 'Turnierwertart "W"
                    End If
                End If
            Loop
            dataReader.Close()
        Next i
        ' sortieren nach Rangfolge
        For i = 1 To sMFlag
            ' A player's results stay in the table only up to MFlag, sorted best first. Example:
            ' MFlag = 5 with 8 results keeps the best 5, and positions 6 to 8 are marked. Players
            ' with MFlag results or fewer are not touched.
            If MFlag + 1 <= Anz(i) Then
                ' MFLAG: wenn die eingeordnete Anzahl kleiner als MFlag ist,
                ' dann keine Punkte

                Sortiere(1, Anz(i), i, Sortarr, SortTag1, SortTag2, Multi(TournamentWertArt))
                For m = MFlag + 1 To Anz(i)
                    ' Uncounted results are either kept with a negated Nr, which the Abs match in
                    ' this routine still finds, or cut off by setting Nr to 0. The row is found by
                    ' TurnierNr and Nr, so that pair must be unique in Trashneu.
                    If NegativeRangNr Then
                        command.CommandText = "Update Trashneu set Nr = " & CShort(-SortTag2(i, m)) & " WHERE TurnierNr = " & SortTag1(i, m) & " and Nr = " & SortTag2(i, m) & ""
                        command.ExecuteNonQuery()
                    Else
                        command.CommandText = "Update Trashneu set Nr = 0 WHERE TurnierNr = " & SortTag1(i, m) & " and Nr = " & SortTag2(i, m) & ""
                        command.ExecuteNonQuery()
                    End If
                Next m
            End If
        Next i
        FileClose(1)

    End Sub

    Private Sub Sortiere_Int(ByRef von As Short, ByRef bis As Short, ByRef IArray() As Short, ByRef Tagarray() As Short, ByRef Kor As Short)
        '---------------------------------------------------------------------------------------------------
        ' sorts the array Tagarray by the values of IArray in increasing or decreasing order
        ' Kor = 1: sortieren von klein nach groß
        ' Kor = -1: sortieren von groß nach klein
        '---------------------------------------------------------------------------------------------------
        Dim i, PuffTag1, Min, j, m As Short
        Dim n As Short

        m = von

        ' This is an indirect sort. Only the order of the indices in Tagarray changes, and IArray
        ' is left as it is.
        For i = m To bis - 1
            Min = i
            n = IArray(Tagarray(i))
            For j = i + 1 To bis
                If IArray(Tagarray(j)) * Kor < n * Kor Then
                    Min = j
                    n = IArray(Tagarray(j))
                End If
            Next j
            PuffTag1 = Tagarray(i)
            Tagarray(i) = Tagarray(Min)
            Tagarray(Min) = PuffTag1
        Next i
    End Sub

    Private Sub Sortiere(ByRef von As Short, ByRef bis As Short, ByRef NR As Short, ByRef Array1(,) As Short, ByRef Tagarray1(,) As Short, ByRef Tagarray2(,) As Short, ByRef Kor As Short)
        '---------------------------------------------------------------------------------------------------
        ' sorts the array of Array1 in increasing or decreasing order
        ' In the case of any changement in the second dimension of the array
        ' all changements are carried out in the arrays Tagarray1 and Tagarray2
        ' Kor = 1: sortieren von klein nach groß
        ' Kor = -1: sortieren von groß nach klein
        '---------------------------------------------------------------------------------------------------
        Dim Puffer As Short
        Dim i, PuffTag1, PuffTag2, Min, j, m As Short
        Dim n As Short

        m = von

        ' This is a selection sort over positions von to bis of row NR. Every swap is repeated in
        ' both tag arrays, so tournament and player numbers stay aligned with their scores.
        For i = m To bis - 1
            Min = i
            n = Array1(NR, i)
            For j = i + 1 To bis
                If Array1(NR, j) * Kor < n * Kor Then
                    Min = j
                    n = Array1(NR, j)
                End If
            Next j
            Puffer = Array1(NR, i)
            Array1(NR, i) = Array1(NR, Min)
            Array1(NR, Min) = Puffer
            PuffTag1 = Tagarray1(NR, i)
            Tagarray1(NR, i) = Tagarray1(NR, Min)
            Tagarray1(NR, Min) = PuffTag1
            PuffTag2 = Tagarray2(NR, i)
            Tagarray2(NR, i) = Tagarray2(NR, Min)
            Tagarray2(NR, Min) = PuffTag2
        Next i

    End Sub

    Private Sub SortiereSingleE(ByRef von As Short, ByRef bis As Short, ByRef NR As Short, ByRef Array1(,) As Single, ByRef Kor As Short)
        '---------------------------------------------------------------------------------------------------
        ' sorts the array of Array1 in increasing or decreasing order
        ' Kor = 1: sortieren von klein nach groß
        ' Kor = -1: sortieren von groß nach klein
        '---------------------------------------------------------------------------------------------------
        Dim Puffer As Single
        Dim i As Short
        Dim j, m, Min As Short
        Dim n As Single

        m = von
        ' The same selection sort is used here. The current minimum is held as Single, so
        ' fractional values compare exactly.
        For i = m To bis - 1
            Min = i
            n = Array1(NR, i)
            For j = i + 1 To bis
                If Array1(NR, j) * Kor < n * Kor Then
                    Min = j
                    n = Array1(NR, j)
                End If
            Next j
            Puffer = Array1(NR, i)
            Array1(NR, i) = Array1(NR, Min)
            Array1(NR, Min) = Puffer
        Next i
    End Sub
    Private Sub Sortiere1(ByRef Anzahl1 As Short, ByRef Anzahl2 As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Single, ByRef Laufneu() As Short, ByRef Kor As Short, ByRef SpArt As String)
        '=========================================================================
        ' Sortierung der Gerangten für Laufreihenfolge
        ' alle die gleich sind, kriegen den gleichen Laufplatz
        '=========================================================================
        Dim i, j, GesteuerterLauf As Short
        Dim LaufPkt As Single
        Dim VergleichsPkt As Single
        Dim Sortarr() As Single
        Dim MaxArraynr As Short

        LaufPkt = 0
        For i = Anzahl1 To Anzahl2
            If Laufalt(i) > MaxArraynr Then MaxArraynr = Laufalt(i)
        Next i
        ' Sortarr is indexed by the entry numbers in Laufalt, not by position, so it is sized to
        ' the largest number in the range. Laufalt values must not be negative.
        ReDim Sortarr(MaxArraynr)
        ' Sortierarray definieren
        For i = Anzahl1 To Anzahl2
            ' In ascending order, values below -99 are moved behind all normal entries. Exactly
            ' -100 becomes 1000 and any other becomes 2000.
            If Kor = 1 And Gerangte(Laufalt(i)) < -99 Then
                If Gerangte(Laufalt(i)) = -100 Then
                    Sortarr(Laufalt(i)) = 1000
                Else
                    Sortarr(Laufalt(i)) = 2000
                End If
            Else
                Sortarr(Laufalt(i)) = Gerangte(Laufalt(i))
            End If
            ' prüfen, ob negative Werte vorliegen
            ' wenn ja, dann höchste Gerangte zu höchstem absoluten Wert setzen
            ' damit später die negativen Einträge Laufplätze vom absoluten Betrag
            ' erhalten sollen
            ' (z.B. ein totaler Meldeverzicht bei Unterbrechung, der mit Null
            ' bewertet wird, soll bei ausgeglichener Spielstärke einen hinteren
            ' Einstiegsplatz erhalten)
            If System.Math.Abs(LaufPkt) < System.Math.Abs(Sortarr(Laufalt(i))) Then
                LaufPkt = System.Math.Abs(Sortarr(Laufalt(i)))
            End If
        Next i

        'LaufPkt erhöhen, damit Sortiermöglichkeit für alle Einträge gegeben (auch wenn
        ' Einträge "0" oder sogar "negativ" vorliegen). 
        ' Bei Multiplikation mit "Kor" (=1 wenn Netto, weil erstes Gerangtes erhält dann 
        ' kleinste Punkte; -1 wenn Punkte bei Brutto verteilt werden, weil dann das höhere Gerangte
        ' höhere Punkte bekommen soll)
        LaufPkt = (LaufPkt + 1) * Kor

        ' Die Reihenfolge Anzahl1 bis Anzahl2 des Arrays mit den Reihenfolgen muß
        ' wie die im Arraay Laufalt() vorliegende Reihenfolge sein - dafür sorgt die 
        ' anschliessend ausgeführte Sortierung des Arrays Laufalt()
        For i = Anzahl1 To Anzahl2
            ' Die Arbeitsschleife Anzahl1 bis Anzahl2 für das Laufreihenfolgenarray läuft
            ' immer ab.
            ' Im Array "Gerangten" werden die ursprünglichen Rangfolgen von Anzahl1 bis Anzahl2
            ' durchgegangen und jeweils den Rängen dem Laufplatz zugewiesen.
            GesteuerterLauf = i
            VergleichsPkt = Sortarr(Laufalt(i))
            For j = Anzahl1 To Anzahl2
                ' With the strict comparison, among equal values the entry at i stays chosen.
                ' Otherwise the first equal one found wins.
                If i <> j Then
                    If Sortarr(Laufalt(j)) * Kor < VergleichsPkt * Kor Then
                        VergleichsPkt = Sortarr(Laufalt(j))
                        GesteuerterLauf = j
                    End If
                End If
            Next j
            Laufneu(i) = Laufalt(GesteuerterLauf)
            ' damit die weiteren gleichen belegt werden, bekommen die in sortarr(nr)
            ' gewonnenen Punkte neue höherer Punkte
            Sortarr(Laufalt(GesteuerterLauf)) = LaufPkt
        Next i
    End Sub

    ''' <summary>
    ''' "Z" (strokes) gives 1 for ascending order, so lower is better. Any other mode gives -1 for
    ''' descending order. The result is used both as the sort direction and as the sign of the
    ''' status values.
    ''' </summary>
    Public Function Multi(ByRef SpArt As String) As Short
        Return IIf(SpArt = "Z", 1, -1)
    End Function

    Private Sub Sortiere_SingleMB(ByRef Ende As Short, ByRef Rang(,) As M_ErgebnisSort, ByRef Tagarray As Short, ByVal Kor As Short)
        ' verschiebt AddMBs vom M-Turnier, bei denen alle Punkte = 0 sind,
        ' auf die letzten Plätze
        ' Rang (Tagarray, i).wert > Rang (Tagarray,j)
        '    wenn i < j dann kein verschieben nötig, 
        ' wenn i > j dann wechseln (werden gleichzeitig alle Platzgleichen getauscht, da immer ein Block von Rängen gleichzeitig kontrolliert wird

        Dim i As Short
        Dim j, Min As Short
        Dim n As M_ErgebnisSort
        Dim Puffer As M_ErgebnisSort


        ' Whole M_ErgebnisSort records are swapped, and positions start at 1. Ties keep no fixed
        ' order.
        For i = 1 To Ende - 1
            Min = i
            n = Rang(Tagarray, i)
            For j = i + 1 To Ende
                If Rang(Tagarray, j).Wert * Kor < n.Wert * Kor Then
                    Min = j
                    n = Rang(Tagarray, j)
                End If
            Next j
            Puffer = Rang(Tagarray, i)
            Rang(Tagarray, i) = Rang(Tagarray, Min)
            Rang(Tagarray, Min) = Puffer
        Next i
    End Sub

End Class
