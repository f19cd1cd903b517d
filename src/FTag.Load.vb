Partial Friend Class FTag
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Each dialog button follows one pattern: save Top in VP, move the form 20 pixels below the
	''' primary screen's height so it is out of sight, show the modal dialog, clear FStart.TopMost,
	''' put Top back from VP, set HelpContextID back to 1010, clear UnloadperCommand and refocus the
	''' button. The form stays loaded, so its settings survive the dialog.
	''' </summary>
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		Dim VP As Short
		VP = Me.Top
		Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
		FPreise.ShowDialog()
		FStart.TopMost = False
		Me.Top = VP
		' Command3_Click passes HelpContextID to WinHelp, so after every dialog it is set back to
		' this form's value.
		HelpContextID = 1010
		UnloadperCommand = False
		Command10.Focus()
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		' Opens help with whatever HelpContextID currently holds; each dialog handler here resets
		' it to 1010 before returning.
		WinHelp(Me, HelpContextID)
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Dim VP As Short
		Dim x As Object
		VP = Me.Top
		Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
		' Command6.Tag carries the mode for both class buttons: "E" here and "M" in
		' Command7_Click. It is cleared to "" after this dialog.
		Command6.Tag = "E"
		MFlag = 0
		' The name list is loaded, and its toolbar combo set to index 1, only when a Namelist
		' entry exists for the current tournament number. FNaListe is disposed afterwards either
		' way.
		If DB_Exists("Namelist", TurnAktuellNr) Then
			FNaListe.Frm_Load()
			FNaListe.ToolStripComboBox1.SelectedIndex = 1
		End If
		FKlasse.ShowDialog()
		' x is an Object, so the comparison with "OK" is late-bound. Any other Tag, including
		' Nothing, leaves KlMannschaftsEinzel unchanged, so a flag that is already True stays
		' True.
		x = FKlasse.Tag
		If x = "OK" Then
			KlMannschaftsEinzel = True
		End If
		FStart.TopMost = False
		FKlasse.Dispose()
		FNaListe.Dispose()
		' FKlasse's mode ends with the dialog (the season ranking reads Einzelwertung as the
		' individual view of team days)
		Command6.Tag = ""
		Einzelwertung = False
		
		Me.Top = VP
		HelpContextID = 1010
		UnloadperCommand = False
		Command6.Focus()
	End Sub
	
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		Dim VP As Short
		Dim x As Object
		Command6.Tag = "M"
		VP = Me.Top
		Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
		FKlasse.ShowDialog()
		x = FKlasse.Tag
		If x = "OK" Then
			' KlMannschaft is only ever set True here, and FTag_Load resets it to False.
			KlMannschaft = True
		End If
		FStart.TopMost = False
		FKlasse.Dispose()
		Me.Top = VP
		HelpContextID = 1010
		UnloadperCommand = False
		Command7.Focus()
	End Sub
	
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		Dim VP As Short
		VP = Me.Top
		Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
		FPLatzzuordnung.ShowDialog()
		FStart.TopMost = False
		FPLatzzuordnung.Dispose()
		Me.Top = VP
		HelpContextID = 1010
		UnloadperCommand = False
		Command8.Focus()
	End Sub
	
	
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		Dim VP As Short
		VP = Me.Top
		Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
		' Unlike the other dialog handlers, this one clears FStart.TopMost before showing the
		' dialog instead of after.
		FStart.TopMost = False
		FAlter.ShowDialog()
		Me.Top = VP
		HelpContextID = 1010
		UnloadperCommand = False
		Command9.Focus()
	End Sub
	
	''' <summary>
	''' Load sizes the form, fills captions and wires the control arrays. It then reads record 1 of
	''' Datum.dat into Tage, maps each Tage field onto controls, and locks settings that may no
	''' longer change once more rounds or certain files exist.
	''' </summary>
	Private Sub FTag_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim T1 As Integer
		Dim TMax As Integer
		Dim i As Short

        ChangeCS = False
        ChangeAge = False

        ' Rand is the non-client (border) width. With Width 800 and client width 784, Rand is 16,
        ' and the form becomes twice TabStrip1's left margin plus its width plus 16, which gives
        ' equal margins on both sides.
        Dim Rand As Integer = Me.Width - Me.ClientRectangle.Width


        Me.Width = 2 * TabStrip1.Left + TabStrip1.Width + Rand

		' Captions are fetched from res by number; several are built from two entries or with
		' fixed prefixes and suffixes.
		Button3.Text = res(987)
		Option5.Text = res(48)
		Option6.Text = res(49)
		GroupBox3.Text = res(50)
		Frame4.Text = res(51)
		Option1.Text = res(52)
		Option2.Text = res(53)
		RBStechenOhne.Text = res(1044)
		CheckResults.Text = res(1154)
		Command9.Text = res(145)
		Command8.Text = res(55)
		Frame3.Text = res(56)
		Command6.Text = res(57)
		Command7.Text = res(58)
		Frame12.Text = res(61)
		Command10.Text = res(63)
		Frame5.Text = res(64)
		_Label6_0.Text = res(65)
		CheckCSA.Text = res(69)
		GroupBox2.Text = "CR-" & res(70)
		CheckCRAusgleich.Text = res(76) & " CR-" & res(70)
		OptCR_Automatic.Text = res(75)
		OptBruttounterschied.Text = res(73)
		OptCRDifferenz.Text = res(74)
		_Label3_1.Text = res(77) & " " & res(47)
		_Label3_0.Text = res(77) & " " & res(46)
		_Label4_0.Text = res(78)
		_Label4_1.Text = res(954)
		GB_Teilnehmer.Text = res(79)
		_Option3_0.Text = res(80)
		_Option3_1.Text = res(81)
		_Option3_2.Text = res(82)
		_Option4_0.Text = res(84)
		_Option4_1.Text = res(85)
		_Option4_2.Text = res(86)
		_Option4_3.Text = res(87)
		Check1.Text = res(91)
		Frame7.Text = res(83) & " Pro/Am"
		Frame1.Text = res(88)
		OptionBruch.Text = res(89)
		OptionDezimal.Text = res(90)
		Check4.Text = res(93)
		Frame11.Text = res(94)
		GB_Lochwettspiel.Text = res(95)
        CB_Lochwettspiel.Text = res(95)
        RB_Lwsp_Brutto.Text = res(96)
		RB_Lwsp_Netto.Text = res(97)
		Label10.Text = res(98)
		B_Lwsp_Wertung.Text = res(99)
		GB_Mannschaft.Text = res(100)
		C_Mannschaft.Text = res(101)
		Label1.Text = res(102)
		Label5.Text = res(103)
		CheckLogo.Text = res(104)
		BLogo.Text = res(105)
		Button1.Text = res(106)
		Button2.Text = res(107)
		Command3.Text = res(20)
		Command1.Text = res(108)
		Command2.Text = res(1)
		Label11.Text = res(65)
		Label12.Text = res(66) & ":"
		Label13.Text = res(39) & ":"
		RBStechenSchwer.Text = res(1045)
        With DatumP
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = myDTFI.ShortDatePattern
        End With

        ' The control arrays are rebuilt from the designer controls. Each element's Tag holds its
        ' index, so a shared handler can tell which element raised the event.
        Text5(0) = _Text5_0
		Text5(1) = _Text5_1
		For i = 0 To 1
			With Text5(i)
				.Tag = i
				AddHandler .Enter, AddressOf Text5_Enter
				AddHandler .TextChanged, AddressOf Text5_TextChanged
				AddHandler .KeyPress, AddressOf Text5_KeyPress
			End With
		Next 
		
		Text3(0) = _Text3_0
		Text3(1) = _Text3_1
		For i = 0 To 1
			With Text3(i)
				.Tag = i
				AddHandler .Enter, AddressOf Text3_Enter
				AddHandler .Leave, AddressOf Text3_Leave
				AddHandler .KeyPress, AddressOf Text3_KeyPress
			End With
		Next 
		
		Option3(0) = _Option3_0
		Option3(1) = _Option3_1
		Option3(2) = _Option3_2
		For i = 0 To 2
			Option3(i).Tag = i
			AddHandler Option3(i).CheckedChanged, AddressOf Option3_CheckedChanged
		Next 
		
		Option4(0) = _Option4_0
		Option4(1) = _Option4_1
		Option4(2) = _Option4_2
		Option4(3) = _Option4_3
		For i = 0 To 3
			Option4(i).Tag = i
			AddHandler Option4(i).CheckedChanged, AddressOf Option4_CheckedChanged
		Next 
		
		' Comb stays True while controls are filled, so the Option1 and Option2 handlers do not
		' set DatenChange. It is set False at the end.
		UnloadperCommandTag = False
		Comb = True
        Erst = True
		Alba = False

        If Mannschaftgesperrt Then GB_Mannschaft.Visible = False

        UnloadperCommand = False
		DatenChange = False
		KlMannschaft = False
		KlMannschaftsEinzel = False
        Call Tod("Klasse.dat")

		Call SicherDateien()
		' Sets the height to reach Command2's bottom edge, plus the non-client height, plus a
		' 10-pixel margin.
		Me.Height = Command2.Top + Command2.Height + Me.Height - Me.ClientRectangle.Height + 10
		CenterF(Me)
		' The record length is Len(Tage), so record 1 maps onto the structure. File number 1 is
		' closed straight away.
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)
		' The minimum date is 2007-01-01 by default and is raised to 2016-01-01 for a new
		' tournament or for one dated on or after it. Tage.Datum is compared as text, which orders
		' correctly for fixed-width yyyyMMdd strings, e.g. "20151231" < "20160101".
		DatumP.MinDate = SchreibDat("20070101")
		If NeuesTurnier Or Tage.Datum >= "20160101" Then DatumP.MinDate = stringtoDate("20160101")
		If Tage.Datum < "20160101" Then Button3.Enabled = False
		HelpContextID = 1010
		' The nine types are added in index order, so Combo2.SelectedIndex = Tage.Turnierart
		' selects directly. A Turnierart outside 0–8 makes that assignment throw.
		With Combo2.Items
			.Add(Turnierart(0))
			.Add(Turnierart(1))
			.Add(Turnierart(2))
			.Add(Turnierart(3))
			.Add(Turnierart(4))
			.Add(Turnierart(5))
			.Add(Turnierart(6))
			.Add(Turnierart(7))
			.Add(Turnierart(8))
		End With
		Text3(0).Height = Combo3.Height
		Text3(1).Height = Combo3.Height
		With Text5(0)
			.Height = Combo3.Height
			.Text = "1"
		End With
		
		With Text5(1)
			.Height = Combo3.Height
			.Text = "1"
		End With
		Combo2.SelectedIndex = 0
		' The "--" placeholders remain for any stored value that is 0 or less.
		MBox1_0.Text = "--"
		MBox1_1.Text = "--"
		MBox1_2.Text = "--"
		MBox1_3.Text = "--"
		T_Mannschaft.Text = "--"
		T_Streich.Text = "--"
		
		If Tage.Datum >= "20160101" Then CheckCSA.Visible = False
        vw_start = Tage.vw
		' A CrAusgleich of 1 to 3 selects one option. A larger value checks the box without
		' selecting any option.
		If Tage.CrAusgleich > 0 Then
			CheckCRAusgleich.Checked = True
			Select Case Tage.CrAusgleich
				Case 1
					OptCR_Automatic.Checked = True
				Case 2
					OptBruttounterschied.Checked = True
				Case 3
					OptCRDifferenz.Checked = True
			End Select
		Else
			CheckCRAusgleich.Checked = False
		End If
		DatumP.Value = stringtoDate(Tage.Datum)
		Text1.Text = RTrim(Tage.Turnier)
		Combo2.SelectedIndex = Tage.Turnierart
		Label14.Text = Combo2.Text
		If ErstesTurnier = False Then Combo2.Enabled = False


		If Exists("Spiel.dat") Then GB_Lochwettspiel.Enabled = False


		If Tage.StammIndivMax > 0 Then
			' Shows one decimal place, e.g. 36 becomes "36.0", with the current culture's decimal
			' separator.
			MBox1_0.Text = String.Format("{0:0.0}", Tage.StammIndivMax)
		End If
		If Tage.HandiViererGem > 0 Then
			MBox1_2.Text = Tage.HandiViererGem
		End If
		If Tage.HandiViererMax > 0 Then
			MBox1_3.Text = Tage.HandiViererMax.ToString
		End If
		If Tage.HandiIndivMax > 0 Then MBox1_1.Text = Tage.HandiIndivMax.ToString

        ' Values 0–3 map to four radio buttons; any other value leaves none checked.
        Select Case Tage.Stechen_Renamed
			Case 0
				Option1.Checked = True
			Case 1
				Option2.Checked = True
			Case 2
				RBStechenOhne.Checked = True
			Case 3
				RBStechenSchwer.Checked = True
		End Select
        Option5.Checked = Tage.vw

        If Tage.updated Then DatumP.Enabled = False

        If Tage.Turnierart <> 6 And Tage.Turnierart <> 7 Then Option3(0).Checked = True

        If Tage.Turnierart = 6 Then
			' Teilnehmer is offset by 2 and Ergebnis by 1: Teilnehmer 4 checks Option3(2), and
			' Ergebnis 1 checks Option4(0). Values outside these ranges throw.
			Option3(Tage.Teilnehmer - 2).Checked = True
			Option4(Tage.Ergebnis - 1).Checked = True
			Check1.CheckState = IIf(Tage.Pro, 1, 0)
		End If
		If Tage.Turnierart = 7 Then
			' When the scramble divisors pass prufScramble, Combo3 gets one entry per participant.
			' The divisor shows as a decimal "(0,n)" when ScrHcpTeiler1(1) is 0, otherwise as a
			' fraction "(1/n)". For example, Teilnehmer 3 with divisors {2,3,4} lists "(1/2)",
			' "(1/3)" and "(1/4)".
			If prufScramble(Tage.ScrHcpTeiler1, Tage.ScrHcpTeiler2, TMax) Then
                Option3(Tage.Teilnehmer - 2).Checked = True
				Check4.CheckState = IIf(Tage.ScrTeamHcpKomma, 1, 0)
				If Tage.ScrHcpTeiler1(1) = 0 Then
					OptionDezimal.Checked = True
					Combo3.Items.Clear()
                    For i = 0 To Tage.Teilnehmer - 1
                        Combo3.Items.Add(res(92) & " " & (i + 1).ToString & " (0," & Tage.ScrHcpTeiler2(i).ToString & ")")
                    Next ' i
                Else
					OptionBruch.Checked = True
					Combo3.Items.Clear()
                    For i = 0 To Tage.Teilnehmer - 1
                        Combo3.Items.Add(res(92) & " " & (i + 1).ToString & " (1/" & Tage.ScrHcpTeiler2(i).ToString & ")")
                    Next ' i
                End If
			Else
				Option3(0).Checked = True
			End If
			Combo3.SelectedIndex = 0
			' For type 7 both boxes show 1 and the second is disabled; other types show RG(1) and
			' RG(2).
			For i = 0 To 1
				Text5(i).Text = 1
				Text5(1).Enabled = False
			Next 
		Else
			Text5(0).Text = Tage.RG(1).ToString
			Text5(1).Text = Tage.RG(2).ToString
		End If

		
		' Option5 and Option6 remain selectable only for types 0, 1, 2, 6 and 8. Every other type
		' forces Option6 on and locks both.
		Select Case Tage.Turnierart
			Case 0, 1, 2, 6, 8
				Option6.Enabled = True
				Option5.Enabled = True
			Case Else
				Option6.Checked = True
				Option6.Enabled = False
				Option5.Enabled = False
		End Select
		Me.Text = "[ " & TurnierName() & " - " & RTrim(Text1.Text) & " ]"
		TabStrip1.TabPages(0).Text = res(141)

        DatumP.Tag = DatumP.Value
        System.Windows.Forms.Cursor.Current = Cursors.Default
        With FStart.toolstripLabel1
            .Text = TurnierName() & " - " & RTrim(Text1.Text)
            .Tag = ""
        End With

        ' CheckCSA is checked only when Tage.CSA equals -1000 exactly.
        If Tage.CSA = -1000 Then CheckCSA.CheckState = 1
        ' This is a one-shot override: ErstFUmblatt is cleared, so Combo2 takes TurnierCombo only
        ' on the first such load.
        If ErstesTurnier And ErstFUmblatt Then
            ErstFUmblatt = False
            Combo2.SelectedIndex = TurnierCombo
        End If
        With GBLogo
			.Visible = True


            ' Without logo file 1, the logo buttons are disabled, the box is unchecked, and Logo
            ' is written false in TurnierDat for this file number, keeping the table in line with
            ' the box.
            If LogoDatei(4, "") = True And LogoDatei(1, "") = True Then CheckLogo.CheckState = 1
            If LogoDatei(1, "") = False Then
                BLogo.Enabled = False
                Button1.Enabled = False
                Button2.Enabled = False
                CheckLogo.CheckState = 0

                command.CommandText = "UPDATE TurnierDat set Logo = false WHERE FileNR = " & Val(File) & ""
                command.ExecuteNonQuery()

            Else
                BLogo.Enabled = True
                Button1.Enabled = True
                Button2.Enabled = True
            End If

        End With

        Frame11.Enabled = Text5(0).Enabled

        If Tage.Turnierart = 7 Then Frame1.Enabled = True

        ' T1 counts Datum rows for this file whose date is not '00.00.00', plus one for a new
        ' tournament. T1 > 1 then locks team and match-play settings. For example, two dated rows
        ' give T1 = 2, which disables C_Mannschaft and CheckCRAusgleich.
        command.CommandText = "SELECT TurnierNr FROM Datum WHERE Datum <> '00.00.00' and FileNR = " & Val(File) & ""
        dataReader = command.ExecuteReader
        While dataReader.Read
            T1 += 1
        End While
        dataReader.Close()
        If NeuesTurnier Then T1 += 1

        ' The stored Resultonly state is still shown, but the box is locked when Spiel.dat exists
        ' or the type is 1, 6 or 8.
        With CheckResults
            If Tage.Resultonly Then .CheckState = CheckState.Checked
            If Exists("Spiel.dat") Then CheckResults.Enabled = False
            Select Case Tage.Turnierart
                Case 1, 6, 8
                    .Enabled = False
            End Select
        End With


        ' In team mode only the checkbox is locked after a second round or when Mannflight.dat
        ' exists, and the size and drop fields are locked when Spiel.dat exists. Outside team mode
        ' the whole group is locked under either condition.
        If Tage.Mannschaft Then
            GB_Lochwettspiel.Enabled = False
            C_Mannschaft.CheckState = CheckState.Checked
            T_Mannschaft.Text = Tage.MannGrösse.ToString
            T_Streich.Text = Tage.MannStreich.ToString


            If T1 > 1 Then
                C_Mannschaft.Enabled = False
                CheckCRAusgleich.Enabled = False
            End If


            If Exists("Mannflight.dat") Then C_Mannschaft.Enabled = False
            If Exists("Spiel.dat") Then
                T_Mannschaft.Enabled = False
                T_Streich.Enabled = False
            End If
        Else
            If T1 > 1 Or Exists("Spiel.dat") Then GB_Mannschaft.Enabled = False
        End If


        If Tage.Lochspiel Then
            GB_Mannschaft.Enabled = False
            CB_Lochwettspiel.CheckState = CheckState.Checked
            ' The pair LochDiff1 = 0 with LochDiff2 = 1 selects gross; any other pair selects net,
            ' and only positive values are written into the text boxes.
            If Tage.LochDiff1 = 0 And Tage.LochDiff2 = 1 Then
                RB_Lwsp_Brutto.Checked = True
            Else
                RB_Lwsp_Netto.Checked = True
                If Tage.LochDiff1 > 0 Then
                    TextBox1.Text = Tage.LochDiff1.ToString
                End If
                If Tage.LochDiff2 > 0 Then
                    TextBox2.Text = Tage.LochDiff2.ToString
                End If
            End If
            If T1 > 1 Then CB_Lochwettspiel.Enabled = False

            If Exists("Lochmannschaft.dat") Then
                CB_Lochwettspiel.Enabled = False
                RB_Lwsp_Brutto.Enabled = False
                RB_Lwsp_Netto.Enabled = False
                TextBox1.Enabled = False
                TextBox2.Enabled = False
            End If
        Else
            If T1 > 1 Or Exists("Spiel.dat") Then GB_Lochwettspiel.Enabled = False

        End If
        ' Flags are reset after all assignments, because setting Checked or Text during loading
        ' can raise change handlers.
        DatenChange = False
        Comb = False
        DatumChange = False
    End Sub
	
	''' <summary>
	''' Max walks down from the top to the last index whose SHT2 value is positive. The result stays
	''' False if that index is below 1, if any SHT2 value up to Max is 0, or if any SHT1(1..Max)
	''' differs from SHT1(0). For SHT2 {2,3,0,0} with SHT1(1) equal to SHT1(0), the result is True
	''' with Max = 1. For {2,0,4} it is False, since Max is 2 and SHT2(1) is 0. Max is returned in
	''' both cases.
	''' </summary>
	Function prufScramble(ByVal SHT1() As Short, ByVal SHT2() As Short, ByRef Max As Integer) As Boolean
		
		Max = UBound(SHT2)
		Do While Max >= 0
			If SHT2(Max) > 0 Then Exit Do
			Max = Max - 1
		Loop 
		If Max < 1 Then Exit Function
		For x As Integer = 0 To Max
			If SHT2(x) = 0 Then Exit Function
		Next 
		For x As Integer = 1 To Max
			If Not (SHT1(x) = SHT1(0)) Then Exit Function
		Next 
		prufScramble = True
		
	End Function
	
	
	''' <summary>
	''' Each .dat name is first passed to Tod, then replaced by its .Kop copy where one exists;
	''' Rename raises an error if the new name already exists. For a new tournament, the StAlter and
	''' Einstellungen rows for this file and tournament number are also deleted.
	''' </summary>
	Sub HoleAlteDateien()
        Tod("Datum.dat")
        Tod("PlatzOrd.dat")
        Tod("Preise.dat")

        If Exists("Datum.Kop") Then Rename("Datum.Kop", "Datum.dat")
		If Exists("PlatzOrd.Kop") Then Rename("PlatzOrd.Kop", "PlatzOrd.dat")
		If Exists("Preise.Kop") Then Rename("Preise.Kop", "Preise.dat")
		If NeuesTurnier Then
            command.CommandText = "Delete * From StAlter where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
            command.ExecuteNonQuery()
            command.CommandText = "Delete * From Einstellungen where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
            command.ExecuteNonQuery()
        End If

    End Sub


    ''' <summary>
    ''' Only the button being checked marks a change, and only outside loading (Comb False). The
    ''' matching uncheck event is ignored, so one switch counts once.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		If eventSender.Checked Then
            If Comb = False Then DatenChange = True
        End If
	End Sub


    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
		If eventSender.Checked Then
            If Comb = False Then DatenChange = True
        End If
	End Sub
End Class
