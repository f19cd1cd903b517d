' Draws a golf score-entry card onto a print page and parses handicap text. The 18-hole and 9-hole
' drawing methods follow the same order. They copy hole numbers and par from the course record,
' then set the shared fields TxtB, o_Sc and L_Sc. Only after that do they call ÜberschriftSE and
' the line and text helpers, so this order must be kept. The two string functions each read the
' part of a handicap string after its first "/".
Partial Class FLabel
    Inherits System.Windows.Forms.Form

    Public WithEvents RB_ErfassA4 As System.Windows.Forms.RadioButton


    ''' <summary>
    ''' proseite 1 places the card on the left half of a landscape A4 sheet, or centres it in 148
    ''' units when RB_ErfassA4 is off. Any other value places it on the right half. The method never
    ''' assigns proseite, even though it is passed ByRef.
    ''' </summary>
    Public Sub ZeichneErfassung(ByVal ev As Drawing.Printing.PrintPageEventArgs, ByVal Platz As PlatzZuordnungsTyp, ByRef proseite As Short)
        Dim zx As Bagger
        Dim scorebreite As Short
        Dim ZZ, i As Short
        Dim Spielername, Gegnername As String
        Dim NR(), Par() As Integer
        ' The thin pen draws the grid and the 0.4 pen draws the outer frame and the separators
        ' between sections.
        Dim farbfeldLi As New System.Drawing.Pen(Color.Black, 0.1)
        Dim pen1 As System.Drawing.Pen
        Dim rahmen As New System.Drawing.Pen(Color.Black, 0.4)
        Dim schatt As New System.Drawing.Pen(Color.Black, 0.1)
        Dim gruen As Boolean = True
        Dim m As Single
        Dim ZS, Abstand As Single
        Dim p As Font
        Dim zzz As Single

        Dim Zeilenhöhe As Single = 7.5
        p = New Font("Arial", 10)
        zx = New Bagger
        ' Both arrays cover 18 holes at indices 0 to 17, copied from the course record.
        ReDim NR(17)
        ReDim Par(17)

        ' TxtB is a shared field. It converts the card's bottom edge into a count of text lines
        ' for EndeDokument.
        TxtB = p.GetHeight(ev.Graphics)

        ' This dash pattern marks the fold line between the two halves of the sheet.
        schatt.DashPattern = {4, 2, 1, 3}

        ' Namen bilden
        Spielername = PlatzNameNeun(1, Platz.Platzfolge)
        Gegnername = PlatzNameNeun(2, Platz.Platzfolge)

        For i = 0 To 17
            NR(i) = Platz.NR(i)
            Par(i) = Platz.Par(i)
        Next

        ' Schriftgrößen abhängig machen
        scorebreite = 132
        m = DinA4Höhe - scorebreite

        ' The top offset is 25 less the printer's top margin, converted by Zoll100toMM.
        o_Sc = 25 - RechteckL.Top * Zoll100toMM

        ' Example for the 148 branch: (148-132)/2 = 8, so with a converted left margin of 3, L_Sc
        ' = 5.
        If proseite = 1 Then
            If RB_ErfassA4.Checked Then
                L_Sc = ((DinA4Höhe / 2) - scorebreite) / 2 - (RechteckL.Left / 2 * Zoll100toMM)
                ' The fold line is drawn only when the first side is printed in A4 mode.
                ev.Graphics.DrawLine(schatt, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = (148 - scorebreite) / 2 - (RechteckL.Left * Zoll100toMM)
            End If
        Else
            L_Sc = (DinA4Höhe / 2) + ((DinA4Höhe / 2) - scorebreite) / 2 + (RechteckL.Left / 2 * Zoll100toMM)
        End If

        ' Überschrift anhängen
        ÜberschriftSE(ev, o_Sc, L_Sc)

        ' Each "#"-terminated field is paired by position with one entry of the comma list, here
        ' "Datum:" at 0 and "Turnier:" at 35.
        DZeile(ev, 11, o_Sc - 9, "Datum:#Turnier:#", "0,35,", "L", False, -1)
        DZeile(ev, 11, o_Sc - 9, "vw / nicht vw#", "132,", "R", False, -1)
        DZeile(ev, 8, o_Sc - 4, RTrim(Platz.Name) & "#", "0,", "L", False, -1)

        ' Rahmen um die Tabelle
        ev.Graphics.DrawRectangle(rahmen, L_Sc, o_Sc, scorebreite, (21 * Zeilenhöhe) + 4)                     ' damit die Linie nicht den Namen verdeckt, um 2 Pixel nach unten versetzt
        ' The line at 12 stops at 154, above the total row, so "Gesamt" can sit centred across it.
        LinieL_Sc(ev, farbfeldLi, o_Sc, 20 * Zeilenhöhe + 4 + o_Sc, "12,")
        LinieL_Sc(ev, farbfeldLi, o_Sc, 21 * Zeilenhöhe + 4 + o_Sc, "21,")

        ' The width after the first 21 units is split into seven equal columns: (132-21)/7 ≈
        ' 15.86. The seventh line therefore falls at 132, on the right frame edge.
        Abstand = CType(scorebreite - 21, Double) / 7
        For ZZ = 1 To 7
            zzz = 21 + ZZ * Abstand
            LinieL_Sc(ev, farbfeldLi, o_Sc, 21 * Zeilenhöhe + 4 + o_Sc, KiPQ(zzz) & ",")
        Next ZZ

        ' Vorderseite Vorgabe + Par
        DZeile(ev, 11, o_Sc + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + 4.5, "Fairway#bunker#bunker#", "29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + 2.5, "Par#GiR#Pitches#Chips#Putts#", "16.5,61,76.5,92,124,", "M", False, -1)
        ' Name der ersten Person (Spielername)
        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Spielername, False) & "#", "6,", "M", False, -1)

        ' ZS starts at 2, so the first header row is 7.5 + 2 = 9.5 high, matching the frame
        ' arithmetic.
        ZS = 2
        For Zeilen As Short = 1 To 9
            ZS = ZS + Zeilenhöhe
            ' Only the line under the header is drawn with the thick frame pen.
            If Zeilen = 1 Then
                pen1 = rahmen
            Else
                pen1 = farbfeldLi
            End If
            LinieQ_Sc(ev, pen1, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")
            ' In this half each hole's text goes below the line just drawn, so hole 1 sits between
            ' 9.5 and 17.
            DZeile(ev, 11, o_Sc + ZS + 1.5, NR(Zeilen - 1).ToString & "#" & Par(Zeilen - 1).ToString & "#", "6,16.5,", "M", gruen, -1)
            If CheckKästchen.Checked Then
                ' Optional 4x4 tick boxes appear at 27 and 59.5, in the first two stat columns.
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 27, o_Sc + ZS + 1.75F, 4, 4)
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 59.5F, o_Sc + ZS + 1.75F, 4, 4)
            End If
        Next Zeilen
        ' After the loop ZS is 69.5. Adding one row puts it at 77, the top of the second header.
        ZS = ZS + Zeilenhöhe
        ' Vorderseite Vorgabe + Par
        DZeile(ev, 11, o_Sc + ZS + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + ZS + 4.5, "Fairway#bunker#bunker#", "29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + ZS + 2.5, "Par#GiR#Pitches#Chips#Putts#", "16.5,61,76.5,92,124,", "M", False, -1)
        '  Name der Person
        DZeile(ev, 8, o_Sc + ZS + 5.5, MaxT(ev, 8, 35, Gegnername, False) & "#", "6,", "M", False, -1)


        LinieQ_Sc(ev, rahmen, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")

        ' The extra 2 makes the second header 9.5 high like the first, so the back nine start at
        ' 86.5.
        ZS = ZS + Zeilenhöhe + 2
        LinieQ_Sc(ev, rahmen, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")
        For Zeilen As Short = 10 To 18
            ZS = ZS + Zeilenhöhe
            LinieQ_Sc(ev, farbfeldLi, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")
            ' Here the line is drawn at the row's bottom first, so the text is moved back one row.
            ' Hole 10 sits between 86.5 and 94.
            DZeile(ev, 11, o_Sc + ZS - Zeilenhöhe + 1.5, NR(Zeilen - 1).ToString & "#" & Par(Zeilen - 1).ToString & "#", "6,16.5,", "M", gruen, -1)
            If CheckKästchen.Checked Then
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 27, o_Sc + ZS - Zeilenhöhe + 1.75F, 4, 4)
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 59.5F, o_Sc + ZS - Zeilenhöhe + 1.75F, 4, 4)
            End If
        Next Zeilen
        ' ZS is now 154, the line above the total row.
        LinieQ_Sc(ev, rahmen, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")
        DZeile(ev, 11, o_Sc + ZS + 1.5, "Gesamt#", "12,", "M", False, -1)

        ' The bottom of the card plus a 6.5 margin is passed as a number of text lines of height
        ' TxtB.
        zx.EndeDokument(ev, L_Sc * 2, TxtB, (o_Sc + ZS + 6.5) / TxtB, 0, 0, False, True)
        farbfeldLi.Dispose()
        rahmen.Dispose()
        schatt.Dispose()

    End Sub

    ''' <summary>
    ''' This variant draws a single-player card with nine holes and the same column layout.
    ''' </summary>
    Public Sub ZeichneErfassung_9(ByVal ev As Drawing.Printing.PrintPageEventArgs, ByVal Platz As PlatzZuordnungsTyp, ByVal proseite As Short)
        Dim zx As Bagger
        Dim scorebreite As Short
        Dim ZZ, i As Short
        Dim Spielername As String
        Dim NR(), Par() As Integer
        Dim farbfeldLi As New System.Drawing.Pen(Color.Black, 0.1)
        Dim pen1 As System.Drawing.Pen
        Dim rahmen As New System.Drawing.Pen(Color.Black, 0.4)
        Dim schatt As New System.Drawing.Pen(Color.Black, 0.1)
        Dim gruen As Boolean = True
        Dim m As Single
        Dim ZS, Abstand As Single
        Dim p As Font
        Dim zzz As Single
        Dim Zeilenhöhe As Single = 7.5
        p = New Font("Arial", 10)
        zx = New Bagger
        ReDim NR(17)
        ReDim Par(17)
        TxtB = p.GetHeight(ev.Graphics)

        schatt.DashPattern = {4, 2, 1, 3}

        ' Namen bilden
        Spielername = PlatzNameNeun(1, Platz.Platzfolge)

        ' Only holes 0 to 8 are copied, so indices 9 to 17 stay 0.
        For i = 0 To 8
            NR(i) = Platz.NR(i)
            Par(i) = Platz.Par(i)
        Next

        ' Schriftgrößen abhängig machen
        scorebreite = 132
        m = DinA4Höhe - scorebreite

        o_Sc = 25 - RechteckL.Top * Zoll100toMM

        If proseite = 1 Then
            If RB_ErfassA4.Checked Then
                L_Sc = ((DinA4Höhe / 2) - scorebreite) / 2 - (RechteckL.Left / 2 * Zoll100toMM)
                ev.Graphics.DrawLine(schatt, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = (148 - scorebreite) / 2 - (RechteckL.Left * Zoll100toMM)
            End If
        Else
            L_Sc = (DinA4Höhe / 2) + ((DinA4Höhe / 2) - scorebreite) / 2 + (RechteckL.Left / 2 * Zoll100toMM)
        End If

        ' Überschrift anhängen
        ÜberschriftSE(ev, o_Sc, L_Sc)

        DZeile(ev, 11, o_Sc - 9, "Datum:#Turnier:#", "0,35,", "L", False, -1)
        DZeile(ev, 11, o_Sc - 9, "vw / nicht vw#", "132,", "R", False, -1)
        DZeile(ev, 8, o_Sc - 4, RTrim(Platz.Name) & "#", "0,", "L", False, -1)

        ' Rahmen um die Tabelle
        ev.Graphics.DrawRectangle(rahmen, L_Sc, o_Sc, scorebreite, (11 * Zeilenhöhe) + 2)                     ' damit die Linie nicht den Namen verdeckt, um 2 Pixel nach unten versetzt
        LinieL_Sc(ev, farbfeldLi, o_Sc, 10 * Zeilenhöhe + 2 + o_Sc, "12,")
        LinieL_Sc(ev, farbfeldLi, o_Sc, 11 * Zeilenhöhe + 2 + o_Sc, "21,")

        Abstand = CType(scorebreite - 21, Double) / 7
        For ZZ = 1 To 7
            zzz = 21 + ZZ * Abstand
            LinieL_Sc(ev, farbfeldLi, o_Sc, 11 * Zeilenhöhe + 2 + o_Sc, KiPQ(zzz) & ",")
        Next ZZ

        ' Vorderseite Vorgabe + Par
        DZeile(ev, 11, o_Sc + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + 4.5, "Fairway#bunker#bunker#", "29.5,45.5,108,", "M", False, -1)
        DZeile(ev, 11, o_Sc + 2.5, "Par#GiR#Pitches#Chips#Putts#", "16.5,61,76.5,92,124,", "M", False, -1)
        ' Name der Person (Spielername)
        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Spielername, False) & "#", "6,", "M", False, -1)

        ZS = 2
        For Zeilen As Short = 1 To 9
            ZS = ZS + Zeilenhöhe
            If Zeilen = 1 Then
                pen1 = rahmen
            Else
                pen1 = farbfeldLi
            End If
            LinieQ_Sc(ev, pen1, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")
            ' Hole text sits 2 below each line, against 1.5 in the 18-hole card.
            DZeile(ev, 11, o_Sc + ZS + 2, NR(Zeilen - 1).ToString & "#" & Par(Zeilen - 1).ToString & "#", "6,16.5,", "M", gruen, -1)
            If CheckKästchen.Checked Then
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 27, o_Sc + ZS + 1.75F, 4, 4)
                ev.Graphics.DrawRectangle(farbfeldLi, L_Sc + 59.5F, o_Sc + ZS + 1.75F, 4, 4)
            End If

        Next Zeilen
        ' ZS becomes 77, the bottom of hole 9 and the top of the total row.
        ZS = ZS + Zeilenhöhe
        LinieQ_Sc(ev, rahmen, L_Sc, scorebreite + L_Sc, KiPQ(ZS) & ",")

        DZeile(ev, 11, o_Sc + ZS + 1.5, "Gesamt#", "12,", "M", False, -1)

        zx.EndeDokument(ev, L_Sc * 2, TxtB, (o_Sc + ZS + 6.5) / TxtB, 0, 0, False, True)
        farbfeldLi.Dispose()
        rahmen.Dispose()
        schatt.Dispose()

    End Sub

    ''' <summary>
    ''' Takes the text after the first "/". It returns 0 for exactly "0", otherwise the Val of
    ''' whatever follows the first "+" in it. For example, "12/3+5" gives "3+5" and then 5, while
    ''' "12/3" has no "+" and returns 0.
    ''' </summary>
    Public Function ExtrahiereTurnHcp(ByVal THcp As String) As Short
        Dim p As Integer
        Dim temp1 As String

        ExtrahiereTurnHcp = 0

        p = InStr(THcp, "/")
        If p > 0 Then
            temp1 = Microsoft.VisualBasic.Right(THcp, Len(THcp) - p)
            If temp1 = "0" Then
                ExtrahiereTurnHcp = 0
            Else
                p = InStr(temp1, "+")
                If p > 0 Then
                    ExtrahiereTurnHcp = Val(Microsoft.VisualBasic.Right(temp1, Len(temp1) - p))
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the raw text after the first "/", for example "3+5" from "12/3+5", or an empty
    ''' string when there is no "/".
    ''' </summary>
    Public Function LochTurnHcp(ByVal THcp As String) As String
        Dim p As Integer

        LochTurnHcp = ""

        p = InStr(THcp, "/")
        If p > 0 Then
            LochTurnHcp = Microsoft.VisualBasic.Right(THcp, Len(THcp) - p)
        End If
    End Function

End Class
