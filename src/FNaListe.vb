Partial Class FNaListe
	Inherits System.Windows.Forms.Form

	' Participants of the open day (Namelist, FileNr = File, TurnierNr = TurnAktuellNr). A new
	' participant is typed in or taken from the pool (Pooldat); numbers come from the file's
	' player pool (Poolfile, Spielernummern / AktualisierePoolfile). Surname and first name are
	' stored as "Nachname, Vorname", the form the lists, labels and cards read.

	Private AktNr As Short ' Nr of the participant shown in the fields, 0 = new
	Private AltName As String = ""
	Private AltStamm As String = "" ' the handicap as shown for AktNr
	''' <summary>
	''' Set while the grid or a combo is filled or cleared from code, so the SelectionChanged and
	''' SelectedIndexChanged handlers do nothing during that time.
	''' </summary>
	Private Lädt As Boolean

	''' <summary>
	''' Loads the open day's participants without showing the form.
	''' </summary>
	Public Sub Frm_Load()
		' Lädt stays set while the combos are filled, so setting ToolStripComboBox1.SelectedIndex
		' to 0 does not run LadeListe early; LadeListe is called once at the end instead.
		Lädt = True
		Me.Text = res("2027")
		ToolStripLabel1.Text = res("392")
		Frame1.Text = res("92")
		Label2.Text = res("3200")
		Label7.Text = res("3201")
		Label4.Text = res("151") & ":"
		Label5.Text = res("990") & ":"
		Label6.Text = res("2040") & ":"
		CmdNeu.Text = res("2041")
		CmdSpeichern.Text = res("108")
		CmdLöschen.Text = res("1038")
		Command2.Text = res("2042")
		' The sort and sex combos are filled only the first time, so later reloads keep the sort
		' order the user chose.
		If ToolStripComboBox1.Items.Count = 0 Then
			ToolStripComboBox1.Items.Add(res("386"))
			ToolStripComboBox1.Items.Add(res("385"))
			ToolStripComboBox1.Items.Add("Club")
			ToolStripComboBox1.SelectedIndex = 0
		End If
		If ComboGeschlecht.Items.Count = 0 Then
			ComboGeschlecht.Items.Add(res("171"))
			ComboGeschlecht.Items.Add(res("170"))
		End If
		' The pool combo is refilled on every load, so it matches Pooldat as it stands after a
		' save.
		ComboPool.Items.Clear()
		command.Parameters.Clear()
		command.CommandText = "Select Name from Pooldat order by Name"
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			ComboPool.Items.Add(RTrim(CStr(dataReader.Item("Name"))))
		Loop
		dataReader.Close()
		Lädt = False
		' LadeListe comes first and ends with ClearSelection; LeereFelder then sets AktNr to 0, so
		' the fields stand for a new participant.
		LadeListe()
		LeereFelder()
	End Sub

	Private Sub FNaListe_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		' Frm_Load runs every time the form is shown, so the list is read from the database again
		' each time.
		If Me.Visible Then Frm_Load()
	End Sub

	Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
		If Not Lädt Then LadeListe()
	End Sub

	Private Sub LadeListe()
		Dim Ordnung As String
		' Index 0 sorts by name, 1 by number, and 2 by club and then name. Only these three fixed
		' strings are ever joined into the ORDER BY.
		Select Case ToolStripComboBox1.SelectedIndex
			Case 1 : Ordnung = "Nr"
			Case 2 : Ordnung = "Club, Name"
			Case Else : Ordnung = "Name"
		End Select
		' Each Rows.Add can raise SelectionChanged; Lädt keeps that handler from loading a
		' participant into the fields.
		Lädt = True
		With Grid1
			.Rows.Clear()
			.ColumnCount = 7
			.Columns(0).HeaderText = res("1132")
			.Columns(1).HeaderText = res("386")
			.Columns(2).HeaderText = res("151")
			.Columns(3).HeaderText = res("990")
			.Columns(4).HeaderText = "Pro"
			.Columns(5).HeaderText = "Club"
			.Columns(6).HeaderText = res("2040")
			.Columns(1).Width = 200
			.Columns(5).Width = 180
		End With
		command.Parameters.Clear()
		command.CommandText = "Select Nr, Name, Geschlecht, Stamm, Pro, Club, Jahrgang from Namelist where FileNr = ? and TurnierNr = ? order by " & Ordnung
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			' Geschlecht 1 shows the second sex item and any other value shows the first. A null
			' Club becomes "" through & "".
			Grid1.Rows.Add(New Object() {dataReader.Item("Nr"), RTrim(CStr(dataReader.Item("Name"))), _
				ComboGeschlecht.Items.Item(IIf(CShort(dataReader.Item("Geschlecht")) = 1, 1, 0)), dataReader.Item("Stamm"), _
				IIf(CBool(dataReader.Item("Pro")), "Pro", ""), RTrim(CStr(dataReader.Item("Club") & "")), dataReader.Item("Jahrgang")})
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		Grid1.ClearSelection()
		Lädt = False
	End Sub

	Private Sub LeereFelder()
		AktNr = 0
		AltName = ""
		AltStamm = ""
		TextName.Text = ""
		TextVorname.Text = ""
		TextClub.Text = ""
		TextStamm.Text = ""
		TextJahrgang.Text = ""
		CheckPro.Checked = False
		ComboGeschlecht.SelectedIndex = 0
		CmdLöschen.Enabled = False
	End Sub

	Private Sub Grid1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
		' The participant's Nr is read from column 0 of the selected row, and the full record is
		' then fetched from Namelist.
		If Lädt Or Grid1.SelectedRows.Count = 0 Then Exit Sub
		command.Parameters.Clear()
		command.CommandText = "Select * from Namelist where FileNr = ? and TurnierNr = ? and Nr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.Parameters.AddWithValue("@Nr", CShort(Grid1.SelectedRows(0).Cells(0).Value))
		dataReader = command.ExecuteReader
		If dataReader.Read Then
			ZeigeSpieler(dataReader)
			AktNr = CShort(dataReader.Item("Nr"))
			AltName = RTrim(CStr(dataReader.Item("Name")))
			' AltStamm is taken from the text box after ZeigeSpieler has filled it, so it has the
			' same text format that CmdSpeichern compares against.
			AltStamm = TextStamm.Text
			CmdLöschen.Enabled = True
		End If
		dataReader.Close()
		command.Parameters.Clear()
	End Sub

	Private Sub ZeigeSpieler(ByVal dr As Object)
		Dim Name As String = RTrim(CStr(dr.Item("Name")))
		' The name is split at its first comma: "Muster, Hans" gives surname "Muster" and first
		' name "Hans". A name without a comma goes wholly into the surname.
		Dim I As Integer = InStr(Name, ",")
		If I > 0 Then
			TextName.Text = Trim(Strings.Left(Name, I - 1))
			TextVorname.Text = Trim(Mid(Name, I + 1))
		Else
			TextName.Text = Name
			TextVorname.Text = ""
		End If
		TextClub.Text = RTrim(CStr(dr.Item("Club") & ""))
		TextStamm.Text = CStr(dr.Item("Stamm"))
		' A null Jahrgang and a stored 0 both show as an empty field.
		TextJahrgang.Text = IIf(System.DBNull.Value.Equals(dr.Item("Jahrgang")), "", CStr(dr.Item("Jahrgang")))
		If TextJahrgang.Text = "0" Then TextJahrgang.Text = ""
		CheckPro.Checked = CBool(dr.Item("Pro"))
		ComboGeschlecht.SelectedIndex = IIf(CShort(dr.Item("Geschlecht")) = 1, 1, 0)
	End Sub

	' A player taken from the pool becomes a new participant.
	Private Sub ComboPool_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPool.SelectedIndexChanged
		' The grid selection is cleared under Lädt so the grid's participant is not loaded.
		' LeereFelder then sets AktNr to 0, so a save creates a new participant from the pool
		' data.
		If Lädt Or ComboPool.SelectedIndex < 0 Then Exit Sub
		Lädt = True
		Grid1.ClearSelection()
		Lädt = False
		LeereFelder()
		command.Parameters.Clear()
		command.CommandText = "Select * from Pooldat where Name = ?"
		command.Parameters.AddWithValue("@Name", ComboPool.SelectedItem.ToString)
		dataReader = command.ExecuteReader
		If dataReader.Read Then ZeigeSpieler(dataReader)
		dataReader.Close()
		command.Parameters.Clear()
	End Sub

	Private Sub CmdNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNeu.Click
		Lädt = True
		Grid1.ClearSelection()
		' Resetting the pool combo under Lädt keeps its handler from refilling the fields that
		' LeereFelder is about to clear.
		ComboPool.SelectedIndex = -1
		Lädt = False
		LeereFelder()
		TextName.Focus()
	End Sub

	Private Sub CmdSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSpeichern.Click
		Dim Spieler As SpielerTyp
		Dim NeueNr As Short
		Dim Doppelt As Boolean
		Dim TagStamm As Single
		Dim Jetzt As Date = Now

		' Both names are required. Focus moves to the first empty one and nothing is saved.
		If Trim(TextName.Text) = "" Then
			TextName.Focus()
			Exit Sub
		End If
		If Trim(TextVorname.Text) = "" Then
			TextVorname.Focus()
			Exit Sub
		End If
		Spieler.Name = Trim(TextName.Text) & ", " & Trim(TextVorname.Text)
		Spieler.Club = Trim(TextClub.Text)
		Spieler.Geschlecht = IIf(ComboGeschlecht.SelectedIndex = 1, 1, 0)
		' Val reads only a dot as the decimal mark, so "12,4" becomes 12.4. Text that cannot be
		' read gives 0.
		Spieler.Stamm = CSng(Val(Replace(TextStamm.Text, ",", ".")))
		Spieler.Pro = CheckPro.Checked
		' An empty birth year gives 0, which ZeigeSpieler later shows as an empty field.
		Spieler.Jahrgang = CInt(Val(TextJahrgang.Text))
		Spieler.Alter = AltervonJahrgang(Spieler.Jahrgang, Jetzt)
		Spieler.TurnierNr = TurnAktuellNr

		' A name stands only once in the day's list.
		command.Parameters.Clear()
		' Nr <> AktNr leaves out the participant being edited, so saving them under an unchanged
		' name is not reported as a duplicate.
		command.CommandText = "Select Nr from Namelist where FileNr = ? and TurnierNr = ? and Name = ? and Nr <> ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.Parameters.AddWithValue("@Name", Spieler.Name)
		command.Parameters.AddWithValue("@Nr", AktNr)
		dataReader = command.ExecuteReader
		Doppelt = dataReader.HasRows
		dataReader.Close()
		command.Parameters.Clear()
		If Doppelt Then
			MsgBox("""" & Spieler.Name & """" & res("2043"), MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End If

		' A new participant has no number yet: Spielernummern runs first, and NeueNr starts at 0
		' for AktualisierePoolfile and AktualisiereNamelist (last argument True here, False for an
		' existing one). The pool gets an empty old name.
		If AktNr = 0 Then
			Spielernummern()
			NeueNr = 0
			AktualisierePoolfile(Spieler, Jetzt, NeueNr)
			AktualisiereNamelist(Spieler, TurnAktuellNr, NeueNr, True)
			AktualisierePool(Spieler, Jetzt, "")
		Else
			NeueNr = AktNr
			Spieler.NR = AktNr
			' The handicap shown is the day's. Left unchanged, the player's current one (Poolfile,
			' which a qualifying round's handicap update writes) is handed on, and the day keeps its own.
			TagStamm = Spieler.Stamm
			' Example: the day shows 18.4 and Poolfile holds 17.9 after a qualifying round. If the
			' field is left untouched, 17.9 is written through the three updates, and because 17.9
			' <> 18.4 the day's Namelist row is set back to 18.4 below.
			If TextStamm.Text = AltStamm Then
				command.Parameters.Clear()
				command.CommandText = "Select Stamm from Poolfile where FileNr = ? and Nr = ?"
				command.Parameters.AddWithValue("@FileNr", Val(File))
				command.Parameters.AddWithValue("@Nr", AktNr)
				dataReader = command.ExecuteReader
				If dataReader.Read Then Spieler.Stamm = CSng(dataReader.Item("Stamm"))
				dataReader.Close()
				command.Parameters.Clear()
			End If
			AktualisierePoolfile(Spieler, Jetzt, NeueNr)
			AktualisiereNamelist(Spieler, TurnAktuellNr, AktNr, False)
			AktualisierePool(Spieler, Jetzt, AltName)
			' This runs after AktualisiereNamelist has written Spieler.Stamm, and it restores the
			' day's own handicap in that row only.
			If Spieler.Stamm <> TagStamm Then
				command.CommandText = "Update Namelist set Stamm = ? where FileNr = ? and TurnierNr = ? and Nr = ?"
				command.Parameters.AddWithValue("@Stamm", CDec(TagStamm))
				command.Parameters.AddWithValue("@FileNr", Val(File))
				command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
				command.Parameters.AddWithValue("@Nr", AktNr)
				command.ExecuteNonQuery()
				command.Parameters.Clear()
			End If
		End If
		' Reloading rebuilds the pool combo and the list and empties the fields, so the next entry
		' starts as a new participant.
		Frm_Load()
	End Sub

	Private Sub CmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLöschen.Click
		' Only the day's Namelist row is deleted; the code here does not touch the Poolfile or
		' Pooldat entries.
		If AktNr = 0 Then Exit Sub
		command.Parameters.Clear()
		command.CommandText = "Delete * From Namelist where FileNr = ? and TurnierNr = ? and Nr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.Parameters.AddWithValue("@Nr", AktNr)
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		LadeListe()
		' LeereFelder sets AktNr back to 0 and disables delete, so the removed number cannot be
		' deleted a second time.
		LeereFelder()
	End Sub

End Class
