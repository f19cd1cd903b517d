' Event handlers for a form that enters, edits, shows and deletes golf course records. The tee
' radio buttons, the two CR input boxes and the per-hole length boxes restrict keys and pass focus
' along a fixed path. The hole-count options hide or show the 27 hole rows, and the menu items
' switch the form between new, edit and show modes. ZIndex holds the last visible row and
' LetzterAbschlag the chosen tee; both are shared with the navigation and colouring code. Deleting
' a course runs positional-parameter DELETEs on PlatzDat and Distanzen.
Option Strict Off
Option Explicit On

Partial Friend Class fplatzNeu
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set when a digit or Backspace reaches TCR_Z; TCR_Z_Leave reads it to move on to TCR_E and
	''' then clears it.
	''' </summary>
	Dim TCR_Aktive As Boolean
	Dim Platz As PlatzTyp
	Dim Combo2Text As String
	Dim CheckP(2) As System.Windows.Forms.CheckBox
	''' <summary>
	''' 27 slots (0 to 26), one per hole row, as for LabStrich.
	''' </summary>
	Dim LabPar(26) As System.Windows.Forms.Label
	Dim LabStrich(26) As System.Windows.Forms.Label
	''' <summary>
	''' Paired by index with ColorFore_F so each tee colour gets readable text, e.g. slot 3 gives a
	''' Blue background with White text; indexed by LetzterAbschlag - 1.
	''' </summary>
	Dim ColorBack_F() As System.Drawing.Color = {Color.Black, Color.White, Color.Yellow, Color.Blue, Color.Red, Color.Orange, Color.Green}
	Dim ColorFore_F() As System.Drawing.Color = {Color.White, Color.Black, Color.Black, Color.White, Color.Black, Color.Black, Color.Black}
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	
	''' <summary>
	''' Finds the sender in RB_Tee by reference. An unchecked tee uses image Index; a checked tee
	''' uses Index + UBound + 1, so with UBound 4, tee 2 switches between images 2 and 7.
	''' </summary>
	Private Sub RB_Tee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Dim Index As Integer
		Dim I As Short
		Dim RB As System.Windows.Forms.RadioButton = CType(sender, System.Windows.Forms.RadioButton)
		Dim TB As System.Windows.Forms.TextBox
		
		Index = -1
		
		For N As Integer = LBound(RB_Tee) To UBound(RB_Tee)
			
			If RB_Tee(N) Is RB Then
				Index = N
				Exit For
			End If
		Next N
		
		If RB_Tee(Index).Checked Then
			RB_Tee(Index).Image = My.Forms.FStart.IL_TeesKreuz.Images.Item(Index + 1 + UBound(RB_Tee))
			SpeicherLänge(CShort(Index))
			' Stored 1-based, which is why every colour lookup below subtracts 1.
			LetzterAbschlag = CShort(Index + 1)
			AbschlagClick()
			' An empty CR integer box takes focus first so entry can continue there.
			If TCR_Z.Text = "" Then
				TCR_Z.Focus()
			Else
				RB_Tee(Index).Focus()
			End If
			
			CR_GF(TCR_Z)
			RB_Tee(Index).BackColor = ColorBack_F(LetzterAbschlag - 1)
			
			' Recolours all 27 length boxes, including rows hidden in 9-hole mode.
			If CheckLänge.Checked = True Then
				For I = 0 To 26
					TB = Laenge(I)
					TB.BackColor = ColorBack_F(LetzterAbschlag - 1)
					TB.ForeColor = ColorFore_F(LetzterAbschlag - 1)
					TB = Nothing
				Next I
			End If
		Else
			RB_Tee(Index).BackColor = System.Drawing.SystemColors.Control
			RB_Tee(Index).Image = My.Forms.FStart.IL_TeesKreuz.Images.Item(Index)
		End If
	End Sub
	
	Private Sub TCR_Z_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_Z.Enter
		With TCR_Z
			.SelectAll()
			' Keeps the text as it was on entry.
			.Tag = CStr(.Text)
		End With
	End Sub
	
	''' <summary>
	''' Digits 48-57 and Backspace pass and set TCR_Aktive. Comma or period is swallowed and jumps
	''' to TCR_E, so typing "72,1" puts 72 here and 1 in TCR_E. Every other key is suppressed via
	''' Handled.
	''' </summary>
	Private Sub TCR_Z_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TCR_Z.KeyPress
		
		Dim KeyAscii As Short = Asc(e.KeyChar)
		
		Select Case KeyAscii
			
			Case 48 To 57, 8
				TCR_Aktive = True
			Case 44, 46
				TCR_E.Focus()
				KeyAscii = 0
			Case Else
				KeyAscii = 0
				
		End Select
		
		If KeyAscii = 0 Then
			e.Handled = True
		End If
		
	End Sub
	
	Private Sub TCR_Z_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_Z.Leave
		' Moves on only if a digit or Backspace was typed since the last leave; the flag is reset
		' on every leave.
		If TCR_Aktive = True Then
			TCR_E.Focus()
		End If
		TCR_Aktive = False
	End Sub
	
	Private Sub TCR_E_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_E.Enter
		With TCR_E
			.SelectAll()
			.Tag = CStr(.Text)
		End With
	End Sub
	
	Private Sub TCR_E_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TCR_E.KeyPress
		
		Dim KeyAscii As Short = Asc(e.KeyChar)
		
		Select Case KeyAscii
			Case 48 To 57, 8
				'Ziffern, Backspace
			Case Else
				KeyAscii = 0
		End Select
		
		If KeyAscii = 0 Then
			e.Handled = True
		End If
		
	End Sub
	
	Private Sub TCR_E_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_E.Leave
		' Any runtime error raised inside ToolbarItemClicked is skipped and the handler ends
		' normally.
		On Error Resume Next
		ToolbarItemClicked()
	End Sub
	
	''' <summary>
	''' Finds the clicked hole-number box, marks it red and selects all of its text.
	''' </summary>
	Private Sub TLoch_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		
		Dim i As Short
		Dim TB As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
		
		For i = LBound(TLoch) To UBound(TLoch)
			If TLoch(i) Is TB Then
				Exit For
			End If
		Next i
		
		TLoch(i).BackColor = System.Drawing.Color.Red
		If Len(TLoch(i).Text) > 0 Then
			With TLoch(i)
				.SelectionStart = 0
				.SelectionLength = Len(TLoch(i).Text)
			End With
		End If
	End Sub
	
	Private Sub TCR_Z_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_Z.TextChanged
		' Typing the second character, e.g. "7" then "2", advances to TCR_E automatically.
		If Len(TCR_Z.Text) = 2 Then
			TCR_E.Focus()
		End If
	End Sub
	
	Private Sub Option9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option9.CheckedChanged
		
		Dim N, NN As Short
		
		' CheckedChanged fires for the button losing its check too, so only the newly checked
		' state and post-initialisation runs count.
		If IsInitializing Or Not Option9.Checked Then Exit Sub
		
		With Combo4 'ComboBox
			.Items.Clear()
			.Items.Add("1. " & res("215"))
			.Items.Add("2. " & res("215"))
			.Items.Add("3. " & res("215"))
			.Items.Add(res("209") & " A")
			.Items.Add(res("209") & " B")
			.Items.Add(res("209") & " C")
			.SelectedIndex = 0
			.Enabled = True
			.Refresh()
		End With
		
		' Rows 9-26 are hidden completely; rows 0-8 lose only the second column and show lengths
		' per CheckLänge.
		For N = 9 To 26
			
			LabPar(N).Visible = False
			TPar(N).Visible = False
			TVor1(N).Visible = False
			TVor2(N).Visible = False
			Laenge(N).Visible = False
			
		Next N
		
		For N = 0 To 8
			LabStrich(N).Visible = False
			TVor2(N).Visible = False
			
			If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
				Laenge(N).Visible = True
			Else
				Laenge(N).Visible = False
			End If
		Next N
		
		For NN = 0 To 2
			CheckP(NN).Visible = False
			CheckP(NN).CheckState = System.Windows.Forms.CheckState.Unchecked
		Next NN
		CheckP(0).CheckState = System.Windows.Forms.CheckState.Checked
		
		_Label2_0.Text = "1. " & res("215")
		_Label2_1.Text = "2. " & res("215")
		
		' Last visible row index, used by the length-box arrow and Tab navigation.
		ZIndex = 8
		LadePlatzNeu(9)
		
		CenterF(Me, False)
		
		Cursor.Current = System.Windows.Forms.Cursors.Default
		'|Behelf
		If Action = 0 Then
			' Action 0 is the new-course mode set by Mnu_Neu.
			Hole9Loch()
		End If
		Me.Focus()
	End Sub
	
	Private Sub CheckLänge_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLänge.CheckStateChanged
		
		Dim I As Short
		
		If Option9.Checked Then I = 9
		If Option18.Checked Then I = 18
		If Option27.Checked Then I = 27
		
		LadePlatzNeu(I)
		CenterF(Me, False)
		Me.Focus()
	End Sub
	
	''' <summary>
	''' Tag holds the row index as text. Click and Enter trim the length and select it all so typing
	''' replaces it.
	''' </summary>
	Private Sub Laenge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Dim Index As Short
		Dim TB As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
		
		Index = CShort(TB.Tag)
		Dim XY As String
		XY = Trim(Laenge(Index).Text)
		If Len(XY) > 0 Then
			With Laenge(Index)
				.Text = XY
				.SelectionStart = 0
				.SelectionLength = Len(XY)
			End With
		End If
	End Sub
	
	Private Sub Laenge_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Dim Index As Short
		Dim TB As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
		
		Index = CShort(TB.Tag)
		Dim XY As String
		XY = Trim(Laenge(Index).Text)
		If Len(XY) > 0 Then
			With Laenge(Index)
				.Text = XY
				.SelectionStart = 0
				.SelectionLength = Len(XY)
			End With
		End If
	End Sub
	
	''' <summary>
	''' Arrow keys 37-40 move left to TPar, right to TVor1, and up or down through the length
	''' column. Up from row 0 wraps to TPar(ZIndex); down past ZIndex goes to TVor1(0), e.g. with
	''' ZIndex 8, Down in row 8 reaches TVor1(0).
	''' </summary>
	Private Sub Laenge_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Dim Index As Short
		Dim TB As System.Windows.Forms.TextBox = CType(eventSender, System.Windows.Forms.TextBox)
		
		Index = CShort(TB.Tag)
		
		' Set for every key, arrows or not.
		NotTab = True
		
		Select Case KeyCode
			Case 37
				TPar(Index).Focus()
			Case 38
				If Index > 0 Then
					Laenge(Index - 1).Focus()
				Else 
					TPar(ZIndex).Focus()
				End If
			Case 39
				TVor1(Index).Focus()
			Case 40
				If Index < ZIndex Then
					Laenge(Index + 1).Focus()
				Else 
					TVor1(0).Focus()
				End If
		End Select
		
	End Sub
	
	Private Sub Laenge_KeyPress(ByVal eventsender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs)
		
		Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
		
		Dim Index As Short
		Dim TB As System.Windows.Forms.TextBox = CType(eventsender, System.Windows.Forms.TextBox)
		
		Index = CShort(TB.Tag)
		
		Select Case KeyAscii
			' A digit typed while the box already holds two characters moves to the next row's
			' length, or to TVor1(0) after the last row.
			Case 48 To 57
				If Len(Laenge(Index).Text) = 2 Then
					If Index < ZIndex Then
						Laenge(Index + 1).Focus()
					Else 
						TVor1(0).Focus()
					End If
				End If
			Case 9 'TAB
				If Index < ZIndex Then
					Laenge(Index + 1).Focus()
				Else 
					TVor1(0).Focus()
				End If
			' Backspace passes unchanged; all keys not listed are suppressed.
			Case 8
			Case Else
				KeyAscii = 0
		End Select
		
		If KeyAscii = 0 Then
			EventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Offers a nine-hole selection only when PlatzDat exists; the dialog reports acceptance by
	''' setting its Tag to "OK".
	''' </summary>
	Private Sub Hole9Loch()
		
		Dim Platz As PlatzTyp
		Dim i, q As Short
		Dim tmpPlatz As String
		Dim TeeText As String
		
		If Not DB_Exists("PlatzDat", -1) Then Exit Sub
		
		My.Forms.FPlatz9Loch.ShowDialog()
		
		tmpPlatz = CStr(My.Forms.FPlatz9Loch.Tag)
		
		If tmpPlatz = "OK" Then
			
			With My.Forms.FPlatz9Loch
				
				' When the dialog's 18-hole option is picked, the chosen course is loaded and the
				' 18/27 options and Combo4 are locked.
				If .Option18.Checked Then
					
					Option18.Enabled = False
					Option27.Enabled = False
					Combo4.Enabled = False
					
					Dim TmpName As String = RTrim(.List1.SelectedItem.ToString)
					HolePlatz(TmpName, Platz, False)
					
					Combo.Text = .TextBox1.Text
					
					If .RB1.Checked Then
						TeeText = .RB1.Text
					ElseIf .RB2.Checked Then 
						TeeText = .RB2.Text
					ElseIf .RB3.Checked Then 
						TeeText = .RB3.Text
					End If
					
					' Selects the Combo4 entry whose text equals the chosen tee text; the last
					' match wins.
					For i = 0 To Combo4.Items.Count - 1
						If Combo4.Items.Item(i).ToString = TeeText Then Combo4.SelectedIndex = i
					Next i
					
					CheckLänge.CheckState = CInt(IIf(Lochlänge(0, 0) > 0, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked))
					
					q = 0
					
					' Each half maps to a block of nine source holes: A or first gives 0-8, B or
					' second 9-17, C or third 18-26. All are copied into rows 0-8 as q counts up
					' from 0; if no tee text matches, nothing is copied.
					Select Case TeeText
						Case res("209") & " A", "1. " & res("215")
							For i = 0 To 8
								gosub_P9(q, i, Platz, Lochlänge)
							Next i
						Case res("209") & " B", "2. " & res("215")
							For i = 9 To 17
								gosub_P9(q, i, Platz, Lochlänge)
							Next i
						Case res("209") & " C", "3. " & res("215")
							For i = 18 To 26
								gosub_P9(q, i, Platz, Lochlänge)
							Next i
					End Select
					
					' Repeated after copying so the check box reflects the newly copied lengths.
					CheckLänge.CheckState = CInt(IIf(Lochlänge(0, 0) > 0, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked))
				End If
			End With
		End If
		My.Forms.FStart.TopMost = False
		My.Forms.FPlatz9Loch.Dispose()
	End Sub
	
	''' <summary>
	''' hp is incremented first and written back, so each call fills row hp - 1 from source hole H.
	''' </summary>
	Private Sub gosub_P9(ByRef hp As Short, ByVal H As Short, ByRef Platz As PlatzTyp, ByRef Lochlänge As Short(,))
		
		Dim V As Boolean
		Dim I As Short
		
		hp = hp + 1
		BearbeiteTLoch(hp - 1, Platz.NR(H))
		TPar(hp - 1).Text = Platz.Par(H).ToString
		' An even Vor1 is lowered by one and an odd one kept, e.g. 4 becomes 3 and 5 stays 5.
		V = CBool(IIf(Platz.Vor1(H) Mod 2 = 0, True, False))
		TVor1(hp - 1).Text = CStr(IIf(V, (Platz.Vor1(H) - 1).ToString, Platz.Vor1(H).ToString))
		
		' Copies the length of hole H for every tee into the target row.
		For I = LBound(RB_Tee) To UBound(RB_Tee)
			Lochlänge(I, hp - 1) = Platz.Laenge(I, H)
		Next I
		
	End Sub
	
	Private Sub Mnu_Neu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Neu.Click
		Dim N As Integer
		' Action 0 marks new-course mode, which Option9_CheckedChanged checks before offering
		' Hole9Loch.
		Action = 0
		Combo = Combo3
		Combo.Visible = True
		Combo.Text = ""
		MachLeer()
		Frame2.Text = res("251")
		Command2.Text = res(108)
		
		CheckLänge.Enabled = True
		Combo4.Enabled = True
		For N = 0 To 26
			TPar(N).ReadOnly = False
			TVor1(N).ReadOnly = False
			Laenge(N).ReadOnly = False
			TVor2(N).ReadOnly = False
			TLoch(N).ReadOnly = False
			' Numbers the rows 1 to 27.
			BearbeiteTLoch(N, N + 1)
		Next N
		
		With Command2
			.Visible = True
			.Text = res("108")
		End With
		
		Option27.Enabled = True
		Option9.Enabled = True
		
		' Checking Option18 unchecks Option9, so the first branch below runs and only CheckP(0) is
		' enabled.
		With Option18
			.Enabled = True
			.Checked = True
		End With
		
		If Option18.Checked = True Then
			For N = 0 To 2
				CheckP(N).Enabled = CBool(IIf(N = 0, True, False))
			Next N
		Else
			For N = 0 To 2
				CheckP(N).Enabled = True
			Next N
		End If
		
		TCR_Z.ReadOnly = False
		TCR_E.ReadOnly = False
		TSlope.ReadOnly = False
		
		If Option9.Checked = True Then Hole9Loch()
		
		' Starts with the third tee selected.
		RB_Tee(2).Checked = True
		Combo3.Focus()
		
	End Sub
	
	Private Sub HilfeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Hilfe.Click
		WinHelp(Me, HelpContextID)
	End Sub
	
	Private Sub Mnu_Ändern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Ändern.Click
		MachLeer()
		Command2.Text = res(158)
		Frame2.Text = Mnu_Ändern.Text
		
		' The dialog returns the chosen course name in its Tag, or an empty Tag when nothing was
		' chosen.
		Dim FAallePlätze As FAllePlätze = My.Forms.FAllePlätze
		
		FAallePlätze.ShowDialog()
		If FAallePlätze.Tag <> "" Then
			
			Combo2Text = CStr(FAallePlätze.Tag)
			PlatznameAlt = CStr(FAallePlätze.Tag)
			HolePlatz(Combo2Text, Platz, False)
			' Action 1 marks edit mode before HoleDS fills the fields.
			Action = 1
			HoleDS()
		Else
			' Without a choice the form falls back to new-course mode.
			Mnu_Neu.PerformClick()
		End If
		
		My.Forms.FStart.TopMost = False
		FAallePlätze.Dispose()
		FAallePlätze = Nothing
		
	End Sub
	
	Sub findeTee()
		Dim i As Short
		' Default when no tee has a length for hole 0.
		LetzterAbschlag = 2 'Tee BLAU
		
		' The first tee with a length for hole 0 wins and turns length display on; tees checked
		' before it are unchecked.
		For i = LBound(RB_Tee) To UBound(RB_Tee)
			If Lochlänge(i, 0) > 0 Then
				LetzterAbschlag = i
				CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked
				Exit For
			End If
			RB_Tee(i).Checked = False
		Next i
		
		RB_Tee(LetzterAbschlag).Checked = True
		Transformiere()
		
	End Sub
	
	Private Sub CheckLänge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLänge.CheckedChanged
		
	End Sub
	
	Private Sub Mnu_Löschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Löschen.Click
		Dim N As Integer
		Dim TNLösch As FTeilnehmerLösch = My.Forms.FTeilnehmerLösch
		TNLösch.Tag = "Platz"
		
		With TNLösch.List2
			.Items.Clear()
		End With
		
		' Fills the dialog list with every course name, sorted.
		command.CommandText = "Select Name from Platzdat order by Name"
		dataReader = command.ExecuteReader
		
		Do While dataReader.Read
			TNLösch.List2.Items.Add(RTrim(CStr(dataReader.Item("Name"))))
		Loop
		
		dataReader.Close()
		
		TNLösch.ShowDialog()
		
		' An empty Tag after the dialog means it was cancelled, so nothing is deleted.
		If TNLösch.Tag = "" Then
			My.Forms.FStart.TopMost = False
			TNLösch.Dispose()
			Exit Sub
		End If
		
		Me.Refresh()
		
		With My.Forms.FTeilnehmerLösch
			For N = 0 To .List2.Items.Count - 1
				If .List2.GetSelected(N) = True Then
					' The ? placeholder is bound by position, so clearing before each AddWithValue
					' keeps exactly one parameter.
					command.CommandText = "Delete * From PlatzDat where Name = ?"
					command.Parameters.Clear()
					command.Parameters.AddWithValue("@Name", .List2.Items.Item(N).ToString)
					command.ExecuteNonQuery()
					' Also removes the course's rows in Distanzen, matched by Platzname.
					command.CommandText = "Delete * From Distanzen where Platzname = ?"
					command.Parameters.Clear()
					command.Parameters.AddWithValue("@Platzname", .List2.Items.Item(N).ToString)
					command.ExecuteNonQuery()
					command.Parameters.Clear()
				End If
			Next N
			.Dispose()
		End With
		
		Mnu_Neu.PerformClick()
		TNLösch = Nothing
		
	End Sub
	
	''' <summary>
	''' Show mode: locks every input and disables Command2 so nothing can be saved.
	''' </summary>
	Private Sub Mnu_Anzeigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Anzeigen.Click
		Dim N As Integer
		MachLeer()
		With Command2
			.Text = ""
			.Enabled = False
		End With
		Frame2.Text = Mnu_Anzeigen.Text
		CheckLänge.Enabled = False
		Dim readonly_ As Boolean = TVor1(0).ReadOnly
		Combo3.ReadOnly = True
		Option9.Enabled = False
		Option18.Enabled = False
		Option27.Enabled = False
		TCR_Z.ReadOnly = True
		TCR_E.ReadOnly = True
		TSlope.ReadOnly = True
		
		
		Dim FAallePlätze As FAllePlätze = My.Forms.FAllePlätze
		
		FAallePlätze.ShowDialog()
		
		If FAallePlätze.Tag <> "" Then
			
			Combo2Text = CStr(FAallePlätze.Tag)
			PlatznameAlt = CStr(FAallePlätze.Tag)
			HolePlatz(Combo2Text, Platz, False)
			' Action 3 marks show mode for HoleDS.
			Action = 3
			HoleDS()
		Else
			Mnu_Neu.PerformClick()
		End If
		
		My.Forms.FStart.TopMost = False
		FAallePlätze.Dispose()
		FAallePlätze = Nothing
		
		' The per-row boxes are locked only after the course has been loaded.
		For N = 0 To 26
			TPar(N).ReadOnly = True
			Laenge(N).ReadOnly = True
			TVor1(N).ReadOnly = True
			TVor2(N).ReadOnly = True
			TLoch(N).ReadOnly = True
		Next N
		
		Combo4.Enabled = False
	End Sub
	
	Private Sub Button1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		' When MFlag is 12, Me.Tag is emptied before closing; otherwise FStart loses TopMost.
		If MFlag = 12 Then
			Me.Tag = ""
			Me.Close()
		Else
			My.Forms.FStart.TopMost = False
			Me.Close()
		End If
		
	End Sub
	
	Private Sub TCR_E_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TCR_E.MouseDown
	End Sub
	
	Private Sub TCR_E_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCR_E.TextChanged
	End Sub
End Class
