' Prints bar and line charts onto a print page, looks up a team's crew number in a random-access
' record file, restores a database backup, splits numbers into whole and first decimal digit,
' trims a scoring text at a marker, and sorts arrays in place. ErstelleGraphD works in order: it
' scans the values, rounds the axis range to a grid step, draws the grid and labels, then the bars
' or line, then the titles, and finally disposes the pens and fonts it created. Each sort routine
' is a selection sort over the inclusive range von to bis, where Kor = 1 sorts ascending and Kor =
' -1 sorts descending.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Module MODULE1

    ''' <summary>
    ''' Draws one chart whose plot origin is GPoint (bottom left), YAchse high and XAchse wide.
    ''' yWerte and xWerte are read 1-based from 1 to ZahlXWerte, so index 0 is never used.
    ''' Säulendiagramm chooses bars over a line, Quali = 1 switches to grey, and SO and SU are the
    ''' title and the optional subtitle.
    ''' </summary>
    Public Sub ErstelleGraphD(ByVal e As PrintPageEventArgs, ByVal GPoint As PointF, ByVal YAchse As Single, ByVal XAchse As Single, ByVal ZahlXWerte As Short, ByVal xWerte() As String, ByVal yWerte() As Single, ByVal Säulendiagramm As Boolean, ByVal MitNulllinie As Boolean, ByVal SO As String, ByVal SU As String, Optional ByVal Fett As Boolean = False, Optional ByVal Quali As Short = 0)
        '
        '   Säulen-DiaGramm
        '
        Dim i, Zaehler As Short
        Dim y1max, y1min, ift1, renf1, of1, gew1 As Single
        Dim bsp2 As System.Drawing.Pen
        Dim schrift As New Font("Arial", 8)
        Dim schriftT As New Font("Arial", 12)
        Dim fh, fhb As Single
        Dim Achsentitel As SizeF
        Dim y As Single
        Dim Skalabreite As Single
        Dim w1 As Single = 2
        Dim dashed As New System.Drawing.Pen(System.Drawing.Color.Black, 0.1)
        Dim trenn As New System.Drawing.Pen(System.Drawing.Color.Black, 0.3)
        Dim bsp1 As New Pen(Color.Black, 1)
        Dim Titformat As New StringFormat
        Dim bsp3 As System.Drawing.Pen
        Dim bsp4 As System.Drawing.Pen
        Dim bsp6 As System.Drawing.Pen
        Dim bsp10 As System.Drawing.Pen
        Dim bsp7 As System.Drawing.Pen
        Dim GColor() As Brush = New Brush() {Brushes.Green, Brushes.Green, Brushes.Yellow, Brushes.Orange, Brushes.Red, Brushes.Red, Brushes.Red}
        Dim hoehe, stelle As Short
        Dim StringY As String
        Dim abstand As Single
        Dim YWert As Single
        Dim topW, StartE As Short
        Dim stepX, breite, stepY As Single
        Dim myBrush As Brush
        Dim myPen As Pen

        bsp6 = New Pen(Color.Red, 0.1)
        bsp7 = New Pen(Color.Black, 0.1)
        bsp3 = New Pen(Color.Green, 0.1)
        bsp4 = New Pen(Color.Green, 0.6)
        bsp10 = New Pen(Color.Green, 1)

        ' Bestimmung des Maximums und Minimum der y-Achse
        For i = 1 To ZahlXWerte
            ' The first value seeds both extremes, so one value gives y1max = y1min.
            If i = 1 Then
                y1max = yWerte(i)
                y1min = yWerte(i)
            Else
                If yWerte(i) < y1min Then y1min = yWerte(i)
                If yWerte(i) > y1max Then y1max = yWerte(i)
            End If
        Next
        ' With MitNulllinie a range that lies wholly above zero is stretched down to zero, so the
        ' zero line is drawn.
        If MitNulllinie = True And y1min > 0 Then y1min = 0
        ' The range is handled in hundredths as Short, so the Mod arithmetic below is integer. The
        ' grid step is picked from the span, e.g. a max of 3.47 and a min of 1.2 give 347 - 120 =
        ' 227, which selects 50 (0.5 units).
        topW = y1max * 100
        StartE = y1min * 100
        stelle = topW - StartE
        Select Case stelle
            Case Is <= 100
                Skalabreite = 10
            Case Is <= 500
                Skalabreite = 50
            Case Is <= 1000
                Skalabreite = 100
            Case Is <= 5000
                Skalabreite = 500
            Case Else
                Skalabreite = 1000
        End Select

        ' The max is rounded up to the next step, and a full step is added even when it is already
        ' on a step. For example, 347 Mod 50 = 47 gives (347 + 50 - 47) / 100 = 3.5, and 300 also
        ' gives 3.5.
        renf1 = topW Mod Skalabreite
        y1max = (topW + Skalabreite - renf1) / 100

        gew1 = StartE Mod Skalabreite
        ' The min is rounded down and then lowered one further step: 120 Mod 50 = 20 gives (120 -
        ' 50 - 20) / 100 = 0.5. For a negative start, VB Mod keeps the sign: -120 gives (-120 - 50
        ' + 20) / 100 = -1.5.
        y1min = (StartE - Skalabreite - gew1) / 100
        ' A non-negative minimum is never pushed below zero by that extra step.
        If StartE >= 0 And y1min < 0 Then y1min = 0
        ' Minimum unterdrücken
        If MitNulllinie = True And y1min > 0 Then y1min = 0
        Skalabreite /= 100

        Dim length As SizeF = e.Graphics.MeasureString("Loch 10", schrift)
        fh = length.Width
        length = e.Graphics.MeasureString(" ", schrift)
        fhb = (length.Width)
        y = fh

        stepX = XAchse / ZahlXWerte

        ' This is the number of grid steps, e.g. (3.5 - 0.5) / 0.5 = 6, so stepY is one sixth of
        ' YAchse.
        hoehe = (y1max - y1min) / Skalabreite
        breite = ZahlXWerte * stepX
        stepY = YAchse / hoehe

        ' Each bar is half a column wide. Offsetting it by (stepX - abstand) / 2, a quarter
        ' column, centres it.
        abstand = stepX - stepX / 2

        Titformat.FormatFlags = StringFormatFlags.DirectionVertical

        Dim Summe As Single

        ' Einteilung der X-Achse
        For i = 0 To ZahlXWerte
            e.Graphics.DrawLine(dashed, GPoint.X + (i * stepX), GPoint.Y + fh, GPoint.X + (i * stepX), GPoint.Y - YAchse)
        Next
        For Zaehler = 0 To ZahlXWerte - 1
            length = e.Graphics.MeasureString(xWerte(Zaehler + 1), schrift) 'Loch i ausgeben
            ' The labels are drawn vertically, so length.Height is their horizontal extent and is
            ' used to centre each one under its column.
            e.Graphics.DrawString(xWerte(Zaehler + 1), schrift, Brushes.Black, New PointF(GPoint.X + (Zaehler * stepX) + (stepX - length.Height) / 2, GPoint.Y + fhb), Titformat)
            If length.Width + fhb > y Then y = length.Width + fhb 'maximale Beschriftungsbreite finden
        Next
        ' Einteilung der Y-Achse
        Dim xKomma As Single = GPoint.X - 2 * w1
        Dim yZero As Single = GPoint.Y
        Dim Pen1 As Pen
        ' This draws hoehe + 1 horizontal grid lines. Only a line whose value is exactly 0 becomes
        ' the heavier zero line and sets yZero. If none matches, yZero stays at the bottom edge.
        For i = 0 To hoehe
            Summe = y1min + i * Skalabreite
            If Summe = 0 Then
                yZero = GPoint.Y - i * stepY
                Pen1 = trenn
            Else
                Pen1 = dashed
            End If
            e.Graphics.DrawLine(Pen1, GPoint.X - w1, GPoint.Y - i * stepY, GPoint.X + 1 * w1 + breite, GPoint.Y - i * stepY)
            If Säulendiagramm Then
                StringY = String.Format("{0:0.0}", Summe)
            Else
                ' In line mode a negative value is labelled with "+" and its absolute value, e.g.
                ' -1.5 becomes "+1.5". Bar mode prints the sign as is.
                If Summe < 0 Then
                    StringY = String.Format("{0:+0.0}", Math.Abs(Summe))
                Else
                    StringY = String.Format("{0:0.0}", Summe)
                End If
            End If
            length = e.Graphics.MeasureString(StringY, schrift)
            'Beschriftung der y-Achse
            e.Graphics.DrawString(StringY, schrift, Brushes.Black, New PointF(xKomma - (length.Width), GPoint.Y - (length.Height / 2) - i * stepY))
            ' The same label is repeated to the right of the plot, so the scale reads on both
            ' sides.
            e.Graphics.DrawString(StringY, schrift, Brushes.Black, New PointF(GPoint.X + 2 * w1 + breite, GPoint.Y - i * stepY - length.Height / 2))
        Next

        '   Balkendiagramm
        If Säulendiagramm Then
            If Quali = 0 Then
                myBrush = Brushes.Green
                myPen = bsp6
            Else
                myBrush = Brushes.Silver
                myPen = bsp7
            End If
            For i = 0 To ZahlXWerte - 1
                ' The bar height is measured from max(y1min, 0) but scaled by the full range.
                ' Negative values give a negative YWert, which is drawn downward from yZero.
                YWert = YAchse * (yWerte(i + 1) - Math.Max(y1min, 0.0F)) / (y1max - y1min)
                'Röhrendiagramm
                If MFlag = 130 Then
                    If YWert >= 0 Then
                        If Quali = 1 Then GColor(i) = Brushes.Silver
                        e.Graphics.FillRectangle(GColor(i), New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero - YWert, abstand, YWert))
                        e.Graphics.DrawRectangle(bsp7, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero - YWert, abstand, YWert))
                    Else
                        e.Graphics.FillRectangle(myBrush, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero, abstand, -YWert))
                        e.Graphics.DrawRectangle(myPen, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero, abstand, -YWert))
                    End If
                Else
                    If YWert >= 0 Then
                        e.Graphics.FillRectangle(myBrush, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero - YWert, abstand, YWert))
                        e.Graphics.DrawRectangle(myPen, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero - YWert, abstand, YWert))
                    Else
                        e.Graphics.FillRectangle(myBrush, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero, abstand, -YWert))
                        e.Graphics.DrawRectangle(myPen, New Rectangle(GPoint.X + (i * stepX) + (stepX - abstand) / 2, yZero, abstand, -YWert))
                    End If
                End If
            Next
            ' The zero line is drawn again after the bars so that they do not cover it.
            e.Graphics.DrawLine(trenn, GPoint.X - w1, yZero, GPoint.X + 1 * w1 + breite, yZero)
        Else
            'Liniendiagramm
            If Quali = 0 Then
                ' IIf evaluates both pens, but only the chosen one is used. Fett selects the
                ' thicker pen.
                bsp2 = CType(IIf(Fett = True, bsp10, bsp3), Pen)
            Else
                bsp2 = CType(IIf(Fett = True, bsp1, dashed), Pen)
            End If
            ' Each pass joins point i to point i + 1 at their column centres, so ZahlXWerte points
            ' give ZahlXWerte - 1 segments.
            For i = 1 To ZahlXWerte - 1
                ' When yZero is still the bottom edge, heights are measured from y1min. Otherwise
                ' they are measured from zero, matching where yZero was placed.
                If yZero = GPoint.Y Then
                    ift1 = YAchse * (yWerte(i) - y1min) / (y1max - y1min)
                    of1 = YAchse * (yWerte(i + 1) - y1min) / (y1max - y1min)
                Else
                    ift1 = YAchse * (yWerte(i)) / (y1max - y1min)
                    of1 = YAchse * (yWerte(i + 1)) / (y1max - y1min)
                End If
                e.Graphics.DrawLine(bsp2, GPoint.X + (i * stepX) - stepX / 2, yZero - ift1, GPoint.X + ((i + 1) * stepX) - stepX / 2, yZero - of1)
            Next
        End If
        Achsentitel = e.Graphics.MeasureString(SO, schriftT)
        ' The title sits four of its own line heights above the plot, and the subtitle 3.5
        ' small-font heights above it, so the subtitle falls below the title.
        e.Graphics.DrawString(SO, schriftT, Brushes.Black, New PointF(GPoint.X + ((XAchse - Achsentitel.Width) / 2), GPoint.Y - YAchse - 4.0F * Achsentitel.Height))
        If Not SU = "" Then
            Achsentitel = e.Graphics.MeasureString(SU, schrift)
            e.Graphics.DrawString(SU, schrift, Brushes.Black, New PointF(GPoint.X + ((XAchse - Achsentitel.Width) / 2), CType(GPoint.Y - YAchse - 3.5 * Achsentitel.Height, Single)))
        End If
        ' Only the objects created here are disposed. bsp2 and myPen merely refer to them, and the
        ' shared Brushes are left alone.
        schrift.Dispose()
        schriftT.Dispose()
        dashed.Dispose()
        trenn.Dispose()
        bsp1.Dispose()
        bsp3.Dispose()
        bsp4.Dispose()
        bsp6.Dispose()
        bsp7.Dispose()
        bsp10.Dispose()
        Titformat.Dispose()
    End Sub

    ''' <summary>
    ''' Scans Mannflight.dat from the first record and returns MannNR of the first record whose
    ''' TeamNr matches. It returns 0 when no record matches or the file is empty.
    ''' </summary>
    Public Function MannschaftNr(ByVal TeamNr As Short) As Short
        Dim AnzahlRecords As Short
        Dim FileNr As Short
        Dim Puffer As MannFlightTyp
        Dim i As Short
        Dim NurMann As Short

        NurMann = 0
        FileNr = CShort(FreeFile()) ' Hole freie Filenummer
        ' Eröffne FlighvalteVio-Datei
        FileOpen(FileNr, "Mannflight.dat", OpenMode.Random, , , Len(Puffer))
        ' The record count is the file length divided by the fixed record size of MannFlightTyp,
        ' which is also the length passed to FileOpen.
        AnzahlRecords = CShort(LOF(FileNr) / Len(Puffer))
        For i = 1 To AnzahlRecords
            FileGet(FileNr, Puffer, i)
            If Puffer.TeamNr = TeamNr Then
                NurMann = Puffer.MannNR
                Exit For
            End If
        Next i
        FileClose(FileNr)
        MannschaftNr = NurMann
    End Function

    ''' <summary>
    ''' The backup is restored first, so that ÖffneDB and the following calls work on the restored
    ''' file. When no backup exists, the current database is simply reopened.
    ''' </summary>
    Public Sub RollBack()
        Dim clsKlasse As New Dateienmanager

        ChDir(TempO)
        If Exists(TempO & "\backup\" & DBMaster) Then
            Tod(UrPfad & "DATEN\" & DBMaster)
            FileCopy(TempO & "\backup\" & DBMaster, UrPfad & "DATEN\" & DBMaster)
        End If
        ' Öffne die Daten nochmal
        ÖffneDB()
        ' Aktiviere alle Pfade für die weiteren Dateioperationen
        clsKlasse.Hole_General_Dateien()
        DateienZusammensetzen.ExtractDateien(TempO)
        connection.Close()
    End Sub

	''' <summary>
	''' Truncates toward zero, e.g. 12.7 gives 12 and -3.9 gives -3.
	''' </summary>
	Function ZehnerWert(ByVal Wert As Single) As Short
		Wert = Fix(Wert)
		ZehnerWert = CShort(Wert)
	End Function

    ''' <summary>
    ''' Working in Decimal keeps the fraction free of Single rounding, e.g. 12.7 gives 0.7 * 10 = 7.
    ''' A negative value gives a negative digit: -3.4 gives -4.
    ''' </summary>
    Function EinerWert(ByVal Wert As Single) As Short
        'Liefert die erste Nachkommastelle
        Wert = (CDec(Wert) - Fix(CDec(Wert))) * 10
        EinerWert = CShort(Fix(Wert))
    End Function

    Function AnalysiereWertung(ByVal Wertung As String) As String
        Dim Pos As Short
        ' This is a case-sensitive search for the marker text.
        Pos = InStr(1, Wertung, res("507"), CompareMethod.Binary)
        If Not Pos = 0 Then
            ' Cuts two characters before the marker, which also drops the one character just ahead
            ' of it. For example, a marker at position 5 keeps the first 3 characters.
            AnalysiereWertung = Left(Wertung, Pos - 2)
        Else
            AnalysiereWertung = Wertung
        End If
    End Function
    ''' <summary>
    ''' Multiplying both sides by Kor flips the comparison for descending order. With Kor = 0
    ''' nothing moves, because no comparison succeeds.
    ''' </summary>
    Sub SortiereShort(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Long, ByRef Kor As Short)
        Dim i, j, minW As Short 'von - bis; kleinste oder größte Zahl)
        Dim a As Long
        Dim Temp As Long

        For i = von To bis - 1
            minW = i
            a = Array1(i)
            For j = i + 1 To bis
                ' The strict < keeps the earliest of equal values as the candidate, but the swaps
                ' can still reorder equal values.
                If Array1(j) * Kor < a * Kor Then
                    minW = j
                    a = Array1(j)
                End If
            Next
            ' This swaps even when minW = i, which leaves the element unchanged.
            Temp = Array1(i)
            Array1(i) = Array1(minW)
            Array1(minW) = Temp
        Next
    End Sub

    ''' <summary>
    ''' Sorts only the index array Tagarray1 by the values it points to in Array1, and leaves Array1
    ''' untouched. Afterwards Array1(Tagarray1(von)) holds the smallest value, or the largest if Kor
    ''' = -1.
    ''' </summary>
    Sub SortiereSingleH(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Single, ByRef Tagarray1() As Short, ByRef Kor As Short)
        Dim i, j, minW As Short ' von - bis; kleinste oder größte Zahl)
        Dim a As Single
        Dim Temp As Short
        For i = von To bis - 1
            minW = i
            a = Array1(Tagarray1(i))
            For j = i + 1 To bis
                If Array1(Tagarray1(j)) * Kor < a * Kor Then
                    minW = j
                    a = Array1(Tagarray1(j))
                End If
            Next
            Temp = Tagarray1(i)
            Tagarray1(i) = Tagarray1(minW)
            Tagarray1(minW) = Temp
        Next
End Sub

''' <summary>
''' Sorts the values themselves and moves Tagarray1 in step, so each tag stays paired with its
''' value.
''' </summary>
Sub SortiereintegerH(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Integer, ByRef Tagarray1() As Short, ByRef Kor As Short)
        Dim i, j, minW As Short 'von - bis; kleinste oder größte Zahl)
        Dim a As Integer
        Dim Temp As Integer
        Dim TempTag As Short
        For i = von To bis - 1
            minW = i
            a = Array1(i)
            For j = i + 1 To bis
                If Array1(j) * Kor < a * Kor Then
                    minW = j
                    a = Array1(j)
                End If
            Next
            Temp = Array1(i)
            Array1(i) = Array1(minW)
            Array1(minW) = Temp
            TempTag = Tagarray1(i)
            Tagarray1(i) = Tagarray1(minW)
            Tagarray1(minW) = TempTag
        Next
    End Sub

    ''' <summary>
    ''' This is the single-precision version of the plain sort, with no index array.
    ''' </summary>
    Sub SortiereSingle(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Single, ByRef Kor As Short)
        '  bzw. Korruptor als Funktion abfragen bis = Obergrenze, von = Untergrenze, Daten
        Dim i As Short 'Anfang des Wertebereichs
        Dim j As Short 'Ende des Wertebereichs
        Dim minW As Short 'Ergebnis
        Dim a As Single ' gerade zu bestimmter kleinster oder größter Wert
        Dim Temp As Single
        For i = von To bis - 1
            minW = i
            a = Array1(i)
            For j = i + 1 To bis
                If Array1(j) * Kor < a * Kor Then
                    minW = j
                    a = Array1(j)
                End If
            Next
            Temp = Array1(i)
            Array1(i) = Array1(minW)
            Array1(minW) = Temp
        Next
    End Sub
    ''' <summary>
    ''' Sorts Rang and moves Tagarray in parallel, writing the found extreme straight into Rang(ti).
    ''' Here Kor is passed by value.
    ''' </summary>
    Sub Sortiere_SingleM(ByRef von As Short, ByRef Ende As Short, ByRef Rang() As Single, ByRef Tagarray() As Short, ByVal Kor As Short)
        Dim ti, tt, minw As Short
        Dim LegN As Long
        Dim Bahnt, min_Stellen As Single
        For ti = von To Ende - 1
            min_Stellen = Rang(ti)
            LegN = ti
            For tt = ti + 1 To Ende
                If Rang(tt) * Kor < min_Stellen * Kor Then
                    min_Stellen = Rang(tt)
                    LegN = tt
                End If
            Next
            Bahnt = Rang(ti)
            ' The old Rang(ti) goes into the slot where the extreme was found, completing the
            ' swap.
            Rang(ti) = min_Stellen
            Rang(LegN) = Bahnt
            minw = Tagarray(ti)
            Tagarray(ti) = Tagarray(LegN)
            Tagarray(LegN) = minw
        Next
    End Sub
End Module
