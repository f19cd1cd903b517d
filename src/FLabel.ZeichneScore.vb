' Draws one 18-row score card onto a print page at a position chosen by proseite and the margin
' rectangle RechteckL. The card origin (o_Sc, L_Sc) is set first, and every line and text call is
' then placed relative to it: header, a 130 by 154 frame with its grid, per-row numbers with par
' and stroke marks, front, back and total sums of Par, and a footer. When a counter applies and is
' found in GridStart, a second stroke column is computed from that counter's handicap and course
' data. The pens are disposed in Finally, so early exits also release them.
Option Strict Off
Option Explicit On

Imports Word = Microsoft.Office.Interop.Word
Imports VB = Microsoft.VisualBasic
Imports MSWORDFORMAT = Microsoft.VisualBasic.Compatibility.VB6
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Its Top and Left are converted with Zoll100toMM and used to shift the card origin.
    ''' </summary>
    Dim RechteckL As RectangleF
    ''' <summary>
    ''' Top and left origin of the card currently drawn, plus the page dimensions used to split the
    ''' page into two halves.
    ''' </summary>
    Dim o_Sc, L_Sc, DinA4Breite, DinA4Höhe As Single
    Public WithEvents RB_A4 As System.Windows.Forms.RadioButton
    Friend WithEvents TextScorekarte As System.Windows.Forms.TextBox
    Public WithEvents CheckZähler As System.Windows.Forms.CheckBox
    Public WithEvents CheckStriche As System.Windows.Forms.CheckBox
    '**************************************************************************
    ' Einen Score  aufs Label zeichnen
    '**************************************************************************
    Sub ZeichneScore(ByVal ev As Printing.PrintPageEventArgs, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef Hcp As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche() As Short, ByRef Laufz As Short, ByRef Zähler() As String, ByRef ZählerSpArt() As String, ByRef NrInStartliste As Short, ByVal NurEinzel As Boolean, ByVal SpArt As String)
        Dim Summe1, Summe2 As Short
        Dim hpar As MODULE1.PlatzZuordnungsTyp
        Dim hpsum, Hori, i As Short
        Dim Eingesetzt As Boolean
        Dim SummePattern As Single
        Dim kPen As Pen
        Dim zPen As New Pen(Color.Black, 0.1)
        Dim Pen1 As New Pen(Color.Black, 0.4)
        Dim dot As Boolean = True
        Dim stricherahmen As Pen = New Pen(Color.Black, 0.1)
        ' Dashed pen for the cut line drawn between two cards on one page.
        stricherahmen.DashPattern = New Single() {4, 2, 1, 3}
        Try
        Dim Y1 As Single
        Y1 = DinA4Höhe - 130 'y1= obere Zeile  0 = oberstes Blatt
        Dim a, b As String
        Dim ahcap As Boolean

        ' Picks the counter for this entry: the next start list entry, or entry 0 when this is the
        ' last one (NrInStartliste 2 with Laufz 3 gives index 3; 3 with 3 gives index 0). If
        ' either value is negative, a and b stay unset, so the GridStart lookup below finds
        ' nothing.
        If NrInStartliste > -1 And Laufz > -1 Then
            If NrInStartliste < Laufz Then
                a = Zähler(NrInStartliste + 1)
                b = ZählerSpArt(NrInStartliste + 1)
            Else
                a = Zähler(0)
                b = ZählerSpArt(0) 'Es ist noch ein weiteres Konto dran, dann erster Block
            End If
        End If

        ' The card top sits 27 units down, less the converted top margin.
        o_Sc = 27 - RechteckL.Top * Zoll100toMM
        ' Card 1 goes in the left half. With the A4 option it is centred in that half: for a page
        ' height of 297, (148.5 - 130) / 2 = 9.25, less half the left margin.
        If proseite = 1 Then
            If RB_A4.Checked Then
                L_Sc = (DinA4Höhe / 2 - 130) / 2 - RechteckL.Left / 2 * Zoll100toMM
                ' The vertical line at half of DinA4Höhe running to DinA4Breite shows the page is
                ' used in landscape.
                ev.Graphics.DrawLine(stricherahmen, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else
            ' Card 2 is centred the same way in the right half, so it starts at half the page
            ' height plus the same free space.
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If

        ÜberschriftS(ev, o_Sc, L_Sc, ahcap, dot, Datum)

        ' A smaller font for more than two participants keeps the name and handicap line short. In
        ' DZeile's text, "#" ends each field, and the comma list gives one x offset per field.
        DZeile(ev, IIf(Teilnehmer <= 2, 12, 10), o_Sc - 9, SName & Hcp & "#", "0,", "L", dot) 'Damit die dritte Zeile kleiner ist
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L")
        ' Frame of the whole card; the rows and columns below stay within 130 by 154.
        ev.Graphics.DrawRectangle(Pen1, L_Sc, o_Sc, 130, 154)
        'Jetzt Felder zeichnen: senkrechte Linien alle 12, 24,36,94,106,118
        'ausser ganz außen  50,66,  8*133   130 listen einsetzen 
        LinieL_Sc(ev, zPen, o_Sc, 154 + o_Sc, "12,24,36,94,106,118,")
        LinieL_Sc(ev, Pen1, o_Sc, 154 + o_Sc, "50,66,82,")
        SummePattern = 3 'start der Musterung
        ' Row pitch is 6.5 (6.05 + 0.45), so the lines fall at 9.5, 16, … 61.5. Only the first,
        ' which closes the header, is thick.
        For i = 1 To 9
            SummePattern += 6.05 + 0.45
            If i = 1 Then
                kPen = Pen1
            Else
                kPen = zPen
            End If
            LinieQ_Sc(ev, kPen, L_Sc, L_Sc + 130, KiPQ(SummePattern) & ",")
        Next i

        ' The thick lines at 68 and 75 enclose the "out" subtotal row between front and back nine.
        LinieQ_Sc(ev, Pen1, L_Sc, L_Sc + 130, "68,")  'noch die inout linie einsetzen
        LinieQ_Sc(ev, Pen1, L_Sc, L_Sc + 130, "75,")

        'Interlinien noch durchziehen
        SummePattern = 75
        ' Back-nine lines continue from 75 at the same pitch: 81.5 up to 127.
        For i = 1 To 8
            SummePattern += 6.05 + 0.45
            LinieQ_Sc(ev, zPen, L_Sc, L_Sc + 130, KiPQ(SummePattern) & ",")
        Next i

        ' These bound the rows for the "in" sum, the repeated "out" sum and the total.
        LinieQ_Sc(ev, Pen1, L_Sc, L_Sc + 130, "133.5,")
        LinieQ_Sc(ev, zPen, L_Sc, L_Sc + 130, "140,")
        LinieQ_Sc(ev, Pen1, L_Sc, L_Sc + 130, "146.5,")

        DZeile(ev, 12, o_Sc + 2.5, MODULE1.res("247") & "#Par#", "18.5,30,", "M") 'jetzt die rechte und linke Kopfzeile schreiben
        DZeile(ev, 12, o_Sc + 0.5, MODULE1.res("214") & "#Score#", "6,58,", "M")
        ' The counter column header appears when the counter option is checked or when the card is
        ' not individual; a may be unset here.
        If CheckZähler.CheckState = CheckState.Checked Or (NurEinzel = False) Then
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#" & MODULE1.res("92") & "#" & Kürzel(a) & "#", "6,58,112,", "M")
        Else
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#" & MODULE1.res("92") & "#", "6,58,", "M")
        End If
        DZeile(ev, 8, o_Sc + 2.0, MODULE1.res("479") & "#", "112,", "M")
        DZeile(ev, 8, o_Sc + 71, MaxT(ev, 8, 35, Name2_9, False) & "#", "6,", "M")
        'jetzt die ine out Spalteneinträge 
        DZeile(ev, 12, o_Sc + 69, "out#", "42.5,", "M")
        DZeile(ev, 12, o_Sc + 134.5, "in#", "42.5,", "M")
        'jetzt in der 20. Spalte die Summen, auch nur in den Sumenzeile
        DZeile(ev, 12, o_Sc + 141, "out#", "42.5,", "M")
        DZeile(ev, 12, o_Sc + 148, "total#", "42.5,", "M")
        'jetzt Einträge in den Zeilen von 1 zu 18 vornehmen
        SummePattern = -6.05 - 0.45
        ' Starting at -6.5 makes row i land at o_Sc + 10.5 + 6.5·(i - 1), for example 62.5 for row
        ' 9.
        For i = 1 To 9
            SummePattern += 6.05 + 0.45 'Pattern liegt um ein rah bei Dxf bis 12.5 auf gleicher höhe
            DZeile(ev, 12, o_Sc + 11 + SummePattern, NR(i - 1).ToString & "#", "6,", "M", dot)
            DZeile(ev, 12, o_Sc + 10.5 + SummePattern, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,42,", "M") 'nur bei zählspiel die Striche ausgeben 
            ' Stroke marks are omitted only when the game type is "Z" and CheckStriche is checked.
            ' TStrich is indexed with Striche + 1, so a value of -1 maps to entry 0.
            If Not ((SpArt = "Z") And CheckStriche.Checked) Then DZeile(ev, 12, o_Sc + 10.5 + SummePattern, TStrich(Striche(i - 1) + 1) & "#", "40,", "L")
            Summe1 += Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 69, Summe1.ToString & "#", "30,", "M", dot)
        ' Adding 7 skips the out row: 52 + 7 + 6.5 puts row 10 at 10.5 + 65.5 = 76, just below the
        ' line at 75.
        SummePattern += 7
        For i = 10 To 18
            SummePattern += 6.05 + 0.45 'Pattern liegt um ein rah bei Dxf bis 12.5 auf gleicher höhe
            DZeile(ev, 12, o_Sc + 10.5 + SummePattern, NR(i - 1).ToString & "#", "6,12,", "M", dot)
            DZeile(ev, 12, o_Sc + 10.5 + SummePattern, Vor(i - 1).ToString & "#" & Par(i - 1).ToString & "#", "18,30,", "M")
            'nur bei zählspiel die Striche ausgeben   
            If Not ((SpArt = "Z") And CheckStriche.Checked) Then DZeile(ev, 12, o_Sc + 10.5 + SummePattern, TStrich(Striche(i - 1) + 1) & "#", "40,", "L")
            Summe2 += Par(i - 1)
        Next i
        DZeile(ev, 12, o_Sc + 134.5, Summe2.ToString & "#", "30,", "M", dot)
        ' The front-nine sum is repeated in the "out" row under the back nine so that it adds up
        ' with "in" to the total.
        DZeile(ev, 12, o_Sc + 141, Summe1.ToString & "#", "30,", "M", dot)
        DZeile(ev, 12, o_Sc + 148, (Summe1 + Summe2).ToString & "#", "30,", "M", dot)
        DZeile(ev, 8, o_Sc + 156, RTrim(TextScorekarte.Text) & "#", "0,", "L")

        ' Individual cards get signature labels for player and counter; otherwise generic labels
        ' are printed.
        If NurEinzel Then
            DZeile(ev, 8, o_Sc + 165, res("483") & " " & res("92") & "#" & res("483") & " " & res("479") & "#", "0,67,", "L")
            If (CheckZähler.CheckState = CheckState.Checked) Then
                DZeile(ev, 8, o_Sc + 168, "(" & SName & ")#(" & a & ")#", "0,67,", "L")
            Else
                DZeile(ev, 8, o_Sc + 168, "(" & SName & ")#", "0,", "L")
            End If
        Else 'es ist nur eine Tabelle, nur unterste benutzen, bzw. Gruppe als Zähler
            DZeile(ev, 8, o_Sc + 164, res("483") & "#" & res("483") & "#", "0,67,", "L")
            DZeile(ev, 8, o_Sc + 167, res("92") & ":#" & res("479") & ":#", "0,67,", "L")
        End If

        ' Without a counter on an individual card there is no second stroke column to draw.
        If CheckZähler.CheckState = CheckState.Unchecked And NurEinzel Then Exit Sub
        'jetzt den passenden Eintrag in Gridstart suchen
        For i = 0 To GridStart.RowCount - 1
            If a <> vbNullString Then
                If GridStart.Item(3, i).Value = a Then
                    If GridStart.Item(4, i).Value = "Pro" Then hpsum = 0 Else hpsum = GridStart.Item(4, i).Value
                    Hori = GridStart.Item(10, i).Value 'Gruppenhandicap
                    Eingesetzt = True
                    Exit For
                End If
            End If
        Next i
        If Eingesetzt = False Then Exit Sub
        ' The counter's own game type b decides here, not SpArt.
        If Not ((b = "Z") And CheckStriche.Checked) Then
            ' Course data for the group handicap feeds Handicap together with hpsum and Striche,
            ' and the resulting Striche fills the column at 106.
            HolePlatzDat(Hori, hpar)
            Handicap(hpsum, hpar.Vor, Striche)
            SummePattern = -6.05 - 0.45
            For i = 1 To 9
                SummePattern += 6.05 + 0.45 'Pattern liegt um ein rah bei Dxf bis 12.5 auf gleicher höhe
                DZeile(ev, 12, o_Sc + 10.5 + SummePattern, TStrich(Striche(i - 1) + 1) & "#", "106,", "L")
            Next i
            SummePattern += 7
            For i = 10 To 18
                SummePattern += 6.05 + 0.45
                DZeile(ev, 12, o_Sc + 10.5 + SummePattern, TStrich(Striche(i - 1) + 1) & "#", "106,", "L")
                Summe2 += Par(i - 1)
            Next i
        End If

        Finally
            ' Only these three pens are created here; kPen merely refers to one of them.
            zPen.Dispose()
            Pen1.Dispose()
            stricherahmen.Dispose()
        End Try
    End Sub 'Scorekarte für Namenschild
End Class
