Partial Class FSonder
	Inherits System.Windows.Forms.Form

	' Special prizes of the open day (table Sonderpreis, Bagger5100_6): prize name, hole, sex,
	' winner (player number, name from SpielerName) and distance, for FileNr = File and
	' TurnierNr = TurnAktuellNr. OK writes the grid back.

	Private Sub FSonder_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		' VisibleChanged also fires when the form is hidden, so only the change to visible reloads
		' the texts and the grid. Each showing rebuilds the grid from the table and drops unsaved
		' edits.
		If Not Me.Visible Then Exit Sub
		Me.Text = res("1079")
		Command1.Text = res("158")
		Command2.Text = res("2042")
		LadePreise()
	End Sub

	''' <summary>
	''' Builds six columns. ColumnCount makes text columns 0 to 4, and inserting the sex combo at
	''' index 2 shifts the former columns 2, 3 and 4 to 3, 4 and 5. Reading, CellEndEdit and saving
	''' all address cells by these indexes.
	''' </summary>
	Private Sub LadePreise()
		Dim Geschlecht As New DataGridViewComboBoxColumn
		Dim Sex As Short
		Dim Zeile() As Object
		With Geschlecht
			' Sex 0, 1 and 2 are shown with the texts Siegerliste uses for them.
			.Items.AddRange(New Object() {res(143), res(144), res(142)})
			.HeaderText = res(151)
		End With
		With Grid1
			.Rows.Clear()
			.Columns.Clear()
			.ColumnCount = 5
			.Columns.Insert(2, Geschlecht)
			.Columns(0).HeaderText = res("561")
			.Columns(0).Width = 150
			.Columns(1).HeaderText = res("214")
			.Columns(1).Width = 40
			.Columns(3).HeaderText = res("1132")
			.Columns(3).Width = 50
			.Columns(4).HeaderText = res("2103")
			.Columns(4).Width = 150
			.Columns(4).ReadOnly = True
			.Columns(5).HeaderText = res("2104")
			.Columns(5).Width = 60
		End With
		command.Parameters.Clear()
		command.CommandText = "Select * From Sonderpreis where FileNr = ? and TurnierNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			Sex = Zahl(dataReader.Item("sex"))
			' The array follows the column order. Cell 4 gets an empty name here and is filled
			' after the loop.
			Zeile = New Object() {RTrim(CStr(dataReader.Item("Preis") & "")), dataReader.Item("Loch"), Nothing, dataReader.Item("SiegerNr"), "", RTrim(CStr(dataReader.Item("Distanz") & ""))}
			' A stored sex outside 0 to 2 leaves the combo cell empty. Saving then writes such a
			' row as sex 0, because IndexOf gives -1 and Math.Max raises it to 0.
			If Sex >= 0 And Sex <= 2 Then Zeile(2) = Geschlecht.Items(Sex)
			Grid1.Rows.Add(Zeile)
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		' The names are read after the reader is closed, because SpielerName uses its own command.
		For Each Reihe As DataGridViewRow In Grid1.Rows
			If Not Reihe.IsNewRow Then Reihe.Cells(4).Value = SpielerName(Zahl(Reihe.Cells(3).Value))
		Next
	End Sub

	Private Sub Grid1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellEndEdit
		' Only an edit of the winner number refreshes the read-only name next to it.
		If e.ColumnIndex = 3 And e.RowIndex >= 0 Then
			Grid1.Rows(e.RowIndex).Cells(4).Value = SpielerName(Zahl(Grid1.Rows(e.RowIndex).Cells(3).Value))
		End If
	End Sub

	''' <summary>
	''' Null or DBNull gives 0. Otherwise Val reads the leading number, so "12a" gives 12 and ""
	''' gives 0. CShort rounds a fraction and throws outside the Short range.
	''' </summary>
	Private Function Zahl(ByVal Wert As Object) As Short
		If Wert Is Nothing OrElse System.DBNull.Value.Equals(Wert) Then Return 0
		Return CShort(Val(CStr(Wert)))
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Preis As String
		Dim Geschlecht As DataGridViewComboBoxColumn = Grid1.Columns(2)
		' EndEdit commits a cell that is still being edited, so its value is written and
		' CellEndEdit runs first.
		Grid1.EndEdit()
		command.Parameters.Clear()
		' The tournament's prizes are replaced as a whole: all its rows are deleted, then each
		' grid row with a prize name is inserted again.
		command.CommandText = "Delete * From Sonderpreis where FileNr = ? and TurnierNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		For Each Reihe As DataGridViewRow In Grid1.Rows
			If Reihe.IsNewRow Then Continue For
			Preis = Trim(CStr(Reihe.Cells(0).Value & ""))
			If Preis = "" Then Continue For
			command.CommandText = "INSERT INTO Sonderpreis (FileNr, TurnierNr, Preis, Loch, sex, SiegerNr, Distanz) VALUES (?, ?, ?, ?, ?, ?, ?)"
			command.Parameters.AddWithValue("@FileNr", Val(File))
			command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
			' The prize is cut to 25 characters and the distance to 10 before the insert.
			command.Parameters.AddWithValue("@Preis", Microsoft.VisualBasic.Left(Preis, 25))
			command.Parameters.AddWithValue("@Loch", Zahl(Reihe.Cells(1).Value))
			command.Parameters.AddWithValue("@sex", CShort(Math.Max(0, Geschlecht.Items.IndexOf(Reihe.Cells(2).Value))))
			command.Parameters.AddWithValue("@SiegerNr", Zahl(Reihe.Cells(3).Value))
			command.Parameters.AddWithValue("@Distanz", Microsoft.VisualBasic.Left(Trim(CStr(Reihe.Cells(5).Value & "")), 10))
			command.ExecuteNonQuery()
			command.Parameters.Clear()
		Next
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
