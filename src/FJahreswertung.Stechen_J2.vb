' Breaks ties among a block of players taken from Laufalt. Players are appended one by one to
' Laufneu, with their ranks in Rangfolge and the running position counter G. Stechen_J2 compares
' stored results column by column from Turnierzahl downward, while Stechen_J2P first orders each
' player's own results with SortiereFeld and compares best, second best and so on. A unique leader
' is placed and the search restarts, and a tie drops everyone behind the tied group and moves to
' the next column. Reihenfolge separately fills one player's row of tie-break holes.
Option Strict Off
Option Explicit On

Imports Word = Microsoft.Office.Interop.Word
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' When True, Reihenfolge picks holes by matching Schwierig values; when False it counts back
	''' from the last hole.
	''' </summary>
	Private Stech3_Checked As Boolean

    ''' <summary>
    ''' Ranks players Laufalt(i1) to Laufalt(j1-1) and advances G once per placed player. It stops
    ''' early once G reaches AnzahlGewinner.
    ''' </summary>
    Private Sub Stechen_J2(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufalt() As Short, ByRef Laufneu() As Short, ByRef Ergebnis(,) As Single, ByRef Turnierzahl As Short, ByRef Lauf As Short, ByRef Rangfolge() As Short, ByVal SpArt As String, ByVal Version As String, ByRef Nummer() As Short, ByRef EinzelStamm() As Single, ByRef a As String)
        Dim AnzahlBewerber As Short = j1 - i1
        Dim AnzahlStechbewerber, von, bis, i, j, k, Gefunden, m As Short
        Dim Ergebnisse() As Single
        Dim Lauf2(), Status() As Short
        Dim Bewerber1, Turnierzahl1 As Short

        ' Status is indexed by player number, so every number in Laufalt must be at most Lauf.
        ReDim Lauf2(Lauf)
        ReDim Status(Lauf)
        ReDim Ergebnisse(AnzahlBewerber)

        ' With "J1" the columns from Turnierzahl down to 0 are compared. Otherwise only column
        ' Turnierzahl is compared before a remaining tie goes to StechenE.
        Turnierzahl1 = IIf(Version = "J1", 0, Turnierzahl)
        bis = Multi(SpArt)
        Bewerber1 = 0
        For i = i1 To j1 - 1
            Bewerber1 = Bewerber1 + 1
            Lauf2(Bewerber1) = Laufalt(i)
        Next

        Gefunden = 0

        ' Status 1 means placed, 2 means behind the current tie for this pass only, and 0 means
        ' still in contention. Each pass restarts at the latest column.
        Do
            AnzahlStechbewerber = AnzahlBewerber
            For m = Turnierzahl To Turnierzahl1 Step -1

                For i = 1 To AnzahlStechbewerber
                    ' Under the bis-scaled comparison below, these fillers compare as 8000·bis²
                    ' and 9000·bis². Excluded players therefore fall behind placed ones, and both
                    ' fall behind smaller scaled scores.
                    If Status(Lauf2(i)) = 1 Then
                        Ergebnisse(i) = 8000 * bis
                        If Gefunden = AnzahlStechbewerber Then Exit Do
                    ElseIf Status(Lauf2(i)) = 2 Then
                        Ergebnisse(i) = 9000 * bis
                    Else
                        Ergebnisse(i) = Ergebnis(Lauf2(i), m)
                    End If
                Next


                MODULE1.Arraysort(1, AnzahlStechbewerber, Ergebnisse, Lauf2, 1, bis)
                ' j ends as the size of the leading group of equal values. If the sort leaves 70,
                ' 70, 72, the loop exits at j = 2. A single player skips the loop, which leaves j
                ' = 1.
                For j = 1 To AnzahlStechbewerber - 1
                    If Ergebnisse(j) * bis < Ergebnisse(j + 1) * bis Then Exit For
                Next

                ' A unique leader takes the next position, and Continue Do restarts from the
                ' latest column for the players still unplaced.
                If j = 1 Then
                    G = G + 1
                    Status(Lauf2(j)) = 1
                    Laufneu(G) = Lauf2(j)
                    Rangfolge(G) = G
                    Gefunden = Gefunden + 1
                    If G = AnzahlGewinner Or Gefunden >= AnzahlStechbewerber Then Exit Do
                    Continue Do
                Else
                    ' Players behind the tied leaders are excluded until the pass ends, so later
                    ' columns only separate the tied group.
                    For k = j + 1 To AnzahlBewerber
                        If Status(Lauf2(k)) = 0 Then Status(Lauf2(k)) = 2
                    Next

                End If
            Next

            ' Columns are exhausted, so every player still at status 0 is tied and shares rank
            ' von.
            von = G + 1

            If Version = "J1" Then
                For j = 1 To AnzahlStechbewerber
                    If Status(Lauf2(j)) < 1 Then
                        G = G + 1
                        Status(Lauf2(j)) = 1
                        Laufneu(G) = Lauf2(j)
                        Rangfolge(G) = von
                        Gefunden = Gefunden + 1
                    End If
                    If Status(Lauf2(j)) = 2 Then Status(Lauf2(j)) = 0
                Next
                If Gefunden >= AnzahlStechbewerber Then Exit Do
            Else
                ' Exclusions are cleared afterwards so that the next pass reconsiders those
                ' players.
                Call StechenE(1, j + 1, G, Gefunden, Status, Lauf2, AnzahlGewinner, Laufalt, Laufneu, Turnierzahl, Lauf, Rangfolge, SpArt, a, Nummer, EinzelStamm)
                For j = 1 To AnzahlStechbewerber
                    If Status(Lauf2(j)) = 2 Then Status(Lauf2(j)) = 0
                Next
                If Gefunden >= AnzahlStechbewerber Then Exit Do
            End If
        Loop
    End Sub


    ''' <summary>
    ''' The column count comes from Gruppengröße rather than from tournament numbers, and Status is
    ''' sized by Anzahl.
    ''' </summary>
    Private Sub Stechen_J2P(ByRef i1 As Short, ByRef j1 As Short, ByRef G As Short, ByRef AnzahlGewinner As Short, ByRef Laufalt() As Short, ByRef Laufneu() As Short, ByRef Ergebnis(,) As Single, ByRef Rangfolge() As Short, ByVal SpArt As String, ByRef a As String, ByVal Gruppengröße As Short, ByVal gewerteteErgebnisse As Short, ByVal Anzahl As Short, ByVal Version As Short)
        Dim AnzahlBewerber As Short = j1 - i1
        Dim AnzahlStechbewerber, von, bis, i, j, k, Gefunden, m As Short
        Dim Ergebnisse() As Single
        Dim Lauf2(), Status() As Short
        Dim Bewerber1, Turnierzahl1 As Short
        Dim x(,) As Single

        ' Status is indexed by player number, so player numbers must not exceed Anzahl.
        ReDim Lauf2(AnzahlBewerber)
        ReDim Status(Anzahl)
        ReDim Ergebnisse(AnzahlBewerber)

        ' Version 0 compares all Gruppengröße sorted results. Otherwise the last
        ' gewerteteErgebnisse columns are left out.
        Turnierzahl1 = IIf(Version = 0, Gruppengröße, Gruppengröße - gewerteteErgebnisse)
        ReDim x(Anzahl, Gruppengröße - 1)
        bis = Multi(SpArt)
        Bewerber1 = 0
        For i = i1 To j1 - 1
            Bewerber1 = Bewerber1 + 1
            Lauf2(Bewerber1) = Laufalt(i)
        Next

        ' Rows are copied into x so that sorting each player's results leaves Ergebnis unchanged.
        For i = 1 To Bewerber1
            For j = 0 To Gruppengröße - 1
                x(Lauf2(i), j) = Ergebnis(Lauf2(i), j)
            Next
        Next
        For i = 1 To Bewerber1
            Call SortiereFeld(0, Gruppengröße - 1, x, Lauf2(i), bis)
        Next

        Gefunden = 0

        Do
            AnzahlStechbewerber = AnzahlBewerber
            ' Column 0 holds each player's best result after SortiereFeld, so m = 0 compares best
            ' against best.
            For m = 0 To Turnierzahl1 - 1

                For i = 1 To AnzahlStechbewerber
                    If Status(Lauf2(i)) = 1 Then
                        Ergebnisse(i) = 8000 * bis
                        If Gefunden = AnzahlStechbewerber Then Exit Do
                    ElseIf Status(Lauf2(i)) = 2 Then
                        Ergebnisse(i) = 9000 * bis
                    Else
                        Ergebnisse(i) = x(Lauf2(i), m)
                    End If
                Next

                Call MODULE1.Arraysort(1, AnzahlStechbewerber, Ergebnisse, Lauf2, 1, bis)

                For j = 1 To AnzahlStechbewerber - 1
                    If Ergebnisse(j) * bis < Ergebnisse(j + 1) * bis Then Exit For
                Next

                If j = 1 Then
                    G = G + 1
                    Status(Lauf2(j)) = 1
                    Laufneu(G) = Lauf2(j)
                    Rangfolge(G) = G
                    Gefunden = Gefunden + 1
                    If G = AnzahlGewinner Or Gefunden >= AnzahlStechbewerber Then Exit Do
                    Continue Do
                Else
                    ' j is reused as the loop variable, starting one past the tied group.
                    For j = j + 1 To AnzahlBewerber
                        If Status(Lauf2(j)) = 0 Then Status(Lauf2(j)) = 2
                    Next

                End If
            Next

            von = G + 1

            ' All players still at status 0 share rank von, and those at status 2 return to
            ' contention for the next pass.
            For j = 1 To AnzahlStechbewerber
                If Status(Lauf2(j)) < 1 Then
                    G = G + 1
                    Status(Lauf2(j)) = 1
                    Laufneu(G) = Lauf2(j)
                    Rangfolge(G) = von
                    Gefunden = Gefunden + 1
                End If
                If Status(Lauf2(j)) = 2 Then Status(Lauf2(j)) = 0
            Next
            If Gefunden >= AnzahlStechbewerber Then Exit Do

        Loop
    End Sub

    ''' <summary>
    ''' Selection sort of row Wert over columns von to bis by value times Kor. With Kor = 1 the row
    ''' 3, 1, 2 becomes 1, 2, 3, and with Kor = -1 it becomes 3, 2, 1.
    ''' </summary>
    Private Sub SortiereFeld(ByRef von As Short, ByRef bis As Short, ByRef Array1(,) As Single, ByVal Wert As Short, ByRef Kor As Short)
        Dim i, j, m As Short
        Dim x, y As Single

        For i = von To bis - 1
            m = i
            y = Array1(Wert, i)
            For j = i + 1 To bis
                If Array1(Wert, j) * Kor < y * Kor Then
                    m = j
                    y = Array1(Wert, j)
                End If
            Next
            x = Array1(Wert, i)
            Array1(Wert, i) = Array1(Wert, m)
            Array1(Wert, m) = x
        Next
    End Sub


    ''' <summary>
    ''' Writes nine hole indices into row SpNr of StechLoch.
    ''' </summary>
    Private Sub Reihenfolge(ByRef SpNr As Object, ByRef StechLoch(,) As Short, ByRef Schwierig() As Short, ByVal _9Lochturnier As Boolean)
        Dim i As Short
        Dim j As Short
        Dim m As Short
        Dim anzLöcher As Short
        Dim Folge As Object

        m = IIf(Stech3_Checked, 0, 1)
        anzLöcher = IIf(_9Lochturnier, 8, 17)
        Folge = New Object() {1, 18, 3, 16, 5, 14, 7, 12, 9}
        If m = 0 Then
            For i = 0 To 8
                For j = 0 To 17
                    ' Each Folge value takes the first hole whose Schwierig matches it. If no hole
                    ' matches, the entry keeps its earlier value.
                    If Schwierig(j) = Folge(i) Then
                        StechLoch(SpNr, i) = j
                        Exit For
                    End If
                Next
            Next
        Else
            ' Counts back from the last hole index: 17 down to 9 for eighteen holes, 8 down to 0
            ' for nine.
            For i = 0 To 8
                StechLoch(SpNr, i) = anzLöcher - i
            Next
        End If
    End Sub
End Class
