Partial Class FAlter
	Inherits System.Windows.Forms.Form

	' Age classes of the open day: the rows of StAlter with FileNr = File and
	' TurnierNr = TurnAktuellNr. "Vorgaben laden" replaces them with the templates
	' (holeAlterklassen); OK writes the grid back.

	Private Sub FAlter_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("145")
		Label1.Text = res("2044")
		Command3.Text = res("2045")
		Command1.Text = res("158")
		Command2.Text = res("1")
		LadeKlassen()
	End Sub

	''' <summary>
	''' Rebuilds the grid from the stored rows each time; it runs on show and again after templates
	''' are loaded.
	''' </summary>
	Private Sub LadeKlassen()
		With Grid1
			.Rows.Clear()
			' The column order is the one Command1 reads back: 0 class number, 1 long name, 2
			' short name, 3 Geschlecht, 4 Altervon, 5 Alterbis.
			.ColumnCount = 6
			.Columns(0).HeaderText = res("167")
			.Columns(1).HeaderText = res("2046")
			.Columns(2).HeaderText = res("2047")
			.Columns(3).HeaderText = res("151")
			.Columns(4).HeaderText = res("2048")
			.Columns(5).HeaderText = res("2049")
			.Columns(1).Width = 180
		End With
		' The shared command may still carry parameters, and the ? placeholders are filled in the
		' order parameters are added.
		command.Parameters.Clear()
		command.CommandText = "Select * From StAlter where FileNr = ? and TurnierNr = ? order by Klasse"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			' Appending "" turns a DBNull text field into an empty string before CStr.
			Grid1.Rows.Add(New Object() {dataReader.Item("Klasse"), RTrim(CStr(dataReader.Item("Langform") & "")), RTrim(CStr(dataReader.Item("Kurzform") & "")), _
				dataReader.Item("Geschlecht"), dataReader.Item("Altervon"), dataReader.Item("Alterbis")})
		Loop
		dataReader.Close()
		command.Parameters.Clear()
	End Sub

	Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
		' The grid is reloaded so it shows what is now stored in StAlter.
		holeAlterklassen(TurnAktuellNr)
		LadeKlassen()
	End Sub

	Private Function Zahl(ByVal Wert As Object) As Short
		' Empty and DBNull cells give 0; Val reads only a leading number, so "12a" gives 12 and
		' plain text gives 0.
		If Wert Is Nothing OrElse System.DBNull.Value.Equals(Wert) Then Return 0
		Return CShort(Val(CStr(Wert)))
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Klasse, MaxKlasse As Short
		Dim Langform As String
		' EndEdit commits a cell still being edited, so its value is saved.
		Grid1.EndEdit()
		command.Parameters.Clear()
		' All rows of the day are deleted and the grid is inserted again, so removed grid rows
		' disappear from the table.
		command.CommandText = "Delete * From StAlter where FileNr = ? and TurnierNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		' Only rows that are saved (with a Langform) count towards the numbering.
		For Each Reihe As DataGridViewRow In Grid1.Rows
			If Not Reihe.IsNewRow AndAlso Trim(CStr(Reihe.Cells(1).Value & "")) <> "" Then MaxKlasse = Math.Max(MaxKlasse, Zahl(Reihe.Cells(0).Value))
		Next
		For Each Reihe As DataGridViewRow In Grid1.Rows
			If Reihe.IsNewRow Then Continue For
			Langform = Trim(CStr(Reihe.Cells(1).Value & ""))
			If Langform = "" Then Continue For
			' A row without a class number gets the next free one, counted from 1.
			Klasse = Zahl(Reihe.Cells(0).Value)
			' Classes 1 and 3 plus two blank rows give MaxKlasse 3, so the blanks get 4 and 5;
			' numbers entered by hand are kept even if repeated.
			If Klasse < 1 Then
				MaxKlasse += 1
				Klasse = MaxKlasse
			End If
			command.CommandText = "INSERT INTO StAlter (FileNr, TurnierNr, Langform, Kurzform, Geschlecht, Altervon, Alterbis, Klasse) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
			command.Parameters.AddWithValue("@FileNr", Val(File))
			command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
			' The long name is cut to 40 characters and the short name to 10 before insert.
			command.Parameters.AddWithValue("@Langform", Microsoft.VisualBasic.Left(Langform, 40))
			command.Parameters.AddWithValue("@Kurzform", Microsoft.VisualBasic.Left(Trim(CStr(Reihe.Cells(2).Value & "")), 10))
			command.Parameters.AddWithValue("@Geschlecht", Zahl(Reihe.Cells(3).Value))
			command.Parameters.AddWithValue("@Altervon", Zahl(Reihe.Cells(4).Value))
			command.Parameters.AddWithValue("@Alterbis", Zahl(Reihe.Cells(5).Value))
			command.Parameters.AddWithValue("@Klasse", Klasse)
			command.ExecuteNonQuery()
			command.Parameters.Clear()
		Next
		' The dialog closes only after every row has been written.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
