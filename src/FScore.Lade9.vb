' Lays out the nine-hole version of the FScore scorecard form. Every call fixes the form size,
' centres the two buttons in the left and right halves and sizes the NR, DQ and NA boxes. Only the
' first call then creates the header, hole and total-row controls. Most positions come from a left
' edge of 417 px, column widths of 35 and 46 px and a row height of 30 px, so changing those
' constants moves whole columns together. Each hole row pairs six labels and one Score text box at
' the same index, and the aq counter is shared state that stops later calls from building a second
' set.
Option Strict Off
Option Explicit On

Partial Friend Class FScore
    Inherits System.Windows.Forms.Form

#Region "Steuerelemente und Felder"
	''' <summary>
	''' Allocated here, because Lade9 and Lade18 fill the slots but never size them. label7 has 14
	''' slots and label5 18 (Lade18 makes 0 to 17). The per-hole arrays (PB, PN, Vor, Par, netto,
	''' Strich, label2, Score) have 18, one per hole.
	''' </summary>
	Public label7(13) As System.Windows.Forms.Label
	Public PB(17) As System.Windows.Forms.Label
	Public PN(17) As System.Windows.Forms.Label
	Public Vor(17) As System.Windows.Forms.Label
	Public Par(17) As System.Windows.Forms.Label
	Public netto(17) As System.Windows.Forms.Label
	Public Strich(17) As System.Windows.Forms.Label
	Public label2(17) As System.Windows.Forms.Label
	Public label5(17) As System.Windows.Forms.Label
	Public Score(17) As System.Windows.Forms.TextBox
	''' <summary>
	''' zeichne holds the hole count 9. Zahllöcher holds the last index 8, which the per-hole loops
	''' use as their inclusive upper bound, giving indices 0 to 8.
	''' </summary>
	Dim zeichne As Integer
	Dim Zahllöcher As Integer
	''' <summary>
	''' Counts calls to Lade9; only the first call gets past the guard and builds controls.
	''' </summary>
	Dim aq As Short
	Dim ap As Short
#End Region

