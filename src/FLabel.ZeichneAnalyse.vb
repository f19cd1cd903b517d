' Draws a golf round analysis card onto a print page, in an 18-hole form (ZeichneAnalyse) and a
' 9-hole form (ZeichneAnalyse9). Both set the form-level origin o_Sc and L_Sc first. They then
' draw the header with ÜberschriftS, the player and start lines, a grid of hole rows with column
' labels, and finally pass the position below the grid to Bagger.EndeDokument. Kürzel shortens a
' "name, name" string. ÜberschriftSE is a header variant that prints Eigner and a "Name:" line
' beside an optional logo.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form
	' in PrintLabel übergeben
	' Parameter RechteckL sind 100stel Zoll

	Public Sub ZeichneAnalyse(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef Hcp As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche() As Short, ByRef Laufz As Short, ByRef Zähler() As String, ByRef ZählerSpArt() As String, ByRef NrInStartliste As Short, ByVal NurEinzel As Boolean, ByVal SpArt As String)
		Dim Zähler_Renamed, Spricht As String
		Dim pn As Bagger
		Dim yp As Short
		Dim DatumL As Boolean
		Dim ks As Short
		Dim Bez As Boolean
		Dim xp As System.Drawing.Pen
		Dim penS As New Pen(Color.Black, 0.1)
		Dim penD As Pen
		Dim breite_n As Pen = New Pen(Color.Black, 0.4)
		DatumL = True
		penD = New Pen(Color.Black, 0.1)
		yp = 132
		Dim x, y, zAbstand, sp As Single
		Dim Z_Bagger As Single
		Dim a As Single
		Dim schr_A As Font
		Dim AbstandDZ As Single
		AbstandDZ = 7.5
		schr_A = New Font("Arial", 10)
		pn = New Bagger()

		' TxtB is a form field holding the height of 10 pt Arial in the page's graphics units,
		' which EndeDokument later uses as its line height.
		TxtB = schr_A.GetHeight(ev.Graphics)

		penD.DashPattern = New Single() {4.0F, 2.0F, 1.0F, 3.0F}
		x = DinA4Höhe - yp

		'~ Wenn in Startliste eingetragen, dann auch der Zähler eingetragen
		If NrInStartliste > -1 And Laufz > -1 Then
			If NrInStartliste < Laufz Then
				Zähler_Renamed = Zähler(NrInStartliste + 1)
				Spricht = ZählerSpArt(NrInStartliste + 1)
			Else
				Zähler_Renamed = Zähler(0)
				Spricht = ZählerSpArt(0)
			End If
		End If

		' The 25 leaves room above the table for the header rows, which are drawn at o_Sc - 21
		' down to o_Sc - 4. The top margin is converted from hundredths of an inch with
		' Zoll100toMM.
		o_Sc = 25 - RechteckL.Top * Zoll100toMM

		' Page 1 on A4 centres the card in the left half of the page and draws a dashed fold line
		' at the middle. On the smaller format the free width is split evenly, for example (148 -
		' 132) / 2 = 8 before the margin is subtracted. Other pages centre the card in the right
		' half.
		If proseite = 1 Then
			If RB_A4.Checked Then
				L_Sc = (DinA4Höhe / 2 - yp) / 2 - RechteckL.Left / 2 * Zoll100toMM

				ev.Graphics.DrawLine(penD, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
			Else
				L_Sc = (148 - yp) / 2 - RechteckL.Left * Zoll100toMM
			End If
		Else

			L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - yp) / 2 + RechteckL.Left / 2 * Zoll100toMM
		End If

		ÜberschriftS(ev, o_Sc, L_Sc, False, True, Datum)

		'~ Namen ausgeben
		sp = IIf(Teilnehmer <= 2, 12, 10)

		DZeile(ev, sp, o_Sc - 9, SName & Hcp & "#", "0,", "L", DatumL, -1)
		DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)

		'~ Tabelle der Runde
		ev.Graphics.DrawRectangle(breite_n, L_Sc, o_Sc, yp, 21 * AbstandDZ + 4)

		' The column line at 12 stops at 20 * 7.5 + 4 = 154, so the last row (from 154 to 161.5)
		' has its first two columns merged for "Gesamt".
		LinieL_Sc(ev, penS, o_Sc, 20 * AbstandDZ + 4 + o_Sc, "12,")
		LinieL_Sc(ev, penS, o_Sc, 21 * AbstandDZ + 4 + o_Sc, "24,")
		' The six data columns share the width after 24: (132 - 24) / 6 = 18, giving lines at 42,
		' 60, 78, 96, 114 and 132. The last one falls on the right border.
		Z_Bagger = (yp - 24) / 6
		For ks = 1 To 6
			a = 24 + ks * Z_Bagger
			LinieL_Sc(ev, penS, o_Sc, 21 * AbstandDZ + 4 + o_Sc, KiPQ(a) & ",")
		Next ks
		' The label positions 33, 51, 68.5, 87, 105 and 123 sit near the midpoints of the 18-wide
		' data columns, and 6 and 18.5 near the midpoints of the first two columns.
		DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,33,51,68.5,", "M", False, -1)

		DZeile(ev, 12, o_Sc + 4.5, "Fairway#" & "bunker#" & "bunker#", "33,51,68.5,", "M", False, -1)
		DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#", "6,", "M", False, -1)
		DZeile(ev, 12, o_Sc + 2.5, "Par#Pitches#Chips#Putts#", "18.5,87,105,123,", "M", False, -1)
		y = 2
		' Front nine: y starts at 2, so the first, thick line lies at 9.5 and closes the header.
		' Each hole's text goes 1.5 below its own line, so hole 1 spans 9.5 to 17.
		For ks = 1 To 9
			y = y + AbstandDZ
			If ks = 1 Then
				xp = breite_n
			Else
				xp = penS
			End If
			LinieQ_Sc(ev, xp, L_Sc, yp + L_Sc, KiPQ(y) & ",")
			DZeile(ev, 12, o_Sc + y + 1.5, NR(ks - 1).ToString & "#" & Par(ks - 1).ToString & "#", "6,18.5,", "M", DatumL, -1)
		Next ks

		y = y + AbstandDZ

		DZeile(ev, 12, o_Sc + y + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,33,51,68.5,", "M", False, -1)

		DZeile(ev, 12, o_Sc + y + 4.5, "Fairway#" & "bunker#" & "bunker#", "33,51,68.5,", "M", False, -1)
		DZeile(ev, 8, o_Sc + y + 5.5, MaxT(ev, 8, 35, Name2_9, False) & "#", "6,", "M", False, -1)
		DZeile(ev, 12, o_Sc + y + 2.5, "Par#Pitches#Chips#Putts#", "18.5,87,105,123,", "M", False, -1)
		LinieQ_Sc(ev, breite_n, L_Sc, yp + L_Sc, KiPQ(y) & ",")

		' The second header block takes 7.5 + 2, moving y from 77 to 86.5, with thick lines at
		' both ends.
		y = y + AbstandDZ + 2
		LinieQ_Sc(ev, breite_n, L_Sc, yp + L_Sc, KiPQ(y) & ",")
		' Back nine: y is advanced before the line is drawn, so each hole's text is placed 6 below
		' the previous line. Hole 10 ends at 94 and hole 18 at 154, which matches the shortened
		' column line.
		For ks = 10 To 18
			y = y + AbstandDZ
			LinieQ_Sc(ev, penS, L_Sc, yp + L_Sc, KiPQ(y) & ",")
			DZeile(ev, 12, o_Sc + y - AbstandDZ + 1.5, NR(ks - 1).ToString & "#" & Par(ks - 1).ToString & "#", "6,18.5,", "M", DatumL, -1)
		Next ks
		LinieQ_Sc(ev, breite_n, L_Sc, yp + L_Sc, KiPQ(y) & ",")
		DZeile(ev, 12, o_Sc + y + 1.5, "Gesamt#", "12,", "M", False, -1)

		' The vertical position just below the table is divided by TxtB, so EndeDokument receives
		' it as a count of text lines rather than a length.
		pn.EndeDokument(ev, L_Sc * 2, TxtB, (o_Sc + y + 6.5) / TxtB, 0, 0, False, True)
		penS.Dispose()
		penD.Dispose()
		breite_n.Dispose()

	End Sub

	''' <summary>
	''' The 9-hole card has one header block and nine hole rows. Its rectangle is 11 * 7.5 + 2 =
	''' 84.5 high, with the shortened column line ending at 77.
	''' </summary>
	Public Sub ZeichneAnalyse9(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal proseite As Short, ByRef Datum As String, ByRef SName As String, ByRef Hcp As String, ByRef GPlatz As String, ByRef Start As String, ByRef Par() As Short, ByRef Vor() As Short, ByRef NR() As Short, ByRef Name1_9 As String, ByRef Name2_9 As String, ByRef Striche() As Short, ByRef Laufz As Short, ByRef Zähler() As String, ByRef ZählerSpArt() As String, ByRef NrInStartliste As Short, ByVal NurEinzel As Boolean, ByVal SpArt As String)
		Dim Zähler_Renamed, Spricht As String
		Dim pn As Bagger
		Dim yp As Short
		Dim DatumL As Boolean
		Dim ks As Short
		Dim Bez As Boolean
		Dim xp As System.Drawing.Pen
		Dim penS As New Pen(Color.Black, 0.1)
		Dim penD As Pen
		Dim breite_n As Pen = New Pen(Color.Black, 0.4)
		DatumL = True
		penD = New Pen(Color.Black, 0.1)
		yp = 132
		Dim x, y, zAbstand, sp As Single
		Dim Z_Bagger As Single
		Dim a As Single
		Dim schr_A As Font
		Dim AbstandDZ As Single
		AbstandDZ = 7.5
		schr_A = New Font("Arial", 10)
		pn = New Bagger()

		TxtB = schr_A.GetHeight(ev.Graphics)

		penD.DashPattern = New Single() {4.0F, 2.0F, 1.0F, 3.0F}
		x = DinA4Höhe - yp

		'~ Wenn in Startliste eingetragen, dann auch der Zähler eingetragen
		If NrInStartliste > -1 And Laufz > -1 Then
			If NrInStartliste < Laufz Then
				Zähler_Renamed = Zähler(NrInStartliste + 1)
				Spricht = ZählerSpArt(NrInStartliste + 1)
			Else
				Zähler_Renamed = Zähler(0)
				Spricht = ZählerSpArt(0)
			End If
		End If

		o_Sc = 25 - RechteckL.Top * Zoll100toMM

		If proseite = 1 Then
			If RB_A4.Checked Then
				L_Sc = (DinA4Höhe / 2 - yp) / 2 - RechteckL.Left / 2 * Zoll100toMM

				ev.Graphics.DrawLine(penD, DinA4Höhe / 2, 0, DinA4Höhe / 2, DinA4Breite)
			Else
				L_Sc = (148 - yp) / 2 - RechteckL.Left * Zoll100toMM
			End If
		Else

			L_Sc = DinA4Höhe / 2 + (DinA4Höhe / 2 - yp) / 2 + RechteckL.Left / 2 * Zoll100toMM
		End If

		ÜberschriftS(ev, o_Sc, L_Sc, False, True, Datum)

		'~ Namen ausgeben
		sp = IIf(Teilnehmer <= 2, 12, 10)

		DZeile(ev, sp, o_Sc - 9, SName & Hcp & "#", "0,", "L", DatumL, -1)
		DZeile(ev, 8, o_Sc - 4, Start & "#", "0,", "L", False, -1)

		'~ Tabelle der Runde
		ev.Graphics.DrawRectangle(breite_n, L_Sc, o_Sc, yp, (11 * AbstandDZ) + 2)

		LinieL_Sc(ev, penS, o_Sc, (10 * AbstandDZ) + 2 + o_Sc, "12,")
		LinieL_Sc(ev, penS, o_Sc, (11 * AbstandDZ) + 2 + o_Sc, "24,")
		Z_Bagger = (yp - 24) / 6
		For ks = 1 To 6
			a = 24 + ks * Z_Bagger
			LinieL_Sc(ev, penS, o_Sc, (11 * AbstandDZ) + 2 + o_Sc, KiPQ(a) & ",")
		Next ks
		DZeile(ev, 12, o_Sc + 0.5, res("214") & "#Drive a.#Fairway#Grün-#", "6,33,51,68.5,", "M", False, -1)

		DZeile(ev, 12, o_Sc + 4.5, "Fairway#" & "bunker#" & "bunker#", "33,51,68.5,", "M", False, -1)
		DZeile(ev, 8, o_Sc + 5.5, MaxT(ev, 8, 35, Name1_9, False) & "#", "6,", "M", False, -1)
		DZeile(ev, 12, o_Sc + 2.5, "Par#Pitches#Chips#Putts#", "18.5,87,105,123,", "M", False, -1)
		y = 2
		For ks = 1 To 9
			y = y + AbstandDZ
			If ks = 1 Then
				xp = breite_n
			Else
				xp = penS
			End If
			LinieQ_Sc(ev, xp, L_Sc, yp + L_Sc, KiPQ(y) & ",")
			' Hole text sits 2 below each line here, against 1.5 in the 18-hole card.
			DZeile(ev, 12, o_Sc + y + 2, NR(ks - 1).ToString & "#" & Par(ks - 1).ToString & "#", "6,18.5,", "M", DatumL, -1)
		Next ks

		' The "Gesamt" row runs from 77 to the bottom border at 84.5.
		y = y + AbstandDZ
		LinieQ_Sc(ev, breite_n, L_Sc, yp + L_Sc, KiPQ(y) & ",")
		DZeile(ev, 12, o_Sc + y + 1.5, "Gesamt#", "12,", "M", False, -1)

		pn.EndeDokument(ev, L_Sc * 2, TxtB, (o_Sc + y + 6.5) / TxtB, 0, 0, False, True)
		penS.Dispose()
		penD.Dispose()
		breite_n.Dispose()

	End Sub

	''' <summary>
	''' Takes the first three characters of the whole string plus three characters starting two
	''' after the comma, skipping the comma and a following space. For example, "Abcdef, Ghijk"
	''' gives "AbcGhi". A string without a comma is returned unchanged, and shorter parts simply
	''' give fewer characters.
	''' </summary>
	Public Function Kürzel(ByVal Name As String) As String
		'~ Name nach "Vorname, Nachname" in "VorNac" umwandeln
		Dim y As Integer
		Dim x As String
		x = Name
		y = InStr(Name, ",")
		If y > 0 Then
			x = Strings.Left(Name, 3) & Mid(Name, y + 2, 3)
		End If
		Kürzel = x
	End Function

	' Einzelspieler
	Public Sub ÜberschriftS(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef o_sc As Single, ByVal L_sc As Single, ByVal Lang As Boolean, ByVal Fett As Boolean, ByVal Datum As String)
		Dim myImage As System.Drawing.Image
		Dim imageFiler As String
		Dim Rechteck As RectangleF
		Dim g, y As Single
		Dim szf As New System.Drawing.SizeF
		Dim AbY As Single
		Dim AbL As Single
		AbY = 5.5
		AbL = 2
		Dim schr_I As System.Drawing.Font
		schr_I = New System.Drawing.Font("Arial", 14)

		'~ LogoImage
		If LogoDatei(4) And LogoDatei(1) Then
			LogoDatei(3, imageFiler)
			myImage = Image.FromFile(imageFiler)
			'Grafikgröße zur Rechtecksgröße skaliert
			szf = DruckMass(ev.Graphics, "B", schr_I)
			y = szf.Height + AbY
			g = myImage.Size.Width * y / myImage.Size.Height
			Rechteck = New System.Drawing.RectangleF(L_sc, o_sc - 21, g, y)
			ev.Graphics.DrawImage(myImage, Rechteck)
			myImage.Dispose()
			'~ Überschrift
			DZeile(ev, 14, o_sc - 20, Turniernamen(ev, 14, 135 - (g + AbL), Lang, False) & "#", KiPQ(g + AbL) & ",", "L", Fett, -1)
			DZeile(ev, 12, o_sc - 14, Datum & "#", KiPQ(g + AbL) & ",", "L", False, -1)
		Else
			DZeile(ev, 14, o_sc - 20, Turniernamen(ev, 14, 135, Lang, False) & "#", "0,", "L", Fett, -1)
			DZeile(ev, 12, o_sc - 14, Datum & "#", "0,", "L", False, -1)
		End If

	End Sub

	Public Sub ÜberschriftSE(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef o_sc As Single, ByVal L_sc As Single)
		Dim myImage As System.Drawing.Image
		Dim imageFiler As String
		Dim Rechteck As RectangleF
		Dim g, y As Single
		Dim szf As New System.Drawing.SizeF
		Dim AbY As Single
		Dim AbL As Single
		AbY = 5.5
		AbL = 2
		Dim schr_I As System.Drawing.Font
		schr_I = New System.Drawing.Font("Arial", 14)

		'~ LogoImage
		If LogoDatei(4) And LogoDatei(1) Then
			LogoDatei(3, imageFiler)
			myImage = Image.FromFile(imageFiler)
			'Grafikgröße zur Rechtecksgröße skaliert
			szf = DruckMass(ev.Graphics, "B", schr_I)
			y = szf.Height + AbY
			g = myImage.Size.Width * y / myImage.Size.Height
			Rechteck = New System.Drawing.RectangleF(L_sc, o_sc - 21, g, y)
			ev.Graphics.DrawImage(myImage, Rechteck)
			myImage.Dispose()
			'~ Überschrift
			DZeile(ev, 14, o_sc - 20, Eigner & "#", CInt(g + AbL).ToString & ",", "L", True, -1)
			DZeile(ev, 12, o_sc - 14, "Name:#", CInt(g + AbL).ToString & ",", "L", False, -1)
		Else
			DZeile(ev, 14, o_sc - 20, Eigner & "#", "0,", "L", True, -1)
			DZeile(ev, 12, o_sc - 14, "Name:#", "0,", "L", False, -1)
		End If

	End Sub

End Class
