Partial Class FTeam
	Inherits System.Windows.Forms.Form

	' Pairs or teams of the open day: TeamFile.dat (TeamNeutyp), saved to table TeamFile through
	' Speicher_Team. The team size is the day's Teilnehmer (Datum.dat record 1), team numbers
	' start at 5001 as Grenzbereich expects for team formats. A team is removed with LoeschTeam.

	Private Tage As DatumTyp

	Private Sub FTeam_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Command1.Text = res("2110")
		Command3.Text = res("2111")
		Command2.Text = res("2042")
		LadeTeams()
	End Sub

	Private Sub LadeTeams()
		Dim DateiNr As Integer
		Dim Team As TeamNeutyp
		Dim Vergeben As New Collection
		Dim i, k As Short
		Dim Namen As String
		Dim Nr As Short

		DateiNr = FreeFile()
		FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(DateiNr, Tage, 1)
		FileClose(DateiNr)
		Label1.Text = res("79") & ": " & Tage.Teilnehmer.ToString

		With Grid2
			.Rows.Clear()
			.ColumnCount = 2
			.Columns(0).HeaderText = "Team"
			.Columns(1).HeaderText = res("92")
			.Columns(1).Width = 300
		End With
		ReDim Team.SpNr(3)
		If Exists("TeamFile.dat") Then
			DateiNr = FreeFile()
			FileOpen(DateiNr, "TeamFile.dat", OpenMode.Random, , , Len(Team))
			For i = 1 To LOF(DateiNr) / Len(Team)
				FileGet(DateiNr, Team, i)
				Namen = ""
				For k = 0 To 3
					If Team.SpNr(k) = 0 Then Exit For
					If Not Vergeben.Contains(Team.SpNr(k).ToString) Then Vergeben.Add(Team.SpNr(k), Team.SpNr(k).ToString)
					Namen = Namen & IIf(Namen = "", "", " / ") & NamensText(Team.SpNr(k))
				Next k
				Grid2.Rows.Add(New Object() {Team.TeamNr, Namen})
				Grid2.Rows(Grid2.Rows.Count - 1).Tag = Team.SpNr(0)
			Next i
			FileClose(DateiNr)
		End If

		' Only participants who are in no team yet can be chosen.
		With Grid1
			.Rows.Clear()
			.ColumnCount = 3
			.Columns(0).HeaderText = res("1132")
			.Columns(1).HeaderText = res("386")
			.Columns(2).HeaderText = res("990")
			.Columns(1).Width = 200
		End With
		command.Parameters.Clear()
		command.CommandText = "Select Nr, Name, Stamm from Namelist where FileNr = ? and TurnierNr = ? and Nr > 0 order by Name"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			Nr = CShort(dataReader.Item("Nr"))
			If Not Vergeben.Contains(Nr.ToString) Then
				Grid1.Rows.Add(New Object() {Nr, RTrim(CStr(dataReader.Item("Name"))), dataReader.Item("Stamm")})
			End If
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		Grid1.ClearSelection()
		Grid2.ClearSelection()
	End Sub

	Private Function NamensText(ByVal Nr As Short) As String
		NamensText = Nr.ToString
		command.Parameters.Clear()
		command.CommandText = "Select Name from Namelist where FileNr = ? and TurnierNr = ? and Nr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.Parameters.AddWithValue("@Nr", Nr)
		Dim rd As OleDb.OleDbDataReader = command.ExecuteReader
		If rd.Read Then NamensText = RTrim(CStr(rd.Item("Name")))
		rd.Close()
		command.Parameters.Clear()
	End Function

	''' <summary>
	''' The next free team number: one above the highest in TeamFile.dat and in the file's rows of
	''' table TeamFile, at least 5001.
	''' </summary>
	Private Function NeueTeamNr() As Short
		Dim Team As TeamNeutyp
		Dim DateiNr, i As Integer
		Dim Max As Integer = 5000
		ReDim Team.SpNr(3)
		If Exists("TeamFile.dat") Then
			DateiNr = FreeFile()
			FileOpen(DateiNr, "TeamFile.dat", OpenMode.Random, , , Len(Team))
			For i = 1 To LOF(DateiNr) / Len(Team)
				FileGet(DateiNr, Team, i)
				If Team.TeamNr > Max Then Max = Team.TeamNr
			Next i
			FileClose(DateiNr)
		End If
		command.Parameters.Clear()
		command.CommandText = "Select TeamNr from TeamFile where FileNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			If CInt(dataReader.Item("TeamNr")) > Max Then Max = CInt(dataReader.Item("TeamNr"))
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		NeueTeamNr = CShort(Max + 1)
	End Function

	' Forms a team of the selected participants and appends it to TeamFile.dat.
	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Team As TeamNeutyp
		Dim DateiNr, Anzahl As Integer
		Dim i As Short
		Dim Groesse As Short = IIf(Tage.Teilnehmer < 2, 2, Tage.Teilnehmer)

		If Grid1.SelectedRows.Count < 2 Or Grid1.SelectedRows.Count > Groesse Then
			MsgBox(res("2113") & " " & IIf(Groesse = 2, "2", "2 " & res("2115") & " " & Groesse.ToString) & " " & res("2114"), 64, res("115"))
			Exit Sub
		End If
		ReDim Team.SpNr(3)
		Team.FileNr = Val(File)
		Team.TurnierNr = TurnAktuellNr
		Team.TeamNr = NeueTeamNr()
		' The players are kept in list order, the first slots filled without gaps.
		For Each Reihe As DataGridViewRow In Grid1.Rows
			If Reihe.Selected Then
				Team.SpNr(i) = CShort(Reihe.Cells(0).Value)
				i += 1
			End If
		Next
		DateiNr = FreeFile()
		FileOpen(DateiNr, "TeamFile.dat", OpenMode.Random, , , Len(Team))
		Anzahl = LOF(DateiNr) / Len(Team)
		Team.LaufId = Anzahl + 1
		FilePut(DateiNr, Team, Anzahl + 1)
		FileClose(DateiNr)
		Dim Dm As New Dateienmanager
		Dm.Speicher_Team()
		LadeTeams()
	End Sub

	' Deletes the selected team through LoeschTeam (by its first player).
	Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
		If Grid2.SelectedRows.Count = 0 Then Exit Sub
		Dim TNr As Short = CShort(Grid2.SelectedRows(0).Cells(0).Value)
		LoeschTeam(TNr, CInt(Grid2.SelectedRows(0).Tag))
		LadeTeams()
	End Sub

End Class