#Region "Aktionen: Optik und Vorbelegungen etc."
	''' <summary>
	''' Runs in two parts: the sizing and button placement before the aq check run on every call,
	''' and everything after it runs only on the first call. Coordinates are Short or Double
	''' expressions passed to Integer parameters. With Option Strict Off they convert implicitly, so
	''' fractional results such as 2.75 * 30 are rounded to the nearest integer, with halves going
	''' to the even value.
	''' </summary>
	Public Sub Lade9()
		Dim spaltenBreite, breiteNetto, i, zeile, x1, kopfOben, x2, links1, links2 As Short
		Dim fontStandard As New System.Drawing.Font("Microsoft Sans Serif", 7)
		Dim fontBold As New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
		Dim versatzBru, kopfAbstand, tabelleOben, zeilenHöhe, FScore_Unten As Short
		' Top of the totals row. The ninth hole row starts at 96 + 8 * 30 = 336, so 363 places the
		' totals just below it.
		Dim FScore_Oben As Short = 363
		' Base for the lower summary block. GesBru, Hcp, GesNetto and the figures beside them sit
		' at this value plus a fraction of a row height.
		FScore_Unten = 338
		kopfOben = 67
		links1 = 417
		links2 = 417
		kopfAbstand = 5
		spaltenBreite = 35
		breiteNetto = 46
		zeilenHöhe = 30
		zeichne = 9
		Zahllöcher = 8
		With Me
			' The outer size is set first because the button placement below reads ClientSize and
			' Width.
			.Height = 573
			.Width = 775
		End With
		With Command4
			' Keeps a 20 px margin between the button and the bottom of the client area.
			.Top = Me.ClientSize.Height - .Height - 20
			' Centres Command4 in the right half. For example, with Width 775 and a button 100
			' wide, Left = 387.5 + (387.5 - 100) / 2 = 531.25, which is rounded to 531 on
			' assignment.
			.Left = Me.Width / 2 + ((Me.Width / 2) - Command4.Width) / 2
		End With
		With Command1
			.Top = Me.ClientSize.Height - .Height - 20
			' Mirrors the Command4 formula in the left half, so the two buttons sit symmetrically
			' about the form's centre.
			.Left = ((Me.Width / 2) - Command1.Width) / 2
		End With
		With NR
			.Width = 31
			.Height = 20
		End With
		With NA
			.Width = 31
			.Height = 20
		End With
		With DQ
			.Width = 31
			.Height = 20
		End With
		' From the second call on, the method stops here, so the labels, text boxes and event
		' handlers below are never created or attached twice.
		aq = aq + 1
		If aq > 1 Then
			Exit Sub
		End If
		' Creates the 14 column captions as two groups of seven, indices 0 to 6 and 7 to 13.
		' AutoSize lets each caption size itself, so the later SetBounds calls only move them.
		For i = 0 To 13 Step 1
			Me.label7(i) = New System.Windows.Forms.Label
			With Me.label7(i)
				.Parent = Me
				.AutoSize = True
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				' TextAlign describes the horizontal, vertical alignment or both of the contents within the confines of the label control
				.TextAlign = System.Drawing.ContentAlignment.TopCenter
				.BringToFront()
			End With
		Next i
		' Both groups carry the same caption sequence, so each group labels one full set of
		' columns.
		label7(0).Text = res("490") '"Bru."
		label7(1).Text = "Par"
		label7(2).Text = res("489") '"Score"
		label7(3).Text = "Score" '"Score pro Loch"
		label7(4).Text = res("491") '"Net."
		label7(5).Text = res("492") '"P.N."
		label7(6).Text = "P.N."
		label7(7).Text = res("490") '"Bru."
		label7(8).Text = "Par"
		label7(9).Text = res("489") '"Score"
		label7(10).Text = "Score" '"Score pro Loch"
		label7(11).Text = res("491") '"Net."
		label7(12).Text = res("492") '"P.N."
		label7(13).Text = "P.N."
		versatzBru = 7
		tabelleOben = 96

		' Places group one at links1 and group two at links2; both are 417 here, so the two groups
		' get identical coordinates. The x positions work out as Bru 417 + 7 - 2 = 422, Par 454,
		' Score 489, Score pro Loch 557, Net. 603, P.B. 654 and P.N. 700.
		For zeile = 0 To 1 Step 1
			If zeile = 0 Then
				x2 = links1
				x1 = 0
			Else
				x1 = 7
				x2 = links2
			End If
			' BoundsSpecified.Location makes SetBounds change only Left and Top, so the zero width
			' and height are ignored.
			label7(x1).SetBounds(x2 + versatzBru - 2, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'Bru.
			label7(x1 + 1).SetBounds(x2 + spaltenBreite + 2, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'Par
			label7(x1 + 2).SetBounds(x2 + 2 * spaltenBreite + 2, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'Score
			label7(x1 + 3).SetBounds(x2 + 4 * spaltenBreite, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'Score pro Loch:
			label7(x1 + 4).SetBounds(x2 + 4 * spaltenBreite + breiteNetto, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'Net.
			label7(x1 + 5).SetBounds(x2 + 4 * spaltenBreite + 2 * breiteNetto + 5, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'P. B.
			label7(x1 + 6).SetBounds(x2 + 4 * spaltenBreite + 3 * breiteNetto + 5, kopfOben + kopfAbstand, 0, 0, Windows.Forms.BoundsSpecified.Location) 'P. N.
		Next zeile
		Image1.SetBounds(158, 433, 0, 0, Windows.Forms.BoundsSpecified.Location)
		Image2.Top = 396
		' NR, DQ and NA form one row at y 483, each box 31 wide with a 5 px gap: NR at 417, DQ at
		' 453 and NA at 489.
		With NR
			.Left = links1
			.Top = 483
		End With
		With DQ
			.Left = NR.Left + NR.Width + 5
			.Top = 483
		End With
		With NA
			.Left = NR.Left + (NR.Width + 5) * 2
			.Top = 483
		End With
		' Spans the four columns from the Score box onward. Left is 417 + 140 = 557 and the width
		' is 4 * 46 - 1 = 183, so it ends at 740, one pixel short of the P.N. column's right edge
		' at 741.
		NRDQ.SetBounds(links2 + 4 * spaltenBreite, 393, 4 * breiteNetto - 1, 83)
		' Only slots 0 to 9 of label5 are created here, so slots 10 to 17 are still Nothing after
		' this method.
		For i = 0 To 9 Step 1
			Me.label5(i) = New System.Windows.Forms.Label
			With Me.label5(i)
				.Parent = Me
				.AutoSize = True
				.Visible = False
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.White
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.TopRight
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				' Index 9 is created hidden and is not brought to the front.
				If i <> 9 Then
					.BringToFront()
					.Visible = True
				Else
					.Visible = False
				End If
			End With
		Next i
		With label5(0)
			.AutoSize = True
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(21, 28, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With label5(1)
			.AutoSize = True
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(21, 7, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With label5(2)
			.SetBounds(links2 - 11, 7, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.AutoSize = True
		End With
		label5(3).Visible = False '"Ges"
		label5(9).Visible = False '"Ges"
		Label17.Visible = False
		Label18.Visible = False
		Label19.Visible = False
		Label21.Visible = False
		Label22.Visible = False
		Label23.Visible = False
		Label24.Visible = False '"Spielername, Clubname"
		Label25.Visible = False
		Label26.Visible = False
		Label27.Visible = True
		Label28.Visible = False
		Label29.Visible = False
		_Label6_1.Visible = False
		_Label3_15.Visible = False
		_Label3_16.Visible = False
		L_PB2N.Visible = False
		L_PBOut.Visible = False
		L_PN2N.Visible = False
		L_PNOut.Visible = False
		With label5(4)
			.AutoSize = True
			.SetBounds(links2 - 11, 28, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
		End With
		With label5(5)
			.AutoSize = False
			.TextAlign = System.Drawing.ContentAlignment.TopRight
			.Height = 20
			.Width = 200
			' Mirrors label5(1)'s 21 px left margin on the right edge: 775 - 200 - 21 = 554. This
			' reads label5(1).Left, so label5(1) has to be positioned earlier in the method.
			.Left = CInt(Me.Width) - .Width - Me.label5(1).Left
			.Top = 7
		End With
		With label5(6)
			.AutoSize = False
			.TextAlign = System.Drawing.ContentAlignment.TopRight
			.Height = 20
			.Width = 200
			' Uses the same right-edge formula as label5(5), one line lower at y 28.
			.Left = CInt(Me.Width) - .Width - Me.label5(1).Left
			.Top = 28
		End With
		' AutoSize is off so the fixed 342 x 15 box is kept instead of shrinking to its text.
		With label5(7)
			.AutoSize = False
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(21, 404, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = 342
			.Height = 15
		End With
		With label5(8)
			.AutoSize = True
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(21, 431, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Font = fontBold
			.Height = 15
		End With
		'Von hier unten connect: mit Score-boxen !!!
		With _Label6_0
			.Font = fontStandard
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(links1, 48, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		' The total-row labels share FScore_Oben (363) and the column offsets of the hole rows, so
		' each total lines up under its column: Par1 at 452, Label20 at 557, Label19 at 603,
		' L_PB1N at 649 and L_PN1N at 695.
		With Par1
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + spaltenBreite, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = spaltenBreite
		End With
		With Par2
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + spaltenBreite, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = spaltenBreite
		End With
		With Label20
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + 4 * spaltenBreite, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = breiteNetto
		End With
		With L_PB1N
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + 4 * spaltenBreite + 2 * breiteNetto, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = breiteNetto
			.BringToFront()
		End With
		With L_PN1N
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + 4 * spaltenBreite + 3 * breiteNetto, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = breiteNetto
			.BringToFront()
		End With
		' Moves the second Net. caption to x 417 + 280 - 2 = 695 and y 338 + 84 = 422. SendToBack
		' places it behind any control it overlaps.
		With label7(11)
			' Score pro Loch: Beeinflusst den Ort des Eingabefelds
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + 8 * spaltenBreite - 2, FScore_Unten + 2.8 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = breiteNetto
			.SendToBack()
		End With
		With Label19
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links1 + 4 * spaltenBreite + 1 * breiteNetto, FScore_Oben, 0, 0, Windows.Forms.BoundsSpecified.Location)
			.Width = breiteNetto
		End With

		' Label28 and GesBru share y 338 + 1.84 * 30 = 393.2, which rounds to 393. Label28 sits
		' two netto columns to the right of GesBru, at 649 against 557.
		With Label28
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + 4 * spaltenBreite + 2 * breiteNetto, FScore_Unten + 1.84 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With Label27
			.Visible = True
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			' 338 + 2.7 * 30 = 419, and x is 417 + 140 + 138 - 2 = 693.
			.SetBounds(links2 + 4 * spaltenBreite + 3 * breiteNetto - 2, FScore_Unten + 2.7 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With Label29
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + 4 * spaltenBreite + 3 * breiteNetto, FScore_Unten + 3.7 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With GesBru    ' VON Gross Nach Klein
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + (4 * spaltenBreite), FScore_Unten + 1.84 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		' 338 + 2.75 * 30 = 420.5 rounds to the even value 420, so Hcp sits one pixel below
		' Label27 at 419.
		With Hcp
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + (4 * spaltenBreite), FScore_Unten + 2.75 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		' GesNetto and Label29 share y 338 + 111 = 449, the third summary line.
		With GesNetto
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			.SetBounds(links2 + (4 * spaltenBreite), FScore_Unten + 3.7 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		' These three captions use a base of 342 rather than FScore_Unten. Their x is 417 + 52.5 =
		' 469.5, which rounds to 470, and their y values are 399, 426 and 454.5, which rounds to
		' 454.
		With _Label3_14
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(links2 + (3 / 2) * spaltenBreite, 342 + 1.9 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With _Label3_13
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(links2 + (3 / 2) * spaltenBreite, 342 + 2.8 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		With _Label3_12
			.Width = breiteNetto
			.TextAlign = System.Drawing.ContentAlignment.TopLeft
			.SetBounds(links2 + (3 / 2) * spaltenBreite, 342 + 3.75 * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
		End With
		' Builds one row per hole for indices 0 to Zahllöcher: the label2, Par, Vor, Strich,
		' netto, PB and PN labels plus the Score text box. Each control gets its own new Font
		' instance.
		For i = 0 To Zahllöcher Step 1
			Me.label2(i) = New System.Windows.Forms.Label
			With Me.label2(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.White
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.PB(i) = New System.Windows.Forms.Label
			With Me.PB(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.PN(i) = New System.Windows.Forms.Label
			With Me.PN(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.Vor(i) = New System.Windows.Forms.Label
			With Me.Vor(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.Par(i) = New System.Windows.Forms.Label
			With Me.Par(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				' Par numbers use a different typeface and size from the other hole labels.
				.Font = New System.Drawing.Font("Mistral", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.netto(i) = New System.Windows.Forms.Label
			With Me.netto(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			Me.Strich(i) = New System.Windows.Forms.Label
			With Me.Strich(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.Color.Transparent
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				.BringToFront()
			End With
			' The font comes from strF_M. The 32 x 23 size is kept because the SetBounds call
			' below passes only a location.
			Me.Score(i) = New System.Windows.Forms.TextBox
			With Me.Score(i)
				.Parent = Me
				.Visible = True
				.AcceptsReturn = True
				.BackColor = System.Drawing.Color.White
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				.Cursor = System.Windows.Forms.Cursors.IBeam
				.Font = strF_M
				.ForeColor = System.Drawing.Color.Green
				.Size = New System.Drawing.Size(32, 23)
				.Margin = New System.Windows.Forms.Padding(4)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			End With
			' All Score boxes share the same four handlers, so inside a handler the hole can be
			' told apart only through the sender argument.
			AddHandler Me.Score(i).Enter, AddressOf Me.Score_Enter
			AddHandler Me.Score(i).KeyDown, AddressOf Me.Score_KeyDown
			AddHandler Me.Score(i).KeyPress, AddressOf Me.Score_KeyPress
			AddHandler Me.Score(i).Leave, AddressOf Me.Score_Leave
		Next i
		x2 = links1
		zeile = 0
		' Hole i's row starts at y 96 + 30 * i, so hole 0 is at 96 and hole 8 at 336. The x
		' offsets are label2 417, Par 452, Vor 487, Strich 522, Score box 564, netto 603, PB 649
		' and PN 695.
		For i = 0 To Zahllöcher Step 1
			Me.label2(i).SetBounds(x2, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			label2(i).Width = spaltenBreite
			Par(i).SetBounds(x2 + spaltenBreite, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			Par(i).Width = spaltenBreite
			Vor(i).SetBounds(x2 + 2 * spaltenBreite, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			Vor(i).Width = spaltenBreite
			Strich(i).SetBounds(x2 + 3 * spaltenBreite, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			Strich(i).Width = spaltenBreite
			' The 7 px and 2 px insets set the borderless 32 px box inside the 46 px column that
			' starts at 557, instead of flush with its edge.
			Me.Score(i).SetBounds(x2 + 4 * spaltenBreite + 7, tabelleOben + 2 + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			netto(i).SetBounds(x2 + 4 * spaltenBreite + 1 * breiteNetto, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			netto(i).Width = breiteNetto
			PB(i).SetBounds(x2 + 4 * spaltenBreite + 2 * breiteNetto, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			PB(i).Width = breiteNetto
			PN(i).SetBounds(x2 + 4 * spaltenBreite + 3 * breiteNetto, tabelleOben + zeile * zeilenHöhe, 0, 0, Windows.Forms.BoundsSpecified.Location)
			PN(i).Width = breiteNetto
			zeile = zeile + 1
		Next i
		' Score boxes take TabIndex 0 to 8 in hole order, ahead of Vor (9 to 17) and Par (18 to
		' 26). Labels are not tab stops, so Tab moves from box to box down the holes.
		For i = 0 To Zahllöcher Step 1
			Me.Score(i).TabIndex = i
		Next i
		For i = 0 To Zahllöcher Step 1
			Me.Vor(i).TabIndex = 9 + i
		Next i
		For i = 0 To Zahllöcher Step 1
			Me.Par(i).TabIndex = 18 + i
		Next i

		' The buttons come last in the tab order, after every index used above.
		Command1.TabIndex = 36
		Command4.TabIndex = 37
	End Sub
#End Region

End Class
