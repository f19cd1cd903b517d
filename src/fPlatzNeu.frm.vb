' Edits a course record shown as up to 27 hole rows, arranged in three side-by-side panels of nine
' rows each, together with ratings and slopes per tee. HoleDS copies a Platz record into the
' controls and the Wert_* and Lochlänge arrays, and MachLeer blanks them. LadePlatzNeu then
' positions every hole control for the chosen hole count and for whether lengths are shown.
' Ratings move between the text boxes and the arrays at the slot given by the shared PlNr and the
' checked RB_Tee, and -1000 marks an unset value. ÜbertrageWerte runs on CheckP mouse-down, so the
' values of the current PlNr are stored before mouse-up can change PlNr.
Partial Friend Class fplatzNeu
	Inherits System.Windows.Forms.Form
	
	
	
	''' <summary>
	''' Column layout: each panel gets LZahl header labels from IndexLOben, and every control in a
	''' hole row is centred under its header. Panels 2 and 3 are laid out even for 9 holes; only the
	''' form width at the end decides how many of them are visible.
	''' </summary>
	Private Sub LadePlatzNeu(ByVal ZahlLöcher As Short)
		Dim InstallBreite As Short = 35
		Dim TBreite As Short = 14
		Dim ParBreite As Short = 24
		Dim BreiteAbstand As Short = 14
		Dim ParHöhe As Short = 20
		Dim Index As Short
		Dim j As Short
		Dim rightBorder, i, aktualY, LaufZeiger2 As Short
		Dim h As Integer
		Dim LaufIndex_m, LaufIndex3, LaufIndex4, LaufIndex5, LaufIndex6 As Object
		Dim LochAbstand_m, LochAbstand3, LochAbstand4, LochAbstand5, LochAbstand6 As Object
		Dim LZahl, InstallPositionLeft, SNr, AbstandHLoch, TLoch_Top, AbstandOberKante, aktuellerParIndex As Short
		Dim MoverC3P As Boolean
		Dim aktualHeight As Short = 13
		' The last checked tee wins; Index later picks the colours of the length boxes. If no tee
		' is checked, Index stays 0.
		For i = LBound(RB_Tee) To UBound(RB_Tee)
			If RB_Tee(i).Checked = True Then
				Index = i
			End If
			RB_Tee(i).TabIndex = TBreite + i
		Next 
		' Widths of the header columns, in pixels, for each layout. The 0 in LochAbstand5 and the
		' 2 in LochAbstand6 belong to the "  " separator column that holds LabStrich.
		LochAbstand3 = New Object() {40, 40, 40}
		LochAbstand5 = New Object() {40, 30, 45, 0, 45}
		LochAbstand4 = New Object() {40, 40, 40, 45}
		LochAbstand6 = New Object() {30, 30, 40, 37, 2, 40}
		LaufIndex3 = New Object() {res("214"), "Par", res("247")}
		LaufIndex4 = New Object() {res("214"), "Par", "Dist.", res("247")}
		LaufIndex5 = New Object() {res("214"), "Par", "Ind.1", "  ", "Ind.2"}
		LaufIndex6 = New Object() {res("214"), "Par", "Dist.", "Ind.1", "  ", "Ind.2"}
		' The length option adds a "Dist." column. 27 holes adds the Ind.1/separator/Ind.2
		' columns, so LZahl is 3, 4, 5 or 6.
		If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
			If ZahlLöcher = 27 Then
				LZahl = 6
				InstallBreite = 185
				AbstandHLoch = 5
				LaufIndex_m = LaufIndex6
				LochAbstand_m = LochAbstand6
			Else
				LZahl = 4
				InstallBreite = 185
				AbstandHLoch = 10
				LaufIndex_m = LaufIndex4
				LochAbstand_m = LochAbstand4
			End If
		Else
			If ZahlLöcher = 27 Then
				LZahl = 5
				InstallBreite = 185
				AbstandHLoch = 12
				LaufIndex_m = LaufIndex5
				LochAbstand_m = LochAbstand5
			Else
				LZahl = 3
				InstallBreite = 185
				AbstandHLoch = 28
				LaufIndex_m = LaufIndex3
				LochAbstand_m = LochAbstand3
			End If
		End If
		' The three panels have equal size and are spaced BreiteAbstand apart, to the right of
		' Frame2. Their height reaches the bottom of _Frame1_0.
		With LabelP1
			.Top = Frame2.Top
			.Left = Frame2.Left + Frame2.Width + 12
			.Width = InstallBreite
			.Height = _Frame1_0.Top + _Frame1_0.Height - Frame2.Top
		End With
		With LabelP2
			.Top = LabelP1.Top
			.Left = LabelP1.Left + LabelP1.Width + BreiteAbstand
			.Width = LabelP1.Width
			.Height = LabelP1.Height
		End With
		With LabelP3
			.Top = LabelP1.Top
			.Left = LabelP2.Left + LabelP2.Width + BreiteAbstand
			.Width = LabelP1.Width
			.Height = LabelP1.Height
		End With
		_Label2_0.SetBounds(LabelP1.Left + 1, LabelP1.Top + 15, LabelP1.Width - 2, ParHöhe)
		_Label2_1.SetBounds(LabelP2.Left + 1, LabelP1.Top + 15, LabelP1.Width - 2, ParHöhe)
		_Label2_2.SetBounds(LabelP3.Left + 1, LabelP1.Top + 15, LabelP1.Width - 2, ParHöhe)

		'Abstand der H-Felder
		rightBorder = LabelP1.Height - (_Label2_0.Top + _Label2_0.Height) ' bis Unterkante Frame1
		' Splits the free height evenly into 9 gaps around 9 rows of aktualHeight (13). For
		' example, 234 free pixels give (234 - 117) / 9 = 13 per gap.
		rightBorder = CShort((rightBorder - 9 * aktualHeight) / 9)
		' Headers sit 5 pixels below the panel captions; rows are offset from this line.
		AbstandOberKante = _Label2_0.Top + _Label2_0.Height + 5
		For i = 0 To 26
			TLoch(i).Height = aktualHeight
			LabPar(i).Height = aktualHeight + 10
			IndexLOben(i).Visible = True
			With Laenge(i)
				.Visible = False
				.TabStop = False
			End With
			' ZIndex is not set in this class; lengths become visible here only up to that index.
			' The main loop later shows Laenge for every row anyway when the length option is on.
			If i <= ZIndex Then
				If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
					With Laenge(i)
						.Visible = True
						.TabStop = True
					End With
				End If
			End If
		Next 
		j = 0
		Do While j <= 26
			Select Case j
				Case 0 To 8
					InstallPositionLeft = AbstandHLoch + LabelP1.Left
					aktuellerParIndex = 0
				Case 9 To 17
					InstallPositionLeft = AbstandHLoch + LabelP2.Left
					aktuellerParIndex = 1
				Case Else
					InstallPositionLeft = AbstandHLoch + LabelP3.Left
					aktuellerParIndex = 2
			End Select
			' Rows 0, 9 and 18 start a panel, so its header labels are placed only once.
			Select Case j
				Case 0, 9
					MoverC3P = True
				Case 18
					MoverC3P = True
				Case Else
					MoverC3P = False
			End Select
			' LaufZeiger2 keeps counting across panels, so panel p uses headers p*LZahl through
			' p*LZahl+LZahl-1. That is the same base the row controls use below.
			If MoverC3P = True Then
				'oberes Label herausbringen
				For SNr = 0 To LZahl - 1
					LaufZeiger2 = LaufZeiger2 + 1
					With IndexLOben(LaufZeiger2 - 1)
						.Visible = True
						.BringToFront()
						.Text = LaufIndex_m(SNr)
						' Abstand gives the offset of header SNr inside the panel, measured from
						' the column widths.
						.Left = InstallPositionLeft + Abstand(IndexLOben(LaufZeiger2 - 1), LochAbstand_m, SNr + 1)
						.Top = AbstandOberKante
					End With
				Next 
			End If
			' Row top within the panel: (aktualY+1) gaps plus aktualY row heights. With a 13-pixel
			' gap, row 2 gives 3*13 + 2*13 = 65.
			TLoch_Top = rightBorder * (aktualY + 1) + aktualHeight * aktualY

			With TLoch(j)
				' Each hole-number box is centred horizontally under the panel's first header.
				' Only the location changes; the size is kept.
				.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl).Left + (IndexLOben(aktuellerParIndex * LZahl).Width - TLoch(j).Width) / 2), AbstandOberKante + TLoch_Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
			End With
			With LabPar(j)
				.SetBounds(TLoch(j).Left - 3, TLoch(j).Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
			End With
			With TPar(j)
				.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 1).Left + (IndexLOben(aktuellerParIndex * LZahl + 1).Width - TPar(j).Width) / 2), AbstandOberKante + TLoch_Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
			End With
			' For any other choice than Option9, holes are numbered 1 to 27 in order. With Option9
			' the numbers already set stay, for example by Combo4.
			If Option9.Checked = False Then
				Call BearbeiteTLoch(j, j + 1)
			End If
			If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
				With Laenge(j)
					.Visible = True
					.BackColor = ColorBack_F(Index)
					.ForeColor = ColorFore_F(Index)
					.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 2).Left + (IndexLOben(aktuellerParIndex * LZahl + 2).Width - Laenge(j).Width) / 2), AbstandOberKante + 0 + TLoch_Top, 40, 0, System.Windows.Forms.BoundsSpecified.Location)
				End With
				With TVor1(j)
					.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 3).Left + (IndexLOben(aktuellerParIndex * LZahl + 3).Width - TVor1(j).Width) / 2), AbstandOberKante + 0 + TLoch_Top, 40, 0, System.Windows.Forms.BoundsSpecified.Location)
				End With
				' With lengths, header 2 is Dist. and the separator and Ind.2 are headers 4 and 5.
				' They exist only in the six-column layout.
				If LZahl > 4 Then
					With LabStrich(j)
						.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 4).Left + (IndexLOben(aktuellerParIndex * LZahl + 4).Width - LabStrich(j).Width) / 2), AbstandOberKante + 3 + TLoch_Top, 0, 3)
					End With
					With TVor2(j)
						.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 5).Left + (IndexLOben(aktuellerParIndex * LZahl + 5).Width - TVor2(j).Width) / 2), AbstandOberKante + 0 + TLoch_Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
					End With
				End If
			Else
				With TVor1(j)
					.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 2).Left + (IndexLOben(aktuellerParIndex * LZahl + 2).Width - TVor1(j).Width) / 2), AbstandOberKante + 0 + TLoch_Top, 40, 0, System.Windows.Forms.BoundsSpecified.Location)
				End With
				' Without lengths the columns shift left by one. The separator and Ind.2 exist
				' only when LZahl is 5.
				If LZahl > 3 Then
					With LabStrich(j)
						.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 3).Left + (IndexLOben(aktuellerParIndex * LZahl + 3).Width - LabStrich(j).Width) / 2), AbstandOberKante + 3 + TLoch_Top, 0, 3)
					End With
					With TVor2(j)
						.SetBounds(CInt(IndexLOben(aktuellerParIndex * LZahl + 4).Left + (IndexLOben(aktuellerParIndex * LZahl + 4).Width - TVor2(j).Width) / 2), AbstandOberKante + 0 + TLoch_Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
					End With
				End If
			End If
			aktualY += 1
			' Rows restart at the top after holes 9 and 18, because the next hole goes into the
			' next panel.
			If j = 8 Or j = 17 Then aktualY = 0
			j = j + 1
		Loop 
		' After three panels LaufZeiger2 is 3*LZahl, so the header labels not used are hidden.
		For i = LaufZeiger2 To 26
			IndexLOben(i).Visible = False
		Next 
		' Tab order runs down each column in turn: Par, then Dist. if shown, then the two Vor
		' columns, each block 27 stops long, starting at 24.
		If CheckLänge.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			For SNr = 0 To 26
				TPar(SNr).TabIndex = ParBreite + SNr
			Next 
			For SNr = 0 To 26
				TVor1(SNr).TabIndex = ParBreite + SNr + 27
			Next 
			For SNr = 0 To 26
				TVor2(SNr).TabIndex = ParBreite + SNr + 54
			Next 
		Else
			For SNr = 0 To 26
				TPar(SNr).TabIndex = ParBreite + SNr
			Next 
			For SNr = 0 To 26
				Laenge(SNr).TabIndex = ParBreite + SNr + 27
			Next 
			For SNr = 0 To 26
				TVor1(SNr).TabIndex = ParBreite + SNr + 54
			Next 
			For SNr = 0 To 26
				TVor2(SNr).TabIndex = ParBreite + SNr + 81
			Next 
		End If

		' h is the width of the window frame outside the client area. The form ends at the right
		' edge of the last used panel plus a margin the size of Frame2.Left.
		h = Me.Width - Me.ClientRectangle.Width
		Select Case ZahlLöcher
			Case 9
				Me.Width = LabelP1.Left + LabelP1.Width + Frame2.Left + h
				Button1.Left = LabelP1.Left + LabelP1.Width - Button1.Width
			Case 18
				Me.Width = LabelP2.Left + LabelP2.Width + Frame2.Left + h
				Button1.Left = LabelP2.Left + LabelP2.Width - Button1.Width
			Case 27
				Me.Width = LabelP3.Left + LabelP3.Width + Frame2.Left + h
				Button1.Left = LabelP3.Left + LabelP3.Width - Button1.Width
		End Select 'position des ok.
		Command2.Top = _Frame1_0.Top + _Frame1_0.Height + 15
		Combo3.Focus()
	End Sub
	
	''' <summary>
	''' Returns the left offset of column Nr (1-based) that centres FControl in it. It adds the
	''' widths of the earlier columns and then half the leftover space. For widths {40,40,40,45}, Nr
	''' 3 and a control 30 wide: 80 + (40-30)/2 = 85.
	''' </summary>
	Private Function Abstand(ByVal FControl As System.Windows.Forms.Control, ByVal Laufindex() As Object, ByVal Nr As Short) As Single
		Dim i As Short
		Dim Sprung As Short
		Sprung = 1
		For i = Sprung To CShort(Nr - 1)
			Abstand = Abstand + Laufindex(i - 1)
		Next 
		Abstand = Abstand + (Laufindex(Nr - 1) - FControl.Width) / 2
	End Function
	
	''' <summary>
	''' Writes PNr as the visible number of hole row Index; TLoch is indexed from 0.
	''' </summary>
	Public Sub BearbeiteTLoch(ByRef Index As Integer, ByVal PNr As Integer) ' Löcher 1 bis x
		TLoch(Index).Text = CStr(PNr)
	End Sub
	
	
	
	'so können die Meisterdaten verändert werden
	Public Sub ÜbertrageWerte()
		
		Dim nummer As Short
		' OptionG0 selects the _m arrays and otherwise the _f arrays. Only the slot for the
		' current PlNr and the checked tee changes.
		If OptionG0.Checked Then
			For nummer = LBound(RB_Tee) To UBound(RB_Tee)
				If RB_Tee(nummer).Checked = True Then
					' Rating is the whole part from TCR_Z plus a tenth digit from TCR_E, so "71"
					' and "4" store 71.4. A zero or non-numeric TCR_Z stores -1000.
					If Val(TCR_Z.Text) > 0 Then
						Wert_CR_m(PlNr, nummer) = Val(TCR_Z.Text) + Val(TCR_E.Text) / 10
					Else
						Wert_CR_m(PlNr, nummer) = -1000
					End If
					' A blank slope stores -1000; any other text is converted with Val, so
					' non-numeric text becomes 0.
					If FormattedText_Slope = True Then
						Wert_Slope_m(PlNr, nummer) = CShort(Val(TSlope.Text))
					Else
						Wert_Slope_m(PlNr, nummer) = -1000
					End If
				End If
			Next 
		Else
			For nummer = LBound(RB_Tee) To UBound(RB_Tee)
				If RB_Tee(nummer).Checked = True Then
					If Val(TCR_Z.Text) > 0 Then
						Wert_CR_f(PlNr, nummer) = Val(TCR_Z.Text) + Val(TCR_E.Text) / 10
					Else
						Wert_CR_f(PlNr, nummer) = -1000
					End If
					If FormattedText_Slope = True Then
						Wert_Slope_f(PlNr, nummer) = CShort(Val(TSlope.Text))
					Else
						Wert_Slope_f(PlNr, nummer) = -1000
					End If
				End If
			Next 
		End If
	End Sub
	''' <summary>
	''' Mouse-down comes before mouse-up, so the values of the old PlNr are saved before
	''' CheckP_MouseUp switches to another one.
	''' </summary>
	Private Sub CheckP_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		Call ÜbertrageWerte()
	End Sub
	
	Private Sub CheckP_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		' Tag of the clicked box holds its index 0 to 2 in CheckP.
		Dim button As Short = CShort(eventArgs.Button \ &H100000)
		Dim nummer, Index As Short
		Dim Box As System.Windows.Forms.CheckBox
		Dim buttonShift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
		Box = eventSender
		Index = Box.Tag
		
		' If the box the user clicked is unchecked, it is checked again, so one choice always
		' stays selected and PlNr does not change.
		If CheckP(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
			CheckP(Index).CheckState = System.Windows.Forms.CheckState.Checked
			TCR_Z.Focus()
			Exit Sub
		End If
		
		' IIf with 0 gives Unchecked to each other box, which leaves the clicked box as the only
		' checked one. PlNr then takes its index.
		For nummer = 0 To 2
			If nummer <> Index Then
				CheckP(nummer).CheckState = IIf(CheckP(Index).CheckState = System.Windows.Forms.CheckState.Checked, 0, 1)
			End If
			
			If CheckP(nummer).CheckState = System.Windows.Forms.CheckState.Checked Then
				PlNr = nummer
			End If
		Next 
		Call Transformiere()
		TCR_Z.Focus()
		Call CR_GF(TCR_Z)
	End Sub
	
	
	Private Sub Combo4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.SelectedIndexChanged
		'sets the labels
		Dim Offset As Short
		Dim nummer As Short
		Dim test As Object = New Object() {"1. " & res("215"), "2. " & res("215"), "3. " & res("215"), res("209") & " A", res("209") & " B", res("209") & " C"}
		' When ZIndex is not 8, the CheckP texts name pairs; "&&" shows a literal ampersand
		' instead of a mnemonic. Offset picks the first or the second three captions of test.
		If ZIndex <> 8 Then
			If Combo4.SelectedIndex = 1 Then
				Offset = 0
				CheckP(0).Text = "1.&&2." & res("215")
				CheckP(1).Text = "2.&&3." & res("215")
				CheckP(2).Text = "3.&&1." & res("215")
			Else
				Offset = 3
				CheckP(0).Text = res("260") & " A&&B"
				CheckP(1).Text = res("260") & " B&&C"
				CheckP(2).Text = res("260") & " C&&A"
			End If
			_Label2_0.Text = "" & test(0 + Offset)
			_Label2_1.Text = "" & test(1 + Offset)
			_Label2_2.Text = "" & test(2 + Offset)
		Else
			' Selections 0 to 2 and 3 to 5 map to the same hole ranges: 1 to 9, 10 to 18 or 19 to
			' 27 for the nine shown rows.
			Select Case Combo4.SelectedIndex
				Case 0, 3
					For nummer = 0 To 8
						Call BearbeiteTLoch(nummer, nummer + 1)
					Next 
				Case 1, 4
					For nummer = 0 To 8
						Call BearbeiteTLoch(nummer, nummer + 10)
					Next 
				Case 2, 5
					For nummer = 0 To 8
						Call BearbeiteTLoch(nummer, nummer + 19)
					Next 
			End Select
			_Label2_0.Text = "" & test(Combo4.SelectedIndex)
		End If
	End Sub
	
	Private Sub HoleDS()
		Dim nummer, nummer2 As Short
		Dim i As Short
		
		Combo3.Text = RTrim(Platz.Name)
		'erst mal alle optionen abwählen.
		Option18.Checked = False
		Option27.Checked = False
		' Bahnen 1, 2 or 3 checks the 9, 18 or 27 option and locks the other two; any other value
		' leaves none checked.
		Select Case CShort(Platz.Bahnen - 1)
			Case 0
				Option9.Checked = True
				Option18.Enabled = False
				Option27.Enabled = False
			Case 1
				Option18.Checked = True
				Option9.Enabled = False
				Option27.Enabled = False
			Case 2
				Option27.Checked = True
				Option18.Enabled = False
				Option9.Enabled = False
		End Select
		Combo4.SelectedIndex = CShort(Platz.BahnenName)
		For nummer = 0 To 2
			For nummer2 = LBound(RB_Tee) To UBound(RB_Tee)
				Wert_Slope_m(nummer, nummer2) = Platz.Slope_m(nummer, nummer2)
				Wert_Slope_f(nummer, nummer2) = Platz.Slope_f(nummer, nummer2)
				Wert_CR_m(nummer, nummer2) = Platz.CR_m(nummer, nummer2)
				Wert_CR_f(nummer, nummer2) = Platz.CR_f(nummer, nummer2)
			Next 
		Next 
		'check länge
		CheckLänge.CheckState = System.Windows.Forms.CheckState.Unchecked
		' The length option is switched on if any tee has a length greater than 0 for its first
		' hole.
		For nummer = LBound(RB_Tee) To UBound(RB_Tee)
			For i = 0 To 26
				Lochlänge(nummer, i) = Platz.Laenge(nummer, i)
				If i = 0 And Lochlänge(nummer, i) > 0 Then
					CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked
				End If
			Next 
		Next 
		For i = 0 To 26
			' Zero or negative values show as empty text boxes.
			TPar(i).Text = IIf(Platz.Par(i) > 0, Platz.Par(i).ToString, "")
			TVor1(i).Text = IIf(Platz.Vor1(i) > 0, Platz.Vor1(i).ToString, "")
			TVor2(i).Text = IIf(Platz.Vor2(i) > 0, Platz.Vor2(i).ToString, "")
			Call BearbeiteTLoch(i, Platz.NR(i))
		Next 
		' The loaded values are in place before findeTee is called.
		Call findeTee()
	End Sub
	
	Private Sub MachLeer()
		Dim SNr As Short
		Dim i As Short
		Command2.Enabled = True
		Combo3.ReadOnly = False
		Combo4.Enabled = True
		Combo3.Text = ""
		With TCR_Z
			.Text = ""
			.ReadOnly = False
		End With
		With TCR_E
			.Text = ""
			.ReadOnly = False
		End With
		With TSlope
			.Text = ""
			.ReadOnly = False
		End With
		Option27.Enabled = True
		Option9.Enabled = True
		Option18.Enabled = True
		For i = 0 To 26
			With TPar(i)
				.Text = ""
				.ReadOnly = False
			End With
			With TVor1(i)
				.Text = ""
				.ReadOnly = False
			End With
			With TVor2(i)
				.Text = ""
				.ReadOnly = False
			End With
			With TLoch(i)
				.Text = ""
				.ReadOnly = False
			End With
			Call BearbeiteTLoch(i, i + 1)
			With Laenge(i)
				.Text = ""
				.ReadOnly = False
			End With
		Next 
		' ReDim without Preserve gives a new array of zeros, which drops all lengths.
		ReDim Lochlänge(6, 26)
		For SNr = 0 To 2
			For i = LBound(RB_Tee) To UBound(RB_Tee)
				' Every slot for the three PlNr values and all tees is set to the unset marker
				' -1000.
				Wert_CR_m(SNr, i) = -1000
				Wert_Slope_m(SNr, i) = -1000
				Wert_CR_f(SNr, i) = -1000
				Wert_Slope_f(SNr, i) = -1000
			Next 
		Next 
		For i = LBound(RB_Tee) To UBound(RB_Tee)
			RB_Tee(i).Checked = False
		Next 
	End Sub
	
	''' <summary>
	''' FStart is no longer kept on top after this form closes.
	''' </summary>
	Private Sub FPlatz_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		FStart.TopMost = False
		Me.Dispose()
	End Sub
	
	''' <summary>
	''' Returns True when TSlope holds non-blank text; otherwise the function keeps its default
	''' False.
	''' </summary>
	Public Function FormattedText_Slope() As Boolean
		If Trim(TSlope.Text) <> "" Then FormattedText_Slope = True
	End Function
	
End Class
