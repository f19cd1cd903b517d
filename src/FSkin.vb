Partial Class FSkin
	Inherits System.Windows.Forms.Form

	' The skins table SkinTabelle (Bagger5320): one row per number of players (Anzahl) with the
	' shares Skin_1 to Skin_6 of places 1 to 6, the stakes Euro_1, Euro_2 and Euro_18 of the two
	' nines and the round, and proSpieler. OK writes the grid back.

	Private Sub FSkin_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2100")
		Command1.Text = res("158")
		Command2.Text = res("2042")
		LadeTabelle()
	End Sub

	Private Sub LadeTabelle()
		Dim i As Short
		With Grid1
			.Rows.Clear()
			.ColumnCount = 11
			.Columns(0).HeaderText = res("2101")
			For i = 1 To 6
				.Columns(i).HeaderText = "Skin " & i
			Next i
			.Columns(7).HeaderText = "Euro 1"
			.Columns(8).HeaderText = "Euro 2"
			.Columns(9).HeaderText = "Euro 18"
			.Columns(10).HeaderText = res("2102")
			For i = 0 To 10
				.Columns(i).Width = 56
			Next i
		End With
		command.Parameters.Clear()
		command.CommandText = "Select * From SkinTabelle order by Anzahl"
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			Grid1.Rows.Add(New Object() {dataReader.Item("Anzahl"), dataReader.Item("Skin_1"), dataReader.Item("Skin_2"), dataReader.Item("Skin_3"), _
				dataReader.Item("Skin_4"), dataReader.Item("Skin_5"), dataReader.Item("Skin_6"), dataReader.Item("Euro_1"), dataReader.Item("Euro_2"), _
				dataReader.Item("Euro_18"), dataReader.Item("proSpieler")})
		Loop
		dataReader.Close()
	End Sub

	Private Function Zahl(ByVal Wert As Object) As Integer
		If Wert Is Nothing OrElse System.DBNull.Value.Equals(Wert) Then Return 0
		Return CInt(Val(CStr(Wert)))
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim i As Short
		Grid1.EndEdit()
		command.Parameters.Clear()
		command.CommandText = "Delete * From SkinTabelle"
		command.ExecuteNonQuery()
		For Each Reihe As DataGridViewRow In Grid1.Rows
			' A row without a player count is left out.
			If Reihe.IsNewRow OrElse Zahl(Reihe.Cells(0).Value) < 1 Then Continue For
			command.CommandText = "INSERT INTO SkinTabelle (Anzahl, Skin_1, Skin_2, Skin_3, Skin_4, Skin_5, Skin_6, Euro_1, Euro_2, Euro_18, proSpieler) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
			For i = 0 To 10
				command.Parameters.AddWithValue("@P" & i, Zahl(Reihe.Cells(i).Value))
			Next i
			command.ExecuteNonQuery()
			command.Parameters.Clear()
		Next
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
