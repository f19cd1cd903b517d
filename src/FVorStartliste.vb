Imports System.Data.OleDb
''' <summary>
''' Presettings for a new start list: flight size, first start time, interval, number of flights,
''' start mode with tee(s), and which players (StartlisteTeilnehmer 0 all, 1 men, 2 women).
''' FStartliste and FStartlisteLoch copy its controls when no Startlst.dat exists yet, and their
''' SGeschlecht refer to it, so OK only ends the dialog; FStart then opens the start list of the day.
''' </summary>
Partial Class FVorStartliste
	Inherits System.Windows.Forms.Form

	Dim Tage As DatumTyp
	Dim Geladen As Boolean

	Private Sub FVorStartliste_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		If Me.Visible Then F_Load()
	End Sub

	''' <summary>
	''' Reads the day (Datum.dat) and its course (PlatzOrd.dat) and fills the tee lists the way
	''' FStartliste does, so its TTee/TTee2 texts are found there.
	''' </summary>
	Public Sub F_Load()
		Dim Pl, Pl1, Pl2 As PlatzZuordnungsTyp
		Dim PlatzWechsel As Boolean
		Dim Name As String = ""
		Dim Flag As Integer
		Dim b, k As Short
		Dim i As Integer

		Geladen = False
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)

		Me.Text = "[ " & TurnierName() & " ] " & res("419")
		LabelFlight.Text = res("407")
		LabelStartzeit.Text = res("2121")
		LabelIntervall.Text = res("2122")
		LabelFlightzahl.Text = res("2123")
		FrameStart.Text = res("415")
		StartNormal.Text = res("416")
		StartKanone.Text = res("417")
		Start2Tees.Text = res("418")
		LabelTee.Text = res("2052")
		LabelTee2.Text = "2. " & res("2052")
		FrameTeilnehmer.Text = res("2027")
		OptionAlle.Text = res("142")
		OptionHerren.Text = res("171")
		OptionDamen.Text = res("170")
		CommandOK.Text = res("158")
		CommandAbbrechen.Text = res("1")

		' Flight sizes as FStartliste (single 2 to 4, pairs 2 or 4, teams fixed) and
		' FStartlisteLoch (match play: pairs of players, 2 or 4).
		Dim Teilnehmer As Short = IIf(Tage.Lochspiel, 2, Tage.Teilnehmer)
		With UpDown1
			.Enabled = True
			.Minimum = 2
			.Maximum = 4
			Select Case Teilnehmer
				Case 1
					.Increment = 1
					.Value = 4
				Case 2
					.Increment = 2
					.Value = 4
				Case Else
					.Value = IIf(Teilnehmer > 4, 4, Teilnehmer)
					.Enabled = False
			End Select
		End With

		With UpDowmAMPM
			' Mono: ein gewählter Eintrag überlebt Clear und lässt das nächste SelectedIndex scheitern (zweites Öffnen)
			.SelectedIndex = -1
			.Items.Clear()
			.Items.Add("AM")
			.Items.Add("PM")
			.SelectedIndex = 0
			.Visible = IIf(AMPM, True, False)
		End With

		If Tage._9Lochturnier Then
			' A nine-hole day may run over two nines (two names in PlatzOrd.dat).
			Flag = FreeFile()
			FileOpen(Flag, "PlatzOrd.dat", OpenMode.Random, , , Len(Pl))
			For i = 1 To LOF(Flag) / Len(Pl)
				FileGet(Flag, Pl, i)
				If i = 1 Then
					Name = Pl.Name
					Pl1 = Pl
				ElseIf Name <> Pl.Name Then
					Pl2 = Pl
					PlatzWechsel = True
				End If
			Next
			FileClose(Flag)
		End If

		TTee.SelectedIndex = -1
		TTee2.SelectedIndex = -1
		TTee.Items.Clear()
		TTee2.Items.Clear()
		If PlatzWechsel = False Then
			b = IIf(Tage._9Lochturnier, 8, 17)
			HolePlatzDat(1, Pl)
			For k = b To 0 Step -1
				TTee.Items.Add(Pl.NR(k).ToString)
				TTee2.Items.Add(Pl.NR(k).ToString)
			Next
			TTee.SelectedIndex = TTee.Items.Count - 1
			TTee2.SelectedIndex = IIf(Tage._9Lochturnier, 0, 8)
		Else
			For k = 8 To 0 Step -1
				TTee.Items.Add(Pl1.NR(k).ToString)
				TTee2.Items.Add(Pl2.NR(k).ToString)
			Next
			TTee.SelectedIndex = TTee.Items.Count - 1
			TTee2.SelectedIndex = 0
		End If

		Select Case StartlisteTeilnehmer
			Case 1 : OptionHerren.Checked = True
			Case 2 : OptionDamen.Checked = True
			Case Else : OptionAlle.Checked = True
		End Select
		ÄndereTee()
		Geladen = True
		SchreibFlightzahl()
	End Sub

	''' <summary>
	''' Number of flights for the players of the day (Namelist) that the Teilnehmer choice takes,
	''' at the chosen flight size.
	''' </summary>
	Sub SchreibFlightzahl()
		Dim Zahl As Integer
		Dim Geschlecht As Short
		Dim Reader As OleDbDataReader
		If Not Geladen Then Exit Sub
		Geschlecht = IIf(OptionHerren.Checked, 0, IIf(OptionDamen.Checked, 1, -1))
		commandC.CommandText = "Select Geschlecht from Namelist where FileNr = ? and TurnierNr = ?"
		commandC.Parameters.Clear()
		commandC.Parameters.AddWithValue("@FileNr", CInt(Val(File)))
		commandC.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		Reader = commandC.ExecuteReader
		Do While Reader.Read
			If Geschlecht = -1 OrElse Val(Reader.Item("Geschlecht").ToString) = Geschlecht Then Zahl = Zahl + 1
		Loop
		Reader.Close()
		commandC.Parameters.Clear()
		If Zahl < 1 Then Zahl = 1
		TFlightzahl.Text = CStr(Int((Zahl + UpDown1.Value - 1) / UpDown1.Value))
	End Sub

	Private Sub UpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDown1.ValueChanged
		SchreibFlightzahl()
	End Sub

	Private Sub OptionTeilnehmer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionAlle.CheckedChanged, OptionHerren.CheckedChanged, OptionDamen.CheckedChanged
		If CType(sender, RadioButton).Checked Then SchreibFlightzahl()
	End Sub

	Private Sub Start_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartNormal.CheckedChanged, StartKanone.CheckedChanged, Start2Tees.CheckedChanged
		ÄndereTee()
	End Sub

	Sub ÄndereTee()
		' A shotgun start uses every tee; two tees need the second one.
		TTee.Enabled = Not StartKanone.Checked
		TTee2.Enabled = Start2Tees.Checked
	End Sub

	Private Sub CommandOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOK.Click
		Dim H, M As Integer
		H = Val(TStartzeit_H.Text)
		M = Val(TStartzeit_M.Text)
		If H < 0 Or H > IIf(AMPM, 12, 23) Or M < 0 Or M > 59 Or Trim(TStartzeit_H.Text) = "" Then
			MsgBox(res("2124"), MsgBoxStyle.Exclamation, res(115))
			TStartzeit_H.Focus()
			Exit Sub
		End If
		If Val(TIntervall.Text) < 1 Then
			TIntervall.Focus()
			Exit Sub
		End If
		If Val(TFlightzahl.Text) < 1 Then
			TFlightzahl.Focus()
			Exit Sub
		End If
		TStartzeit_H.Text = Format(H, "00")
		TStartzeit_M.Text = Format(M, "00")
		StartlisteTeilnehmer = IIf(OptionHerren.Checked, 1, IIf(OptionDamen.Checked, 2, 0))

		' OK ends the dialog without disposing it: the caller (FStart) then opens the start list,
		' which reads these controls while it loads.
		Me.DialogResult = DialogResult.OK
	End Sub
End Class
