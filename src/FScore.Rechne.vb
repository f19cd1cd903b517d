' When a score box loses focus, the form recalculates that hole: it finds the box's position in
' the Score array, passes par and RealStrich to Rechne, then refreshes totals through
' BerechneSummen unless MFlag is 50. Rechne reads record 1 of Datum.dat, colours the score, fills
' the netto box and, by the game type in label5(6).Tag, writes point values into PB and PN.
' Versetze_Handi reads the same record and hides the net, point and stroke columns for some
' tournament types in "Z" play. Score_Leave clears the shared Taste flag after each calculation.
Partial Friend Class FScore
    Inherits System.Windows.Forms.Form

	Private Sub Score_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Counter As Short
		Dim Feldindex As Short
        Dim Com As System.Windows.Forms.TextBox
        Dim PlPar, StrichWert As Short
        Dim KeinePkte As Boolean

        Com = sender

        'Position des eingegebenen Scores suchen
        For Counter = LBound(Score) To UBound(Score)
            ' If sender matches no box, Feldindex keeps its default 0 and hole 0 is recalculated.
            If Score(Counter) Is Com Then
                Feldindex = Counter
                Exit For
            End If
        Next Counter

        ' No calculation runs while MFlag is above 2 or a combo box holds focus.
        If MFlag > 2 Or Combofocus Then
        Else
            ' Both branches hand Rechne the par first and RealStrich second; only the local
            ' variable names are swapped.
            If LeerString(Score(Feldindex).Text) Or label5(6).Tag = "P" Then
                PlPar = Val(Par(Feldindex).Text)
                StrichWert = RealStrich(Feldindex)
                Rechne(Feldindex, PlPar, StrichWert, False)
                ' Totals are based on cell 4 of the first row in FSucheingabe.Grid1.
                If MFlag <> 50 Then BerechneSummen(FSucheingabe.Grid1.Rows(0).Cells(4).Value, False)
            ElseIf Not LeerString(Score(Feldindex).Text) Or label5(6).Tag = "P" Then
                StrichWert = Val(Par(Feldindex).Text)
                PlPar = RealStrich(Feldindex)
                Rechne(Feldindex, StrichWert, PlPar, False)
                If MFlag <> 50 Then BerechneSummen(FSucheingabe.Grid1.Rows(0).Cells(4).Value, False)
            End If
            Taste = False
            Score(Feldindex).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(15))
        End If

	End Sub

    Public Sub Rechne(ByRef Index As Short, ByRef PlPar As Short, ByRef Strich As Short, Optional ByRef KeinePkte As Boolean = False)
        Dim NettoWert As Short
        Dim NPkt As String
        Dim Letzte As String
        Dim Col As Short
        Dim NBPkt As String
        Dim LNPkt As Short
		
		Dim DateiNr As Integer
		
		Dim Datum As DatumTyp
		
		DateiNr = FreeFile()
        ' The record length comes from Len(Datum), so record 1 maps onto one DatumTyp.
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(DateiNr, Datum, 1)
        FileClose(DateiNr)
		
		' On a short course, holes flagged 1 are skipped and keep their previous boxes.
		If Datum.ShortCourse And Datum.ShortHoles(Index) = 1 Then Exit Sub
		
        Letzte = Strings.Left(LTrim(label5(9).Tag), 4)
		' Example: score 6 with 2 strokes gives a net of 4.
		NettoWert = Val(Score(Index).Text) - Strich
		
        netto(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
        ' Red (QBColor 12) marks a played hole under par; everything else is blue (QBColor 9).
        If Val(Score(Index).Text) < PlPar And Val(Score(Index).Text) > 0 Then
            Score(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
        Else
            Score(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(9))
        End If
		
		If NettoWert <= 0 And Val(Score(Index).Text) > 0 Then
			netto(Index).Text = " 0"
		Else
			netto(Index).Text = SchreibScore((NettoWert), True)
		End If
		
		If Val(Score(Index).Text) > 0 Then
			Select Case label5(6).Tag
                Case "Z", "S"
                    ' Example: par 4, score 5, Strich 1 gives NPkt 4+2-5+1 = 2 and NBPkt 1.
                    NPkt = (PlPar + 2 - Val(Score(Index).Text) + Strich).ToString
                    NBPkt = (PlPar + 2 - Val(Score(Index).Text)).ToString
                    If NPkt <= "0" Then NPkt = ""
                    If NBPkt <= "0" Then NBPkt = ""
                Case "P"
                    ' Example: par 4, score 4, Strich 1 gives LNPkt 1, so "+"; Col is 0, so NBPkt
                    ' stays unset and PB ends up empty.
                    LNPkt = (PlPar - Val(Score(Index).Text) + Strich)
                    Col = (PlPar - Val(Score(Index).Text))
                    If (LNPkt < 0 Or Val(Score(Index).Text) = 0) Then NPkt = "-"
                    If (LNPkt > 0) Then NPkt = "+"
                    If (Col < 0 Or Val(Score(Index).Text) = 0) Then NBPkt = "-"
                    If (Col > 0) Then NBPkt = "+"
            End Select
		End If

        ' A zero or empty score is blanked in "Z" play; in other modes it shows "-" only when
        ' Taste is set.
        If Val(Score(Index).Text) = 0 Then
            Select Case label5(6).Tag
                Case "Z" 'Zählspiel
                    Score(Index).Text = ""
                Case Else
                    If Taste Then Score(Index).Text = "-"
            End Select
            If label5(6).Tag = "P" Then
                If Taste Then NBPkt = "-"
                If Taste Then NPkt = "-"
            Else
                NBPkt = ""
                NPkt = ""
            End If
        End If

        ' Callers pass KeinePkte True to update score and net without touching the point boxes.
        If KeinePkte = False Then
            PB(Index).Text = NBPkt
            PN(Index).Text = NPkt
        End If
    End Sub
    '*************
	Public Sub Versetze_Handi(ByRef SpArt As String)
        Dim DateiNr As Integer
        Dim Datum As DatumTyp
        Dim Counter As Short

        DateiNr = 1
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(DateiNr, Datum, 1)
        FileClose(DateiNr)

        ' And binds tighter than Or, so ScrTeamHcpKomma applies only to Turnierart 7; types 3 and
        ' 5 hide columns regardless.
        If (Datum.Turnierart = 3 Or Datum.Turnierart = 5 Or Datum.Turnierart = 7 And Datum.ScrTeamHcpKomma) And SpArt = "Z" Then
            Label25.Visible = False
            Label27.Visible = False
            Label23.Visible = False
            Label26.Visible = False
            Label18.Visible = False
            Label22.Visible = False
            Label17.Visible = False
            Label19.Visible = False
            Label21.Visible = False
            Label28.Visible = False
            Label29.Visible = False
            ' The loop is inclusive, covering indices 0 through Zahllöcher.
            For Counter = 0 To Zahllöcher
                netto(Counter).Visible = False
                PB(Counter).Visible = False
                PN(Counter).Visible = False
                Strich(Counter).Visible = False
            Next
        End If
    End Sub

	''' <summary>
	''' Clicking NA runs no code.
	''' </summary>
	Private Sub NA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NA.Click
	End Sub
End Class
