' Draws a nine-hole golf scorecard onto a print page, using the form-level card origin L_Sc/o_Sc
' as the reference for every later coordinate. BereinigeTees first works out the tee data for the
' participants and whether holes 1 to 9 involve one tee or two. Those results decide how the
' optional colour table and per-hole lengths are drawn. The code then draws the grid, the player
' names, the holes with their Par, team names read from Lochmannschaft.dat, and one stroke row per
' player or pair. Every text item goes through DZeile with a y offset and column positions
' measured from the card origin.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form
	

	'Variablen zur Positionierung auf der A4-Seite
	 
	'die aktuelle Y-Koordinate auf der DIN-A4-Seite
 
	'die aktuelle X-Koordinate der Scorekarte auf der DIN-A4-Seite
	 
	'DIN A4 Breite und Höhe in 1/100 Zoll
	
	'Zur Umrechnung der 1/100 Zoll in mm verwendbare Größe

	Public Sub ZeichneScoreLoch_9(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Teilnehmer As Short, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Namen() As String, ByRef TurnHcp() As String, ByRef PNr_ProAM() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByVal MitLänge As Boolean)
 
        Dim t As Object
		Dim LochML As ValteVio.MODULE1.LochMannschaftTyp
		Dim BName As String ' Name der Mannschaft
		Dim BName2 As String ' Name der 2. Mannschaft
		Dim iks As Short
		Dim k As Short
		Dim j As Single
		Dim i As Integer
        Dim Par_Tee(4) As ValteVio.MODULE1.PlatzZuordnungsTyp
        Dim anz_tees(4) As Short
        Dim tlnGezählt(4) As Short
        Dim gleicherTee1_9 As Boolean
        Dim VorveröffentlichungZwischenstand As String
        Dim hdc(0) As Short
        Dim io As Short
        Dim hcpworks As Short
        Dim dp_mitg9_h(2) As Short
        Dim dp_mitg9_r(2) As Short
        Dim p_t As Short
        Dim DN As Short
        Dim hcpIn1_8 As Short
        Dim XFarbTab As Single

        Dim Stift1 As New Pen(Color.Black, 0.1F)
        Dim Stift2 As New Pen(Color.Black, 0.4F)

        Dim Detail As Boolean

        Detail = True

        Dim Stift3 As New Pen(Color.Black, 0.1F)
        Stift3.DashPattern = New Single() {4, 2, 1, 3}

        ' Only tee entries 1 to 4 get 18-slot hole arrays here, before BereinigeTees fills the tee
        ' data.
        For k = 1 To 4
            ReDim Par_Tee(k).Par(17)
            ReDim Par_Tee(k).Vor(17)
            ReDim Par_Tee(k).NR(17)
            ReDim Par_Tee(k).Laenge(17)
        Next

        BereinigeTees(PNr_ProAM, Par_Tee, anz_tees, tlnGezählt, Teilnehmer, gleicherTee1_9, VorveröffentlichungZwischenstand)

        ' The card top sits 27 below the page edge, less the top margin converted by Zoll100toMM,
        ' so the printed position stays fixed whatever the printer margin.
        o_Sc = 27.0! - (RechteckL.Top * Zoll100toMM)

        Dim HWert As Single
        ' With one card per page on A4, the 130-wide card is centred in the left half. For
        ' example, a half width of 148.5 gives (148.5-130)/2 = 9.25, less half the left margin.
        ' The dashed line marks the middle of the page. Otherwise the card goes into the right
        ' half, centred the same way.
        If proseite = 1 Then
            If RB_A4.Checked Then
                L_Sc = ((DinA4Höhe / 2) - 130) / 2 - (RechteckL.Left / 2 * Zoll100toMM)

                ev.Graphics.DrawLine(Stift3, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
            Else
				L_Sc = 9.0 - (RechteckL.Left * Zoll100toMM)
			End If
		Else
            L_Sc = DinA4Höhe / 2 + ((DinA4Höhe / 2) - 130) / 2 + (RechteckL.Left / 2 * Zoll100toMM)
        End If

        'Überschrift
        ÜberschriftS(ev, o_Sc, L_Sc, t, Detail, Datum)

        'Spielerdaten

        HWert = CSng(IIf(Teilnehmer <= 2, 12, 10))
		
		'links
		DZeile(ev, HWert, o_Sc - 9, SName & "#", "0,", "L", Detail, -1)

		' The second header line is always drawn without detail, 5 units below the first.
		DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)
		'rechts
		If PD_Score.PrinterSettings.SupportsColor And MitLänge And CheckFarbe.CheckState = CheckState.Checked Then
			'Zeichnung der Farbtabelle
            If gleicherTee1_9 = False Then
                ' With one tee, a single block covers the nine hole rows: 58.5 = 9 rows × 6.5,
                ' starting 9.5 below the card top.
                ev.Graphics.FillRectangle(ColorBack_B(anz_tees(0)), L_Sc + 36, CSng(o_Sc + 9.5), 13.7!, 58.5!)
            Else

                ' With two tees, each hole cell is split diagonally. The upper-left triangle gets
                ' the first tee's colour and the lower-right one the second's. j runs 9.5, 16, …
                ' 61.5, so rows line up with the grid.
                j = 3
                XFarbTab = 35.9
				k = 1
				
				Do 
                    If k = 10 Then
                        j = j + 7
                    End If
                    j = j + 6.5!
                    Dim PointArray As PointF()
					Dim usPoint1, usPoint2, usPoint3 As PointF
                    usPoint1 = New PointF(L_Sc + XFarbTab, o_Sc + j)
                    usPoint2 = New PointF(L_Sc + XFarbTab + 13.7, o_Sc + j)
                    usPoint3 = New PointF(L_Sc + XFarbTab, o_Sc + j + 6.5)
                    PointArray = New PointF() { usPoint1, usPoint2, usPoint3}
                    ev.Graphics.FillPolygon(ColorBack_B(anz_tees(0)), PointArray)
                    usPoint1 = New PointF(L_Sc + XFarbTab, o_Sc + j + 6.5)
                    usPoint2 = New PointF(L_Sc + XFarbTab + 13.7, o_Sc + j)
                    usPoint3 = New PointF(L_Sc + XFarbTab + 13.7, o_Sc + j + 6.5)
                    PointArray = New PointF() { usPoint1, usPoint2, usPoint3}
                    ev.Graphics.FillPolygon(ColorBack_B(anz_tees(1)), PointArray)
                    k = k + 1
                Loop Until k = 10
            End If
        Else
            anz_tees(0) = 1
            anz_tees(1) = 1
		End If
		
		If MitLänge = True Then
            ' One tee: each hole's length is centred in the column at 43, and the lengths are
            ' summed into dp_mitg9_h.
            If gleicherTee1_9 = False Then
                'Längen der Löcher
                j = 3
                k = 1
                Do
                    If k = 10 Then
                        j = j + 7
                    End If
                    j = j + 6.5!

                    DZeile(ev, 10, o_Sc + 1.5 + j, Par_Tee(0).Laenge(k - 1).ToString & "#", "43,", "M", False, anz_tees(0))

                    If k <= 9 Then
                        dp_mitg9_h(0) = dp_mitg9_h(0) + Par_Tee(0).Laenge(k - 1)
                    Else

                        dp_mitg9_r(0) = dp_mitg9_r(0) + Par_Tee(0).Laenge(k - 1)

                    End If
                    k = k + 1
                Loop Until k = 10
            Else
                'Längen der Löcher für beide Abschläge
                DN = 0

                ' Two tees: for each of the two counted tees (DN 0 and 1), find the Par_Tee entry
                ' whose Farbe minus 1 matches tlnGezählt(DN). The search stops at Teilnehmer-1. If
                ' nothing matches, Lexi ends at Teilnehmer.
                Do
                    Dim Lexi As Short = 0
                    hcpIn1_8 = CShort(Teilnehmer - 1)

                    Do While Lexi <= hcpIn1_8
                        If Par_Tee(Lexi).Farbe - 1 = tlnGezählt(DN) Then
                            Exit Do
                        End If
                        Lexi = Lexi + 1
                    Loop

                    j = 3
                    k = 1
                    Do
                        If k = 10 Then
                            j = j + 7
                        End If
                        j = j + 6.5!

                        ' The first tee's length is placed high and left-aligned at 36, and the
                        ' second's low and right-aligned at 50. This matches the upper-left and
                        ' lower-right colour triangles.
                        If DN = 0 Then
                            DZeile(ev, 10, o_Sc + 0.3 + j, Par_Tee(Lexi).Laenge(k - 1).ToString & "#", "36,", "L", False, anz_tees(0))
                        Else
                            DZeile(ev, 10, o_Sc + 3 + j, Par_Tee(Lexi).Laenge(k - 1).ToString & "#", "50,", "R", False, anz_tees(1))
                        End If
                        
                        If k <= 9 Then
                            dp_mitg9_h(DN) = dp_mitg9_h(DN) + Par_Tee(Lexi).Laenge(k - 1)
                        Else

                            dp_mitg9_r(DN) = dp_mitg9_r(DN) + Par_Tee(Lexi).Laenge(k - 1)

                        End If

                        k = k + 1
                    Loop Until k = 10



                    DN = DN + 1
                Loop Until DN = 2
            End If


            ' The column header shows res("482") over the text from BereinigeTees.
            DZeile(ev, 9, o_Sc + 1, res("482") & "#", "43,", "M", False, -1)
            DZeile(ev, 9, o_Sc + 5, VorveröffentlichungZwischenstand & "#", "43,", "M", False, -1)


        End If

        'Striche links und rechts
        ev.Graphics.DrawRectangle(Stift2, L_Sc, o_Sc, 130, 75)

        'Linien links und rechts - senkrecht
        LinieL_Sc(ev, Stift1, o_Sc, 75 + (o_Sc), "12,24,36,")
        ' Thick lines at 50, 70, 90 and 110 bound the four 20-wide player columns. The thin lines
        ' at 58 to 118 start only below the 9.5-high header.
        LinieL_Sc(ev, Stift2, o_Sc, 75 + (o_Sc), "50,70,90,110,")

        LinieL_Sc(ev, Stift1, (o_Sc + 9.5), 75 + (o_Sc), "58,78,98,118,")


        ' In the best-ball and similar formats, players share columns in pairs: 0 and 1 at 51, 2
        ' and 3 at 71. In the other formats, each player gets a column with the course handicap
        ' below.
        Select Case Tage.Turnierart
            Case ValteVio.MODULE1.codeTurnierart02.codeEinzelbestform, ValteVio.MODULE1.codeTurnierart02.codeMannschaftweiblich, ValteVio.MODULE1.codeTurnierart02.codeEinzelweiblich, ValteVio.MODULE1.codeTurnierart02.codeKombinierTemp
                'Spielernamen

                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0), False) & "#", "51,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(2), False) & "#", "71,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Namen(1), False) & "#", "51,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, Namen(3), False) & "#", "71,", "L", False, -1)


            Case ValteVio.MODULE1.codeTurnierart02.codeEinzelstd, ValteVio.MODULE1.codeTurnierart02.codeMannschaft, ValteVio.MODULE1.codeTurnierart02.codeVierer
                'Spielernamen und Turnierspielvorgaben

                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(0), False) & "#", "51,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(1), False) & "#", "71,", "L", False, -1)

                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(2), False) & "#", "91,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 1, MaxT(ev, 8, 19, Namen(3), False) & "#", "111,", "L", False, -1)

                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp(TurnHcp(0)), False) & "#", "51,", "L", False, -1)
                DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp(TurnHcp(1)), False) & "#", "71,", "L", False, -1)

                ' The handicap text for players 3 and 4 appears only when a name is present.
                If Namen(2) <> Nothing Then
                    DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp(TurnHcp(2)), False) & "#", "91,", "L", False, -1)
                End If

                If Namen(3) <> Nothing Then
                    DZeile(ev, 8, o_Sc + 5, MaxT(ev, 8, 19, "TSpV " & LochTurnHcp(TurnHcp(3)), False) & "#", "111,", "L", False, -1)
                End If
        End Select

        'Linien links und rechts - waagerecht
        j = 3
        Dim LMF As Pen
		k = 1
		' Nine lines at j = 9.5 to 61.5 separate the header and the hole rows. Only the first one,
		' under the header, is thick.
		Do 
			j = j + 6.5
			If k = 1 Then
                LMF = Stift2
            Else
                LMF = Stift1

            End If
            LinieQ_Sc(ev, LMF, L_Sc, 130 + (L_Sc), (KiPQ(j) & ","))
            k = k + 1
        Loop Until k = 10

        ' A thick line at 68 closes the ninth row (9.5 + 9 × 6.5). The space from 68 to 75 holds
        ' the total row.
        LinieQ_Sc(ev, Stift2, L_Sc, 130 + (L_Sc), "68,")
        LinieQ_Sc(ev, Stift2, L_Sc, 130 + (L_Sc), "75,")

        'Lochnummer Punkt 1a) und Namen
        j = 75

        DZeile(ev, 12, o_Sc + 3, res("247") & "#Par#", "18.5,30,", "M", False, -1)
        DZeile(ev, 12, o_Sc + 0.5, res("214") & "#", "6,", "M", False, -1)

        DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#", "6,", "M", False, -1)

        'Überschrift rechts
        DZeile(ev, 12, o_Sc + 69, "total#", "42.5,", "M", False, -1)

        'Zahlen und Formulare links und rechts
        j = -6.5
		k = 1
		
		' Hole rows use y = o_Sc + 10.5 + j with j = 0 … 52. Each row shows the hole number at 6,
		' then Vor at 18 and Par at 30.
		Do 
			j = j + 6.5
			DZeile(ev, 12, o_Sc + 10.5 + (j), NR(CInt(k - 1)).ToString & "#", "6,", "M", Detail, -1)
			DZeile(ev, 12, o_Sc + 10.5 + (j), Vor(CInt(k - 1)).ToString & "#" & Par(CInt(k - 1)).ToString & "#", "18,30,42,", "M", False, -1)
            p_t = p_t + Par(CInt(k - 1))
			k = k + 1
		Loop Until k = 10
		'Summe Par
		DZeile(ev, 12, o_Sc + 69, p_t.ToString & "#", "30,", "M", Detail, -1)

        'Namen der Mannschaften
        i = FreeFile()
        ' The file is opened in random mode with the record size of LochMannschaftTyp. Its length
        ' divided by that size gives the record count. An empty file skips the loop and leaves
        ' both names Nothing.
        FileOpen(i, "Lochmannschaft.dat", OpenMode.Random,,, Len(LochML))
        Dim EndWert As Short = LOF(i) / Len(LochML)
        k = 1
        Do Until k > EndWert
            FileGet(i, LochML, k)
            ' Only records with MannNr > 0 count. A later record for the same side overwrites an
            ' earlier one. A blank name, which PrüfString reports as " ", falls back to
            ' "Mannschaft A" or "Mannschaft B".
            If LochML.MannNr > 0 Then
                If LochML.MannschaftAB = "A" Then
                    BName = IIf(PrüfString(RTrim(LochML.Mannschaftsname)) = " ", "Mannschaft A", RTrim(LochML.Mannschaftsname))
                Else
                    BName2 = IIf(PrüfString(RTrim(LochML.Mannschaftsname)) = " ", "Mannschaft B", RTrim(LochML.Mannschaftsname))
                End If
            End If
			k = k + 1
		Loop 
		FileClose(i)

        ' The footer below the card, from 78 onwards, holds the free scorecard text and then two
        ' label/team blocks at columns 0 and 67.
        DZeile(ev, 8, o_Sc + 78, (RTrim(TextScorekarte.Text) & "#"), "0,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 100, res("483") & "#" & res("483") & "#", "0,67,", "L", False, -1)
        DZeile(ev, 8, o_Sc + 103, BName & ":#" & BName2 & ":#", "0,67,", "L", False, -1)

        ' Zeile holds one column start per player column. Indexes above 3 would be outside it, so
        ' at most four participants fit.
        Dim Zeile As Object = New Object() {"51,", "71,", "91,", "111,"}
        io = -1
        Select Case Tage.Turnierart
            Case ValteVio.MODULE1.codeTurnierart02.codeEinzelbestform, ValteVio.MODULE1.codeTurnierart02.codeMannschaftweiblich, ValteVio.MODULE1.codeTurnierart02.codeEinzelweiblich, ValteVio.MODULE1.codeTurnierart02.codeKombinierTemp
                'Handicapvorgabezeilen
                For iks = 0 To Teilnehmer - 1 Step 2
                    ReDim hdc(17)
                    io = io + 1


                    ' Handicap spreads the strokes over the holes using Vor, one count per hole in
                    ' hdc. TStrich turns count+1 into the marks printed in each row.
                    Handicap(ExtrahiereTurnHcp(TurnHcp(iks)), Vor, hdc)

                    j = -6.5
                    For k = 1 To 9

                        j = j + 6.5!
                        DZeile(ev, 12, o_Sc + 10.5 + j, TStrich(hdc(k - 1) + 1) & "#", Zeile(io), "L", False, -1)


                    Next


                Next
			Case ValteVio.MODULE1.codeTurnierart02.codeEinzelstd, ValteVio.MODULE1.codeTurnierart02.codeMannschaft, ValteVio.MODULE1.codeTurnierart02.codeVierer
				For iks = 0 To Teilnehmer - 1
					ReDim hdc(17)
					hcpworks = ExtrahiereTurnHcp(TurnHcp(iks))
					' A leading "+" marks a plus handicap, so the extracted value is negated
					' before the strokes are spread.
					If Strings.Left(TurnHcp(iks), 1) = "+" Then
						hcpworks = hcpworks * -1
					End If
					
					Handicap(hcpworks, Vor, hdc)
					j = -6.5
					For k = 1 To 9
            
                        j = j + 6.5!
                        DZeile(ev, 12, o_Sc + 10.5 + j, TStrich(hdc(k - 1) + 1) & "#", Zeile(iks), "L", False, -1)


                    Next k
				Next iks
			
		End Select
        ' The pens are created in this method and released here once drawing is done.
        Stift1.Dispose()
        Stift2.Dispose()
        Stift3.Dispose()
    End Sub

End Class
