' Draws page content for a PrintPageEventArgs on a character grid: TxtL is one column width, TxtB
' one row height, and every position is offset from the page's margin top-left. Text lines are
' placed from '#'-terminated text segments and ','-terminated cumulative column offsets. Rules and
' boxes use the same grid. LinieQ, LinieQFülle and Linie shift half a cell, so horizontal and
' vertical lines meet at corners. EndeDokument closes a page with an optional framed block and a
' footer. NächsteSeite tells the caller whether another block still fits above Din4Höhe.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Bagger


	''' <summary>
	''' Prints one row of text with a single alignment for all segments; Zeile rows down from the
	''' margin top, positions in columns of TxtL.
	''' </summary>
	Public Sub DZeileR(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef SO As String, ByRef Posi As String, ByRef Ausrichtung As String, Optional ByRef Fett As Boolean = False, Optional ByRef FSizeD As Single = 0)

		Dim Posis(15) As Single
		Dim Text(15) As String
		Dim Zehntel As Single
		Dim i As Short
		Dim j As Short
		Dim Pos As Single
		Dim F As System.Drawing.Font
		Dim Fb As System.Drawing.Font
		Dim FSize As Single
		Dim Groesse As New SizeF
		Dim Hilf As Single
		' A size of 0 means "not given", so 11 points is used.
		FSize = IIf(FSizeD = 0, 11, FSizeD) 'Default 11 Punkt
		F = New System.Drawing.Font("Arial", FSize)
		Fb = New System.Drawing.Font("Arial", FSize, FontStyle.Bold)
		Dim Stelle As Short
		Dim Start As Short

		If Fett Then F = Fb
		Zehntel = TxtB * Zeile
		' Only text followed by a '#' becomes a segment; anything after the last '#' is dropped.
		' At most 15 segments fit the arrays.
		Start = 1 : i = 0 'Solange bis . in SO
		Do
			Stelle = InStr(Start, SO, "#")
			If Stelle = 0 Then Exit Do
			i = i + 1
			Text(i) = Mid(SO, Start, Stelle - Start)
			Start = Stelle + 1
		Loop
		' i is reused here, so the print loops below run once per comma-terminated position, not
		' once per text segment.
		Start = 1: i = 0 'Solange bis . in Posi
		Do
			Stelle = InStr(Start, Posi, ",")
			If Stelle = 0 Then Exit Do
			i = i + 1
			Posis(i) = CSng(Val(Mid(Posi, Start, Stelle - Start)))
			Start = Stelle + 1
		Loop

		' Offsets are cumulative: Posi "5,10," with TxtL 2 anchors at 10 and then 30. Mitte
		' centres a segment on its anchor, Links starts it there, Rechts ends it there. Any other
		' value prints nothing.
		Select Case Ausrichtung
			Case "Mitte"
				For j = 1 To i
					Pos = Pos + Posis(j) * TxtL
					'Breite der einzelnen Teilstrings errechnen
					Groesse = DruckMass(ev.Graphics, Text(j), F)
					Hilf = Groesse.Width / 2
					DruckText(ev.Graphics, Text(j), F, System.Drawing.Brushes.Black, New PointF(ev.MarginBounds.Left + Pos - Hilf, ev.MarginBounds.Top + Zehntel))
				Next j
			Case "Links"
				For j = 1 To i
					Pos = Pos + Posis(j) * TxtL
					DruckText(ev.Graphics, Text(j), F, System.Drawing.Brushes.Black, New PointF(ev.MarginBounds.Left + Pos, ev.MarginBounds.Top + Zehntel))
				Next j
			Case "Rechts"
				For j = 1 To i
					Pos = Pos + Posis(j) * TxtL
					'Breite der einzelnen Teilstrings errechnen
					Groesse = DruckMass(ev.Graphics, Text(j), F)
					DruckText(ev.Graphics, Text(j), F, System.Drawing.Brushes.Black, New PointF(ev.MarginBounds.Left + Pos - Groesse.Width, ev.MarginBounds.Top + Zehntel))
				Next j
		End Select
	End Sub

	''' <summary>
	''' Prints one row where each segment carries its own alignment letter and its own column width.
	''' </summary>
	Public Sub DZeileN(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef SO As String, ByRef Posi As String, Optional ByRef Fett As Boolean = False, Optional ByRef underline As Boolean = False)

		Dim Posis(15) As Single
		Dim Text(15) As String
		Dim Ausrichtung(15) As String
		Dim Zehntel As Single
		Dim i As Short
		Dim iPos As Short
		Dim j As Short
		Dim Pos As Single
		Dim F As Font
		Dim Fb As Font
		Dim Fu As Font
		Dim deFontStyle As System.Drawing.FontStyle
		Dim FVorspann As Font

		Dim Groesse As New SizeF
		Dim Hilf As Single
		deFontStyle = System.Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline
		FVorspann = New System.Drawing.Font("Arial", 10)
		Fb = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
		Fu = New System.Drawing.Font("Arial", 10, deFontStyle)
		Dim u As Single
		Dim TextString As String
		Dim Stelle As Short
		Dim Start As Short

		' Underline wins over Fett and uses a bold-underlined font; all variants here are fixed at
		' 10 points.
		If underline Then F = Fu Else If Fett Then F = Fb Else F = FVorspann
		Zehntel = TxtB * Zeile
		Start = 1 : i = 0 'Solange bis . in SO
		Do
			Stelle = InStr(Start, SO, "#")
			If Stelle = 0 Then Exit Do
			i = i + 1
			' The character just before each '#' is the alignment code, not text: "AbcL#12R#"
			' gives "Abc" with L and "12" with R.
			Text(i) = Mid(SO, Start, Stelle - Start - 1)
			Ausrichtung(i) = Mid(SO, Stelle - 1, 1)
			Start = Stelle + 1
		Loop
		Start = 1 : iPos = 0 'Solange bis . in Posi
		Do
			Stelle = InStr(Start, Posi, ",")
			If Stelle = 0 Then Exit Do
			iPos = iPos + 1
			Posis(iPos) = CSng(Val(Mid(Posi, Start, Stelle - Start)))
			' An offset of -1 is treated as 0, so a column can start where the previous one
			' started.
			If Posis(iPos) = -1 Then Posis(iPos) = 0
			Start = Stelle + 1
		Loop
		' Column j starts at the sum of Posis(1..j) and is Posis(j+1) columns wide. Posi therefore
		' needs one more entry than there are segments; otherwise the last width reads as 0.
		For j = 1 To i
            u = Zehntel
            Pos = Pos + Posis(j) * TxtL 'x-Position für String berechnen
            If underline Then
                TextString = Text(j)
            Else
                ' The text is fitted to the column width less one by MaxT; underlined text is
                ' printed unshortened.
                TextString = MaxT(ev, TxtL, 10, Posis(j + 1) - 1, Text(j), False) 'Stringlänge anpassen
            End If

            Dim x As Single
            ' With TxtL 2 and a width of 10, a column spans 20 units. R puts the text's right edge
            ' at Pos+20, M centres it and adds half a column, L indents 1.5 columns. x is not
            ' reset per iteration, so an unknown code reuses the previous segment's x.
            Select Case Ausrichtung(j)
                Case "M"
                    Groesse = DruckMass(ev.Graphics, TextString, F)
                    Hilf = (Posis(j + 1) * TxtL - Groesse.Width) / 2 + TxtL / 2
                    x = Pos + Hilf
                Case "L"
                    x = Pos + TxtL * 1.5
                Case "R"
                    Groesse = DruckMass(ev.Graphics, TextString, F)
                    x = Pos + Posis(j + 1) * TxtL - Groesse.Width
            End Select
            DruckText(ev.Graphics, TextString, F, System.Drawing.Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + u))
        Next j
	End Sub
	
	''' <summary>
	''' Draws a horizontal rule through the middle of row Zeile, starting half a column into Spalte
	''' and Laenge columns long. Fett selects the 0.3 pen instead of 0.1.
	''' </summary>
	Public Sub LinieQ(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef Fett As Boolean, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef Spalte As Single, ByRef Laenge As Single)

		Dim Stift As Pen
		Dim Stift2 As Pen
		Dim pFarbstift As Pen

	    Stift = New Pen(Color.Black, 0.1F)
	    Stift2 = New Pen(Color.Black, 0.3F)

		If Fett Then pFarbstift = Stift2 Else pFarbstift = Stift
        Dim yPos As Single
		yPos = TxtB * Zeile + TxtB / 2
        Dim xPos As Single
		xPos = TxtL * Spalte + TxtL / 2

		ev.Graphics.DrawLine(pFarbstift, ev.MarginBounds.Left + xPos, ev.MarginBounds.Top + yPos, ev.MarginBounds.Left + xPos + TxtL * Laenge, ev.MarginBounds.Top + yPos)

	End Sub

	''' <summary>
	''' Fills a dark grey block exactly on the cell grid, with no half-cell shift. The Single
	''' coordinates are converted to Integer by the Rectangle constructor.
	''' </summary>
	Public Sub Fett(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef Spalte As Single, ByRef Breite As Single, ByVal Höhe As Single)

        'Hintergrundfarbe: RGB(175, 175, 175)
        Dim Farbe As System.Drawing.SolidBrush
		Farbe = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(175, 175, 175)))

        Dim yPos As Single
		yPos = TxtB * Zeile
        Dim xPos As Single
		xPos = TxtL * Spalte
		
		ev.Graphics.FillRectangle(Farbe, New System.Drawing.Rectangle(ev.MarginBounds.Left + xPos, ev.MarginBounds.Top + yPos, Breite * TxtL, Höhe * TxtB))

	End Sub
	
	''' <summary>
	''' Fills and outlines a light grey box with the same half-cell shift as LinieQ, so it lines up
	''' with rules drawn by LinieQ and Linie.
	''' </summary>
	Public Sub LinieQFülle(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef Fett As Boolean, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef Spalte As Single, ByRef Laenge As Single, ByVal Höhe As Single)

		Dim Stift As Pen
		Dim Stift2 As Pen
		Dim pFarbstift As Pen
		Dim Farbe As System.Drawing.SolidBrush

		Stift = New Pen(Color.Black, 0.1F)
		Stift2 = New Pen(Color.Black, 0.3F)
		Farbe = New SolidBrush(Color.LightGray)

		If Fett Then pFarbstift = Stift2 Else pFarbstift = Stift

        Dim y As Single
		y = TxtB * Zeile + TxtB / 2
        Dim X As Single
		X = TxtL * Spalte + TxtL / 2
		With ev
			
			ev.Graphics.FillRectangle(Farbe, New System.Drawing.Rectangle(ev.MarginBounds.Left + X, ev.MarginBounds.Top + y, Laenge * TxtL, Höhe * TxtB))
			ev.Graphics.DrawRectangle(pFarbstift, New System.Drawing.Rectangle(ev.MarginBounds.Left + X, ev.MarginBounds.Top + y, Laenge * TxtL, Höhe * TxtB))
			
		End With
	End Sub

	''' <summary>
	''' Same geometry as Fett but a lighter grey.
	''' </summary>
	Public Sub Rechteck(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef Spalte As Single, ByRef Breite As Single, ByVal Höhe As Single)

        'Hintergrundfarbe: RGB(215, 215, 215)
        Dim Farbe As System.Drawing.SolidBrush
		Farbe = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(215, 215, 215)))
        Dim yPos As Single
        yPos = TxtB * Zeile
        Dim xPos As Single
		xPos = TxtL * Spalte
		With ev
			
			ev.Graphics.FillRectangle(Farbe, New System.Drawing.Rectangle(ev.MarginBounds.Left + xPos, ev.MarginBounds.Top + yPos, Breite * TxtL, Höhe * TxtB))
			
		End With
    End Sub
	
	''' <summary>
	''' White fill on the grid, covering whatever was drawn there before.
	''' </summary>
	Public Sub RechteckW(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef Spalte As Single, ByRef Breite As Single, ByVal Höhe As Single)
		
		'Hintergrundfarbe: RGB(255, 255, 255)
        Dim yPos As Single
        yPos = TxtB * Zeile
        Dim xPos As Single
		xPos = TxtL * Spalte
		
		ev.Graphics.FillRectangle(System.Drawing.Brushes.White, New System.Drawing.Rectangle(ev.MarginBounds.Left + xPos, ev.MarginBounds.Top + yPos, Breite * TxtL, Höhe * TxtB))

	End Sub

	''' <summary>
	''' Draws vertical rules starting in the middle of row ob and reaching j1 rows down. Position
	''' holds cumulative column offsets.
	''' </summary>
	Public Sub Linie(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef Fett As Boolean, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Position As String, ByRef j1 As Single, ByRef ob As Single)
		
		Dim Pos(20) As Single
		Dim Stift, Stift1 As Pen
		Dim pFarbstift As Pen
		Dim x, Zehntel As Single
		Dim e, Start, Stelle As Short
        Dim Faktor As Short
		Dim i As Single
		Dim k As Short

        Stift = New Pen(Color.Black, 0.1F)
        Stift1 = New Pen(Color.Black, 0.3F)
		
		If Fett Then pFarbstift = Stift1 Else pFarbstift = Stift
		Zehntel = TxtB * ob + TxtB / 2
		Start = 1 : e = 0
		Do
			Stelle = InStr(Start, Position, ",")
			If Stelle = 0 Then Exit Do
			e = e + 1
			Pos(e) = CSng(Val(Mid(Position, Start, Stelle - Start)))
			Start = Stelle + 1
		Loop
		For k = 1 To e
			' The first rule sits half a column left of its column and the rest half a column
			' right. With TxtL 2 and "0,10," the rules fall at x = 1 and x = 23. The first matches
			' where LinieQ starts at Spalte 0.
			If k = 1 Then Faktor = -1 Else Faktor = 1
			i = i + Pos(k)
			x = TxtL * (i + 1)
			'Vorlage der Waagrecht Senkrechten Linie
			ev.Graphics.DrawLine(pFarbstift, ev.MarginBounds.Left + x + TxtL / 2 * Faktor, ev.MarginBounds.Top + Zehntel, ev.MarginBounds.Left + x + TxtL / 2 * Faktor, ev.MarginBounds.Top + Zehntel + j1 * TxtB)
		Next k
		
	End Sub
	
	''' <summary>
	''' Ends a page with an optional two-line block framed by rules, then a two-line footer. The
	''' footer is printed even when Abbruch is set.
	''' </summary>
	Public Sub EndeDokument(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef LetzteZeile As Single, Optional ByVal crAusgleich As Short = 0, Optional ByVal Breite As Single = 0, Optional ByRef Abbruch As Boolean = False, Optional ByVal Kurzform As Boolean = False)
		
		Dim Platz As PlatzZuordnungsTyp
		
		Dim CRneu As Single
		Dim Platznummer As Integer
		Dim i As Short
		Dim x, y, w As Single
		Dim str As String
		Dim F, Fb As System.Drawing.Font
		Dim Zeile As Short
		
		'Style einstellen
		F = New System.Drawing.Font("Arial", 8)
		Fb = New System.Drawing.Font("Arial", 10)
		Zeile = 1
		
		' 1000 is the starting minimum, so it is kept if the file has no records or none has a
		' lower CR.
		CRneu = 1000
		w = F.GetHeight(ev.Graphics)
		Abbruch = False
		'CR-Ausgleich
		If crAusgleich > 0 Then
			' Needs five more rows plus one 8-point line below LetzteZeile. Otherwise Abbruch is
			' set, the block is skipped and the footer stays at LetzteZeile+1.
			If (LetzteZeile + 5) * TxtB + w + ev.MarginBounds.Top > Din4Höhe Then
				'Seite voll
				Abbruch = True
			Else
				
				'Platzordnung öffnen
				Platznummer = FreeFile
				FileOpen(Platznummer, "PlatzOrd.dat", OpenMode.Random, , , Len(Platz))
				' Record count is file length divided by record size; the smallest CR of all
				' records is kept for case 2.
				For i = 1 To LOF(Platznummer) / Len(Platz)
					FileGet(Platznummer, Platz, i)
					If Platz.CR < CRneu Then CRneu = Platz.CR
				Next i
				
				FileClose(Platznummer)
				
				'String und Startpunkt des CR festlegen:
				x = TxtL
				' Values other than 1 or 2 still read the file and draw the frame, but print no
				' text.
				Select Case crAusgleich
					Case 1
						y = (LetzteZeile + 1) * TxtB
                        DruckText(ev.Graphics, res("187") & ": " & vbTab & res("962"), Fb, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))
						
						y = (LetzteZeile + 2) * TxtB
                        DruckText(ev.Graphics, vbTab & res("963"), Fb, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))
					Case 2
						y = (LetzteZeile + 1) * TxtB
                        DruckText(ev.Graphics, res("187") & ": " & vbTab & res("964"), Fb, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))

						y = (LetzteZeile + 2) * TxtB
                        DruckText(ev.Graphics, vbTab & res("965") & " " & String.Format("{0:0.0}", CRneu) & res("966"), Fb, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))
				End Select
				
				' A bold rule under the block plus two vertical rules from LetzteZeile over 3 rows
				' close the frame. For "0,Breite-2," the second rule lands at
				' TxtL*(Breite-1)+TxtL/2, exactly where the LinieQ rule of length Breite-1 ends.
				y = LetzteZeile + 3
				LinieQ(ev, True, TxtL, TxtB, y, 0, Breite - 1)
				Linie(ev, True, TxtL, TxtB, "0," & CStr(Breite - 2) & ",", 3, LetzteZeile)
				' The footer moves below the framed block.
				Zeile = 4
			End If
		End If
		
		'PrintFooter
		x = TxtL / 2
		y = (LetzteZeile + Zeile) * TxtB
        ' Kurzform drops the web-address suffix from the first footer line.
        str = IIf(Kurzform, "", " · www.vereinsdruck.example")
        str = "Master of Tournaments " & VersNr() & " · Copyright© 1994-2019 Dr.Max Mustermann" & str
        DruckText(ev.Graphics, str, F, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))
		
		x = TxtL / 2
		' The second footer line sits one 8-point line height below the first.
		y = (LetzteZeile + Zeile) * TxtB + w
        str = res("330") & " " & Eigner
        DruckText(ev.Graphics, str, F, Brushes.Black, New PointF(ev.MarginBounds.Left + x, ev.MarginBounds.Top + y))
		
	End Sub
	

	
	''' <summary>
	''' Returns True when the next block no longer fits. The block needs Teilnehmer*Multi rows after
	''' LetztePos plus 1.5 rows of 10-point height, plus one 8-point line below the margin top.
	''' Breite holds the 10-point line height.
	''' </summary>
	Public Function NächsteSeite(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal LetztePos As Single, ByVal Teilnehmer As Short, ByVal Multi As Single) As Boolean
		
		'Abbruch des Druckens, reicht es noch für ein Triplett auf der Seite
		Dim Breite, Höhe As Single
		Dim Fb, F As System.Drawing.Font
		
		F = New System.Drawing.Font("Arial", 8)
		Fb = New System.Drawing.Font("Arial", 10)
		Höhe = F.GetHeight(ev.Graphics) 'Vorspannhöhe
		Breite = Fb.GetHeight(ev.Graphics)
		' Example: Teilnehmer 3, Multi 1 and LetztePos 40 need 44.5 rows. If nothing is assigned,
		' the function returns False.
		If (Teilnehmer * Multi + LetztePos + 1.5) * Breite + Höhe + ev.MarginBounds.Top >= Din4Höhe Then
			NächsteSeite = True
		End If
	End Function
End Class
