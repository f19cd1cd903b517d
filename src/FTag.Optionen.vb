' Handles the input controls of a tournament options form, where each edit, check or date change
' sets DatenChange unless Comb is set. The cancel button and the form-closing handler read that
' flag to ask before changes are discarded. Checking an Option3 button fixes a count Bsp from 0 to
' 2, rebuilds Combo3 with Bsp+2 entries and resets the two Text3 boxes to a default share. The
' share is written as a fraction when OptionBruch is checked and as a decimal otherwise, and
' switching OptionBruch or OptionDezimal rebuilds the same list. Text3 edits are checked on leave
' and written back into the selected Combo3 entry, while the numeric boxes filter keystrokes and
' show "--" for an empty or zero value.
Option Strict Off
Option Explicit On
Partial Friend Class FTag
	Inherits System.Windows.Forms.Form
	
	Private Shared IsInitializing As Boolean

	Public Sub New()
		' InitializeComponent checks OptionBruch, which would run its handler before Load has
		' filled Text3.
		IsInitializing = True
		InitializeComponent()
		IsInitializing = False
	End Sub
	
	''' <summary>
	''' Value of the Text3 box being edited, saved on Enter so that Text3_Leave can put it back when
	''' the new entry is rejected.
	''' </summary>
	Dim Text3Tag As Integer
	''' <summary>
	''' Set by Command2 once the user is past the discard question; FTag_FormClosing lets the close
	''' go through only when this is True.
	''' </summary>
	Dim UnloadperCommandTag As Boolean
	''' <summary>
	''' Set only by DatumP_ValueChanged, and only while Comb is False.
	''' </summary>
	Private DatumChange As Boolean
	
	
	Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim b As Short
		Dim Bsp As Short
        '08.11.06
        Dim Handicap(2) As Integer
		' Fires for both the button being checked and the one being unchecked; only the checked
		' one does the work.
		If eventSender.Checked Then
			' The Tag of the Option3 button is its index, so Bsp is 0, 1 or 2 and the list gets
			' Bsp+2 entries.
			Bsp = CShort(CType(eventSender, System.Windows.Forms.RadioButton).Tag)
            '08.11.06
            Handicap(0) = 50
            Handicap(1) = 33
            Handicap(2) = 25
            ' *begin*****(22.11.04)
            If Combo2.SelectedIndex = 6 Then
                ' Only when Combo2 is at index 6, Option4(1) to Option4(Bsp+1) are enabled and the
                ' rest disabled; with Bsp = 1, Option4(1) and Option4(2) are on and Option4(3) is
                ' off.
                For b = 0 To 2
                    If b <= Bsp Then
                        Option4(b + 1).Enabled = True
                    Else
                        Option4(b + 1).Enabled = False
                    End If
                Next b
            End If
			' Option4(0) is checked again after each change of Bsp, so a now-disabled Option4
			' button cannot stay selected.
			Option4(0).Checked = True
			Combo3.Items.Clear()
            ' *end*****(22.11.04)
			If OptionBruch.Checked = True Then
				' Fraction mode gives every entry the same share 1/(Bsp+2); with Bsp = 2 the list
				' has four entries, each ending "(1/4)".
				For b = 0 To Bsp + 1
					Combo3.Items.Add(res("92") & " " & (b + 1).ToString & " (1/" & (Bsp + 2).ToString & ")")
				Next b
                ' *begin*****(22.11.04)
                Text3(0).Text = "1"
                Text3(1).Text = (Bsp + 2).ToString
                ' *end*****(22.11.04)
                _Label2_0.Text = "/"
            Else
				' Decimal mode labels every entry with the same Handicap(Bsp); with Bsp = 1 there
				' are three entries, each ending "(0,33)".
				For b = 0 To Bsp + 1
					Combo3.Items.Add(res("92") & " " & (b + 1).ToString & " (0," & Handicap(Bsp).ToString & ")")
				Next b
                Text3(0).Text = "0"
				' Decimal default digits match the list: Bsp 0, 1 and 2 give 50, 33 and 25.
				Text3(1).Text = Handicap(Bsp).ToString
                _Label2_0.Text = ","
            End If
			' Selecting the first entry makes it the one that Text3_Leave overwrites.
			Combo3.SelectedIndex = 0
			If Not Comb Then DatenChange = True
		End If
	End Sub
	
	
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If eventSender.Checked Then
            If Not Comb Then DatenChange = True
        End If
    End Sub
	
	
	Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
		If eventSender.Checked Then
            If Not Comb Then DatenChange = True
        End If
		
	End Sub
	
	
	Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option6.CheckedChanged
		If eventSender.Checked Then
            If Not Comb Then DatenChange = True
        End If
	End Sub
	
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		If Not Comb Then
            DatenChange = True
        End If
	End Sub
	
	
	''UPGRADE_WARNING: Evennt Text1.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        ' Places the caret after the existing text instead of selecting it all.
        With Text1
            .SelectionStart = Len(.Text)
        End With
    End Sub
	
	
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The Tag of each Text3 box holds its index: 0 for the first part of the share, 1 for the
        ' second.
        Dim b As Short = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
        If Not Comb Then DatenChange = True
        With Text3(b)
            .SelectionStart = 0
            .SelectionLength = 1
            ' Saved before any edit so Text3_Leave can restore it; the box has to hold a number
            ' here for CInt to succeed.
            Text3Tag = CInt(Text3(b).Text)
        End With
    End Sub
	
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim b As Short
		b = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
		' Enter moves focus from Text3(0) to Text3(1) and then to Check4; only digits and
		' backspace are let through, and every other key is swallowed through Handled.
		Select Case KeyAscii
			Case 13
				KeyAscii = 0
				If b = 0 Then 
                    Text3(1).Focus()
                Else
                    Check4.Focus()
                End If
			Case 8, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim l As Long
        Dim a As Short
		Dim s As String
		Dim c As String = 64
		Dim t As String = "Master of Tournaments©"
		a = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
		' An empty box is refused with message res("113"), and the value saved on Enter is
		' restored and focus returned.
		If RTrim(Text3(a).Text) = vbNullString Then
			s = res("113") & "!"
			l = MsgBox(s, c, t)
			Text3(a).Text = CStr((Text3Tag))
			Text3(a).Focus()
			Exit Sub
		End If
		' In decimal mode the first part must be below 1 (message res("125")), since the share is
		' written as "0,xx".
		If OptionDezimal.Checked Then
			If (RTrim(Text3(0).Text) = vbNullString) Then
				s = res("113") & "!"
				l = MsgBox(s, c, t)
				Text3(a).Text = CStr((Text3Tag))
				Text3(a).Focus()
				Exit Sub
			ElseIf (Val(Text3(0).Text) >= 1) Then 
                s = res("125") & "!"
                l = MsgBox(s, c, t)
                Text3(a).Text = CStr((Text3Tag))
                Text3(a).Focus()
                Exit Sub
            ElseIf (Val(Text3(1).Text) < 10) Then 
				Text3(1).Text = CStr((CDbl(Text3(1).Text) * 10))
			End If
		End If
		' A zero is refused only in fraction mode, where it would make the numerator or
		' denominator 0.
		If (Val(Text3(a).Text) = 0) And OptionBruch.Checked Then
			s = res("113") & "!"
			l = MsgBox(s, c, t)
			Text3(a).Text = CStr((Text3Tag))
			Text3(a).Focus()
			Exit Sub
		End If
		' Rewrites only the selected Combo3 entry; with entry 2 selected and 2/3 typed it reads
		' res("92") & " 2 (2/3)".
		If OptionBruch.Checked Then
			Combo3.Items(Combo3.SelectedIndex) = res("92") & " " & (Combo3.SelectedIndex + 1).ToString & " (" & Text3(0).Text.ToString & "/" & Text3(1).Text.ToString & ")"
		Else
			Combo3.Items(Combo3.SelectedIndex) = res("92") & " " & (Combo3.SelectedIndex + 1).ToString & " (" & Text3(0).Text.ToString & "," & Text3(1).Text.ToString & ")"
		End If
	End Sub
	Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim b As Short
		' The index read from Tag is not used here; any typing in a Text5 box just marks the data
		' as changed.
		b = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
		If Not Comb Then DatenChange = True
	End Sub
	
	''UPGRADE_WARNING: Evennt Text5.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim b As Short
		b = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
		' Selects the first character, so the next digit typed replaces it.
		With Text5(b)
			.SelectionStart = 0
			.SelectionLength = 1
		End With
	End Sub
	
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim b As Short
		b = CShort(CType(eventSender, System.Windows.Forms.TextBox).Tag)
		' Same filter as Text3: Enter steps from Text5(0) to Text5(1) and then to MBox1_0, and
		' only digits and backspace pass.
		Select Case KeyAscii
			Case 13
				KeyAscii = 0
				If b = 0 Then 
                    Text5(1).Focus()
                Else
                    MBox1_0.Focus()
                End If
			Case 8, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	
	Private Sub Command2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Dim Nachricht As String
		Dim Icon As String
		Dim Titel As String
		Dim l As Long
		UnloadperCommand = False
		' The discard question is skipped for a new tournament and when nothing was changed.
		If DatenChange And (Not NeuesTurnier) Then
			Nachricht = res("132") & "." & Chr(13) & res("133") & "!"
			Icon = CStr(289)
			Titel = res("115")
			' Style 289 is OK/Cancel with a question icon and Cancel as default; a result of 2
			' means Cancel, and the form stays open with UnloadperCommandTag still False.
			l = MsgBox(Nachricht, Icon, Titel)
			Refresh()
			If l = 2 Then Exit Sub
		End If
		' Must be set before Close so the FormClosing raised by Close lets the form shut instead
		' of calling Command2 again.
		UnloadperCommandTag = True
		HoleAlteDateien()
		' Marks the form as left by cancelling, for code that reads the form's Tag after it
		' closes.
		Tag = "Abbruch"
		NeuesTurnier = False
		FStart.TopMost = True
		Close()
	End Sub
	
	Private Sub FTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		' F1 opens help at this form's HelpContextID.
		If e.KeyCode = System.Windows.Forms.Keys.F1 Then WinHelp(Me, HelpContextID)
	End Sub
	
	Private Sub MBox1_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MBox1_1.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii
			' Allows backspace, comma, period and digits, so a decimal value can be typed with
			' either separator.
			Case 8, 44, 46, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
        If (KeyAscii = 0) Then e.Handled = True
	End Sub
	
	Private Sub MBox1_1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_1.Leave
        With MBox1_1
            ' Empty, zero or non-numeric text (Val gives 0) is shown as "--".
            If (Val(.Text) = 0) Then .Text = "--"
        End With
    End Sub
	
	Private Sub MBox1_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MBox1_2.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii
			Case 8, 44, 46, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
        If (KeyAscii = 0) Then e.Handled = True
	End Sub
	
	Private Sub MBox1_2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_2.Leave
        With MBox1_2
            If (Val(.Text) = 0) Then .Text = "--"
        End With
    End Sub
	
	''UPGRADE_WARNING: Evennt MBox1_1.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub MBox1_1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_1.Enter
        With MBox1_1
            ' "--" is cleared on entry so the user starts typing into an empty box; otherwise the
            ' caret goes to the end and the text is kept in Tag.
            If .Text <> "--" Then
                .SelectionStart = Len(.Text)
                .Tag = .Text
            Else
                .Text = vbNullString
            End If
        End With
    End Sub
	
	''UPGRADE_WARNING: Evennt MBox1_2.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub MBox1_2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_2.Enter
        With MBox1_2
            If .Text <> "--" Then
                .SelectionStart = Len(.Text)
                .Tag = .Text
            Else
                .Text = vbNullString
            End If
        End With
    End Sub
	
	''UPGRADE_WARNING: Evennt MBox1_0.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub MBox1_0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_0.Enter
        With MBox1_0
            If .Text <> "--" Then
                .SelectionStart = Len(.Text)
                .Tag = .Text
            Else
                .Text = vbNullString
            End If
        End With
    End Sub
	
	
	Private Sub MBox1_0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MBox1_0.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
			Case 8, 44, 46, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
		If KeyAscii = 0 Then e.Handled = True
	End Sub
	
	Private Sub MBox1_0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_0.Leave
		With MBox1_0
			' An empty box shows "--"; any other text goes through KiP and is capped at
			' Einstellung.HandiMax / 10.
			If Trim(.Text) <> vbNullString Then
				Dim x As Single = KiP(.Text, False)
				If x > Einstellung.HandiMax / 10 Then
					x = Einstellung.HandiMax / 10
					.Text = CStr(Einstellung.HandiMax / (10).ToString)
				End If
				' When the value is still above 36, the number in the first two characters of the
				' text takes its place.
				If x > 36 Then x = Val(Strings.Left(.Text, 2))
				' Written with one decimal place using the current culture's separator, and kept
				' in Tag.
				.Text = String.Format("{0:0.0}", x)
                .Tag = .Text
            Else
                .Text = "--"
            End If
        End With
    End Sub
	
	''UPGRADE_WARNING: Evennt MBox1_3.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub MBox1_3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_3.Enter
        With MBox1_3
            If .Text <> "--" Then
                .SelectionStart = Len(.Text)
                .Tag = .Text
            Else
                .Text = vbNullString
            End If
        End With
    End Sub
	
	
	Private Sub MBox1_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MBox1_3.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
			Case 8, 44, 46, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
		If KeyAscii = 0 Then e.Handled = True
	End Sub
	
	Private Sub MBox1_3_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_3.Leave
        With MBox1_3
            ' Same rule as MBox1_1 and MBox1_2: a value of zero is shown as "--".
            If (Val(.Text) = 0) Then .Text = "--"
        End With
    End Sub
	
	Private Sub MBox1_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_1.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub MBox1_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_0.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub MBox1_2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_2.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub MBox1_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MBox1_3.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub DatumP_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatumP.ValueChanged
		' Only a change made while Comb is False counts as a user edit; the caption below is
		' updated in every case.
		If Not Comb Then
			DatenChange = True
			DatumChange = True
		End If
		' The dates are compared as yyyyMMdd strings, which sort like dates, so dates before the
		' fixed cutoff get the CSA caption and later ones the CBA caption.
		CheckCSA.Text = CStr(IIf(String.Format("{0:yyyyMMdd}", DatumP.Value) < "20120101", res("69") & " &CSA", res("69") & " &CBA"))
	End Sub
	
	Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub
	
	''UPGRADE_WARNING: Evennt T_Mannschaft.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub T_Mannschaft_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Mannschaft.Enter
		' Unlike the MBox boxes, entering this box already counts as a change.
		If Not Comb Then DatenChange = True
		With T_Mannschaft
			If .Text <> "--" Then
				.SelectionStart = Len(.Text)
				.Tag = .Text
			Else
				.Text = vbNullString
			End If
		End With
	End Sub
	
	Private Sub T_Mannschaft_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T_Mannschaft.KeyPress
		Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
		' Enter moves on to T_Streich; only digits and backspace pass, with no decimal separator.
		Select Case KeyAscii
			Case 13
				KeyAscii = 0
				T_Streich.Focus()
			Case 8, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
		If KeyAscii = 0 Then EventArgs.Handled = True
	End Sub
	
	Private Sub T_Mannschaft_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Mannschaft.Leave
        ' Empty or zero shows "--", which the Enter handler clears again.
        If (Val(Trim(T_Mannschaft.Text)) = 0) Then T_Mannschaft.Text = "--"
    End Sub
	
	Private Sub T_Mannschaft_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Mannschaft.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub C_Mannschaft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Mannschaft.CheckedChanged
		If Not Comb Then DatenChange = True
		' Both team boxes are usable only while C_Mannschaft is checked, and focus goes to
		' T_Mannschaft when it is turned on.
		If C_Mannschaft.CheckState = System.Windows.Forms.CheckState.Checked Then
			With T_Mannschaft
				.Enabled = True
				.Focus()
			End With
			T_Streich.Enabled = True
		Else
			T_Mannschaft.Enabled = False
			T_Streich.Enabled = False
		End If
	End Sub
	
	''UPGRADE_WARNING: Evennt T_Streich.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88AF72F4-D627-4C06-B283-8231E07A27C8"'
	Private Sub T_Streich_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Streich.Enter
		With T_Streich
			If .Text <> "--" Then
				.SelectionStart = Len(.Text)
				.Tag = .Text
			Else
				.Text = vbNullString
			End If
		End With
	End Sub
	
	Private Sub T_Streich_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T_Streich.KeyPress
		Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
		Select Case KeyAscii
			Case 8, 48 To 57
			Case Else
				KeyAscii = 0
		End Select
        If (KeyAscii = 0) Then EventArgs.Handled = True
	End Sub
	
	Private Sub T_Streich_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Streich.Leave
        If (Val(Trim(T_Streich.Text)) = 0) Then T_Streich.Text = "--"
    End Sub
	
	
	Private Sub T_Streich_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Streich.TextChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	''' <summary>
	''' A close not started by Command2 is sent through Command2, so the discard question is asked
	''' on every path; it is cancelled only when Command2 keeps the form open.
	''' </summary>
	Private Sub FTag_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Short = e.Cancel
		If Not UnloadperCommandTag Then
			' PerformClick runs the discard question; if the user confirms, Command2 sets
			' UnloadperCommandTag, so the cancel below is False and the close goes on.
			Command2.PerformClick()
			e.Cancel = Not UnloadperCommandTag
		Else
			' Reached when Command2 has already allowed the close.
			NeuesTurnier = False
		End If
	End Sub
	
	Private Sub OptionBruch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionBruch.CheckedChanged
		Dim Bsp As Short
		' Skips the calls made while InitializeComponent sets the button up.
		If IsInitializing Then Exit Sub
		_Label2_0.Text = "/"
		' One digit is allowed for the denominator in fraction mode, against two digits for the
		' decimal part.
		Text3(1).MaxLength = 1
		If (OptionBruch.Checked) And (Not Comb) Then
			Dim G As Short
			' Bsp is the index of the checked Option3 button and stays 0 if none is checked.
			For G = 0 To 2
				If Option3(G).Checked Then Bsp = G
			Next G
			Combo3.Items.Clear()
			For G = 0 To Bsp + 1
				Combo3.Items.Add(res("92") & " " & (G + 1).ToString & " (1/" & (Bsp + 2).ToString & ")")
			Next G
			Text3(0).Text = "1"
			With Text3(1)
                .Text = (Bsp + 2).ToString
            End With
            Combo3.SelectedIndex = 0
			If Not Comb Then DatenChange = True
        End If
    End Sub

	Private Sub OptionDezimal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDezimal.CheckedChanged
		Dim Bsp As Short
		Dim Handicap() As Integer
		If IsInitializing Then Exit Sub
		_Label2_0.Text = ","
		' Two digits hold hundredths such as 33 in "0,33".
		Text3(1).MaxLength = 2
		If (OptionDezimal.Checked) And (Not Comb) Then
			' Same defaults as in Option3_CheckedChanged: Bsp 0, 1 and 2 give 50, 33 and 25.
			Handicap = New Integer() {50, 33, 25}
			Combo3.Items.Clear()
			Dim G As Short
			For G = 0 To 2
				If Option3(G).Checked Then Bsp = G
			Next G
			For G = 0 To Bsp + 1
				Combo3.Items.Add(res("92") & " " & (G + 1).ToString & " (0," & Handicap(Bsp).ToString & ")")
			Next G
			Text3(0).Text = "0"
			With Text3(1)
                .Text = Handicap(Bsp).ToString
            End With
            Combo3.SelectedIndex = 0
			If Not Comb Then DatenChange = True
        End If
    End Sub

    Public WithEvents OptionBruch As System.Windows.Forms.RadioButton
    Public WithEvents CheckCSA As System.Windows.Forms.CheckBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Two text boxes reached through their Tag index 0 or 1 in the Text5 handlers.
    ''' </summary>
    Dim Text5(1) As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Three radio buttons whose checked index becomes Bsp.
    ''' </summary>
    Dim Option3(2) As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Four radio buttons; index 0 is checked by default and 1 to 3 depend on Bsp when Combo2 is at
    ''' index 6.
    ''' </summary>
    Dim Option4(3) As System.Windows.Forms.RadioButton
End Class
