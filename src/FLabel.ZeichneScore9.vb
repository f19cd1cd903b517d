' Prepares and prints nine-hole scorecards on a form. BereinigeTees loads the course record for
' each participant, reduces their tee colours to a list of distinct colours, and works out whether
' more than one tee is in use, with a matching gender label. ZeichneScore9 draws one 130 × 75 mm
' card onto the print page. It first sets the form-level offsets o_Sc and L_Sc, and every later
' LinieL_Sc, LinieQ_Sc and DZeile call places its output relative to them. If a marker number is
' found in GridStart, it reuses HolePlatzDat and Handicap to print the marker's strokes in an
' extra column.
Option Strict Off
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the distinct tee colours in first-seen order. For example, participant colours 2,2,4
    ''' give Farbe = 2,4 with J = 1, so multiAbschlag is True. This assumes the participants with a
    ''' positive PNr fill the leading positions, because only positions 0 to CountTeilnehmerEff-1
    ''' are compacted.
    ''' </summary>
    Sub BereinigeTees(ByVal PNr As Short(), ByRef Platzzu() As PlatzZuordnungsTyp, ByRef Farbe As Short(),
                      ByRef FarbeTeilnehmer As Short(), ByVal Teilnehmer As Integer, ByRef multiAbschlag As Boolean,
                      ByRef nGeschlecht As String)
        ' Keeps a copy of the raw colours, because Farbe is cleared and refilled in place.
        Dim f As Short() = New Short(Teilnehmer - 1) {}
        ' Indexed by participant position and also by distinct-colour position, with five slots
        ' each.
        Dim AbschlagGeschlecht As Short() = New Short(4) {}
        Dim FarbeGeschlecht As Short() = New Short(4) {}
        Dim CountTeilnehmerEff As Short = 0
        Dim i As Short
        Dim Doppel As Boolean
        Dim Hern As String() = {"Her", "Dam"}
        Dim Lad As String() = {"Men", "Lad"}
        ' The gender code (0 or 1) picks the first or second word of the pair for the current
        ' language.
        Dim Geschlecht As String() = CType(IIf(Sprache = "D", Hern, Lad), String())
        Dim m As Short
        Dim J As Short

        For i = 0 To Teilnehmer - 1
            If PNr(i) > 0 Then
                HolePlatzDat(PNr(i), Platzzu(i))
                ' The colour is stored one lower than the value in the course record.
                Farbe(i) = Platzzu(i).Farbe - 1
                AbschlagGeschlecht(i) = Platzzu(i).AbschlagGeschlecht
                CountTeilnehmerEff = CountTeilnehmerEff + 1
            End If
        Next i
        'Farbüberflüssige bis zur Anzahl der tatsächlichen Bespielenden löschen.
        For i = 0 To CountTeilnehmerEff - 1
            f(i) = Farbe(i)
            Farbe(i) = 0
        Next i
        'fehlende Farben und Geschlechter unter die befüllten Farben respektive Geschlechter schieben.
        Farbe(0) = f(0)
        FarbeGeschlecht(0) = AbschlagGeschlecht(0)
        J = 0
        ' A colour is appended only if it differs from all J+1 colours kept so far.
        For i = 1 To CountTeilnehmerEff - 1
            Doppel = False
            For m = 0 To J
                If f(i) = Farbe(m) Then Doppel = True
            Next m
            If Not Doppel Then
                J = J + 1
                Farbe(J) = f(i)
                FarbeGeschlecht(J) = AbschlagGeschlecht(i)
            End If
        Next i
        'wirklichen Farben den Farbüberflüssigen Teilnehmern zuordnen.
        For i = 0 To CountTeilnehmerEff - 1
            FarbeTeilnehmer(i) = Farbe(i)
        Next i

        ' True as soon as a second distinct colour has been found.
        multiAbschlag = IIf(J = 0, False, True)
        If Not multiAbschlag Then
            nGeschlecht = IIf(FarbeGeschlecht(0) = 0, res("171"), res("170"))
        Else
            ' Only the first two distinct tees go into the label; under German this gives, for
            ' example, "Her/Dam".
            nGeschlecht = Geschlecht(FarbeGeschlecht(0)) & "/" & Geschlecht(FarbeGeschlecht(1))
        End If
    End Sub

    ''' <summary>
    ''' Draws a single card. proseite selects the left or right half of the sheet. Names, pars and
    ''' stroke allowances come from the arrays for holes 1 to 9.
    ''' </summary>
    Sub ZeichneScore9(ev As System.Drawing.Printing.PrintPageEventArgs, proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef Hcp As String, ByRef GPlatz As String, ByRef Start As String,
                      ByRef Par As Short(), ByRef Vor As Short(), ByRef NR As Short(), Länge As Short(), ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche As Short(),
                      ByRef Laufz As Short, ByRef Zähler As String(), ByRef ZählerSpArt As String(), ByRef NrInStartliste As Short, NurEinzel As Boolean, SpArt As String)

        ' The pens are created outside Try, so the Finally block disposes them on every exit,
        ' including each Exit Sub.
        Dim hEineLinie As New Pen(Color.Black, 0.1)
        Dim hDoppelLinie As New Pen(Color.Black, 0.4)
        Dim HalbLinie As New Pen(Color.Black, 0.1)
        HalbLinie.DashPattern = {4, 2, 1, 3}
        Try
        Dim Linie As Pen
        Dim j As Short
        Dim ParIn As Short
        Dim Meldeziffer, ZSpArt As String
        Dim z As Short
        Dim ZeilenAbstand As Single

        Dim GridZeile As Short
        Dim fett As Boolean
        Dim ÜberschriftFett As Boolean
        Dim ÜberschriftHöhe As Single
        Dim gefunden As Boolean
        Dim Abschlag As Short
        Dim StartZeile As Short

        ' Takes the marker entry after NrInStartliste, or wraps to entry 0 at the end. With Laufz
        ' = 3 and NrInStartliste = 3, Zähler(0) is used. If either value is negative, Meldeziffer
        ' stays Nothing and no marker column is filled.
        If NrInStartliste > -1 And Laufz > -1 Then
            If NrInStartliste < Laufz Then
                Meldeziffer = Zähler(NrInStartliste + 1)
                ZSpArt = ZählerSpArt(NrInStartliste + 1)
            Else
                Meldeziffer = Zähler(0)
                ZSpArt = ZählerSpArt(0)
            End If

        End If

        o_Sc = 27.0F - RechteckL.Top * Zoll100toMM

        ' The 130 mm card is centred in its half of the landscape sheet. On A4 a dashed line is
        ' drawn at the middle, and on other paper the left card starts 9 mm in.
        If proseite = 1 Then
            If RB_A4.Checked Then
                L_Sc = (DinA4Höhe / 2 - 130.0F) / 2 - RechteckL.Left / 2 * Zoll100toMM
                ev.Graphics.DrawLine(HalbLinie, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
                L_Sc = 9.0 - RechteckL.Left * Zoll100toMM
            End If
        Else
            L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - 130.0F) / 2 + RechteckL.Left / 2 * Zoll100toMM
        End If


        fett = True
        ÜberschriftS(ev, o_Sc, L_Sc, ÜberschriftFett, fett, Datum)
        ÜberschriftHöhe = CSng(IIf(Teilnehmer <= 2, 12, 10))  'Elfer: 12 / Zehnerfelder: 10
        ' Each '#'-separated text pairs with the next comma-separated x position in the position
        ' list.
        DZeile(ev, ÜberschriftHöhe, o_Sc - 9, SName & Hcp & "#", "0,", "L", fett, -1)
        DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)
        ev.Graphics.DrawRectangle(hDoppelLinie, L_Sc, o_Sc, 130.0F, 75.0F)

        ' A zero first length means no length column. Otherwise the score columns shift right to
        ' make room for lengths at x = 42.
        If Länge(0) = 0 Then
            LinieL_Sc(ev, hEineLinie, o_Sc, 75.0F + o_Sc, "12,24,36,94,106,118,")
            LinieL_Sc(ev, hDoppelLinie, o_Sc, 75.0F + o_Sc, "50,66,82,")
            ' The marker column header is printed when the marker checkbox is on or when the card
            ' is not for a single player.
            If CheckZähler.CheckState = CheckState.Checked Or Not NurEinzel Then
                DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35.0F, Name1_9, False) & "#" & res("92") & "#" _
                                     & Kürzel(Meldeziffer) & "#", "6,58,112,", "M", False, -1)
            Else
                DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35.0F, Name1_9, False) & "#" & res("92") & "#", "6,58,", "M", False, -1)
            End If
            DZeile(ev, 8, o_Sc + 2.0, res("479") & "#", "112,", "M", False, -1)
            DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Score#", "6,58,", "M", False, -1)
        Else
            LinieL_Sc(ev, hEineLinie, o_Sc, 75.0F + o_Sc, "12,24,36,48,105,117,")
            LinieL_Sc(ev, hDoppelLinie, o_Sc, 75.0F + o_Sc, "60,76,92,")
            DZeile(ev, 9, o_Sc + 3.0F, res("482") & "#", "42,", "M", False, -1)
            DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35.0F, Name1_9, False) & "#" & res("92") & "#" _
                           & res("479") & "#", "6,68,123.5,", "M", False, -1)
            DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Score#", "6,68,", "M", False, -1)
        End If

        ' Horizontal rules run at 9.5, 16, … 61.5 mm. The first one, under the header, is doubled.
        ZeilenAbstand = 3.0F
        For z = 1 To 9
            ZeilenAbstand = ZeilenAbstand + 6.5
            If z = 1 Then Linie = hDoppelLinie Else Linie = hEineLinie
            LinieQ_Sc(ev, Linie, L_Sc, 130 + L_Sc, KiPQ(ZeilenAbstand) & ",")
        Next z

        ' A double rule at 68 mm separates the total row.
        LinieQ_Sc(ev, hDoppelLinie, L_Sc, 130 + L_Sc, "68,")

        ZeilenAbstand = 75.0F
        For z = 1 To 8
            ZeilenAbstand = ZeilenAbstand + 6.5
        Next z

        DZeile(ev, 12, o_Sc + 2.5, res("247") & "#Par#", "18.5,30,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 69.0F, "total#", "42.5,", "M", False, -1)

        ' Starting at -6.5 puts hole 1 at o_Sc + 10.5 and hole 9 at 52 mm below that.
        ZeilenAbstand = -6.5F
        For z = 1 To 9
            ZeilenAbstand = ZeilenAbstand + 6.5
            DZeile(ev, 12.0F, o_Sc + 10.5 + ZeilenAbstand, NR(z - 1).ToString & "#", "6,", "M", fett, -1)
            DZeile(ev, 12.0F, o_Sc + 10.5 + ZeilenAbstand, _
                   Vor(z - 1).ToString & "#" & Par(z - 1).ToString & "#", "18,30,42,", "M", False, -1)
            If Länge(0) = 0 Then
                ' Stroke marks are left out when SpArt is "Z" and CheckStriche is checked. TStrich
                ' is indexed with the stroke count plus one.
                If Not (SpArt = "Z" And CheckStriche.Checked) Then DZeile(ev, 12.0F, o_Sc + 10.5 + ZeilenAbstand, TStrich(Striche(z - 1) + 1S) & "#", "40,", "L", False, -1)

            Else
                If Not (SpArt = "Z" And CheckStriche.Checked) Then DZeile(ev, 12.0F, o_Sc + 10.5 + ZeilenAbstand, TStrich(Striche(z - 1) + 1S) & "#", "50,", "L", False, -1)
                DZeile(ev, 10.0F, o_Sc + 11.0F + ZeilenAbstand, Länge(z - 1).ToString & "#", "42,", "M", False, -1)
            End If
            ' j starts at zero and sums the front-nine par, which is printed in the total row.
            j = j + Par(z - 1)
        Next z

        DZeile(ev, 12.0F, o_Sc + 69.0F, j.ToString & "#", "30,", "M", fett, -1)

        ZeilenAbstand = ZeilenAbstand + 7.0F
        For z = 10 To 18
            ZeilenAbstand = ZeilenAbstand + 6.5
            ParIn = ParIn + Par(z - 1)
        Next

        DZeile(ev, 8, o_Sc + 78.0F, RTrim(TextScorekarte.Text) & "#", "0,", "L", False, -1)
        If NurEinzel Then
                DZeile(ev, 8, o_Sc + 101.0F, res("483") & " " & res("92") & "#" & res("483") & " " & res("479") & "#", "0,67,", "L", False, -1)
                If CheckZähler.CheckState = CheckState.Checked Then
                    DZeile(ev, 8, o_Sc + 104.0F, "(" & SName & ")#(" & Meldeziffer & ")#", "0,67,", "L", False, -1)
                Else
                    DZeile(ev, 8, o_Sc + 104.0F, "(" & SName & ")#", "0,", "L", False, -1)
                End If
        Else
            DZeile(ev, 8, o_Sc + 100.0F, res("483") & "#" & res("483") & "#", "0,67,", "L", False, -1)
            DZeile(ev, 8, o_Sc + 103.0F, res("92") & ":#" & res("479") & ":#", "0,67,", "L", False, -1)
        End If

        ' A single-player card without the marker option ends after the signature lines.
        If CheckZähler.CheckState = CheckState.Unchecked And NurEinzel Then Exit Sub

        ' Finds the GridStart row whose column 3 equals the marker number, then reads that row's
        ' tee from column 4 and start row from column 10.
        If Meldeziffer <> Nothing Then
            For GridZeile = 0 To GridStart.RowCount - 1
                If GridStart.Item(3, GridZeile).Value = Meldeziffer Then
                    Abschlag = GridStart.Item(4, GridZeile).Value
                    StartZeile = GridStart.Item(10, GridZeile).Value
                    gefunden = True
                    Exit For
                End If
            Next GridZeile
        End If

        If Not gefunden Then Exit Sub

        If Not (ZSpArt = "Z" And CheckStriche.Checked) Then
            Dim PlatzDat As PlatzZuordnungsTyp = Nothing
            HolePlatzDat(StartZeile, PlatzDat)
            ' Recomputes Striche for the marker's tee, overwriting the caller's array elements.
            ' The result is printed at x = 106.
            Handicap(Abschlag, PlatzDat.Vor, Striche)
            ZeilenAbstand = -6.5F
            For z = 1 To 9
                ZeilenAbstand = ZeilenAbstand + 6.5
                DZeile(ev, 12.0F, o_Sc + 10.5 + ZeilenAbstand, TStrich(Striche(z - 1) + 1S) & "#", "106,", "L", False, -1)
            Next
        End If
        Finally
            hEineLinie.Dispose()
            hDoppelLinie.Dispose()
            HalbLinie.Dispose()
        End Try
    End Sub


End Class
